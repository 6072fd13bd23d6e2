-- 代替部品（スタブ）: Oracle の NVL と DUAL を PostgreSQL に作る
CREATE OR REPLACE FUNCTION nvl(anycompatible, anycompatible) RETURNS anycompatible
    AS 'SELECT COALESCE($1, $2)' LANGUAGE sql IMMUTABLE;
CREATE OR REPLACE VIEW dual AS SELECT 'X'::varchar(1) AS dummy;
