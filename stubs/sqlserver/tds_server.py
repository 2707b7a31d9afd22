# Stand-in for SQL Server (not available here): a small TDS 7.4 server that System.Data.SqlClient
# (Mono) logs in to, running the program's T-SQL on a local PostgreSQL after translating it
# (translate.py).
#
# Protocol: PRELOGIN (answered with encryption NOT_SUP), LOGIN7 (the database named in the
# login; a login to the licence database "AmazonInfo" always fails with 18456), SQL batches,
# transaction-manager requests (begin/commit/rollback of SqlTransaction), RPC sp_executesql
# (parameterised SQL), attention. Results go back as typed columns, DONE row counts and SQL
# Server error numbers (2627/2601 duplicate key, 1222 lock time-out, 208 invalid object, ...).
#
# Databases: a login naming a database that PostgreSQL lacks creates it (lower-case name) and
# loads the T-SQL files of the db/ folder through the translator: db/schema*.sql, then
# db/data*.sql, sorted, batches split at lines holding only GO (db/<DbName>/ instead, when such
# a folder exists).
#
# PostgreSQL access: TCP 127.0.0.1:5432 as the local role "mssql_standin", password
# "mssql_standin" (a superuser, made by start.sh); override with PGHOST/PGPORT/PGUSER/PGPASSWORD.
# The SQL Server login user and password are not checked.
#
# Usage: /usr/bin/python3 tds_server.py [--port N] [--prepare DbName ...]
#        (port also from MSSQL_PORT, default 1433; --prepare creates those databases before
#        listening, and makes them again when the db/ files they came from have changed)
import datetime
import decimal
import hashlib
import os
import queue
import re
import socketserver
import struct
import subprocess
import sys
import threading
import time
import traceback
import uuid

import psycopg2
import psycopg2.errors
import psycopg2.extensions

sys.dont_write_bytecode = True
sys.path.insert(0, os.path.dirname(os.path.abspath(__file__)))
import translate  # noqa: E402

HERE = os.path.dirname(os.path.abspath(__file__))
REPO = os.path.abspath(os.path.join(HERE, "..", ".."))
DB_DIR = os.environ.get("MSSQL_DB_DIR", os.path.join(REPO, "db"))
LICENCE_DB = "amazoninfo"
PG = dict(host=os.environ.get("PGHOST", "127.0.0.1"), port=int(os.environ.get("PGPORT", "5432")),
          user=os.environ.get("PGUSER", "mssql_standin"),
          password=os.environ.get("PGPASSWORD", "mssql_standin"))
DEFAULT_LOCK_TIMEOUT_MS = int(os.environ.get("MSSQL_LOCK_TIMEOUT_MS", "9000"))
SERVER_NAME = "localhost"

# psycopg2: numeric as Decimal (default), keep dates/times as Python objects (default)
psycopg2.extensions.register_type(psycopg2.extensions.UNICODE)


def log(*a):
    print(time.strftime("%H:%M:%S"), *a, file=sys.stderr, flush=True)


# ---------------------------------------------------------------- TDS constants
PKT_SQLBATCH, PKT_RPC, PKT_REPLY, PKT_ATTN, PKT_TM, PKT_LOGIN7, PKT_PRELOGIN = 1, 3, 4, 6, 14, 16, 18
TDS_VERSION = 0x74000004
COLLATION = bytes([0x11, 0x04, 0x10, 0x00, 0x00])   # Japanese_CI_AS (LCID 0x411, ignore case)
DONE_MORE, DONE_ERROR, DONE_INXACT, DONE_COUNT, DONE_ATTN = 0x1, 0x2, 0x4, 0x10, 0x20


def b_varchar(s):
    b = s.encode("utf-16-le")
    return bytes([len(s)]) + b


def us_varchar(s):
    b = s.encode("utf-16-le")
    return struct.pack("<H", len(b) // 2) + b


class SqlError(Exception):
    def __init__(self, number, message, severity=16, state=1):
        super().__init__(message)
        self.number = number
        self.message = message
        self.severity = severity
        self.state = state


# ---------------------------------------------------------------- result encoding
DT_1900 = datetime.datetime(1900, 1, 1)
D_0001 = datetime.date(1, 1, 1)


class Col:
    def __init__(self, name, kind, prec=0, scale=0, size=0):
        self.name, self.kind, self.prec, self.scale, self.size = name, kind, prec, scale, size

    def meta(self):
        k = self.kind
        if k == "int":
            t = bytes([0x26, self.size])
        elif k == "bit":
            t = bytes([0x68, 1])
        elif k == "float":
            t = bytes([0x6D, self.size])
        elif k == "decimal":
            t = bytes([0x6A, 17, self.prec, self.scale])
        elif k == "datetime":
            t = bytes([0x6F, 8])
        elif k == "date":
            t = bytes([0x28])
        elif k == "nvarchar":
            t = bytes([0xE7]) + struct.pack("<H", self.size) + COLLATION
        elif k == "varbinary":
            t = bytes([0xA5]) + struct.pack("<H", self.size)
        else:
            raise ValueError(k)
        return struct.pack("<IH", 0, 0x0001 | 0x0008) + t + b_varchar(self.name)

    def value(self, v):
        k = self.kind
        if k == "int":
            if v is None:
                return b"\x00"
            fmt = {1: "<B", 2: "<h", 4: "<i", 8: "<q"}[self.size]
            return bytes([self.size]) + struct.pack(fmt, int(v))
        if k == "bit":
            return b"\x00" if v is None else bytes([1, 1 if v else 0])
        if k == "float":
            if v is None:
                return b"\x00"
            return bytes([self.size]) + struct.pack("<d" if self.size == 8 else "<f", float(v))
        if k == "decimal":
            if v is None:
                return b"\x00"
            d = decimal.Decimal(v)
            n = int((d.scaleb(self.scale)).to_integral_value(rounding=decimal.ROUND_HALF_UP))
            return bytes([17, 1 if n >= 0 else 0]) + abs(n).to_bytes(16, "little")
        if k == "datetime":
            if v is None:
                return b"\x00"
            if not isinstance(v, datetime.datetime):
                v = datetime.datetime(v.year, v.month, v.day)
            delta = v - DT_1900
            days = delta.days
            secs = delta.seconds
            ticks = secs * 300 + int(round(v.microsecond * 300 / 1e6))
            if ticks >= 86400 * 300:
                days, ticks = days + 1, 0
            return bytes([8]) + struct.pack("<iI", days, ticks)
        if k == "date":
            if v is None:
                return b"\x00"
            if isinstance(v, datetime.datetime):
                v = v.date()
            return bytes([3]) + (v - D_0001).days.to_bytes(3, "little")
        if k == "nvarchar":
            if self.size == 0xFFFF:
                if v is None:
                    return b"\xff" * 8
                b = str(v).encode("utf-16-le")
                return struct.pack("<QI", len(b), len(b)) + b + b"\x00\x00\x00\x00" if b else \
                    struct.pack("<QI", 0, 0)
            if v is None:
                return b"\xff\xff"
            b = str(v).encode("utf-16-le")
            return struct.pack("<H", len(b)) + b
        if k == "varbinary":
            if self.size == 0xFFFF:
                if v is None:
                    return b"\xff" * 8
                b = bytes(v)
                return struct.pack("<QI", len(b), len(b)) + b + b"\x00\x00\x00\x00" if b else \
                    struct.pack("<QI", 0, 0)
            if v is None:
                return b"\xff\xff"
            b = bytes(v)
            return struct.pack("<H", len(b)) + b
        raise ValueError(k)


# PostgreSQL type OIDs
OID_BOOL, OID_BYTEA, OID_INT8, OID_INT2, OID_INT4, OID_OID = 16, 17, 20, 21, 23, 26
OID_FLOAT4, OID_FLOAT8, OID_NUMERIC, OID_MONEY = 700, 701, 1700, 790
OID_DATE, OID_TIMESTAMP, OID_TIMESTAMPTZ = 1082, 1114, 1184


def _dec_scale(v):
    t = v.as_tuple()
    return max(0, -t.exponent) if isinstance(t.exponent, int) else 0


def build_columns(desc, rows, names, catalog):
    cols = []
    for i, d in enumerate(desc):
        meta = catalog.get((d.table_oid, d.table_column)) if d.table_oid else None
        # name: as the query wrote it, else as the table declares it
        if isinstance(names, list) and len(names) == len(desc):
            name = names[i]
        else:
            name = None
            if isinstance(names, dict):
                name = names.get(d.name)
            # the table's spelling only where the output keeps the table column's name
            # (SELECT WK.* over a subquery reports the source column even under an alias)
            if name is None and meta and meta[0].lower() == d.name:
                name = meta[0]
            if name is None:
                name = d.name
        if name.startswith("__sv_") or name == "?column?":
            name = ""
        tc = d.type_code
        ttype = meta[1] if meta else None
        vals = [r[i] for r in rows]
        if tc == OID_BOOL:
            c = Col(name, "bit")
        elif tc == OID_INT2:
            c = Col(name, "bit") if ttype == "bit" else Col(name, "int", size=1 if ttype == "tinyint" else 2)
        elif tc == OID_INT4 or tc == OID_OID:
            c = Col(name, "int", size=4)
        elif tc == OID_INT8:
            # COUNT/SUM of int give bigint here but int in SQL Server
            if ttype is None and all(v is None or -2**31 <= v < 2**31 for v in vals):
                c = Col(name, "int", size=4)
            else:
                c = Col(name, "int", size=8)
        elif tc == OID_FLOAT4:
            c = Col(name, "float", size=4)
        elif tc == OID_FLOAT8:
            c = Col(name, "float", size=8)
        elif tc in (OID_NUMERIC, OID_MONEY):
            if meta and meta[2] is not None:
                c = Col(name, "decimal", prec=meta[2], scale=meta[3] or 0)
            else:
                scale = 0
                ints = 1
                for v in vals:
                    if v is not None:
                        v = decimal.Decimal(v)
                        scale = max(scale, _dec_scale(v))
                        ints = max(ints, len(str(abs(int(v)))))
                scale = min(scale, max(0, 38 - ints))
                c = Col(name, "decimal", prec=38, scale=scale)
        elif tc == OID_DATE:
            c = Col(name, "date")
        elif tc in (OID_TIMESTAMP, OID_TIMESTAMPTZ):
            c = Col(name, "datetime")
        elif tc == OID_BYTEA:
            big = any(v is not None and len(v) > 8000 for v in vals)
            c = Col(name, "varbinary", size=0xFFFF if big or (ttype in ("image", "varbinary")) else 8000)
        else:
            big = any(v is not None and len(str(v)) > 4000 for v in vals)
            if meta and meta[4] and not big:
                size = min(meta[4], 4000) * 2
            elif big or ttype in ("text", "ntext"):
                size = 0xFFFF
            else:
                size = 8000
            c = Col(name, "nvarchar", size=size)
        cols.append(c)
    return cols


# ---------------------------------------------------------------- parameter decoding
def _read_plp(buf, pos):
    total = struct.unpack_from("<Q", buf, pos)[0]
    pos += 8
    if total == 0xFFFFFFFFFFFFFFFF:
        return None, pos
    parts = []
    while True:
        n = struct.unpack_from("<I", buf, pos)[0]
        pos += 4
        if n == 0:
            break
        parts.append(buf[pos:pos + n])
        pos += n
    return b"".join(parts), pos


def _decimal_from(data, scale):
    sign = data[0]
    n = int.from_bytes(data[1:], "little")
    d = decimal.Decimal(n).scaleb(-scale)
    return d if sign == 1 else -d


def _time_from(data, scale):
    n = int.from_bytes(data, "little")
    us = n * 10 ** 6 // 10 ** scale
    return datetime.timedelta(microseconds=us)


def read_param_value(buf, pos):
    """TYPE_INFO + value of one RPC parameter -> (python value, declared type, pos)."""
    t = buf[pos]
    pos += 1
    fixed = {0x30: 1, 0x32: 1, 0x34: 2, 0x38: 4, 0x3A: 4, 0x3B: 4, 0x3C: 8, 0x3D: 8, 0x3E: 8,
             0x7A: 4, 0x7F: 8}
    if t == 0x1F:
        return None, "null", pos
    if t in fixed:
        n = fixed[t]
        data = buf[pos:pos + n]
        return _fixed_value(t, data), "fixed", pos + n
    if t in (0x26, 0x68, 0x6D, 0x6E, 0x6F, 0x24, 0x25, 0x2D, 0x27, 0x2F):
        pos += 1  # max length
        n = buf[pos]
        pos += 1
        data = buf[pos:pos + n]
        pos += n
        if n == 0:
            return None, "n", pos
        if t == 0x26:
            return int.from_bytes(data, "little", signed=True), "int", pos
        if t == 0x68:
            return 1 if data[0] else 0, "bit", pos
        if t == 0x6D:
            return struct.unpack("<d" if n == 8 else "<f", data)[0], "float", pos
        if t == 0x6E:
            return _fixed_value(0x3C if n == 8 else 0x7A, data), "money", pos
        if t == 0x6F:
            return _fixed_value(0x3D if n == 8 else 0x3A, data), "datetime", pos
        if t == 0x24:
            return str(uuid.UUID(bytes_le=bytes(data))), "guid", pos
        if t in (0x25, 0x2D):
            return bytes(data), "binary", pos
        return data.decode("cp932", "replace"), "char", pos
    if t in (0x6A, 0x6C, 0x37, 0x3F):
        pos += 1
        _prec, scale = buf[pos], buf[pos + 1]
        pos += 2
        n = buf[pos]
        pos += 1
        data = buf[pos:pos + n]
        pos += n
        return (None if n == 0 else _decimal_from(data, scale)), "decimal", pos
    if t == 0x28:
        n = buf[pos]
        pos += 1
        data = buf[pos:pos + n]
        pos += n
        if n == 0:
            return None, "date", pos
        return D_0001 + datetime.timedelta(days=int.from_bytes(data, "little")), "date", pos
    if t in (0x29, 0x2A, 0x2B):
        scale = buf[pos]
        pos += 1
        n = buf[pos]
        pos += 1
        data = buf[pos:pos + n]
        pos += n
        if n == 0:
            return None, "time", pos
        tlen = n - (3 if t != 0x29 else 0) - (2 if t == 0x2B else 0)
        tm = _time_from(data[:tlen], scale)
        if t == 0x29:
            return str((datetime.datetime.min + tm).time()), "time", pos
        days = int.from_bytes(data[tlen:tlen + 3], "little")
        return datetime.datetime(1, 1, 1) + datetime.timedelta(days=days) + tm, "datetime2", pos
    if t in (0xA5, 0xA7, 0xAD, 0xAF, 0xE7, 0xEF):
        maxlen = struct.unpack_from("<H", buf, pos)[0]
        pos += 2
        if t in (0xA7, 0xAF, 0xE7, 0xEF):
            pos += 5  # collation
        if maxlen == 0xFFFF:
            data, pos = _read_plp(buf, pos)
        else:
            n = struct.unpack_from("<H", buf, pos)[0]
            pos += 2
            if n == 0xFFFF:
                data = None
            else:
                data = bytes(buf[pos:pos + n])
                pos += n
        if data is None:
            return None, "str", pos
        if t in (0xE7, 0xEF):
            return data.decode("utf-16-le"), "nvarchar", pos
        if t in (0xA7, 0xAF):
            return data.decode("cp932", "replace"), "varchar", pos
        return data, "binary", pos
    if t in (0x22, 0x23, 0x63):
        pos += 4
        if t != 0x22:
            pos += 5
        n = struct.unpack_from("<i", buf, pos)[0]
        pos += 4
        if n < 0:
            return None, "text", pos
        data = bytes(buf[pos:pos + n])
        pos += n
        if t == 0x63:
            return data.decode("utf-16-le"), "ntext", pos
        if t == 0x23:
            return data.decode("cp932", "replace"), "text", pos
        return data, "image", pos
    raise SqlError(8009, "The incoming TDS RPC protocol stream is incorrect: type 0x%02X not supported." % t)


def _fixed_value(t, data):
    if t == 0x30:
        return data[0]
    if t == 0x32:
        return 1 if data[0] else 0
    if t == 0x34:
        return struct.unpack("<h", data)[0]
    if t == 0x38:
        return struct.unpack("<i", data)[0]
    if t == 0x7F:
        return struct.unpack("<q", data)[0]
    if t == 0x3B:
        return struct.unpack("<f", data)[0]
    if t == 0x3E:
        return struct.unpack("<d", data)[0]
    if t == 0x3C:
        hi, lo = struct.unpack("<iI", data)
        return decimal.Decimal((hi << 32) | lo).scaleb(-4)
    if t == 0x7A:
        return decimal.Decimal(struct.unpack("<i", data)[0]).scaleb(-4)
    if t == 0x3D:
        days, ticks = struct.unpack("<iI", data)
        return DT_1900 + datetime.timedelta(days=days, milliseconds=round(ticks * 10 / 3))
    if t == 0x3A:
        days, mins = struct.unpack("<HH", data)
        return DT_1900 + datetime.timedelta(days=days, minutes=mins)
    raise ValueError(t)


# ---------------------------------------------------------------- databases
_create_lock = threading.Lock()
_support_sql = open(os.path.join(HERE, "support.sql"), encoding="utf-8").read()


def pg_connect(dbname):
    conn = psycopg2.connect(dbname=dbname, **PG)
    conn.autocommit = True
    return conn


def ensure_database(name):
    """Creates the PostgreSQL database for a SQL Server database name when it is missing."""
    pgname = name.lower()
    with _create_lock:
        adm = pg_connect("postgres")
        try:
            cur = adm.cursor()
            cur.execute("SELECT 1 FROM pg_database WHERE datname = %s", (pgname,))
            if cur.fetchone():
                if pgname not in _checked:
                    install_support(pgname)
                    _checked.add(pgname)
                return pgname
            log("creating database", pgname)
            cur.execute('CREATE DATABASE "%s" TEMPLATE template0 ENCODING \'UTF8\' '
                        'LC_COLLATE \'C\' LC_CTYPE \'C.UTF-8\'' % pgname.replace('"', '""'))
        finally:
            adm.close()
        try:
            load_database(pgname, name)
        except Exception:
            adm = pg_connect("postgres")
            adm.cursor().execute('DROP DATABASE IF EXISTS "%s"' % pgname.replace('"', '""'))
            adm.close()
            raise
    return pgname


_checked = set()
_support_version = hashlib.sha1(_support_sql.encode("utf-8")).hexdigest()


def install_support(pgname):
    """(Re)installs support.sql in a database whose copy is missing or older."""
    conn = pg_connect(pgname)
    try:
        cur = conn.cursor()
        cur.execute("SELECT to_regclass('tsql.version') IS NOT NULL")
        if cur.fetchone()[0]:
            cur.execute("SELECT v FROM tsql.version")
            row = cur.fetchone()
            if row and row[0] == _support_version:
                return
        cur.execute("BEGIN")
        cur.execute(_support_sql)
        cur.execute("DELETE FROM tsql.version")
        cur.execute("INSERT INTO tsql.version (v) VALUES (%s)", (_support_version,))
        cur.execute("COMMIT")
        cur.execute('ALTER DATABASE "%s" SET search_path = public, sys' % pgname.replace('"', '""'))
    finally:
        conn.close()


def db_files(name):
    folder = DB_DIR
    for cand in (name, name.lower()):
        sub = os.path.join(DB_DIR, cand)
        if os.path.isdir(sub):
            folder = sub
            break
    if not os.path.isdir(folder):
        return []
    names = os.listdir(folder)
    schema = sorted(n for n in names if n.lower().startswith("schema") and n.lower().endswith(".sql"))
    data = sorted(n for n in names if n.lower().startswith("data") and n.lower().endswith(".sql"))
    return [os.path.join(folder, n) for n in schema + data]


def source_hash(name):
    h = hashlib.sha1()
    for path in db_files(name):
        h.update(os.path.basename(path).encode("utf-8"))
        with open(path, "rb") as f:
            h.update(f.read())
    return h.hexdigest()


def refresh_database(name):
    """At start-up: a database made from older db/ files (or any, with MSSQL_FRESH set) is made again from the current ones."""
    pgname = name.lower()
    adm = pg_connect("postgres")
    try:
        cur = adm.cursor()
        cur.execute("SELECT 1 FROM pg_database WHERE datname = %s", (pgname,))
        if not cur.fetchone():
            return
        conn = pg_connect(pgname)
        try:
            c2 = conn.cursor()
            c2.execute("SELECT to_regclass('tsql.source') IS NOT NULL")
            old = None
            if c2.fetchone()[0]:
                c2.execute("SELECT h FROM tsql.source")
                row = c2.fetchone()
                old = row[0] if row else None
        finally:
            conn.close()
        if old == source_hash(name) and not os.environ.get("MSSQL_FRESH"):
            return
        log("making %s again from db/" % pgname)
        cur.execute('DROP DATABASE "%s" WITH (FORCE)' % pgname.replace('"', '""'))
    finally:
        adm.close()


def read_sql_file(path):
    raw = open(path, "rb").read()
    if raw.startswith(b"\xff\xfe") or raw.startswith(b"\xfe\xff"):
        return raw.decode("utf-16")
    return raw.decode("utf-8-sig")


def load_database(pgname, name):
    install_support(pgname)
    _checked.add(pgname)
    conn = pg_connect(pgname)
    cur = conn.cursor()
    cur.execute("SET search_path = public, sys")
    sess = Executor(conn, pgname)
    errors = 0
    for path in db_files(name):
        t0 = time.time()
        text = read_sql_file(path)
        cur.execute("BEGIN")
        n = 0
        for batch in translate.split_go(text):
            try:
                stmts = sess.translate(batch)
            except Exception as e:
                errors += 1
                log("load %s: %s\n  %s" % (os.path.basename(path), e, batch[:300]))
                continue
            for st in stmts:
                cur.execute("SAVEPOINT s")
                try:
                    sess.run_one(st, {}, cur)
                    cur.execute("RELEASE SAVEPOINT s")
                    n += 1
                except Exception as e:
                    cur.execute("ROLLBACK TO SAVEPOINT s")
                    errors += 1
                    log("load %s: %s\n  %s" % (os.path.basename(path), str(e).strip(), (st.sql or "")[:300]))
        cur.execute("COMMIT")
        log("loaded %s: %d statements in %.1fs" % (path, n, time.time() - t0))
    if errors:
        log("loading %s: %d statements failed (see above)" % (name, errors))
    cur.execute("CREATE TABLE tsql.source (h text)")
    cur.execute("INSERT INTO tsql.source (h) VALUES (%s)", (source_hash(name),))
    conn.close()


# ---------------------------------------------------------------- execution
PG_ERRORS = {
    "55P03": (1222, "Lock request time out period exceeded."),
    "40P01": (1205, "Transaction was deadlocked on lock resources with another process and has been chosen as the deadlock victim. Rerun the transaction."),
    "42P01": (208, "Invalid object name '%s'."),
    "42703": (207, "Invalid column name '%s'."),
    "23502": (515, "Cannot insert the value NULL into column '%s'; column does not allow nulls. INSERT fails."),
    "22001": (8152, "String or binary data would be truncated."),
    "22012": (8134, "Divide by zero error encountered."),
    "22003": (8115, "Arithmetic overflow error converting expression to data type numeric."),
    "22P02": (245, "Conversion failed: %s"),
    "22007": (241, "Conversion failed when converting date and/or time from character string."),
    "22008": (242, "The conversion of a varchar data type to a datetime data type resulted in an out-of-range value."),
    "42601": (102, "Incorrect syntax: %s"),
    "57014": (3617, "The query was cancelled."),
    "42P07": (2714, "There is already an object named '%s' in the database."),
}


def map_pg_error(e):
    code = getattr(e, "pgcode", None)
    msg = (getattr(e, "pgerror", None) or str(e)).strip().splitlines()[0] if str(e) else ""
    diag = getattr(e, "diag", None)
    if code == "23505":
        cname = diag.constraint_name or ""
        table = diag.table_name or ""
        detail = diag.message_detail or ""
        m = re.search(r"=\((.*)\) already exists", detail)
        keyval = m.group(1) if m else ""
        if cname.endswith("_pkey"):
            return SqlError(2627, "Violation of PRIMARY KEY constraint 'PK_%s'. Cannot insert duplicate key in "
                                  "object 'dbo.%s'. The duplicate key value is (%s)." % (table, table, keyval), 14)
        return SqlError(2601, "Cannot insert duplicate key row in object 'dbo.%s' with unique index '%s'. "
                              "The duplicate key value is (%s)." % (table, cname, keyval), 14)
    if code in PG_ERRORS:
        num, text = PG_ERRORS[code]
        if "%s" in text:
            m = re.search(r'"([^"]+)"', msg)
            text = text % (m.group(1) if m and code in ("42P01", "42703", "23502", "42P07") else msg)
        return SqlError(num, text)
    return SqlError(50000, msg or type(e).__name__)


class Executor:
    """Runs translated statements on one PostgreSQL connection."""

    def __init__(self, conn, pgname):
        self.conn = conn
        self.pgname = pgname
        self._catalog = None
        self._seen = set()
        self.rowcount = 0
        self.in_tx = False
        self.nocount = False

    def catalog(self):
        """(table oid, column number) -> (declared name, T-SQL type, precision, scale, length)"""
        if self._catalog is None:
            cur = self.conn.cursor()
            cur.execute("SELECT c.oid, a.attnum, m.col, m.typ, m.prec, m.scale, m.maxlen, lower(m.tbl) "
                        "FROM tsql.columns m JOIN pg_class c ON c.relname = lower(m.tbl) "
                        "AND c.relnamespace = 'public'::regnamespace "
                        "JOIN pg_attribute a ON a.attrelid = c.oid AND a.attname = lower(m.col)")
            rows = cur.fetchall()
            self._catalog = {(r[0], r[1]): r[2:7] for r in rows}
            self._tables = {}
            self._types = {}
            for r in rows:
                self._tables.setdefault(r[7], set()).add(r[2].lower())
                self._types[(r[7], r[2].lower())] = translate.declared_pg_type(r[3], r[4], r[5])
        return self._catalog

    def columns(self, table):
        self.catalog()
        return self._tables.get(table.lower())

    def coltype(self, table, column):
        self.catalog()
        return self._types.get((table.lower(), column.lower()))

    def translate(self, text):
        key = (self.pgname, text)
        stmts = _translations.get(key)
        if stmts is None:
            stmts = translate.translate_batch(text, self.columns, self.coltype)
            if len(_translations) > 20000:
                _translations.clear()
            _translations[key] = stmts
        return stmts

    def run_one(self, st, params, cur):
        """Executes one Stmt; returns (columns, rows) for a query, else None; sets rowcount."""
        if st.kind not in ("query", "dml", "ddl"):
            return None
        sql = st.sql
        if "__sv_" in sql:
            sql = sql.replace('"__sv_rowcount"', str(self.rowcount))
            sql = sql.replace('"__sv_trancount"', "1" if self.in_tx else "0")
            sql = sql.replace('"__sv_error"', "0")
            sql = sql.replace('"__sv_spid"', str(self.conn.get_backend_pid() % 32000 + 51))
            sql = sql.replace('"__sv_version"', "'SQL Server stand-in on PostgreSQL'")
            sql = sql.replace('"__sv_servername"', "'%s'" % SERVER_NAME)
        if st.params:
            missing = st.params - set(params)
            if missing:
                raise SqlError(137, 'Must declare the scalar variable "@%s".' % sorted(missing)[0], 15)
            sql = translate.bind_params(sql, st.params)
            cur.execute(sql, params)
        else:
            cur.execute(sql)
        if st.kind == "ddl":
            self._ddl_done(st, cur)
        if cur.description is not None:
            desc = cur.description
            rows = cur.fetchall()
            catalog = self.catalog()
            unknown = {d.table_oid for d in desc
                       if d.table_oid and (d.table_oid, d.table_column) not in catalog} - self._seen
            if unknown:
                # a table made by another connection since the catalog was read
                self._seen |= unknown
                self._catalog = None
                catalog = self.catalog()
            cols = build_columns(desc, rows, st.names, catalog)
            self.rowcount = len(rows)
            return cols, rows
        self.rowcount = max(cur.rowcount, 0)
        return None

    def _ddl_done(self, st, cur):
        created = getattr(st, "created", None)
        if created:
            tname, cols = created
            cur.execute("DELETE FROM tsql.columns WHERE lower(tbl) = lower(%s)", (tname,))
            for i, (cname, typ, prec, scale, maxlen) in enumerate(cols, 1):
                cur.execute("INSERT INTO tsql.columns (tbl, col, ord, typ, prec, scale, maxlen) "
                            "VALUES (%s, %s, %s, %s, %s, %s, %s)", (tname, cname, i, typ, prec, scale, maxlen))
        dropped = getattr(st, "dropped", None)
        if dropped:
            cur.execute("DELETE FROM tsql.columns WHERE lower(tbl) = lower(%s)", (dropped,))
        self._catalog = None
        _translations.clear()


_translations = {}


# ---------------------------------------------------------------- session
class Session:
    def __init__(self, sock, addr):
        self.sock = sock
        self.addr = addr
        self.packet_size = 4096
        self.conn = None
        self.ex = None
        self.user = ""
        self.database = ""
        self.tx_id = 0
        self.lock_timeout = DEFAULT_LOCK_TIMEOUT_MS
        self.msgs = queue.Queue()
        self.executing = False
        self.closed = False

    # --- transport
    def _recv_exact(self, n):
        buf = b""
        while len(buf) < n:
            chunk = self.sock.recv(n - len(buf))
            if not chunk:
                raise EOFError
            buf += chunk
        return buf

    def read_message(self):
        data = []
        while True:
            hdr = self._recv_exact(8)
            ptype, status, length = hdr[0], hdr[1], struct.unpack(">H", hdr[2:4])[0]
            data.append(self._recv_exact(length - 8))
            if status & 0x01:
                return ptype, status, b"".join(data)

    def send(self, ptype, payload):
        size = self.packet_size - 8
        pid = 1
        chunks = [payload[i:i + size] for i in range(0, len(payload), size)] or [b""]
        out = []
        for i, ch in enumerate(chunks):
            last = i == len(chunks) - 1
            out.append(struct.pack(">BBHHBB", ptype, 1 if last else 0, len(ch) + 8, 0, pid % 256, 0) + ch)
            pid += 1
        self.sock.sendall(b"".join(out))

    def reader(self):
        try:
            while True:
                msg = self.read_message()
                if msg[0] == PKT_ATTN and self.executing and self.conn is not None:
                    try:
                        self.conn.cancel()
                    except Exception:
                        pass
                self.msgs.put(msg)
        except (EOFError, OSError):
            # the client went away (Mono's SqlClient drops the connection when a command
            # times out): stop what still runs for it
            if self.executing and self.conn is not None:
                try:
                    self.conn.cancel()
                except Exception:
                    pass
        self.msgs.put(None)

    # --- tokens
    @staticmethod
    def done(status, curcmd=0, count=0, token=0xFD):
        return struct.pack("<BHHQ", token, status, curcmd, count)

    @staticmethod
    def error_token(err, token=0xAA):
        body = struct.pack("<iBB", err.number, err.state, err.severity) + us_varchar(err.message[:4000]) + \
            b_varchar(SERVER_NAME) + b_varchar("") + struct.pack("<i", 1)
        return bytes([token]) + struct.pack("<H", len(body)) + body

    @staticmethod
    def envchange(kind, new, old):
        body = bytes([kind]) + new + old
        return bytes([0xE3]) + struct.pack("<H", len(body)) + body

    # --- main loop
    def run(self):
        try:
            while True:
                msg = self.msgs.get()
                if msg is None:
                    break
                ptype, status, payload = msg
                if ptype == PKT_PRELOGIN and self.conn is None:
                    self.send(PKT_REPLY, self.prelogin_reply())
                elif ptype == PKT_LOGIN7:
                    if not self.login(payload):
                        break
                elif ptype == PKT_ATTN:
                    self.send(PKT_REPLY, self.done(DONE_ATTN))
                elif self.conn is None:
                    break
                else:
                    if status & 0x08 and self.ex.in_tx:  # RESETCONNECTION
                        self.tx_end("ROLLBACK")
                    if ptype == PKT_SQLBATCH:
                        self.sql_batch(payload)
                    elif ptype == PKT_RPC:
                        self.rpc(payload)
                    elif ptype == PKT_TM:
                        self.tm_request(payload)
                    else:
                        log("unsupported packet type", ptype)
                        break
        except Exception:
            log("session error:\n" + traceback.format_exc())
        finally:
            self.closed = True
            try:
                self.sock.close()
            except OSError:
                pass
            if self.conn is not None:
                try:
                    self.conn.close()
                except Exception:
                    pass

    def prelogin_reply(self):
        opts = [(0x00, bytes([11, 0, 0x08, 0x34, 0, 0])),  # version 11.0.2100
                (0x01, bytes([0x02])),                       # encryption: NOT_SUP
                (0x02, bytes([0x00])),                       # instance: ok
                (0x03, b""),                                 # thread id
                (0x04, bytes([0x00]))]                       # MARS off
        off = len(opts) * 5 + 1
        head, body = b"", b""
        for tok, val in opts:
            head += struct.pack(">BHH", tok, off + len(body), len(val))
            body += val
        return head + b"\xff" + body

    def login(self, p):
        tds_version, psize = struct.unpack_from("<II", p, 4)

        def field(off):
            o, n = struct.unpack_from("<HH", p, off)
            return p[o:o + 2 * n].decode("utf-16-le")

        self.user = field(40)
        database = field(68)
        self.packet_size = psize if 512 <= psize <= 32767 else 4096
        if not database:
            database = "master"
        if database.lower() == LICENCE_DB:
            err = SqlError(18456, "Login failed for user '%s'." % self.user, 14, 1)
            self.send(PKT_REPLY, self.error_token(err) + self.done(DONE_ERROR))
            return False
        try:
            pgname = ensure_database(database) if database.lower() != "master" else "postgres"
            self.conn = pg_connect(pgname)
            cur = self.conn.cursor()
            cur.execute("SET search_path = public, sys")
            cur.execute("SET lock_timeout = %d" % self.lock_timeout)
            self.ex = Executor(self.conn, pgname)
        except Exception as e:
            log("login to %s failed: %s" % (database, e))
            err = SqlError(4060, "Cannot open database \"%s\" requested by the login. The login failed." % database, 11, 1)
            self.send(PKT_REPLY, self.error_token(err) +
                      self.error_token(SqlError(18456, "Login failed for user '%s'." % self.user, 14, 1)) +
                      self.done(DONE_ERROR))
            return False
        self.database = database
        out = self.envchange(1, b_varchar(database), b_varchar("master"))
        out += self.envchange(7, bytes([5]) + COLLATION, b"\x00")
        out += self.envchange(2, b_varchar("us_english"), b_varchar(""))
        out += self.envchange(4, b_varchar(str(self.packet_size)), b_varchar("4096"))
        prog = "SQL Server stand-in"
        ack = bytes([1]) + struct.pack(">I", TDS_VERSION) + b_varchar(prog) + bytes([11, 0, 0x08, 0x34])
        out += bytes([0xAD]) + struct.pack("<H", len(ack)) + ack
        out += self.done(0)
        self.send(PKT_REPLY, out)
        return True

    @staticmethod
    def skip_headers(p):
        total = struct.unpack_from("<I", p, 0)[0]
        return total if 4 <= total <= len(p) else 0

    # --- transactions
    def tx_begin(self):
        cur = self.conn.cursor()
        cur.execute("BEGIN")
        self.ex.in_tx = True
        self.tx_id += 1
        return self.envchange(8, bytes([8]) + struct.pack("<Q", self.tx_id), b"\x00")

    def tx_end(self, what):
        cur = self.conn.cursor()
        if self.ex.in_tx:
            cur.execute(what)
        self.ex.in_tx = False
        return self.envchange(9 if what == "COMMIT" else 10, b"\x00", bytes([8]) + struct.pack("<Q", self.tx_id))

    def tm_request(self, p):
        pos = self.skip_headers(p)
        rtype = struct.unpack_from("<H", p, pos)[0]
        try:
            if rtype == 5:     # TM_BEGIN_XACT
                out = self.tx_begin()
            elif rtype == 7:   # TM_COMMIT_XACT
                out = self.tx_end("COMMIT")
                flags = p[pos + 3 + p[pos + 2] * 2] if len(p) > pos + 3 + p[pos + 2] * 2 else 0
                if flags & 1:
                    out += self.tx_begin()
            elif rtype == 8:   # TM_ROLLBACK_XACT
                out = self.tx_end("ROLLBACK")
                flags = p[pos + 3 + p[pos + 2] * 2] if len(p) > pos + 3 + p[pos + 2] * 2 else 0
                if flags & 1:
                    out += self.tx_begin()
            elif rtype == 9:   # TM_SAVE_XACT
                out = b""
            else:
                raise SqlError(50000, "transaction request %d not supported" % rtype)
            self.send(PKT_REPLY, out + self.done(DONE_INXACT if self.ex.in_tx else 0))
        except SqlError as e:
            self.send(PKT_REPLY, self.error_token(e) + self.done(DONE_ERROR))
        except psycopg2.Error as e:
            self.send(PKT_REPLY, self.error_token(map_pg_error(e)) + self.done(DONE_ERROR))

    # --- batches and RPC
    def sql_batch(self, p):
        text = p[self.skip_headers(p):].decode("utf-16-le")
        self.execute(text, {}, rpc=False)

    def rpc(self, p):
        pos = self.skip_headers(p)
        n = struct.unpack_from("<H", p, pos)[0]
        pos += 2
        if n == 0xFFFF:
            procid = struct.unpack_from("<H", p, pos)[0]
            pos += 2
            proc = {10: "sp_executesql"}.get(procid, "procid %d" % procid)
        else:
            proc = p[pos:pos + 2 * n].decode("utf-16-le")
            pos += 2 * n
        pos += 2  # option flags
        params = []
        try:
            while pos < len(p) and p[pos] not in (0x80, 0xFF, 0xFE):
                nl = p[pos]
                pos += 1
                name = p[pos:pos + 2 * nl].decode("utf-16-le")
                pos += 2 * nl
                pos += 1  # status flags
                value, typ, pos = read_param_value(p, pos)
                params.append((name, value, typ))
        except SqlError as e:
            self.send(PKT_REPLY, self.error_token(e) + self.done(DONE_ERROR, token=0xFE))
            return
        if proc.lower() not in ("sp_executesql", "dbo.sp_executesql", "sys.sp_executesql"):
            self.send(PKT_REPLY, self.error_token(SqlError(2812, "Could not find stored procedure '%s'." % proc)) +
                      self.done(DONE_ERROR, token=0xFE))
            return
        stmt = params[0][1] if params else ""
        values = {}
        for name, value, typ in params[2:]:
            key = name.lstrip("@").lower()
            values[key] = value
        self.execute(stmt or "", values, rpc=True)

    def execute(self, text, params, rpc):
        out = []
        done_tok = 0xFF if rpc else 0xFD
        error = False
        try:
            stmts = self.ex.translate(text)
        except Exception as e:
            log("translate failed: %s\n  T-SQL: %s" % (e, text[:2000]))
            stmts = []
            out.append(self.error_token(SqlError(102, "Incorrect syntax (stand-in): %s" % e, 15)))
            error = True
        self.executing = True
        try:
            for st in stmts:
                if error:
                    break
                try:
                    out.append(self.run_stmt(st, params, done_tok))
                except SqlError as e:
                    out.append(self.error_token(e))
                    error = True
                except psycopg2.Error as e:
                    err = map_pg_error(e)
                    if err.number not in (2627, 2601, 1222, 1205):
                        log("error %d: %s\n  T-SQL: %s\n  PG: %s" % (err.number, str(e).strip(), text[:2000], st.sql[:2000]))
                    out.append(self.error_token(err))
                    error = True
                except Exception as e:
                    log("stand-in fault:\n%s  T-SQL: %s" % (traceback.format_exc(), text[:2000]))
                    out.append(self.error_token(SqlError(50000, "SQL Server stand-in: %s" % e)))
                    error = True
        finally:
            self.executing = False
        inx = DONE_INXACT if self.ex.in_tx else 0
        if rpc:
            if error:
                out.append(self.done(DONE_ERROR | inx, 0, 0, 0xFF))
            out.append(bytes([0x79]) + struct.pack("<i", 0))                       # RETURNSTATUS
            out.append(self.done(inx | (DONE_ERROR if error else 0), 0xE0, 0, 0xFE))  # DONEPROC
        else:
            out.append(self.done(inx | (DONE_ERROR if error else 0), 0, 0, 0xFD))
        # an attention that came while executing is answered after the results
        self.send(PKT_REPLY, b"".join(out))

    def run_stmt(self, st, params, done_tok):
        ex = self.ex
        cur = self.conn.cursor()
        inx = lambda: DONE_INXACT if ex.in_tx else 0  # noqa: E731
        if st.kind == "noop":
            return self.done(DONE_MORE | inx(), 0, 0, done_tok)
        if st.kind == "set":
            if st.option == "lock_timeout":
                # SQL Server: -1 waits for ever (PostgreSQL 0), 0 does not wait (PostgreSQL 1 ms)
                self.lock_timeout = 0 if st.value < 0 else max(st.value, 1)
                cur.execute("SET lock_timeout = %d" % self.lock_timeout)
            elif st.option == "nocount":
                ex.nocount = st.value
            return self.done(DONE_MORE | inx(), 0xC1, 0, done_tok)
        if st.kind == "begin":
            env = self.tx_begin() if not ex.in_tx else b""
            return env + self.done(DONE_MORE | inx(), 0, 0, done_tok)
        if st.kind in ("commit", "rollback"):
            env = self.tx_end(st.kind.upper())
            return env + self.done(DONE_MORE, 0, 0, done_tok)
        if st.kind == "backup":
            self.backup(st, params)
            return self.done(DONE_MORE | inx(), 0, 0, done_tok)
        try:
            res = self.run_guarded(st, params, cur)
        except psycopg2.errors.FeatureNotSupported:
            if not st.lock:
                raise
            # FOR UPDATE is not allowed with GROUP BY/DISTINCT/aggregates
            st.sql = st.sql[:st.sql.rindex(" FOR UPDATE")]
            st.lock = False
            res = self.run_guarded(st, params, cur)
        status = DONE_MORE | inx() | (0 if ex.nocount or st.kind == "ddl" else DONE_COUNT)
        if res is None:
            return self.done(status, st.curcmd, ex.rowcount, done_tok)
        cols, rows = res
        out = [bytes([0x81]) + struct.pack("<H", len(cols)) + b"".join(c.meta() for c in cols)]
        for r in rows:
            out.append(b"\xD1" + b"".join(c.value(v) for c, v in zip(cols, r)))
        out.append(self.done(status, 0xC1, len(rows), done_tok))
        return b"".join(out)

    def run_guarded(self, st, params, cur):
        """In a transaction a failing statement is undone alone (as in SQL Server), not the
        whole transaction."""
        if not self.ex.in_tx:
            return self.ex.run_one(st, params, cur)
        cur.execute("SAVEPOINT tsql_stmt")
        try:
            res = self.ex.run_one(st, params, cur)
        except psycopg2.Error:
            cur.execute("ROLLBACK TO SAVEPOINT tsql_stmt")
            raise
        cur.execute("RELEASE SAVEPOINT tsql_stmt")
        return res

    def backup(self, st, params):
        path = st.path if st.path_param is None else params.get(st.path_param)
        if not path:
            raise SqlError(137, 'Must declare the scalar variable "@%s".' % st.path_param, 15)
        path = path.replace("\\", "/")
        db = st.database.lower()
        env = dict(os.environ, PGPASSWORD=PG["password"])
        r = subprocess.run(["pg_dump", "-h", PG["host"], "-p", str(PG["port"]), "-U", PG["user"],
                            "-Fc", "-f", path, db], env=env, capture_output=True, text=True)
        if r.returncode != 0:
            raise SqlError(3201, "Cannot open backup device '%s'. %s" % (path, r.stderr.strip()))


class Handler(socketserver.BaseRequestHandler):
    def handle(self):
        s = Session(self.request, self.client_address)
        t = threading.Thread(target=s.reader, daemon=True)
        t.start()
        s.run()


class Server(socketserver.ThreadingTCPServer):
    allow_reuse_address = True
    daemon_threads = True


def main():
    args = sys.argv[1:]
    port = int(os.environ.get("MSSQL_PORT", "1433"))
    prepare = []
    i = 0
    while i < len(args):
        if args[i] == "--port":
            port = int(args[i + 1])
            i += 2
        elif args[i] == "--prepare":
            i += 1
            while i < len(args) and not args[i].startswith("--"):
                prepare.append(args[i])
                i += 1
        else:
            i += 1
    for name in prepare:
        if name.lower() != LICENCE_DB:
            refresh_database(name)
            ensure_database(name)
    srv = Server(("127.0.0.1", port), Handler)
    log("listening on 127.0.0.1:%d" % port)
    srv.serve_forever()


if __name__ == "__main__":
    main()
