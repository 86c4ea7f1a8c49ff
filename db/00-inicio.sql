-- The database that calvaTix expects, for the PostgreSQL behind the SQL Server stand-in
-- (stubs/SqlServer). Identifiers are unquoted (lower case); text columns are citext so that
-- comparisons ignore case as SQL Server's default collation does.
CREATE EXTENSION IF NOT EXISTS citext;
CREATE SCHEMA IF NOT EXISTS acf;
CREATE SCHEMA IF NOT EXISTS alm;
CREATE SCHEMA IF NOT EXISTS ccp;
CREATE SCHEMA IF NOT EXISTS regrep;
CREATE SCHEMA IF NOT EXISTS prov;
CREATE SCHEMA IF NOT EXISTS logs;
CREATE SCHEMA IF NOT EXISTS dbo;
-- Unqualified names resolve in dbo, as on SQL Server.
DO $$ BEGIN EXECUTE format('ALTER DATABASE %I SET search_path = dbo, public', current_database()); END $$;

-- Companies, branches and users: what the login and MdiPrincipal read.
CREATE TABLE dbo.gob_empresas (
    id serial PRIMARY KEY,
    id_empresa citext NOT NULL UNIQUE,
    nombre citext NOT NULL DEFAULT '',
    domicilio citext NOT NULL DEFAULT '',
    ciudadedopais citext NOT NULL DEFAULT '',
    rfc citext NOT NULL DEFAULT '',
    telefono citext NOT NULL DEFAULT ''
);

CREATE TABLE dbo.gob_sucursales (
    id serial PRIMARY KEY,
    id_sucursal citext NOT NULL UNIQUE,
    nombre citext NOT NULL DEFAULT '',
    estatus citext NOT NULL DEFAULT 'ACTIVO',
    cve_tipo int NOT NULL DEFAULT 1
);

CREATE TABLE dbo.gob_rel_dirempsuc (
    id_empresa citext NOT NULL,
    id_sucursal citext NOT NULL,
    estatus int NOT NULL DEFAULT 1,
    clave citext NOT NULL DEFAULT '',
    PRIMARY KEY (id_empresa, id_sucursal)
);

CREATE TABLE dbo.gob_usuarios (
    id serial PRIMARY KEY,
    usuario citext NOT NULL UNIQUE,
    password text NOT NULL,
    nombre citext NOT NULL DEFAULT '',
    grupo int NOT NULL DEFAULT 0,
    perfil citext NOT NULL DEFAULT '',
    tipoperfil citext NOT NULL DEFAULT '',
    estatus citext NOT NULL DEFAULT 'ACTIVO'
);

-- What the program needs to log in and start: one company, two branches, a user and a supervisor.
INSERT INTO dbo.gob_empresas (id_empresa, nombre, domicilio, ciudadedopais, rfc, telefono)
VALUES ('EAGLE', 'Eagle Comercial', 'Av. Principal 100', 'Monterrey, N.L., Mexico', 'ECO010101AAA', '81 0000 0000');

INSERT INTO dbo.gob_sucursales (id_sucursal, nombre) VALUES ('MTY', 'Monterrey'), ('GDL', 'Guadalajara');
INSERT INTO dbo.gob_rel_dirempsuc (id_empresa, id_sucursal) VALUES ('EAGLE', 'MTY'), ('EAGLE', 'GDL');

INSERT INTO dbo.gob_usuarios (usuario, password, nombre, grupo, perfil, tipoperfil)
VALUES ('ROOT', 'A', 'Administrador', 1, 'ADMINISTRADOR', 'EXCLUYENTE'),
       ('SUPERVISOR', 'S', 'Supervisor de almacen', 1, 'SUPERVISOR', 'EXCLUYENTE');
