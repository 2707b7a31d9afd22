# Stand-in for SQL Server (not available here): the T-SQL -> PostgreSQL translator of the
# TDS stand-in (tds_server.py). It covers the T-SQL shapes the program's SQL uses: sqlglot
# (read="tsql", write="postgres") does the bulk; own rewrites handle what sqlglot misses:
# N'..', [brackets], COLLATE, table hints (UPDLOCK -> FOR UPDATE), UPDATE/DELETE ... FROM
# with an alias, ISNULL(x, ''), ROUND(x, n, 1), DECIMAL without precision, GETDATE(),
# @parameters, @@ROWCOUNT, CREATE TABLE (types mapped, declared names kept in tsql.columns),
# BACKUP DATABASE, SET, BEGIN/COMMIT/ROLLBACK TRAN, comparison operators written with a blank
# inside (< =), trailing blanks of strings compared with = / <> / < / > / <= / >= (also BETWEEN,
# IN, CASE x WHEN: SQL Server pads the shorter side; compared as bpchar, a key's varchar columns
# indexed as bpchar too), bare NULLs in a UNION branch (typed as the other branches' column, else
# PostgreSQL makes them text), '' or all-blank literals against a number column (compared,
# INSERT VALUES, UPDATE SET: 0). Identifiers are folded to lower case and
# quoted, so PostgreSQL sees them case-insensitively as SQL Server does.
import datetime
import re

import sqlglot
from sqlglot import exp
from sqlglot.dialects.tsql import TSQL

# Functions whose T-SQL meaning sqlglot loses; they are handled in _transform.
TSQL.Parser.FUNCTIONS["ROUND"] = lambda args: exp.Anonymous(this="ROUND", expressions=args)
TSQL.Parser.FUNCTIONS["ISNULL"] = lambda args: exp.Anonymous(this="ISNULL", expressions=args)


class TranslateError(Exception):
    pass


# ---------------------------------------------------------------- lexer
_TOKEN_RE = re.compile(r"""
  (?P<ws>\s+)
 |(?P<comment>--[^\n]*|/\*.*?\*/)
 |(?P<nstr>[Nn]'(?:[^']|'')*')
 |(?P<str>'(?:[^']|'')*')
 |(?P<bracket>\[(?:[^\]]|\]\])*\])
 |(?P<dq>"(?:[^"]|"")*")
 |(?P<var>@@?[^\W\d]\w*|@\d\w*)
 |(?P<num>(?:\d+\.?\d*|\.\d+)(?:[eE][+-]?\d+)?)
 |(?P<word>[^\W\d]\w*|\#\#?\w+)
 |(?P<op><>|!=|>=|<=|!<|!>|\|\||::|.)
""", re.S | re.X)


class Tok:
    __slots__ = ("kind", "text")

    def __init__(self, kind, text):
        self.kind = kind
        self.text = text

    @property
    def up(self):
        return self.text.upper() if self.kind == "word" else None

    def __repr__(self):
        return "%s:%s" % (self.kind, self.text)


def tokenize(sql):
    toks = []
    pos = 0
    n = len(sql)
    while pos < n:
        m = _TOKEN_RE.match(sql, pos)
        if not m:
            raise TranslateError("cannot tokenize at: " + sql[pos:pos + 30])
        kind = m.lastgroup
        text = m.group(kind)
        pos = m.end()
        if kind == "comment":
            kind, text = "ws", " "
        elif kind == "nstr":
            kind, text = "str", text[1:]
        elif kind == "bracket":
            kind, text = "ident", text[1:-1].replace("]]", "]")
        elif kind == "dq":
            kind, text = "ident", text[1:-1].replace('""', '"')
        toks.append(Tok(kind, text))
    return toks


def sig(toks):
    """Tokens without whitespace."""
    return [t for t in toks if t.kind != "ws"]


_SPACED_OPS = {("<", "="), (">", "="), ("<", ">")}


def join_spaced_ops(toks):
    """SQL Server reads "< =", "> =" and "< >" (a blank inside) as <=, >= and <>."""
    out = []
    for t in toks:
        if out and t.kind == "op" and out[-1].kind == "op" and (out[-1].text, t.text) in _SPACED_OPS:
            out[-1] = Tok("op", out[-1].text + t.text)
            continue
        out.append(t)
    return out


def qi(name):
    """A PostgreSQL identifier: folded to lower case and quoted."""
    return '"' + name.lower().replace('"', '""') + '"'


def join_toks(toks):
    out = []
    for t in toks:
        if t.kind == "ident":
            out.append('"' + t.text.replace('"', '""') + '"')
        else:
            out.append(t.text)
    return "".join(out)


def _upw(t):
    return t.text.upper() if t.kind == "word" else None


_HINTS = {"UPDLOCK", "NOLOCK", "ROWLOCK", "HOLDLOCK", "READPAST", "TABLOCK", "TABLOCKX", "XLOCK",
          "PAGLOCK", "READCOMMITTED", "READUNCOMMITTED", "REPEATABLEREAD", "SERIALIZABLE",
          "NOWAIT", "INDEX", "FORCESEEK", "READCOMMITTEDLOCK", "NOEXPAND"}
_LOCKING_HINTS = {"UPDLOCK", "XLOCK", "HOLDLOCK", "TABLOCKX", "SERIALIZABLE", "REPEATABLEREAD"}


def prepass(toks, info):
    """Drops COLLATE and table hints (recording the locked tables), maps @params and
    @@variables. Works on significant tokens; returns a new token list."""
    out = []
    i = 0
    n = len(toks)
    while i < n:
        t = toks[i]
        u = _upw(t)
        if u == "COLLATE" and i + 1 < n:
            i += 2
            continue
        if u == "WITH" and i + 2 < n and toks[i + 1].text == "(" and _upw(toks[i + 2]) in _HINTS:
            j = i + 2
            hints = set()
            depth = 1
            while j < n and depth:
                if toks[j].text == "(":
                    depth += 1
                elif toks[j].text == ")":
                    depth -= 1
                elif toks[j].kind == "word":
                    hints.add(toks[j].text.upper())
                j += 1
            if hints & _LOCKING_HINTS:
                # the alias (or table name) right before WITH
                k = len(out) - 1
                if k >= 0 and out[k].kind in ("word", "ident"):
                    info.setdefault("lock", []).append(out[k].text)
            i = j
            continue
        if t.kind == "var":
            name = t.text
            if name.startswith("@@"):
                out.append(Tok("sysvar", name.upper()))
            else:
                out.append(Tok("ident", "__p_" + name[1:].lower()))
                info.setdefault("params", set()).add(name[1:].lower())
            i += 1
            continue
        out.append(t)
        i += 1
    return out


# ---------------------------------------------------------------- statement splitting
_STMT_START = {"INSERT", "UPDATE", "DELETE", "TRUNCATE", "CREATE", "DROP", "ALTER", "BACKUP",
               "USE", "DECLARE", "EXEC", "EXECUTE", "COMMIT", "ROLLBACK", "PRINT"}


def split_statements(toks):
    """Splits significant tokens into statements: at ';' and where a new statement starts
    at depth 0 (T-SQL needs no separator)."""
    stmts = []
    cur = []
    depth = 0
    prev = None
    for t in toks:
        if t.text == "(":
            depth += 1
        elif t.text == ")":
            depth -= 1
        u = _upw(t)
        start = False
        if depth == 0 and cur:
            pu = prev.text.upper() if prev is not None else None
            if u in _STMT_START and pu not in ("ON", "FOR", "INTO", "OR", "WITH", "TO"):
                start = True
            elif u == "SET" and _upw(cur[0]) != "UPDATE":
                start = True
            elif u == "SET" and _upw(cur[0]) == "UPDATE" and any(_upw(x) == "SET" for x in cur):
                # an UPDATE already had its SET: this is a new SET statement
                start = True
            elif u == "BEGIN":
                start = True
            elif u == "SELECT" and _upw(cur[0]) in ("UPDATE", "DELETE", "TRUNCATE", "SET", "CREATE",
                                                    "DROP", "BACKUP", "USE", "COMMIT", "ROLLBACK", "BEGIN") \
                    and pu not in ("(", "UNION", "ALL", "EXCEPT", "INTERSECT"):
                start = True
            elif u == "SELECT" and _upw(cur[0]) == "SELECT" and pu not in (
                    "UNION", "ALL", "EXCEPT", "INTERSECT", "(", "DISTINCT"):
                start = True
            elif u == "SELECT" and _upw(cur[0]) == "INSERT" and pu == ")" and \
                    any(_upw(x) == "VALUES" for x in cur):
                start = True
        if t.text == ";" and depth == 0:
            if cur:
                stmts.append(cur)
            cur = []
            prev = t
            continue
        if start:
            stmts.append(cur)
            cur = []
        cur.append(t)
        prev = t
    if cur:
        stmts.append(cur)
    return stmts


# ---------------------------------------------------------------- AST transform
_DATE_UNITS = {"YEAR": "year", "YY": "year", "YYYY": "year", "QUARTER": "quarter", "QQ": "quarter",
               "Q": "quarter", "MONTH": "month", "MM": "month", "M": "month", "DAYOFYEAR": "day",
               "DY": "day", "Y": "day", "DAY": "day", "DD": "day", "D": "day", "WEEK": "week",
               "WK": "week", "WW": "week", "HOUR": "hour", "HH": "hour", "MINUTE": "minute",
               "MI": "minute", "N": "minute", "SECOND": "second", "SS": "second", "S": "second",
               "MILLISECOND": "millisecond", "MS": "millisecond"}


def _is_empty_string(e):
    return isinstance(e, exp.Literal) and e.is_string and e.this == ""


def _lower_ident(node):
    if isinstance(node, exp.Identifier):
        return exp.Identifier(this=node.this.lower(), quoted=True)
    return node


def _rtrim_literal(e):
    """'abc ' compared with = / <> / IN: SQL Server pads the shorter string with blanks, so
    the literal's trailing blanks do not count (an all-blank literal is left as written)."""
    if isinstance(e, exp.Literal) and e.is_string and e.this.rstrip(" ") and e.this.endswith(" "):
        e.set("this", e.this.rstrip(" "))


def _like_brackets(node):
    """LIKE 'Joken1[_]%': T-SQL's [...] is a character class, which PostgreSQL's LIKE takes literally;
    SIMILAR TO has the same % _ and [...] (its other pattern characters are escaped)."""
    pat = node.expression
    if not (isinstance(pat, exp.Literal) and pat.is_string and "[" in pat.this):
        return node
    out, inside = [], False
    for ch in pat.this:
        if inside:
            inside = ch != "]"
        elif ch == "[":
            inside = True
        elif ch in "|*+?{}()\\":
            ch = "\\" + ch
        out.append(ch)
    return exp.SimilarTo(this=node.this, expression=exp.Literal.string("".join(out)))


def _transform(node):
    if isinstance(node, exp.Like):
        return _like_brackets(node)
    if isinstance(node, (exp.EQ, exp.NEQ)):
        _rtrim_literal(node.this)
        _rtrim_literal(node.expression)
        return node
    if isinstance(node, exp.In):
        for e in node.expressions:
            _rtrim_literal(e)
        return node
    if isinstance(node, exp.Anonymous):
        name = str(node.this).upper()
        # a replaced node's arguments are not visited by sqlglot's transform: do it here
        args = [a.transform(_transform, copy=False) for a in node.expressions]
        if name == "ISNULL" and len(args) == 2:
            if _is_empty_string(args[1]):
                # ISNULL(x, ''): '' converted to the type of x, as SQL Server does
                return exp.Anonymous(this="tsql_isnull_e", expressions=[args[0]])
            b = args[1]
            if isinstance(b, exp.Neg):
                b = b.this
            if isinstance(b, exp.Literal) and not b.is_string:
                # ISNULL(x, 0): the result keeps the type of x
                return exp.Anonymous(this="tsql_isnull_n", expressions=[args[0], args[1]])
            return exp.Coalesce(this=args[0], expressions=[args[1]])
        if name == "ROUND" and len(args) == 3:
            f = args[2]
            if isinstance(f, exp.Literal) and f.this.strip() not in ("0",):
                return exp.Anonymous(this="TRUNC", expressions=[args[0], args[1]])
            return exp.Anonymous(this="ROUND", expressions=[args[0], args[1]])
        node.set("expressions", args)
        return node
    if isinstance(node, exp.CurrentTimestamp):
        return exp.Anonymous(this="getdate", expressions=[])
    if isinstance(node, exp.DateAdd):
        unit = str(node.args.get("unit") or "day")
        unit = _DATE_UNITS.get(unit.upper().strip("'"), unit.lower())
        return exp.Anonymous(this="dateadd", expressions=[
            exp.Literal.string(unit), node.expression.transform(_transform, copy=False),
            node.this.transform(_transform, copy=False)])
    if isinstance(node, exp.DataType):
        if node.this == exp.DataType.Type.DECIMAL and not node.expressions:
            return exp.DataType.build("DECIMAL(18, 0)", dialect="postgres")
        if node.this == exp.DataType.Type.DATETIME:
            return exp.DataType.build("TIMESTAMP")
    return node


def _output_names(tree):
    """Output column names as the query wrote them: a list by position when the select
    list has no *, else a dict lower -> as written."""
    sel = tree
    while isinstance(sel, (exp.Union, exp.Subquery, exp.Paren)):
        sel = sel.this
    if not isinstance(sel, exp.Select):
        return {}
    if any(isinstance(e, exp.Star) or (isinstance(e, exp.Column) and isinstance(e.this, exp.Star))
           for e in sel.expressions):
        names = {}
        for e in sel.expressions:
            n = e.alias_or_name
            if n and n != "*":
                names.setdefault(n.lower(), n)
        return names
    out = []
    for e in sel.expressions:
        if isinstance(e, exp.Alias):
            out.append(e.alias)
        elif isinstance(e, exp.Column) and not e.name.startswith("__sv_"):
            out.append(e.name)
        else:
            out.append("")
    return out


def _tsql_parse(text):
    try:
        return sqlglot.parse_one(text, read="tsql")
    except Exception as e:  # ParseError, ValueError (CONVERT style) ...
        raise TranslateError("T-SQL not understood: %s" % (str(e).splitlines()[0] if str(e) else type(e).__name__))


def _pg(tree):
    tree = tree.transform(_lower_ident, copy=False).transform(_transform, copy=False)
    return tree.sql(dialect="postgres")


def _piece(e):
    return e.transform(_lower_ident, copy=True).transform(_transform, copy=False).sql(dialect="postgres")


# ---------------------------------------------------------------- statements
class Stmt:
    """One translated statement. kind: query/dml/ddl/begin/commit/rollback/set/backup/noop/rowcount"""

    def __init__(self, kind, sql=None, names=None, **kw):
        self.kind = kind
        self.sql = sql
        self.names = names or {}
        self.params = set()
        self.lock = False
        self.curcmd = 0xC1
        self.__dict__.update(kw)


def translate_batch(text, columns=None, types=None):
    """T-SQL batch text -> list of Stmt. columns(table) gives the (lower-case) column names
    of a table, used to qualify the target's columns in UPDATE/DELETE ... FROM; types(table,
    column) the PostgreSQL type of a column (or None), used to type bare NULLs in a UNION."""
    toks = join_spaced_ops(sig(tokenize(text)))
    result = []
    for st in split_statements(toks):
        info = {"columns": columns, "types": types}
        st = prepass(st, info)
        if not st:
            continue
        s = translate_statement(st, info)
        if s is not None:
            s.params = info.get("params", set())
            result.append(s)
    return result


def _find_top(toks, word, start=0):
    depth = 0
    for i in range(start, len(toks)):
        t = toks[i]
        if t.text == "(":
            depth += 1
        elif t.text == ")":
            depth -= 1
        elif depth == 0 and _upw(t) == word:
            return i
    return -1


def _split_commas(toks):
    parts, cur, depth = [], [], 0
    for t in toks:
        if t.text == "(":
            depth += 1
        elif t.text == ")":
            depth -= 1
        if t.text == "," and depth == 0:
            parts.append(cur)
            cur = []
            continue
        cur.append(t)
    if cur:
        parts.append(cur)
    return parts


def _text(toks):
    return join_toks(_spaced(toks))


def _spaced(toks):
    out = []
    for t in toks:
        if out:
            out.append(Tok("ws", " "))
        out.append(t)
    return out


def _sysvars(toks, info):
    """@@ROWCOUNT & co. become a marker the executor fills in."""
    out = []
    for t in toks:
        if t.kind == "sysvar":
            info.setdefault("sysvars", set()).add(t.text)
            out.append(Tok("ident", "__sv_" + t.text[2:].lower()))
        else:
            out.append(t)
    return out


def translate_statement(toks, info):
    first = _upw(toks[0])
    toks = _sysvars(toks, info)
    if first in ("SELECT", "WITH") or toks[0].text == "(":
        return _select(toks, info)
    if first == "INSERT":
        return _insert(toks, info)
    if first == "UPDATE":
        return _update(toks, info)
    if first == "DELETE":
        return _delete(toks, info)
    if first == "TRUNCATE":
        return Stmt("dml", "TRUNCATE TABLE " + _table_name_pg(toks[2:]), curcmd=0xC4)
    if first == "BEGIN":
        if len(toks) > 1 and _upw(toks[1]) in ("TRAN", "TRANSACTION"):
            return Stmt("begin")
        raise TranslateError("BEGIN blocks are not supported")
    if first == "COMMIT":
        return Stmt("commit")
    if first == "ROLLBACK":
        return Stmt("rollback")
    if first == "SET":
        opt = _upw(toks[1]) if len(toks) > 1 else None
        val = toks[2].text if len(toks) > 2 else ""
        if opt == "LOCK_TIMEOUT":
            return Stmt("set", option="lock_timeout", value=int("".join(t.text for t in toks[2:])))
        if opt == "NOCOUNT":
            return Stmt("set", option="nocount", value=val.upper() == "ON")
        return Stmt("noop")
    if first in ("USE", "PRINT"):
        return Stmt("noop")
    if first == "CREATE":
        w2 = _upw(toks[1]) if len(toks) > 1 else None
        if w2 == "TABLE":
            return create_table(toks)
        if w2 in ("INDEX", "UNIQUE", "CLUSTERED", "NONCLUSTERED"):
            return _create_index(toks)
        raise TranslateError("CREATE %s is not supported" % w2)
    if first == "DROP" and len(toks) > 2 and _upw(toks[1]) == "TABLE":
        rest = toks[2:]
        ifex = ""
        if _upw(rest[0]) == "IF" and _upw(rest[1]) == "EXISTS":
            ifex, rest = "IF EXISTS ", rest[2:]
        name = _last_name(rest)
        return Stmt("ddl", "DROP TABLE %s%s" % (ifex, qi(name)), dropped=name, curcmd=0)
    if first == "BACKUP":
        # BACKUP DATABASE name TO DISK = 'path' [WITH ...]
        db = toks[2].text if len(toks) > 2 else ""
        path = None
        for i, t in enumerate(toks):
            if _upw(t) == "DISK":
                j = i + 1
                if j < len(toks) and toks[j].text == "=":
                    j += 1
                if j < len(toks) and toks[j].kind == "str":
                    path = toks[j].text[1:-1].replace("''", "'")
                elif j < len(toks) and toks[j].kind == "ident" and toks[j].text.startswith("__p_"):
                    return Stmt("backup", database=db, path=None, path_param=toks[j].text[4:])
                break
        if not path:
            raise TranslateError("BACKUP needs TO DISK = 'path'")
        return Stmt("backup", database=db, path=path, path_param=None)
    raise TranslateError("statement not supported: %s" % first)


def _last_name(toks):
    """dbo.Name / [dbo].[Name] -> Name"""
    name = None
    for t in toks:
        if t.kind in ("word", "ident"):
            name = t.text
        elif t.text != ".":
            break
    return name


def _table_name_pg(toks):
    return qi(_last_name(toks))


def _union_branches(node):
    if isinstance(node, exp.Union):
        return _union_branches(node.this) + _union_branches(node.expression)
    while isinstance(node, (exp.Subquery, exp.Paren)):
        node = node.this
    return [node if isinstance(node, exp.Select) else None]


def _item_type(sel, e, types):
    """The type of a select item of a UNION branch, as far as it can be told: a number, a
    CAST, or a column of one of the branch's tables."""
    e = e.unalias()
    if isinstance(e, exp.Literal) and not e.is_string:
        return "integer" if e.this.isdigit() else "numeric"
    if isinstance(e, exp.Cast):
        return e.to.copy()
    if isinstance(e, exp.Column) and types is not None and not isinstance(e.this, exp.Star):
        col = e.name.lower()
        qual = e.table.lower() if e.table else None
        for a, t in _from_targets(sel):
            if qual is None or qual == a:
                typ = types(t, col)
                if typ:
                    return typ
    return None


def _type_union_nulls(tree, types):
    """SQL Server types a bare NULL of a UNION branch by the other branches; PostgreSQL makes
    two untyped NULLs text and then fails on a number in a later branch. Bare NULLs are cast
    to the type a branch gives that column."""
    for u in list(tree.find_all(exp.Union)):
        branches = _union_branches(u)
        if None in branches or len({len(b.expressions) for b in branches}) != 1:
            continue
        for i in range(len(branches[0].expressions)):
            items = [b.expressions[i] for b in branches]
            nulls = [e for e in items if isinstance(e.unalias(), exp.Null)]
            if not nulls or len(nulls) == len(items):
                continue
            typ = None
            for b, e in zip(branches, items):
                if e not in nulls:
                    typ = _item_type(b, e, types)
                    if typ is not None:
                        break
            if typ is None:
                continue
            for e in nulls:
                dt = typ.copy() if isinstance(typ, exp.DataType) else exp.DataType.build(typ, dialect="postgres")
                cast = exp.Cast(this=exp.Null(), to=dt)
                if isinstance(e, exp.Alias):
                    e.set("this", cast)
                else:
                    e.replace(cast)


_NUMBER_TYPES = ("smallint", "integer", "int", "bigint", "numeric", "decimal", "double", "real", "float", "money")
_DT_COLON_MS = re.compile(r"^(\d{4}[/-]\d{1,2}[/-]\d{1,2}[ T]\d{1,2}:\d{2}:\d{2}):(\d{1,3})$")


_STRING_TYPES = ("varchar", "char", "bpchar", "text", "nvarchar", "nchar")
_STRING_FUNCS = {"RTRIM", "LTRIM", "LEFT", "RIGHT", "REPLACE", "SPACE", "REPLICATE"}


def _kind(typ):
    """'number', 'datetime' or 'string' for a type, else None."""
    if typ is None:
        return None
    s = (typ.sql(dialect="postgres") if isinstance(typ, exp.DataType) else str(typ)).lower()
    if s.startswith(("timestamp", "date")):
        return "datetime"
    if s.startswith(_NUMBER_TYPES):
        return "number"
    return "string" if s.startswith(_STRING_TYPES) else None


def _pick(kinds):
    """The kind of what takes the kinds of its parts: a number or datetime (the first) before a string."""
    kinds = [k for k in kinds if k]
    return next((k for k in kinds if k != "string"), kinds[0] if kinds else None)


def _expr_kind(e, types):
    """'number', 'datetime' or 'string' for an expression, as far as it can be told from literals, casts,
    the columns of its SELECT's tables (or derived tables) and what is built from them."""
    e = e.unalias()
    while isinstance(e, exp.Paren):
        e = e.this
    if isinstance(e, exp.Literal):
        return "string" if e.is_string else "number"
    if isinstance(e, (exp.Substring, exp.Upper, exp.Lower, exp.Trim)) or \
            (isinstance(e, exp.Anonymous) and str(e.this).upper() in _STRING_FUNCS):
        return "string"
    if isinstance(e, exp.Subquery) and isinstance(e.this, exp.Select) and e.this.expressions:
        return _expr_kind(e.this.expressions[0], types)
    if isinstance(e, exp.Neg):
        return _expr_kind(e.this, types)
    if isinstance(e, exp.Cast):
        return _kind(e.to)
    if isinstance(e, exp.Count):
        return "number"
    if isinstance(e, (exp.Sum, exp.Max, exp.Min, exp.Avg)):
        return _expr_kind(e.this, types)
    if isinstance(e, (exp.Add, exp.Sub, exp.Mul, exp.Div)):
        k = {_expr_kind(e.this, types), _expr_kind(e.expression, types)}
        return "number" if "number" in k else ("string" if "string" in k and isinstance(e, exp.Add) else None)
    if isinstance(e, exp.Case):
        branches = [i.args.get("true") for i in e.args.get("ifs") or []] + [e.args.get("default")]
        return _pick(_expr_kind(b, types) for b in branches if b is not None)
    if isinstance(e, exp.Coalesce) or (isinstance(e, exp.Anonymous) and str(e.this).upper() == "ISNULL"):
        args = [e.this] + list(e.expressions) if isinstance(e, exp.Coalesce) else list(e.expressions)
        return _pick(_expr_kind(a, types) for a in args)
    if isinstance(e, exp.Column) and types is not None and not isinstance(e.this, exp.Star):
        sel = e.parent
        while sel is not None and not isinstance(sel, exp.Select):
            sel = sel.parent
        if sel is None:
            return None
        col = e.name.lower()
        qual = e.table.lower() if e.table else None
        for a, t in _from_targets(sel):
            if qual is None or qual == a:
                k = _kind(types(t, col))
                if k:
                    return k
        frm = sel.args.get("from")
        items = (list(frm.expressions) if frm else []) + [j.this for j in sel.args.get("joins") or []]
        for it in items:
            if isinstance(it, exp.Subquery) and (qual is None or qual == (it.alias or "").lower()):
                k = _pick(_expr_kind(x, types) for b in _union_branches(it.this)
                          for x in (b.expressions if b is not None else []) if x.alias_or_name.lower() == col)
                if k:
                    return k
    return None


def _typed_empty(e, kind):
    """A '' (or all-blank) literal taken as SQL Server takes it against a number (0) or a
    datetime (1900-01-01); a datetime literal written hh:mm:ss:fff (milliseconds after a colon)."""
    lit = e.unalias() if isinstance(e, exp.Alias) else e
    if not (isinstance(lit, exp.Literal) and lit.is_string):
        return
    if lit.this.strip(" ") == "" and kind in ("number", "datetime"):
        lit.replace(exp.Literal.number(0) if kind == "number" else exp.Literal.string("1900-01-01 00:00:00"))
        return
    m = _DT_COLON_MS.match(lit.this) if kind == "datetime" else None
    if m:
        # milliseconds after a colon are thousandths; rounded to SQL Server's 1/300 seconds
        d = datetime.datetime.strptime(m.group(1).replace("-", "/").replace("T", " "), "%Y/%m/%d %H:%M:%S")
        d += datetime.timedelta(milliseconds=round(round(int(m.group(2)) * 0.3) / 0.3))
        lit.set("this", d.strftime("%Y-%m-%d %H:%M:%S.") + "%03d" % (d.microsecond // 1000))


def _type_empty_strings(tree, types):
    """SQL Server converts '' by itself where the other side of a CASE, a UNION column,
    ISNULL/COALESCE or a comparison is a number or a datetime; PostgreSQL refuses it."""
    if types is None:
        return
    for u in list(tree.find_all(exp.Union)):
        branches = _union_branches(u)
        if None in branches or len({len(b.expressions) for b in branches}) != 1:
            continue
        for i in range(len(branches[0].expressions)):
            items = [b.expressions[i] for b in branches]
            kind = _pick(_expr_kind(e, types) for e in items)
            for e in items:
                _typed_empty(e, kind)
    for c in list(tree.find_all(exp.Case)):
        kind = _expr_kind(c, types)
        for b in [i.args.get("true") for i in c.args.get("ifs") or []] + [c.args.get("default")]:
            if b is not None:
                _typed_empty(b, kind)
    for f in list(tree.find_all(exp.Coalesce, exp.Anonymous)):
        if isinstance(f, exp.Anonymous) and str(f.this).upper() != "ISNULL":
            continue
        kind = _expr_kind(f, types)
        for a in ([f.this] + list(f.expressions) if isinstance(f, exp.Coalesce) else list(f.expressions)):
            _typed_empty(a, kind)
    for c in list(tree.find_all(exp.EQ, exp.NEQ, exp.GT, exp.GTE, exp.LT, exp.LTE)):
        _typed_empty(c.expression, _expr_kind(c.this, types))
        _typed_empty(c.this, _expr_kind(c.expression, types))


def _pad_compare(tree, types):
    """SQL Server compares strings with =, <>, <, >, <=, >= (and BETWEEN, IN, CASE x WHEN) as if
    the shorter were padded with blanks: trailing blanks do not count (LIKE aside). PostgreSQL
    compares bpchar so, varchar and text not: string operands are compared as bpchar (a
    parameter or a literal takes the type of the other side)."""
    if types is None:
        return
    for c in list(tree.find_all(exp.EQ, exp.NEQ, exp.GT, exp.GTE, exp.LT, exp.LTE, exp.Between, exp.In, exp.Case)):
        if isinstance(c, exp.Case):
            ops = [c.this] + [i.this for i in c.args.get("ifs") or []] if c.this else []
        elif isinstance(c, exp.Between):
            ops = [c.this, c.args.get("low"), c.args.get("high")]
        elif isinstance(c, exp.In):
            ops = [c.this] + list(c.expressions)
        else:
            ops = [c.this, c.expression]
        kinds = []
        for o in sorted(ops, key=lambda o: not isinstance(o, exp.Literal)):  # literals first: quicker told
            kinds.append((o, _expr_kind(o, types)))
            if kinds[-1][1] in ("number", "datetime"):
                break
        else:
            strings = [o for o, k in kinds if k == "string" and not isinstance(o, exp.Literal)]
            if not strings and all(k or (isinstance(o, exp.Column) and o.name.startswith("__p_")) for o, k in kinds):
                # literals and parameters only: a literal as bpchar makes the others bpchar too
                strings = [o for o, k in kinds if k][:1]
            for o in strings:
                bp = exp.Cast(to=exp.Var(this="bpchar"))
                o.replace(bp)
                bp.set("this", o)


def _select(toks, info):
    tree = _tsql_parse(_text(toks))
    names = _output_names(tree)
    _type_union_nulls(tree, info.get("types"))
    _type_empty_strings(tree, info.get("types"))
    _pad_compare(tree, info.get("types"))
    sql = _pg(tree)
    lock = info.get("lock")
    if lock:
        if isinstance(tree, exp.Select) and not tree.args.get("joins") and len(tree.args["from"].expressions) == 1:
            sql += " FOR UPDATE"
        else:
            sql += " FOR UPDATE OF " + ", ".join(qi(x) for x in lock)
    s = Stmt("query", sql, names, curcmd=0xC1)
    s.lock = bool(lock)
    return s


_LITERAL_KINDS = {"str", "num"}


def _insert(toks, info):
    toks = list(toks)
    if len(toks) > 1 and _upw(toks[1]) != "INTO":
        toks.insert(1, Tok("word", "INTO"))
    # fast path: INSERT INTO t (cols) VALUES (literals), ...
    vi = _find_top(toks, "VALUES")
    if vi > 0 and all(t.kind in _LITERAL_KINDS or t.text in "(),+-" or _upw(t) == "NULL"
                      for t in toks[vi + 1:]):
        head = toks[2:vi]
        paren = next((k for k, t in enumerate(head) if t.text == "("), len(head))
        name = _last_name(head[:paren])
        cols = ""
        if paren < len(head):
            cols = " (" + ", ".join(qi(t.text) for t in head[paren:] if t.kind in ("word", "ident")) + ")"
        vals = toks[vi + 1:]
        types = info.get("types")
        if cols and types is not None:
            # '' or blanks stored into a number column: SQL Server stores 0
            names = [t.text for t in head[paren:] if t.kind in ("word", "ident")]
            k, depth = 0, 0
            for n, t in enumerate(vals):
                if t.text == "(":
                    depth += 1
                    k = 0 if depth == 1 else k
                elif t.text == ")":
                    depth -= 1
                elif t.text == "," and depth == 1:
                    k += 1
                elif t.kind == "str" and t.text[1:-1].strip(" ") == "" and k < len(names) \
                        and _kind(types(name, names[k].lower())) == "number":
                    vals[n] = Tok("num", "0")
        vals = "".join(" " + t.text if t.kind in _LITERAL_KINDS or t.kind == "word" else t.text
                       for t in vals)
        return Stmt("dml", "INSERT INTO %s%s VALUES%s" % (qi(name), cols, vals), curcmd=0xC3)
    tree = _tsql_parse(_text(toks))
    if isinstance(tree, exp.Insert) and isinstance(tree.expression, exp.Values) and isinstance(tree.this, exp.Schema):
        tbl = tree.this.this.name
        kinds = [_kind(info["types"](tbl, c.name.lower())) if info.get("types") else None
                 for c in tree.this.expressions]
        for row in tree.expression.expressions:
            for e, kind in zip(row.expressions, kinds):
                _typed_empty(e, kind)
    # INSERT ... SELECT '' AS col: SQL Server converts '' to the column's type (1900-01-01 for a date);
    # typed as text it goes through the assignment casts of support.sql
    sel = tree.expression if isinstance(tree, exp.Insert) else None
    _pad_compare(tree, info.get("types"))
    if isinstance(sel, exp.Select):
        for e in sel.expressions:
            lit = e.this if isinstance(e, exp.Alias) else e
            if _is_empty_string(lit):
                lit.replace(exp.Cast(this=lit.copy(), to=exp.DataType.build("TEXT")))
    return Stmt("dml", _pg(tree), curcmd=0xC3)


def _from_targets(sel):
    """(alias_lower, table_lower) of the tables of a FROM clause incl. joins."""
    out = []
    frm = sel.args.get("from")
    items = list(frm.expressions) if frm else []
    for j in sel.args.get("joins") or []:
        items.append(j.this)
    for it in items:
        if isinstance(it, exp.Table):
            out.append(((it.alias or it.name).lower(), it.name.lower()))
    return out


def _from_sql(sel):
    frm = sel.args.get("from")
    parts = [", ".join(_piece(e) for e in frm.expressions)]
    for j in sel.args.get("joins") or []:
        parts.append(_piece(j))
    return " ".join(parts)


def _update(toks, info):
    si = _find_top(toks, "SET")
    if si < 0:
        raise TranslateError("UPDATE without SET")
    target = _last_name(toks[1:si])
    fi = _find_top(toks, "FROM", si)
    wi = _find_top(toks, "WHERE", si)
    set_end = min(x for x in (fi, wi, len(toks)) if x >= 0)
    assigns = _split_commas(toks[si + 1:set_end])
    lhs, rhs = [], []
    for a in assigns:
        k = next((i for i, t in enumerate(a) if t.text == "="), -1)
        if k < 1:
            raise TranslateError("SET item not understood")
        lhs.append(_last_name_any(a[:k]))
        rhs.append(_text(a[k + 1:]))
    from_text = _text(toks[fi + 1:(wi if wi > fi else len(toks))]) if fi >= 0 else None
    where_text = _text(toks[wi + 1:]) if wi >= 0 else None
    sel_text = "SELECT " + ", ".join(rhs)
    sel_text += " FROM " + (from_text if from_text else _text(toks[1:si]))
    if where_text:
        sel_text += " WHERE " + where_text
    sel = _tsql_parse(sel_text)
    types = info.get("types")
    _type_empty_strings(sel, types)
    if types is not None:
        # SET col = '' (or blanks) on a number column: SQL Server stores 0
        tname = next((t for a, t in _from_targets(sel) if target.lower() in (a, t)), target)
        for l, r in zip(lhs, sel.expressions):
            _typed_empty(r, _kind(types(tname, l.lower())))
    _pad_compare(sel, types)
    sets = ", ".join("%s = %s" % (qi(l), _piece(r)) for l, r in zip(lhs, sel.expressions))
    where = sel.args.get("where")
    where_sql = _piece(where.this) if where else None
    if from_text is None:
        sql = "UPDATE %s SET %s" % (qi(target), sets)
        if where_sql:
            sql += " WHERE " + where_sql
        return Stmt("dml", sql, curcmd=0xC5)
    alias = None
    tbl = None
    for a, t in _from_targets(sel):
        if a == target.lower():
            alias, tbl = a, t
            break
    if alias is None:
        for a, t in _from_targets(sel):
            if t == target.lower():
                alias, tbl = a, t
                break
    if alias is None:
        sql = "UPDATE %s SET %s FROM %s" % (qi(target), sets, _from_sql(sel))
        if where_sql:
            sql += " WHERE " + where_sql
        return Stmt("dml", sql, curcmd=0xC5)
    _qualify(sel, alias, tbl, info)
    sets = ", ".join("%s = %s" % (qi(l), _piece(r)) for l, r in zip(lhs, sel.expressions))
    where = sel.args.get("where")
    where_sql = _piece(where.this) if where else None
    cond = '"__t".ctid = %s.ctid' % qi(alias)
    if where_sql:
        cond += " AND (%s)" % where_sql
    sql = 'UPDATE %s AS "__t" SET %s FROM %s WHERE %s' % (qi(tbl), sets, _from_sql(sel), cond)
    return Stmt("dml", sql, curcmd=0xC5)


def _qualify(sel, alias, table, info):
    """UPDATE/DELETE ... FROM become "UPDATE t AS __t ... FROM <the FROM clause>": a column
    written without table that belongs to the target is qualified with the target's alias in
    the FROM clause, else PostgreSQL finds it twice."""
    columns = info.get("columns")
    cols = columns(table) if columns else None
    if not cols:
        return
    for col in list(sel.find_all(exp.Column)):
        if col.table or col.name.lower() not in cols:
            continue
        p = col.parent
        nested = False
        while p is not None and p is not sel:
            if isinstance(p, (exp.Select, exp.Subquery)):
                nested = True
                break
            p = p.parent
        if not nested:
            col.set("table", exp.to_identifier(alias))


def _last_name_any(toks):
    name = None
    for t in toks:
        if t.kind in ("word", "ident"):
            name = t.text
    return name


def _delete(toks, info):
    i = 1
    if i < len(toks) and _upw(toks[i]) == "FROM":
        i += 1
    fi = _find_top(toks, "FROM", i)
    wi = _find_top(toks, "WHERE", i)
    tend = min(x for x in (fi, wi, len(toks)) if x >= 0)
    target = _last_name(toks[i:tend])
    from_text = _text(toks[fi + 1:(wi if wi > fi else len(toks))]) if fi >= 0 else None
    where_text = _text(toks[wi + 1:]) if wi >= 0 else None
    sel_text = "SELECT 1 FROM " + (from_text if from_text else _text(toks[i:tend]))
    if where_text:
        sel_text += " WHERE " + where_text
    sel = _tsql_parse(sel_text)
    _pad_compare(sel, info.get("types"))
    where = sel.args.get("where")
    where_sql = _piece(where.this) if where else None
    if from_text is None:
        sql = "DELETE FROM %s" % qi(target)
        if where_sql:
            sql += " WHERE " + where_sql
        return Stmt("dml", sql, curcmd=0xC4)
    alias = tbl = None
    for a, t in _from_targets(sel):
        if a == target.lower() or (alias is None and t == target.lower()):
            alias, tbl = a, t
            if a == target.lower():
                break
    if alias is None:
        raise TranslateError("DELETE target %s not in its FROM clause" % target)
    _qualify(sel, alias, tbl, info)
    where = sel.args.get("where")
    where_sql = _piece(where.this) if where else None
    cond = '"__t".ctid = %s.ctid' % qi(alias)
    if where_sql:
        cond += " AND (%s)" % where_sql
    sql = 'DELETE FROM %s AS "__t" USING %s WHERE %s' % (qi(tbl), _from_sql(sel), cond)
    return Stmt("dml", sql, curcmd=0xC4)


# ---------------------------------------------------------------- CREATE TABLE
_TYPE_MAP = {
    "NVARCHAR": "varchar", "VARCHAR": "varchar", "NCHAR": "char", "CHAR": "char",
    "INT": "integer", "INTEGER": "integer", "SMALLINT": "smallint", "TINYINT": "smallint",
    "BIGINT": "bigint", "BIT": "smallint", "DECIMAL": "numeric", "NUMERIC": "numeric",
    "MONEY": "numeric(19,4)", "SMALLMONEY": "numeric(10,4)", "FLOAT": "double precision",
    "REAL": "real", "DATETIME": "timestamp(3)", "SMALLDATETIME": "timestamp(0)",
    "DATETIME2": "timestamp", "DATE": "date", "TIME": "time", "VARBINARY": "bytea",
    "BINARY": "bytea", "IMAGE": "bytea", "TEXT": "text", "NTEXT": "text",
    "UNIQUEIDENTIFIER": "uuid", "XML": "text", "TIMESTAMP": "bytea", "ROWVERSION": "bytea",
}


def _map_type(name, args):
    u = name.upper()
    if u not in _TYPE_MAP:
        raise TranslateError("column type %s not supported" % name)
    pg = _TYPE_MAP[u]
    prec = scale = maxlen = None
    if u in ("NVARCHAR", "VARCHAR", "NCHAR", "CHAR"):
        if args and args[0].upper() == "MAX":
            pg = "text"
        else:
            maxlen = int(args[0]) if args else (30 if u.endswith("VARCHAR") else 1)
            pg = "%s(%d)" % (pg, maxlen)
    elif u in ("DECIMAL", "NUMERIC"):
        prec = int(args[0]) if args else 18
        scale = int(args[1]) if len(args) > 1 else 0
        pg = "numeric(%d,%d)" % (prec, scale)
    elif u == "MONEY":
        prec, scale = 19, 4
    elif u == "SMALLMONEY":
        prec, scale = 10, 4
    elif u == "FLOAT" and args and int(args[0]) <= 24:
        pg = "real"
    return pg, prec, scale, maxlen


def declared_pg_type(typ, prec, scale):
    """The PostgreSQL type of a column declared with T-SQL type typ (no length)."""
    u = typ.upper()
    if u in ("DECIMAL", "NUMERIC") and prec:
        return "numeric(%d,%d)" % (prec, scale or 0)
    pg = _TYPE_MAP.get(u)
    if pg == "char":
        return "bpchar"
    return pg


def _expr_pg(toks):
    sel = _tsql_parse("SELECT " + _text(toks))
    return _piece(sel.expressions[0])


def create_table(toks):
    p = next(i for i, t in enumerate(toks) if t.text == "(")
    name = _last_name(toks[2:p])
    depth = 0
    end = p
    for i in range(p, len(toks)):
        if toks[i].text == "(":
            depth += 1
        elif toks[i].text == ")":
            depth -= 1
            if depth == 0:
                end = i
                break
    items = _split_commas(toks[p + 1:end])
    defs, cols, keyed, texts = [], [], [], set()
    for it in items:
        w = _upw(it[0])
        if w in ("CONSTRAINT", "PRIMARY", "UNIQUE"):
            k = 0
            if w == "CONSTRAINT":
                k = 2
            kw = _upw(it[k])
            if kw == "PRIMARY":
                kind = "PRIMARY KEY"
            elif kw == "UNIQUE":
                kind = "UNIQUE"
            else:
                continue  # CHECK / FOREIGN KEY: not needed here
            po = next(i for i, t in enumerate(it) if t.text == "(")
            keys = [t.text for t in it[po:] if t.kind in ("word", "ident") and _upw(t) not in ("ASC", "DESC")]
            defs.append("%s (%s)" % (kind, ", ".join(qi(c) for c in keys)))
            keyed.append(keys)
            continue
        if w in ("FOREIGN", "CHECK", "INDEX"):
            continue
        cname = it[0].text
        tname = it[1].text
        j = 2
        args = []
        if j < len(it) and it[j].text == "(":
            j += 1
            while it[j].text != ")":
                if it[j].text != ",":
                    args.append(it[j].text)
                j += 1
            j += 1
        pgtype, prec, scale, maxlen = _map_type(tname, args)
        if pgtype.startswith(("varchar", "text")):
            texts.add(cname.lower())
        parts = [qi(cname), pgtype]
        rest = it[j:]
        k = 0
        while k < len(rest):
            u = _upw(rest[k])
            if u == "NOT" and k + 1 < len(rest) and _upw(rest[k + 1]) == "NULL":
                parts.append("NOT NULL")
                k += 2
            elif u == "NULL":
                parts.append("NULL")
                k += 1
            elif u == "COLLATE":
                k += 2
            elif u == "CONSTRAINT":
                k += 2
            elif u == "IDENTITY":
                parts.append("GENERATED BY DEFAULT AS IDENTITY")
                k += 1
                if k < len(rest) and rest[k].text == "(":
                    while rest[k].text != ")":
                        k += 1
                    k += 1
            elif u == "PRIMARY":
                parts.append("PRIMARY KEY")
                k += 2
                while k < len(rest) and _upw(rest[k]) in ("CLUSTERED", "NONCLUSTERED"):
                    k += 1
            elif u == "DEFAULT":
                k += 1
                d = []
                depth = 0
                while k < len(rest):
                    t = rest[k]
                    if depth == 0 and _upw(t) in ("NOT", "NULL", "CONSTRAINT", "PRIMARY", "COLLATE", "IDENTITY") and d:
                        break
                    if t.text == "(":
                        depth += 1
                    elif t.text == ")":
                        depth -= 1
                    d.append(t)
                    k += 1
                parts.append("DEFAULT " + _expr_pg(d))
            else:
                k += 1
        defs.append(" ".join(parts))
        cols.append((cname, tname.lower(), prec, scale, maxlen))
    sql = "CREATE TABLE %s (%s)" % (qi(name), ", ".join(defs))
    for keys in keyed:
        # the key again with its varchar columns as bpchar, as _pad_compare compares them
        if texts & {c.lower() for c in keys}:
            sql += "; CREATE INDEX ON %s (%s)" % (qi(name), ", ".join(
                "(%s::bpchar)" % qi(c) if c.lower() in texts else qi(c) for c in keys))
    return Stmt("ddl", sql, created=(name, cols), curcmd=0)


def _create_index(toks):
    # CREATE [UNIQUE] [NON]CLUSTERED INDEX name ON table (cols)
    uniq = any(_upw(t) == "UNIQUE" for t in toks[:4])
    ii = next(i for i, t in enumerate(toks) if _upw(t) == "INDEX")
    oi = _find_top(toks, "ON", ii)
    iname = toks[ii + 1].text
    po = next(i for i in range(oi, len(toks)) if toks[i].text == "(")
    tname = _last_name(toks[oi + 1:po])
    pc = next(i for i in range(po, len(toks)) if toks[i].text == ")")
    cols = [t for t in toks[po + 1:pc] if t.kind in ("word", "ident")]
    colsql = []
    for t in cols:
        if _upw(t) in ("ASC", "DESC"):
            colsql[-1] += " " + t.text.upper()
        else:
            colsql.append(qi(t.text))
    sql = "CREATE %sINDEX %s ON %s (%s)" % ("UNIQUE " if uniq else "", qi(tname + "_" + iname),
                                           qi(tname), ", ".join(colsql))
    return Stmt("ddl", sql, curcmd=0)


# ---------------------------------------------------------------- parameters
def bind_params(sql, params):
    """Replaces the "__p_x" markers by psycopg2 placeholders (and doubles other %)."""
    sql = sql.replace("%", "%%")
    return re.sub(r'"__p_(\w+)"', lambda m: "%%(%s)s" % m.group(1), sql)


def split_go(text):
    """Batches of a T-SQL script: separated by lines holding only GO."""
    batches, cur = [], []
    for line in text.splitlines():
        if line.strip().upper() == "GO":
            batches.append("\n".join(cur))
            cur = []
        else:
            cur.append(line)
    batches.append("\n".join(cur))
    return [b for b in batches if b.strip()]
