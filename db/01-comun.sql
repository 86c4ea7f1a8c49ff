-- What several screen groups share: permissions and user groups, the article catalogue and its
-- structure, brands, suppliers, customers, purchase orders, the inventory movements with their
-- types and the stock per branch, the custody movements and the accounting entries. Loaded
-- after 00-inicio.sql. Columns as the program's SQL names them (shared/analysis/sql.md §3.3).

-- Permissions by user name (Glb_Usuario) and the branches of each user group.
CREATE TABLE dbo.gob_usuariospermisos (
    id_usuario citext NOT NULL,
    tipopermiso citext NOT NULL,
    PRIMARY KEY (id_usuario, tipopermiso)
);

CREATE TABLE dbo.gob_gruposdet (
    id_grupo int NOT NULL,
    grupo citext NOT NULL DEFAULT '',
    tipo citext NOT NULL,
    elemento citext NOT NULL,
    PRIMARY KEY (id_grupo, tipo, elemento)
);

-- The actions (1 = allowed) of each profile on each form, for the INCLUYENTE profiles
-- (VOficina.EvaluarAcciones, btnMostrar).
CREATE TABLE dbo.gob_perfilesacciones (
    perfil citext NOT NULL,
    forma citext NOT NULL,
    nuevo smallint NOT NULL DEFAULT 0,
    modificar smallint NOT NULL DEFAULT 0,
    consultar smallint NOT NULL DEFAULT 0,
    eliminar smallint NOT NULL DEFAULT 0,
    PRIMARY KEY (perfil, forma)
);

-- The article catalogue (one for every company) and its structure.
CREATE TABLE alm.divisiones (
    division citext PRIMARY KEY,
    nombre citext NOT NULL DEFAULT ''
);

CREATE TABLE alm.departamentos (
    depto citext PRIMARY KEY,
    nombre citext NOT NULL DEFAULT ''
);

CREATE TABLE alm.familias (
    familia citext PRIMARY KEY,
    division citext NOT NULL DEFAULT '',
    depto citext NOT NULL DEFAULT '',
    nombre citext NOT NULL DEFAULT '',
    c_claveprodserv citext NOT NULL DEFAULT ''
);

CREATE TABLE alm.articulos (
    articulo citext PRIMARY KEY,
    nombre citext NOT NULL DEFAULT '',
    codigo citext,
    codigobarra citext,
    codigoproveedor citext,
    c_claveprodserv citext,
    division citext,
    depto citext,
    familia citext,
    marca citext,
    arancel citext,
    unidadvta citext,
    c_claveunidad citext,
    iva numeric(18,4) NOT NULL DEFAULT 0,
    ivafron numeric(18,4) NOT NULL DEFAULT 0,
    estatus citext NOT NULL DEFAULT 'ACTIVO',
    fum timestamp,
    id_usuario citext,
    inventariable smallint NOT NULL DEFAULT 1,
    es_kit smallint NOT NULL DEFAULT 0,
    es_objetoimpuesto smallint NOT NULL DEFAULT 1,
    capacidad_vta numeric(18,4) NOT NULL DEFAULT 0,
    peso_uvta numeric(18,4) NOT NULL DEFAULT 0,
    unidad_empaque citext,
    capacidad_empaque numeric(18,4) NOT NULL DEFAULT 0,
    unidad_operacion citext,
    capacidad_operacion numeric(18,4) NOT NULL DEFAULT 0,
    generico1 citext,
    generico2 citext,
    clasificacion citext,
    comentarios citext,
    imagen bytea,
    c_impuesto citext,
    c_tipofactor citext,
    c_tasaocuota numeric(18,6),
    c_tasaocuotafron numeric(18,6)
);

-- The unqualified names that some screens read: the same catalogue, per company.
CREATE VIEW dbo.articulos AS
    SELECT e.id_empresa, a.articulo, a.nombre, a.division, a.depto, a.familia, a.estatus, a.unidadvta, a.codigo AS codigoref
    FROM alm.articulos a CROSS JOIN dbo.gob_empresas e;
CREATE VIEW dbo.divisiones AS SELECT division, nombre FROM alm.divisiones;
CREATE VIEW dbo.deptos AS SELECT depto, nombre FROM alm.departamentos;
CREATE VIEW dbo.familias AS SELECT familia, division, depto, nombre FROM alm.familias;

-- Articles kept outside the inventory (custody items), per company.
CREATE TABLE dbo.articulossininv (
    id_empresa citext NOT NULL,
    articulo citext NOT NULL,
    nombre citext NOT NULL DEFAULT '',
    codigo citext,
    codigobarra citext,
    division citext,
    depto citext,
    familia citext,
    marca citext,
    unidad_operacion citext,
    capacidad_operacion numeric(18,4) NOT NULL DEFAULT 0,
    clasificacion citext,
    comentarios citext,
    estatus citext NOT NULL DEFAULT 'ACTIVO',
    imagen bytea,
    id_maquinaria citext,
    fum timestamp,
    id_usuario citext,
    PRIMARY KEY (id_empresa, articulo)
);

CREATE TABLE dbo.marcas (
    id_marca int NOT NULL,
    id_empresa citext NOT NULL,
    marca citext NOT NULL DEFAULT '',
    ver_articulos smallint NOT NULL DEFAULT 0,
    ver_herramienta smallint NOT NULL DEFAULT 0,
    ver_maquinaria smallint NOT NULL DEFAULT 0,
    ver_vehiculos smallint NOT NULL DEFAULT 0,
    ver_eqcomputo smallint NOT NULL DEFAULT 0,
    ver_mobiliario smallint NOT NULL DEFAULT 0,
    estatus int NOT NULL DEFAULT 1,
    fum timestamp,
    id_usuario citext,
    PRIMARY KEY (id_marca)
);

-- Suppliers (estatus NORMAL: may be used) and customers.
CREATE TABLE dbo.proveedores (
    id_empresa citext NOT NULL,
    proveedor citext NOT NULL,
    nombre citext NOT NULL DEFAULT '',
    estatus citext NOT NULL DEFAULT 'NORMAL',
    direccion citext NOT NULL DEFAULT '',
    colonia citext NOT NULL DEFAULT '',
    ciudad citext NOT NULL DEFAULT '',
    estado citext NOT NULL DEFAULT '',
    pais citext NOT NULL DEFAULT '',
    PRIMARY KEY (id_empresa, proveedor)
);

CREATE TABLE dbo.clientes (
    id_cliente citext PRIMARY KEY,
    nombre citext NOT NULL DEFAULT '',
    segmento citext,
    canal citext,
    rfc citext,
    direccion citext,
    entrecalles citext,
    colonia citext,
    ciudad citext,
    edo citext,
    pais citext,
    cpostal citext
);

-- Orders: purchase orders to suppliers and the other requests the program keeps there (tipo).
CREATE TABLE dbo.pedidos (
    pedido citext PRIMARY KEY,
    tempaccion citext,
    id_empresa citext NOT NULL,
    id_sucursal citext,
    tipo citext,
    estatus citext,
    fecha timestamp,
    solicita citext,
    id_solicita citext,
    comprador citext,
    es_t1 smallint NOT NULL DEFAULT 0,
    cantidad numeric(18,4) NOT NULL DEFAULT 0,
    compensacion citext,
    observ1 citext,
    concepto_gasto citext,
    proveedor citext,
    referencia citext,
    rutaodometro citext
);

CREATE TABLE dbo.pedidosdet (
    pedido citext NOT NULL,
    renglon int NOT NULL,
    articulo citext,
    descripcion citext,
    id_empresa citext,
    id_sucursal citext,
    id_sucursal1 citext,
    cve_sucursal citext,
    cve_sucursal1 citext,
    pedida numeric(18,4) NOT NULL DEFAULT 0,
    recibida numeric(18,4) NOT NULL DEFAULT 0,
    cantpendiente numeric(18,4) NOT NULL DEFAULT 0,
    costoneto numeric(18,4) NOT NULL DEFAULT 0,
    subtotal numeric(18,4) NOT NULL DEFAULT 0,
    impiva numeric(18,4) NOT NULL DEFAULT 0,
    descto1 numeric(18,4) NOT NULL DEFAULT 0,
    descto2 numeric(18,4) NOT NULL DEFAULT 0,
    total numeric(18,4) NOT NULL DEFAULT 0,
    iva numeric(18,4) NOT NULL DEFAULT 0,
    tyc numeric(18,4) NOT NULL DEFAULT 0,
    cve_documento citext,
    rutaarchivo citext,
    fum timestamp,
    PRIMARY KEY (pedido, renglon)
);

-- Inventory movements. Movimiento1 links a movement to its counterpart (the request of a sent
-- transfer, the sent transfer of a received one, the receipt of a return); TipoFactura,
-- NumeroFactura and FechaFactura describe the origin document; Pedido1 is the purchase order.
CREATE TABLE dbo.operacionesinv (
    id_empresa citext NOT NULL,
    id_sucursal citext NOT NULL,
    tipo citext NOT NULL,
    entrada_salida citext NOT NULL,
    PRIMARY KEY (id_empresa, id_sucursal, tipo)
);

-- A movement without a supplier (a transfer) keeps '' as Proveedor: the daily movements read it
-- as text.
CREATE TABLE dbo.movtosinvent (
    id_empresa citext NOT NULL,
    empresa citext GENERATED ALWAYS AS (id_empresa) STORED,
    movimiento citext NOT NULL,
    id_sucursal citext NOT NULL,
    id_sucursal1 citext,
    cve_sucursal1 citext,
    tipo citext NOT NULL,
    folio citext,
    estatus citext NOT NULL DEFAULT 'CAPTURA',
    fecha timestamp NOT NULL DEFAULT LOCALTIMESTAMP,
    coment1 citext,
    coment2 citext,
    renglones int NOT NULL DEFAULT 0,
    cantart numeric(18,4) NOT NULL DEFAULT 0,
    costo numeric(18,4) NOT NULL DEFAULT 0,
    ivacosto numeric(18,4) NOT NULL DEFAULT 0,
    movimiento1 citext,
    tipofactura citext,
    numerofactura citext,
    fechafactura timestamp,
    pedido1 citext,
    proveedor citext DEFAULT '',
    tcambio numeric(18,4) NOT NULL DEFAULT 1,
    fum timestamp,
    id_usuario citext,
    PRIMARY KEY (id_empresa, movimiento)
);

CREATE TABLE dbo.movtosinventdet (
    id_empresa citext NOT NULL,
    movimiento citext NOT NULL,
    renglon int NOT NULL,
    renglon1 int,
    id_sucursal citext,
    id_sucursal1 citext,
    cve_sucursal citext,
    cve_sucursal1 citext,
    articulo citext NOT NULL,
    cantidad numeric(18,4) NOT NULL DEFAULT 0,
    pedida numeric(18,4) NOT NULL DEFAULT 0,
    pendiente numeric(18,4) NOT NULL DEFAULT 0,
    costoneto numeric(18,4) NOT NULL DEFAULT 0,
    costoprom numeric(18,4) NOT NULL DEFAULT 0,
    iva numeric(18,4) NOT NULL DEFAULT 0,
    entrada numeric(18,4) NOT NULL DEFAULT 0,
    salida numeric(18,4) NOT NULL DEFAULT 0,
    poliza citext,
    cpoliza citext,
    pedido citext,
    fum timestamp,
    id_usuario citext,
    PRIMARY KEY (id_empresa, movimiento, renglon)
);

-- Stock per company, store (Gob_Rel_DirEmpSuc.Clave) and article.
CREATE TABLE dbo.existencias (
    id_empresa citext NOT NULL,
    tienda citext NOT NULL,
    articulo citext NOT NULL,
    existencia numeric(18,4) NOT NULL DEFAULT 0,
    faltante numeric(18,4) NOT NULL DEFAULT 0,
    dañado numeric(18,4) NOT NULL DEFAULT 0,
    obsoleto numeric(18,4) NOT NULL DEFAULT 0,
    sobrante numeric(18,4) NOT NULL DEFAULT 0,
    PRIMARY KEY (id_empresa, tienda, articulo)
);

-- Custody movements of non-inventory articles (Tipo 'Entrada' / 'Salida').
CREATE TABLE dbo.movtossininv (
    id_empresa citext NOT NULL,
    movimiento citext NOT NULL,
    id_sucursal citext NOT NULL,
    tipo citext NOT NULL,
    folio citext,
    estatus citext NOT NULL DEFAULT 'CAPTURA',
    recibe citext,
    entrega citext,
    id_recibe citext,
    id_entrega citext,
    fecha timestamp NOT NULL DEFAULT LOCALTIMESTAMP,
    concepto citext,
    renglones int NOT NULL DEFAULT 0,
    articulos numeric(18,4) NOT NULL DEFAULT 0,
    fum timestamp,
    id_usuario citext,
    PRIMARY KEY (id_empresa, movimiento)
);

CREATE TABLE dbo.movtossininvdet (
    id_empresa citext NOT NULL,
    movimiento citext NOT NULL,
    renglon int NOT NULL,
    articulo citext NOT NULL,
    cantidad numeric(18,4) NOT NULL DEFAULT 0,
    PRIMARY KEY (id_empresa, movimiento, renglon)
);

-- Accounting entries (pólizas) of the movements (MovtosInventDet.Poliza / CPoliza), shown by
-- frmVerCtbPoliza.
CREATE TABLE dbo.ctb_polizas (
    id_empresa citext NOT NULL,
    poliza citext NOT NULL,
    fecha timestamp NOT NULL DEFAULT LOCALTIMESTAMP,
    concepto citext NOT NULL DEFAULT '',
    PRIMARY KEY (id_empresa, poliza)
);

CREATE TABLE dbo.ctb_polizasdet (
    id_empresa citext NOT NULL,
    poliza citext NOT NULL,
    renglon int NOT NULL,
    cuenta citext NOT NULL,
    descripcion citext NOT NULL DEFAULT '',
    cargo numeric(18,4) NOT NULL DEFAULT 0,
    abono numeric(18,4) NOT NULL DEFAULT 0,
    PRIMARY KEY (id_empresa, poliza, renglon)
);

-- Seed data.
-- Store keys of the branches (Existencias.Tienda).
UPDATE dbo.gob_rel_dirempsuc SET clave = '01' WHERE id_empresa = 'EAGLE' AND id_sucursal = 'MTY';
UPDATE dbo.gob_rel_dirempsuc SET clave = '02' WHERE id_empresa = 'EAGLE' AND id_sucursal = 'GDL';

-- Group 1 (ROOT's and SUPERVISOR's) holds both branches.
INSERT INTO dbo.gob_gruposdet (id_grupo, grupo, tipo, elemento)
VALUES (1, '1', 'SUCURSAL', 'MTY'), (1, '1', 'SUCURSAL', 'GDL');

-- Every permission that the program checks, for ROOT; the supervisor may authorise unposting a
-- workshop order.
INSERT INTO dbo.gob_usuariospermisos (id_usuario, tipopermiso)
SELECT 'ROOT', p FROM unnest(ARRAY['ACT_CTO_MOV_KDX', 'CAMBIAR_KILOMETRAJE', 'CARGA_PORTAL_GAS', 'MODIFICAR_LITROS_GAS',
    'MODIFICAR_PROVEEDOR_GAS', 'CONFIRMAR_GAS_PRA_OTROS', 'EDITAR_SALIDAS', 'REPARTO_CERRAR_SALIDA',
    'DESACTUALIZA_PEDIDOTALLER']) AS p;
INSERT INTO dbo.gob_usuariospermisos (id_usuario, tipopermiso) VALUES ('SUPERVISOR', 'DESACTUALIZA_PEDIDOTALLER');

-- The movement types of every branch: E entry, S exit, TS transfer out, TE transfer in.
INSERT INTO dbo.operacionesinv (id_empresa, id_sucursal, tipo, entrada_salida)
SELECT r.id_empresa, r.id_sucursal, t.tipo, t.es
FROM dbo.gob_rel_dirempsuc r
CROSS JOIN (VALUES ('RECPED', 'E'), ('ENTRAD', 'E'), ('EAJ', 'E'), ('DEVPRO', 'S'),
                   ('SOLTRA', 'TS'), ('TRAENV', 'TS'), ('TRAREC', 'TE')) AS t (tipo, es);

INSERT INTO alm.divisiones (division, nombre) VALUES ('LUB', 'LUBRICANTES'), ('FIL', 'FILTROS');
INSERT INTO alm.departamentos (depto, nombre) VALUES ('AUT', 'AUTOMOTRIZ'), ('IND', 'INDUSTRIAL');
INSERT INTO alm.familias (familia, division, depto, nombre) VALUES
    ('ACM', 'LUB', 'AUT', 'ACEITE PARA MOTOR'),
    ('ACH', 'LUB', 'IND', 'ACEITE HIDRAULICO'),
    ('FAI', 'FIL', 'AUT', 'FILTRO DE AIRE');

INSERT INTO dbo.marcas (id_marca, id_empresa, marca, ver_articulos, ver_maquinaria, fum, id_usuario) VALUES
    (1, 'EAGLE', 'EAGLE', 1, 0, LOCALTIMESTAMP, 'ROOT'),
    (2, 'EAGLE', 'NORTEÑA', 1, 1, LOCALTIMESTAMP, 'ROOT');

INSERT INTO alm.articulos (articulo, nombre, codigo, codigobarra, division, depto, familia, marca, unidadvta, c_claveunidad,
                           iva, estatus, fum, id_usuario, unidad_empaque, unidad_operacion, capacidad_vta) VALUES
    ('100001', 'ACEITE MOTOR 15W40 CUBETA 19 L', '100001', '7500000100001', 'LUB', 'AUT', 'ACM', '1', 'CUBETA', 'XBJ', 16, 'ACTIVO', LOCALTIMESTAMP, 'ROOT', 'CUBETA', 'LITRO', 19),
    ('100002', 'ACEITE HIDRAULICO ISO 68 TAMBOR 208 L', '100002', '7500000100002', 'LUB', 'IND', 'ACH', '1', 'TAMBOR', 'XBA', 16, 'ACTIVO', LOCALTIMESTAMP, 'ROOT', 'TAMBOR', 'LITRO', 208),
    ('200001', 'FILTRO DE AIRE PESADO', '200001', '7500000200001', 'FIL', 'AUT', 'FAI', '2', 'PIEZA', 'H87', 16, 'ACTIVO', LOCALTIMESTAMP, 'ROOT', 'PIEZA', 'PIEZA', 1),
    ('100003', 'ACEITE MOTOR SAE 40 GARRAFA 4 L', '100003', '7500000100003', 'LUB', 'AUT', 'ACM', '1', 'GARRAFA', 'XJY', 16, 'INACTIVO', LOCALTIMESTAMP, 'ROOT', 'GARRAFA', 'LITRO', 4);

INSERT INTO dbo.existencias (id_empresa, tienda, articulo, existencia) VALUES
    ('EAGLE', '01', '100001', 50), ('EAGLE', '01', '100002', 10), ('EAGLE', '01', '200001', 30),
    ('EAGLE', '02', '100001', 20);

INSERT INTO dbo.proveedores (id_empresa, proveedor, nombre, estatus, direccion, colonia, ciudad, estado, pais) VALUES
    ('EAGLE', '000101', 'LUBRICANTES DEL NORTE SA DE CV', 'NORMAL', 'AV. INDUSTRIAL 200', 'PARQUE INDUSTRIAL', 'APODACA', 'NUEVO LEON', 'MEXICO'),
    ('EAGLE', '000102', 'FILTROS Y PARTES DE OCCIDENTE SA', 'NORMAL', 'CALLE 8 NUM 45', 'EL SALTO', 'GUADALAJARA', 'JALISCO', 'MEXICO'),
    ('EAGLE', '000103', 'DISTRIBUIDORA SUSPENDIDA SA', 'SUSPENDIDO', 'CALLE 1', 'CENTRO', 'MONTERREY', 'NUEVO LEON', 'MEXICO');

INSERT INTO dbo.clientes (id_cliente, nombre, rfc, direccion, colonia, ciudad, edo, pais, cpostal) VALUES
    ('000001', 'CONSTRUCTORA REGIOMONTANA SA DE CV', 'CRE010101AA1', 'AV. CONSTITUCION 1500', 'CENTRO', 'MONTERREY', 'NUEVO LEON', 'MEXICO', '64000'),
    ('000002', 'TRANSPORTES DEL BAJIO SA DE CV', 'TBA020202BB2', 'CARRETERA 57 KM 10', 'INDUSTRIAL', 'QUERETARO', 'QUERETARO', 'MEXICO', '76000');
