-- Stand-in for SQL Server (not available here): what the TDS stand-in (tds_server.py) puts
-- into each PostgreSQL database it creates, so that translated T-SQL runs there:
-- the catalog of declared table/column names (tsql.columns), the sys.* catalog views the
-- program reads, string concatenation with +, and the T-SQL functions it uses.
CREATE SCHEMA IF NOT EXISTS tsql;
CREATE TABLE IF NOT EXISTS tsql.columns (
    tbl    text NOT NULL,      -- table name as declared
    col    text NOT NULL,      -- column name as declared
    ord    integer NOT NULL,
    typ    text NOT NULL,      -- T-SQL type name (nvarchar, bit, datetime, ...)
    prec   integer,
    scale  integer,
    maxlen integer,
    PRIMARY KEY (tbl, col)
);

CREATE SCHEMA IF NOT EXISTS sys;
CREATE OR REPLACE VIEW sys.tables AS
    SELECT c.oid::integer AS object_id, t.tbl::varchar(128) AS name, 1 AS schema_id,
           'U'::char(2) AS type, 'USER_TABLE'::varchar(60) AS type_desc
    FROM (SELECT DISTINCT tbl FROM tsql.columns) t
    JOIN pg_class c ON c.relname = lower(t.tbl) AND c.relnamespace = 'public'::regnamespace;
CREATE OR REPLACE VIEW sys.columns AS
    SELECT c.oid::integer AS object_id, m.col::varchar(128) AS name, m.ord AS column_id,
           m.maxlen AS max_length, m.prec AS precision, m.scale AS scale,
           (NOT a.attnotnull) AS is_nullable
    FROM tsql.columns m
    JOIN pg_class c ON c.relname = lower(m.tbl) AND c.relnamespace = 'public'::regnamespace
    JOIN pg_attribute a ON a.attrelid = c.oid AND a.attname = lower(m.col);
CREATE OR REPLACE VIEW sys.sysobjects AS
    SELECT object_id AS id, name, 'U'::char(2) AS xtype, 'U'::char(2) AS type FROM sys.tables;
CREATE OR REPLACE VIEW sys.syscolumns AS
    SELECT object_id AS id, name, column_id AS colid FROM sys.columns;

-- 'a' + 'b' (T-SQL string concatenation)
DO $$ BEGIN
    IF NOT EXISTS (SELECT 1 FROM pg_operator WHERE oprname = '+'
                   AND oprleft = 'text'::regtype AND oprright = 'text'::regtype) THEN
        CREATE OPERATOR public.+ (LEFTARG = text, RIGHTARG = text, FUNCTION = textcat);
    END IF;
END $$;

-- a time as SQL Server's datetime keeps it: in 1/300 seconds (.517, not .518), so that what
-- a client reads back and compares again matches what is stored
CREATE OR REPLACE FUNCTION public.tsql_dt(d timestamp) RETURNS timestamp(3)
    LANGUAGE sql IMMUTABLE AS $$ SELECT (date_trunc('second', d)
        + round(extract(microseconds FROM d)::numeric % 1000000 * 0.0003) / 300 * interval '1 second')::timestamp(3) $$;
CREATE OR REPLACE FUNCTION public.getdate() RETURNS timestamp(3)
    LANGUAGE sql VOLATILE AS $$ SELECT tsql_dt(clock_timestamp()::timestamp) $$;
-- DATEADD(unit, n, d)
CREATE OR REPLACE FUNCTION public.dateadd(u text, n numeric, d timestamp) RETURNS timestamp(3)
    LANGUAGE sql IMMUTABLE AS $$ SELECT tsql_dt(d + n * ('1 ' || u)::interval) $$;
-- ISNULL(x, ''): '' read as the type of x
CREATE OR REPLACE FUNCTION public.tsql_isnull_e(x text) RETURNS text
    LANGUAGE sql IMMUTABLE AS $$ SELECT COALESCE(x, '') $$;
CREATE OR REPLACE FUNCTION public.tsql_isnull_e(x integer) RETURNS integer
    LANGUAGE sql IMMUTABLE AS $$ SELECT COALESCE(x, 0) $$;
CREATE OR REPLACE FUNCTION public.tsql_isnull_e(x smallint) RETURNS smallint
    LANGUAGE sql IMMUTABLE AS $$ SELECT COALESCE(x, 0::smallint) $$;
CREATE OR REPLACE FUNCTION public.tsql_isnull_e(x bigint) RETURNS bigint
    LANGUAGE sql IMMUTABLE AS $$ SELECT COALESCE(x, 0) $$;
CREATE OR REPLACE FUNCTION public.tsql_isnull_e(x numeric) RETURNS numeric
    LANGUAGE sql IMMUTABLE AS $$ SELECT COALESCE(x, 0) $$;
CREATE OR REPLACE FUNCTION public.tsql_isnull_e(x double precision) RETURNS double precision
    LANGUAGE sql IMMUTABLE AS $$ SELECT COALESCE(x, 0) $$;
CREATE OR REPLACE FUNCTION public.tsql_isnull_e(x timestamp) RETURNS timestamp
    LANGUAGE sql IMMUTABLE AS $$ SELECT COALESCE(x, '1900-01-01'::timestamp) $$;
CREATE OR REPLACE FUNCTION public.tsql_isnull_e(x date) RETURNS date
    LANGUAGE sql IMMUTABLE AS $$ SELECT COALESCE(x, '1900-01-01'::date) $$;
CREATE OR REPLACE FUNCTION public.isnumeric(x text) RETURNS integer
    LANGUAGE sql IMMUTABLE AS $$ SELECT CASE WHEN x ~ '^\s*[-+]?(\d+\.?\d*|\.\d+)([eE][-+]?\d+)?\s*$' THEN 1 ELSE 0 END $$;
CREATE OR REPLACE FUNCTION public.space(n integer) RETURNS text
    LANGUAGE sql IMMUTABLE AS $$ SELECT repeat(' ', n) $$;
CREATE OR REPLACE FUNCTION public.round(x double precision, n integer) RETURNS double precision
    LANGUAGE sql IMMUTABLE AS $$ SELECT round(x::numeric, n)::double precision $$;
CREATE OR REPLACE FUNCTION public.trunc(x double precision, n integer) RETURNS double precision
    LANGUAGE sql IMMUTABLE AS $$ SELECT trunc(x::numeric, n)::double precision $$;
-- CONVERT(VARCHAR, <string>, style): SQL Server ignores the style for strings
CREATE OR REPLACE FUNCTION public.to_char(x text, f text) RETURNS text
    LANGUAGE sql IMMUTABLE AS $$ SELECT x $$;
-- ISNULL(x, <number>): the result has the type of x, as in SQL Server
CREATE OR REPLACE FUNCTION public.tsql_isnull_n(x text, n numeric) RETURNS text
    LANGUAGE sql IMMUTABLE AS $$ SELECT COALESCE(x, n::text) $$;
CREATE OR REPLACE FUNCTION public.tsql_isnull_n(x smallint, n integer) RETURNS smallint
    LANGUAGE sql IMMUTABLE AS $$ SELECT COALESCE(x, n::smallint) $$;
CREATE OR REPLACE FUNCTION public.tsql_isnull_n(x integer, n integer) RETURNS integer
    LANGUAGE sql IMMUTABLE AS $$ SELECT COALESCE(x, n) $$;
CREATE OR REPLACE FUNCTION public.tsql_isnull_n(x bigint, n bigint) RETURNS bigint
    LANGUAGE sql IMMUTABLE AS $$ SELECT COALESCE(x, n) $$;
CREATE OR REPLACE FUNCTION public.tsql_isnull_n(x numeric, n numeric) RETURNS numeric
    LANGUAGE sql IMMUTABLE AS $$ SELECT COALESCE(x, n) $$;
CREATE OR REPLACE FUNCTION public.tsql_isnull_n(x double precision, n double precision) RETURNS double precision
    LANGUAGE sql IMMUTABLE AS $$ SELECT COALESCE(x, n) $$;
CREATE OR REPLACE FUNCTION public.tsql_isnull_n(x timestamp, n integer) RETURNS timestamp
    LANGUAGE sql IMMUTABLE AS $$ SELECT COALESCE(x, '1900-01-01'::timestamp + n * interval '1 day') $$;

-- SQL Server converts implicitly where PostgreSQL does not:
-- a string compared with a number is read as a number (all blanks against an integer as 0) ...
DO $$
DECLARE
    ops text[] := ARRAY['=', '<>', '<', '>', '<=', '>='];
    nts text[] := ARRAY['integer', 'bigint', 'numeric'];
    i int; t text; fn text; na text; nb text;
BEGIN
    FOR i IN 1 .. array_length(ops, 1) LOOP
        FOREACH t IN ARRAY nts LOOP
            fn := 'tsql_cmp_' || i || '_' || replace(t, ' ', '_');
            na := CASE WHEN t = 'numeric' THEN 'a::numeric' ELSE 'CASE WHEN trim(a) = '''' THEN 0 ELSE a::numeric END' END;
            nb := CASE WHEN t = 'numeric' THEN 'b::numeric' ELSE 'CASE WHEN trim(b) = '''' THEN 0 ELSE b::numeric END' END;
            EXECUTE format('CREATE OR REPLACE FUNCTION public.%I(a text, b %s) RETURNS boolean '
                           'LANGUAGE sql IMMUTABLE AS $f$ SELECT %s %s b $f$', fn || '_l', t, na, ops[i]);
            EXECUTE format('CREATE OR REPLACE FUNCTION public.%I(a %s, b text) RETURNS boolean '
                           'LANGUAGE sql IMMUTABLE AS $f$ SELECT a %s %s $f$', fn || '_r', t, ops[i], nb);
            IF NOT EXISTS (SELECT 1 FROM pg_operator WHERE oprname = ops[i]
                           AND oprleft = 'text'::regtype AND oprright = t::regtype) THEN
                EXECUTE format('CREATE OPERATOR public.%s (LEFTARG = text, RIGHTARG = %s, FUNCTION = public.%I)',
                               ops[i], t, fn || '_l');
                EXECUTE format('CREATE OPERATOR public.%s (LEFTARG = %s, RIGHTARG = text, FUNCTION = public.%I)',
                               ops[i], t, fn || '_r');
            END IF;
        END LOOP;
    END LOOP;
END $$;
-- ... and a string stored into a number or date column is converted
DO $$
DECLARE
    s text; d text;
BEGIN
    FOREACH s IN ARRAY ARRAY['text', 'character varying', 'character'] LOOP
        FOREACH d IN ARRAY ARRAY['smallint', 'integer', 'bigint', 'numeric', 'double precision',
                                 'timestamp without time zone', 'date'] LOOP
            IF NOT EXISTS (SELECT 1 FROM pg_cast WHERE castsource = s::regtype AND casttarget = d::regtype) THEN
                EXECUTE format('CREATE CAST (%s AS %s) WITH INOUT AS ASSIGNMENT', s, d);
            END IF;
        END LOOP;
    END LOOP;
END $$;
-- ... where an empty string stored into a date column is 1900-01-01, as SQL Server converts it
DO $$
DECLARE
    s text; d text; fn text;
BEGIN
    FOREACH s IN ARRAY ARRAY['text', 'character varying', 'character'] LOOP
        FOREACH d IN ARRAY ARRAY['timestamp without time zone', 'date'] LOOP
            fn := 'tsql_str_' || replace(d, ' ', '_');
            EXECUTE format('CREATE OR REPLACE FUNCTION public.%I(x %s) RETURNS %s LANGUAGE sql IMMUTABLE AS '
                           '$f$ SELECT CASE WHEN trim(x) = %L THEN %L::%s ELSE %s(x::cstring%s) END $f$',
                           fn, s, d, '', '1900-01-01', d,
                           CASE WHEN d = 'date' THEN 'date_in' ELSE 'timestamp_in' END,
                           CASE WHEN d = 'date' THEN '' ELSE ', 0, -1' END);
            EXECUTE format('DROP CAST IF EXISTS (%s AS %s)', s, d);
            EXECUTE format('CREATE CAST (%s AS %s) WITH FUNCTION public.%I(%s) AS ASSIGNMENT', s, d, fn, s);
        END LOOP;
    END LOOP;
END $$;
-- RTRIM/LTRIM of a number (SQL Server converts it to a string first)
CREATE OR REPLACE FUNCTION public.rtrim(x numeric) RETURNS text
    LANGUAGE sql IMMUTABLE AS $$ SELECT x::text $$;
CREATE OR REPLACE FUNCTION public.ltrim(x numeric) RETURNS text
    LANGUAGE sql IMMUTABLE AS $$ SELECT x::text $$;

CREATE TABLE IF NOT EXISTS tsql.version (v text);
CREATE OR REPLACE FUNCTION public.getutcdate() RETURNS timestamp(3)
    LANGUAGE sql VOLATILE AS $$ SELECT tsql_dt(clock_timestamp() AT TIME ZONE 'UTC') $$;
