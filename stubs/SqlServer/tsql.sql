-- Part of the stand-in for Microsoft SQL Server (stubs/SqlServer): the T-SQL functions and operator that the
-- clinic program's SQL uses and PostgreSQL lacks. start.sh loads it into each database after the schema.

-- isnull(a, b): a, or b where a is NULL.
create or replace function isnull(anycompatible, anycompatible) returns anycompatible
  language sql immutable as 'select coalesce($1, $2)';

-- isnull(b, 0) on a boolean column (test_data.pat_lev, a bit in SQL Server) compares as 0 or 1.
create or replace function isnull(boolean, integer) returns integer
  language sql immutable as 'select coalesce($1::int, $2)';

-- str(x): x rounded to a whole number, right-aligned in 10 characters.
create or replace function str(float8) returns text
  language sql immutable as 'select lpad(round($1)::bigint::text, 10)';

-- getdate(): the current local date and time.
create or replace function getdate() returns timestamp
  language sql stable as 'select localtimestamp';

-- a + b between strings joins them.
drop operator if exists + (text, text);
create operator + (leftarg = text, rightarg = text, function = textcat);
