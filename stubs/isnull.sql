-- Stand-in for SQL Server's built-in isnull(x, y), which the form's queries call: PostgreSQL has
-- coalesce instead.
create function isnull(anycompatible, anycompatible) returns anycompatible
    language sql immutable as 'select coalesce($1, $2)';
