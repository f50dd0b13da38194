-- Stand-in for Microsoft SQL Server (not available here): the T-SQL functions and the string "+"
-- that the program's SQL uses, as PostgreSQL objects. Loaded after db/ into the same database.
CREATE OR REPLACE FUNCTION isnull(anycompatible, anycompatible) RETURNS anycompatible
    LANGUAGE sql IMMUTABLE AS 'SELECT coalesce($1, $2)';

CREATE OR REPLACE FUNCTION len(text) RETURNS integer
    LANGUAGE sql IMMUTABLE AS 'SELECT length(rtrim($1))';

CREATE OR REPLACE FUNCTION isnumeric(text) RETURNS integer
    LANGUAGE sql IMMUTABLE AS $$SELECT CASE WHEN $1 ~ '^\s*[-+]?(\d+\.?\d*|\.\d+)([eE][-+]?\d+)?\s*$' THEN 1 ELSE 0 END$$;

-- FLOOR of a varchar column: SQL Server converts the text to a number first.
CREATE OR REPLACE FUNCTION floor(text) RETURNS double precision
    LANGUAGE sql IMMUTABLE AS 'SELECT floor($1::double precision)';

-- DATEDIFF(part, a, b) counts the part's boundaries crossed from a to b.
CREATE OR REPLACE FUNCTION datediff(text, timestamp, timestamp) RETURNS integer
    LANGUAGE sql IMMUTABLE AS $$SELECT CASE lower($1)
        WHEN 'year' THEN extract(year FROM $3)::int - extract(year FROM $2)::int
        WHEN 'month' THEN (extract(year FROM $3)::int - extract(year FROM $2)::int) * 12 + extract(month FROM $3)::int - extract(month FROM $2)::int
        ELSE $3::date - $2::date END$$;

CREATE OR REPLACE FUNCTION dateadd(text, integer, timestamp) RETURNS timestamp
    LANGUAGE sql IMMUTABLE AS $$SELECT $3 + ($2 || ' ' || $1)::interval$$;

-- CONVERT(DATETIME, x, 103): x is a datetime already, or text as dd/mm/yyyy or a date PostgreSQL reads.
CREATE OR REPLACE FUNCTION convert_datetime(timestamp, integer) RETURNS timestamp
    LANGUAGE sql IMMUTABLE AS 'SELECT $1';

CREATE OR REPLACE FUNCTION convert_datetime(text, integer) RETURNS timestamp
    LANGUAGE sql STABLE AS $$SELECT CASE WHEN $1 ~ '^\s*\d{1,2}/\d{1,2}/\d{4}' THEN to_timestamp($1, 'DD/MM/YYYY')::timestamp ELSE $1::timestamp END$$;

CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = textcat);
