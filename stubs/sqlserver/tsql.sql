-- Stands in for SQL Server built-ins that PostgreSQL lacks: installed by the SQL Server stand-in in every
-- database it opens (see Translator.cs for where the translated T-SQL calls them).

-- CONVERT(char/varchar, x, style) and CAST(x AS char/varchar): x as SQL Server writes it.
CREATE OR REPLACE FUNCTION tsql_str(x timestamp, style int) RETURNS text IMMUTABLE LANGUAGE sql AS $$
  SELECT CASE style
    WHEN 111 THEN to_char(x, 'YYYY/MM/DD') WHEN 11 THEN to_char(x, 'YY/MM/DD')
    WHEN 112 THEN to_char(x, 'YYYYMMDD') WHEN 12 THEN to_char(x, 'YYMMDD')
    WHEN 101 THEN to_char(x, 'MM/DD/YYYY') WHEN 102 THEN to_char(x, 'YYYY.MM.DD')
    WHEN 103 THEN to_char(x, 'DD/MM/YYYY') WHEN 23 THEN to_char(x, 'YYYY-MM-DD')
    WHEN 108 THEN to_char(x, 'HH24:MI:SS') WHEN 120 THEN to_char(x, 'YYYY-MM-DD HH24:MI:SS')
    WHEN 121 THEN to_char(x, 'YYYY-MM-DD HH24:MI:SS.MS')
    ELSE to_char(x, 'Mon ') || lpad(to_char(x, 'FMDD'), 2) || to_char(x, ' YYYY ')
         || lpad(to_char(x, 'FMHH12:MI'), 5) || to_char(x, 'AM') END $$;
CREATE OR REPLACE FUNCTION tsql_str(x date, style int) RETURNS text IMMUTABLE LANGUAGE sql AS
  $$ SELECT tsql_str(x::timestamp, style) $$;
CREATE OR REPLACE FUNCTION tsql_str(x int, style int) RETURNS text IMMUTABLE LANGUAGE sql AS $$ SELECT x::text $$;
CREATE OR REPLACE FUNCTION tsql_str(x bigint, style int) RETURNS text IMMUTABLE LANGUAGE sql AS $$ SELECT x::text $$;
CREATE OR REPLACE FUNCTION tsql_str(x numeric, style int) RETURNS text IMMUTABLE LANGUAGE sql AS $$ SELECT x::text $$;
CREATE OR REPLACE FUNCTION tsql_str(x float8, style int) RETURNS text IMMUTABLE LANGUAGE sql AS $$ SELECT x::text $$;
CREATE OR REPLACE FUNCTION tsql_str(x text, style int) RETURNS text IMMUTABLE LANGUAGE sql AS $$ SELECT x $$;

-- SUM keeps the argument's type as in SQL Server (PostgreSQL widens int to bigint).
CREATE OR REPLACE AGGREGATE tsql_sum(int) (SFUNC = int4pl, STYPE = int);
CREATE OR REPLACE AGGREGATE tsql_sum(bigint) (SFUNC = int8pl, STYPE = bigint);
CREATE OR REPLACE AGGREGATE tsql_sum(numeric) (SFUNC = numeric_add, STYPE = numeric);
CREATE OR REPLACE AGGREGATE tsql_sum(float8) (SFUNC = float8pl, STYPE = float8);

-- LIKE without regard to case, width (ｶﾅ = カナ, Ａ = A) or kana (ひらがな = ヒラガナ), as Japanese_CI_AS.
CREATE OR REPLACE FUNCTION tsql_fold(x text) RETURNS text IMMUTABLE LANGUAGE sql AS $$
  SELECT translate(lower(normalize(x, NFKC)), 'ぁあぃいぅうぇえぉおかがきぎくぐけげこごさざしじすずせぜそぞただちぢっつづてでとどなにぬねのはばぱひびぴふぶぷへべぺほぼぽまみむめもゃやゅゆょよらりるれろゎわゐゑをんゔゕゖ',
                   'ァアィイゥウェエォオカガキギクグケゲコゴサザシジスズセゼソゾタダチヂッツヅテデトドナニヌネノハバパヒビピフブプヘベペホボポマミムメモャヤュユョヨラリルレロヮワヰヱヲンヴヵヶ') $$;

-- + joins strings, as in T-SQL ('x' + 'y', name + @p0); numbers keep their own +.
DO $$ BEGIN
  IF to_regoperator('+(text,text)') IS NULL THEN
    CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = textcat);
  END IF;
END $$;
