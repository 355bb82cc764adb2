-- Part of the SQL Server stand-in: what T-SQL has and PostgreSQL lacks, in the schema "tsql".
CREATE EXTENSION IF NOT EXISTS citext SCHEMA public;
CREATE SCHEMA tsql;
SET search_path TO tsql, public;
-- SQL Server turns 0 and 1 into bit wherever a bit is wanted.
UPDATE pg_cast SET castcontext = 'i' WHERE castsource = 'int4'::regtype AND casttarget = 'bool'::regtype;

-- In 10 ms steps, which SQL Server's datetime (1/300 s) holds exactly: a time read back compares equal.
CREATE FUNCTION getdate() RETURNS timestamp(3) LANGUAGE sql STABLE AS $$ SELECT localtimestamp(2) $$;
CREATE FUNCTION scope_identity() RETURNS bigint LANGUAGE sql AS $$ SELECT lastval() $$;
CREATE FUNCTION len(text) RETURNS int LANGUAGE sql IMMUTABLE AS $$ SELECT length(rtrim($1)) $$;
CREATE FUNCTION len(bigint) RETURNS int LANGUAGE sql IMMUTABLE AS $$ SELECT length($1::text) $$;

-- Text to datetime the way SQL Server reads it here: day first, spaces around '-' allowed.
CREATE FUNCTION tsql_dt(v text) RETURNS timestamp(3) LANGUAGE sql STABLE AS $$
  SELECT CASE WHEN btrim(v) = '' THEN timestamp '1900-01-01' ELSE regexp_replace(btrim(v), '\s*-\s*', '-', 'g')::timestamp(3) END $$;
CREATE FUNCTION tsql_dt(v timestamp) RETURNS timestamp(3) LANGUAGE sql IMMUTABLE AS $$ SELECT v $$;

CREATE FUNCTION datepart(u text, d timestamp) RETURNS int LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE
    WHEN u IN ('year', 'yy', 'yyyy') THEN extract(year FROM d)
    WHEN u IN ('quarter', 'qq', 'q') THEN extract(quarter FROM d)
    WHEN u IN ('month', 'mm', 'm') THEN extract(month FROM d)
    WHEN u IN ('dayofyear', 'dy', 'y') THEN extract(doy FROM d)
    WHEN u IN ('day', 'dd', 'd') THEN extract(day FROM d)
    WHEN u IN ('week', 'wk', 'ww') THEN floor((extract(doy FROM d) + extract(isodow FROM date_trunc('year', d)) - 2) / 7) + 1
    WHEN u IN ('weekday', 'dw') THEN extract(isodow FROM d)
    WHEN u IN ('hour', 'hh') THEN extract(hour FROM d)
    WHEN u IN ('minute', 'mi', 'n') THEN extract(minute FROM d)
    WHEN u IN ('second', 'ss', 's') THEN floor(extract(second FROM d))
  END::int $$;
CREATE FUNCTION datepart(u text, d text) RETURNS int LANGUAGE sql STABLE AS $$ SELECT datepart(u, tsql_dt(d)) $$;

-- DATEDIFF counts the boundaries crossed, as SQL Server does.
CREATE FUNCTION datediff(u text, a timestamp, b timestamp) RETURNS int LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE
    WHEN u IN ('year', 'yy', 'yyyy') THEN extract(year FROM b) - extract(year FROM a)
    WHEN u IN ('month', 'mm', 'm') THEN (extract(year FROM b) - extract(year FROM a)) * 12 + extract(month FROM b) - extract(month FROM a)
    WHEN u IN ('week', 'wk', 'ww') THEN (date_trunc('week', b + interval '1 day')::date - date_trunc('week', a + interval '1 day')::date) / 7
    WHEN u IN ('day', 'dd', 'd') THEN b::date - a::date
    WHEN u IN ('hour', 'hh') THEN floor(extract(epoch FROM date_trunc('hour', b)) / 3600) - floor(extract(epoch FROM date_trunc('hour', a)) / 3600)
    WHEN u IN ('minute', 'mi', 'n') THEN floor(extract(epoch FROM date_trunc('minute', b)) / 60) - floor(extract(epoch FROM date_trunc('minute', a)) / 60)
    WHEN u IN ('second', 'ss', 's') THEN floor(extract(epoch FROM date_trunc('second', b))) - floor(extract(epoch FROM date_trunc('second', a)))
  END::int $$;
CREATE FUNCTION datediff(u text, a text, b text) RETURNS int LANGUAGE sql STABLE AS $$ SELECT datediff(u, tsql_dt(a), tsql_dt(b)) $$;

CREATE FUNCTION dateadd(u text, n int, d timestamp) RETURNS timestamp(3) LANGUAGE sql IMMUTABLE AS $$
  SELECT d + n * CASE
    WHEN u IN ('year', 'yy', 'yyyy') THEN interval '1 year'
    WHEN u IN ('month', 'mm', 'm') THEN interval '1 month'
    WHEN u IN ('week', 'wk', 'ww') THEN interval '1 week'
    WHEN u IN ('day', 'dd', 'd', 'dayofyear', 'dy', 'y', 'weekday', 'dw') THEN interval '1 day'
    WHEN u IN ('hour', 'hh') THEN interval '1 hour'
    WHEN u IN ('minute', 'mi', 'n') THEN interval '1 minute'
    WHEN u IN ('second', 'ss', 's') THEN interval '1 second'
  END $$;
CREATE FUNCTION dateadd(u text, n int, d text) RETURNS timestamp(3) LANGUAGE sql STABLE AS $$ SELECT dateadd(u, n, tsql_dt(d)) $$;
-- A number as a date is that many days after 1900-01-01, as in DATEADD(dd, DATEDIFF(dd, 0, x), 0).
CREATE FUNCTION datediff(u text, a int, b timestamp) RETURNS int LANGUAGE sql IMMUTABLE AS $$ SELECT datediff(u, timestamp '1900-01-01' + a * interval '1 day', b) $$;
CREATE FUNCTION dateadd(u text, n int, d int) RETURNS timestamp(3) LANGUAGE sql IMMUTABLE AS $$ SELECT dateadd(u, n, timestamp '1900-01-01' + d * interval '1 day') $$;

-- SUM keeps the type of what it adds up (SQL Server: SUM of int is int, of bigint bigint).
CREATE AGGREGATE tsql_sum(int4) (SFUNC = int4pl, STYPE = int4);
CREATE AGGREGATE tsql_sum(int8) (SFUNC = int8pl, STYPE = int8);
CREATE AGGREGATE tsql_sum(numeric) (SFUNC = numeric_add, STYPE = numeric);
CREATE AGGREGATE tsql_sum(float8) (SFUNC = float8pl, STYPE = float8);

-- '+' joins text.
CREATE FUNCTION text_plus(text, text) RETURNS text LANGUAGE sql IMMUTABLE AS $$ SELECT $1 || $2 $$;
CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = text_plus);

-- Text compared with a number is read as a number ('' as 0), as SQL Server converts it.
CREATE FUNCTION text_num(text) RETURNS numeric LANGUAGE sql IMMUTABLE AS $$ SELECT coalesce(nullif(btrim($1), ''), '0')::numeric $$;
DO $$
DECLARE op text; n int := 0; num text;
BEGIN
  FOREACH op IN ARRAY ARRAY['=', '<>', '<', '>', '<=', '>='] LOOP
    FOREACH num IN ARRAY ARRAY['int4', 'int8'] LOOP
      n := n + 1;
      EXECUTE format('CREATE FUNCTION tsql.tn%s(a text, b %s) RETURNS bool LANGUAGE sql IMMUTABLE AS $f$ SELECT tsql.text_num(a) %s b $f$', n, num, op);
      EXECUTE format('CREATE OPERATOR tsql.%s (LEFTARG = text, RIGHTARG = %s, FUNCTION = tsql.tn%s)', op, num, n);
      EXECUTE format('CREATE FUNCTION tsql.nt%s(a %s, b text) RETURNS bool LANGUAGE sql IMMUTABLE AS $f$ SELECT a %s tsql.text_num(b) $f$', n, num, op);
      EXECUTE format('CREATE OPERATOR tsql.%s (LEFTARG = %s, RIGHTARG = text, FUNCTION = tsql.nt%s)', op, num, n);
    END LOOP;
  END LOOP;
END $$;
