-- Stands in for SQL Server built-ins that PostgreSQL lacks: installed by the SQL Server stand-in in every
-- database it opens (see Translator.cs for where the translated T-SQL calls them).

-- CONVERT(char/varchar, x, 111): x as SQL Server writes it, a date as yyyy/mm/dd, a number as its digits.
CREATE OR REPLACE FUNCTION tsql_str(x timestamp, style int) RETURNS text IMMUTABLE LANGUAGE plpgsql AS $$
BEGIN
  IF style = 111 THEN RETURN to_char(x, 'YYYY/MM/DD'); END IF;
  RAISE 'The SQL Server stand-in has no CONVERT style % for dates.', style;
END $$;
CREATE OR REPLACE FUNCTION tsql_str(x int, style int) RETURNS text IMMUTABLE LANGUAGE sql AS $$ SELECT x::text $$;

-- LIKE without regard to case, width (ｶﾅ = カナ, Ａ = A) or kana (ひらがな = ヒラガナ), as Japanese_CI_AS.
CREATE OR REPLACE FUNCTION tsql_fold(x text) RETURNS text IMMUTABLE LANGUAGE sql AS $$
  SELECT translate(lower(normalize(x, NFKC)), 'ぁあぃいぅうぇえぉおかがきぎくぐけげこごさざしじすずせぜそぞただちぢっつづてでとどなにぬねのはばぱひびぴふぶぷへべぺほぼぽまみむめもゃやゅゆょよらりるれろゎわゐゑをんゔゕゖ',
                   'ァアィイゥウェエォオカガキギクグケゲコゴサザシジスズセゼソゾタダチヂッツヅテデトドナニヌネノハバパヒビピフブプヘベペホボポマミムメモャヤュユョヨラリルレロヮワヰヱヲンヴヵヶ') $$;
