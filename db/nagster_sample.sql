-- The sample database that NagsterNotificationSamples.XML queries. Run as the postgres user:
--   psql -f db/nagster_sample.sql
DROP DATABASE IF EXISTS nagster_sample;
DROP ROLE IF EXISTS nagster;
CREATE ROLE nagster LOGIN PASSWORD 'nagster';
CREATE DATABASE nagster_sample OWNER nagster;
\connect nagster_sample
SET ROLE nagster;
CREATE TABLE tasks (
    id serial PRIMARY KEY,
    task text NOT NULL,
    owner_email text NOT NULL,
    manager_email text NOT NULL,
    due_date date NOT NULL,
    status text NOT NULL
);
INSERT INTO tasks (task, owner_email, manager_email, due_date, status) VALUES
    ('Send the quarterly report', 'alice@localhost', 'boss@localhost', current_date - 5, 'open'),
    ('Renew the server certificate', 'alice@localhost', 'boss@localhost', current_date - 1, 'open'),
    ('Review the budget', 'bob@localhost', 'boss@localhost', current_date - 3, 'open'),
    ('Order new laptops', 'bob@localhost', 'boss@localhost', current_date + 2, 'open'),
    ('Plan the team meeting', 'carol@localhost', 'boss@localhost', current_date + 4, 'open'),
    ('Archive old tickets', 'carol@localhost', 'boss@localhost', current_date - 10, 'done');
