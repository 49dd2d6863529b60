-- Stand-in for the host's SQL Server: the parts of its dialect that the plug-in's given SQL uses
-- and that PostgreSQL lacks. Loaded before db/schema.sql.

-- LEN(x): length without trailing blanks.
CREATE FUNCTION len(text) RETURNS integer LANGUAGE sql IMMUTABLE AS 'SELECT length(rtrim($1))';

-- GETDATE(): the server's local date and time.
CREATE FUNCTION getdate() RETURNS timestamp LANGUAGE sql STABLE AS 'SELECT localtimestamp';

-- ISNULL(a, b): b when a is NULL.
CREATE FUNCTION isnull(anycompatible, anycompatible) RETURNS anycompatible LANGUAGE sql IMMUTABLE AS 'SELECT coalesce($1, $2)';

-- CONVERT(nvarchar(n), x): nvarchar(n) reads as a cast of n to the type nvarchar, so n arrives as the first argument.
CREATE DOMAIN nvarchar AS varchar;
CREATE FUNCTION convert(nvarchar, anyelement) RETURNS varchar LANGUAGE sql IMMUTABLE AS 'SELECT left($2::text, $1::integer)::varchar';

-- String concatenation with +; NULL when either side is NULL, as in SQL Server.
CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = textcat);

-- A bit column compared with a number (bit columns are boolean here).
CREATE FUNCTION bool_ne_int(boolean, integer) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT $1 <> ($2 <> 0)';
CREATE FUNCTION bool_eq_int(boolean, integer) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT $1 = ($2 <> 0)';
CREATE OPERATOR <> (LEFTARG = boolean, RIGHTARG = integer, FUNCTION = bool_ne_int, NEGATOR = =);
CREATE OPERATOR = (LEFTARG = boolean, RIGHTARG = integer, FUNCTION = bool_eq_int, NEGATOR = <>);
