-- Stand-in for SQL Server's two-argument isnull(value, default), which PostgreSQL lacks:
-- the value, or the default when the value is NULL.
create or replace function isnull(anycompatible, anycompatible) returns anycompatible
    language sql immutable as 'select coalesce($1, $2)';
