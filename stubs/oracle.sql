-- Stand-in for the Oracle built-ins the program's SQL uses, defined in PostgreSQL.
CREATE FUNCTION NVL(anycompatible, anycompatible) RETURNS anycompatible AS $$ SELECT COALESCE($1, $2) $$ LANGUAGE sql IMMUTABLE;
CREATE VIEW DUAL AS SELECT LOCALTIMESTAMP(0) AS SYSDATE;
