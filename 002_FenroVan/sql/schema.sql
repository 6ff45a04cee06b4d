-- FenroVan's database: the role and database that the "BancoDeDados" connection string of
-- FenroVan's App.config names, and the tables that the program's SQL reads and writes.
-- Run as the server's superuser, any number of times:
--   runuser -u postgres -- psql -v ON_ERROR_STOP=1 < 002_FenroVan/sql/schema.sql
SELECT 'CREATE ROLE fenrovan LOGIN PASSWORD ''fenrovan'''
WHERE NOT EXISTS (SELECT FROM pg_roles WHERE rolname = 'fenrovan')\gexec
SELECT 'CREATE DATABASE fenrovan OWNER fenrovan'
WHERE NOT EXISTS (SELECT FROM pg_database WHERE datname = 'fenrovan')\gexec
\connect fenrovan
SET ROLE fenrovan;

CREATE TABLE IF NOT EXISTS funcionarios (
    id serial PRIMARY KEY,
    nome text NOT NULL,
    n_pis text NOT NULL,
    invisivel boolean NOT NULL DEFAULT false
);

-- template holds the template text's bytes; template_codigo starts with the biometric type's
-- two-letter prefix.
CREATE TABLE IF NOT EXISTS funcionarios_digitais (
    funcionario_id integer NOT NULL REFERENCES funcionarios (id),
    template bytea NOT NULL,
    dedo integer,
    template_codigo text NOT NULL
);

-- The identifier last sent to the clocks for each PIS.
CREATE TABLE IF NOT EXISTS ultimo_envio_rep (
    funcionario_pis text PRIMARY KEY,
    n_identificador text NOT NULL
);
