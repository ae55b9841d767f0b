-- The SQL Server stand-in's own SQL: T-SQL spellings that the site's given SQL uses.
-- dbo is the schema everything lives in, and string + concatenates (NULL if a part is NULL).
CREATE SCHEMA IF NOT EXISTS dbo;
CREATE OPERATOR dbo.+ (LEFTARG = text, RIGHTARG = text, FUNCTION = textcat);
