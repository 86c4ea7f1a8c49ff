-- The article, non-inventory article and brand catalogues (frmArticulos, frmArticulosSinInv,
-- FrmMarcas and their dialogs): units of measure, the machines that an article applies to and the
-- article dimensions. The catalogues themselves (alm.articulos, articulossininv, marcas, divisions,
-- departments, families) are in 01-comun.sql; the machinery that frmSelMaquinaria lists
-- (maquinaria, modelomaquinaria, tipomaquinaria) in 18-servicio.sql.

-- Units of measure: the SAT unit key and the name that alm.articulos keeps in unidadvta,
-- unidad_empaque and unidad_operacion.
CREATE TABLE alm.unidadesmedida (
    c_claveunidad citext PRIMARY KEY,
    nombre citext NOT NULL UNIQUE
);

-- The machines in which an article applies (estatus 1 active, 0 removed), per company.
CREATE TABLE dbo.aplicaciones_art_maq (
    id_aplicacion serial PRIMARY KEY,
    id_empresa citext NOT NULL,
    articulo citext NOT NULL,
    id_maquinaria int NOT NULL,
    estatus int NOT NULL DEFAULT 1,
    fum timestamp,
    id_usuario citext
);

-- Dimensions (cm) and weight (kg) of an article, per company.
CREATE TABLE alm.articulosdimensiones (
    id_empresa citext NOT NULL,
    articulo citext NOT NULL,
    largo numeric(18,4) NOT NULL DEFAULT 0,
    ancho numeric(18,4) NOT NULL DEFAULT 0,
    alto numeric(18,4) NOT NULL DEFAULT 0,
    peso numeric(18,4) NOT NULL DEFAULT 0,
    fum timestamp,
    id_usuario citext,
    PRIMARY KEY (id_empresa, articulo)
);

-- Seed data.
INSERT INTO alm.unidadesmedida (c_claveunidad, nombre) VALUES
    ('H87', 'PIEZA'), ('XBJ', 'CUBETA'), ('XBA', 'TAMBOR'), ('XJY', 'GARRAFA'), ('LTR', 'LITRO'),
    ('KGM', 'KILOGRAMO'), ('XBX', 'CAJA');

-- The first oil applies to the tractor of the workshop's machinery (18-servicio.sql).
INSERT INTO dbo.aplicaciones_art_maq (id_empresa, articulo, id_maquinaria, estatus, fum, id_usuario)
VALUES ('EAGLE', '100001', 1801, 1, LOCALTIMESTAMP, 'ROOT');

-- The catalogue lists the supplier and bar codes as text: an article has '' rather than NULL.
ALTER TABLE alm.articulos ALTER COLUMN codigoproveedor SET DEFAULT '', ALTER COLUMN codigobarra SET DEFAULT '';
UPDATE alm.articulos SET codigoproveedor = '' WHERE codigoproveedor IS NULL;
UPDATE alm.articulos SET codigobarra = '' WHERE codigobarra IS NULL;

-- The brand flags are SQL Server bits (FrmMarcas shows them in check boxes and a check box column):
-- boolean columns, which the stand-in reads back as bit.
ALTER TABLE dbo.marcas
    ALTER COLUMN ver_articulos DROP DEFAULT, ALTER COLUMN ver_articulos TYPE boolean USING ver_articulos <> 0, ALTER COLUMN ver_articulos SET DEFAULT false,
    ALTER COLUMN ver_herramienta DROP DEFAULT, ALTER COLUMN ver_herramienta TYPE boolean USING ver_herramienta <> 0, ALTER COLUMN ver_herramienta SET DEFAULT false,
    ALTER COLUMN ver_maquinaria DROP DEFAULT, ALTER COLUMN ver_maquinaria TYPE boolean USING ver_maquinaria <> 0, ALTER COLUMN ver_maquinaria SET DEFAULT false,
    ALTER COLUMN ver_vehiculos DROP DEFAULT, ALTER COLUMN ver_vehiculos TYPE boolean USING ver_vehiculos <> 0, ALTER COLUMN ver_vehiculos SET DEFAULT false,
    ALTER COLUMN ver_eqcomputo DROP DEFAULT, ALTER COLUMN ver_eqcomputo TYPE boolean USING ver_eqcomputo <> 0, ALTER COLUMN ver_eqcomputo SET DEFAULT false,
    ALTER COLUMN ver_mobiliario DROP DEFAULT, ALTER COLUMN ver_mobiliario TYPE boolean USING ver_mobiliario <> 0, ALTER COLUMN ver_mobiliario SET DEFAULT false;
