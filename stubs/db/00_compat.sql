-- Stand-in for SQL Server's T-SQL built-ins on the local PostgreSQL: the few compatibility objects the
-- given statements of the program need (DESIGN.md "The database"), and sysobjects: the current schema's
-- tables (xtype 'U'), whose name matches without regard to case as on SQL Server. The T-SQL batch forms
-- (IF … BEGIN … END, table variables, DECLARE/SET/EXEC, nvarchar/IDENTITY/bit) are SqlHelper's (TSqlBatch.cs).
create or replace function isnull(anyelement, anyelement) returns anyelement
    as 'select coalesce($1, $2)' language sql immutable;
create or replace function isnull(text, integer) returns text
    as 'select coalesce($1, $2::text)' language sql immutable;
create or replace function charindex(text, text) returns integer
    as 'select position($1 in $2)' language sql immutable;
create or replace function concat_plus(text, text) returns text
    as 'select $1 || $2' language sql immutable;
create operator + (leftarg = text, rightarg = text, procedure = concat_plus);
create or replace function concat_plus(text, integer) returns text
    as 'select $1 || $2::text' language sql immutable;
create operator + (leftarg = text, rightarg = integer, procedure = concat_plus);
create extension if not exists citext;
create or replace view sysobjects as
    select tablename::citext as name, 'U'::char(2) as xtype from pg_tables where schemaname = current_schema();
