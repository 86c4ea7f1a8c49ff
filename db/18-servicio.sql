-- CRM activities, gift-article deliveries and the workshop service orders that the warehouse
-- serves (frmActividadesUsuario, FrmComentariosActividadCRM, frmResponderActividadCRM,
-- FrmEntregaArtRegalo, Frm_ModArtRegalo, FrmPedidosServicioTaller). Loaded after 00 and 01.

-- ---------------------------------------------------------------------------------------------
-- CRM: cases, their activities (TAREA: requested by id_usuario, a login; assigned to asignadoa,
-- a Gob_Usuarios id) and the comments on them (PENDIENTE until the other side reads them).
-- ---------------------------------------------------------------------------------------------
CREATE TABLE dbo.crmcasos (
    foliocaso citext PRIMARY KEY,
    descripcion citext NOT NULL DEFAULT '',
    estatus citext NOT NULL DEFAULT 'ACTIVO'
);

CREATE TABLE dbo.crmactividades (
    id_actividad serial PRIMARY KEY,
    foliocaso citext NOT NULL,
    tipoactividad citext NOT NULL DEFAULT 'TAREA',
    fechaactividad timestamp NOT NULL DEFAULT LOCALTIMESTAMP,
    tituloactividad citext NOT NULL DEFAULT '',
    descripcionactividad citext NOT NULL DEFAULT '',
    prioridadactividad citext NOT NULL DEFAULT 'NORMAL',
    checarvence citext NOT NULL DEFAULT 'NO',
    fechavenceactividad timestamp NOT NULL DEFAULT LOCALTIMESTAMP,
    estatus citext NOT NULL DEFAULT 'ACTIVO',
    fum timestamp NOT NULL DEFAULT LOCALTIMESTAMP,
    id_usuario citext NOT NULL,
    asignadoa int,
    enterado int NOT NULL DEFAULT 1
);

CREATE TABLE dbo.crmactividadesdet (
    id serial PRIMARY KEY,
    id_actividad int NOT NULL,
    comentario citext NOT NULL DEFAULT '',
    estatus citext NOT NULL DEFAULT 'PENDIENTE',
    id_usuario citext NOT NULL,
    fum timestamp NOT NULL DEFAULT LOCALTIMESTAMP
);

-- ---------------------------------------------------------------------------------------------
-- Gift articles that go with an invoice, delivered to the customer at a branch in one or more
-- times (cantidad = canentregada + canpendiente).
-- ---------------------------------------------------------------------------------------------
CREATE TABLE alm.articulos_regalo (
    factura citext NOT NULL,
    articulo citext NOT NULL,
    id_cliente citext NOT NULL,
    sucursal citext NOT NULL,
    fecha timestamp NOT NULL,
    cantidad int NOT NULL,
    canentregada int NOT NULL DEFAULT 0,
    canpendiente int NOT NULL,
    id_usuario citext,
    fum timestamp,
    PRIMARY KEY (factura, articulo)
);

-- opc 1: lines delivered in full, 2: lines with something pending, of the invoice (factura "0":
-- any), the customer (idcliente 0: any; the numeric code), the branch ("": any) and, when xfecha is
-- 1, the invoice days fechainicio to fechafin. opc 3: the customer idcliente (code, name).
CREATE FUNCTION alm.articulos_regalo_abc(opc int, factura text DEFAULT '0', xfecha int DEFAULT 0,
    fechainicio timestamp DEFAULT NULL, fechafin timestamp DEFAULT NULL, idcliente int DEFAULT 0, sucursal text DEFAULT '',
    OUT ierror int, OUT msg text, OUT rs refcursor)
LANGUAGE plpgsql AS $$
BEGIN
    ierror := 0;
    msg := '';
    IF opc = 3 THEN
        OPEN rs FOR SELECT c.id_cliente AS "Id_Cliente", c.nombre AS "Nombre" FROM dbo.clientes c
            WHERE c.id_cliente ~ '^[0-9]+$' AND c.id_cliente::text::int = articulos_regalo_abc.idcliente;
        RETURN;
    END IF;
    OPEN rs FOR
        SELECT r.sucursal AS "Sucursal", r.factura AS "Factura", to_char(r.fecha, 'YYYY-MM-DD') AS "Fecha",
               coalesce(c.nombre, r.id_cliente) AS "Cliente", r.articulo AS "Articulo", coalesce(a.nombre, '') AS "Descripcion",
               r.cantidad AS "Cantidad", r.canentregada AS "Entregada", r.canpendiente AS "Pendiente"
        FROM alm.articulos_regalo r
        LEFT JOIN dbo.clientes c ON c.id_cliente = r.id_cliente
        LEFT JOIN alm.articulos a ON a.articulo = r.articulo
        WHERE (CASE WHEN opc = 1 THEN r.canpendiente = 0 ELSE r.canpendiente > 0 END)
          AND (articulos_regalo_abc.factura = '0' OR r.factura = articulos_regalo_abc.factura)
          AND (articulos_regalo_abc.idcliente = 0 OR (r.id_cliente ~ '^[0-9]+$' AND r.id_cliente::text::int = articulos_regalo_abc.idcliente))
          AND (articulos_regalo_abc.sucursal = '' OR r.sucursal = articulos_regalo_abc.sucursal)
          AND (xfecha <> 1 OR r.fecha::date BETWEEN fechainicio::date AND fechafin::date)
        ORDER BY r.sucursal, r.factura, r.articulo;
END $$;

-- opc 1: sets what was delivered and what is still pending of one line (their sum must be the
-- line's quantity); the result set tells iError (0: done) and msg. opc 2: the line (Cantidad,
-- Entregada, Pendiente). opc 3: the branches (column 0).
CREATE FUNCTION alm.articulos_regalo_abc_cambio(opc int, factura text DEFAULT '', articulo text DEFAULT '',
    canpendiente int DEFAULT 0, canentregada int DEFAULT 0, idusuario text DEFAULT '', fechafum timestamp DEFAULT NULL,
    OUT ierror int, OUT msg text, OUT rs refcursor)
LANGUAGE plpgsql AS $$
DECLARE
    total int;
BEGIN
    ierror := 0;
    msg := '';
    IF opc = 3 THEN
        OPEN rs FOR SELECT s.id_sucursal AS "Sucursal" FROM dbo.gob_sucursales s WHERE s.estatus = 'ACTIVO' ORDER BY s.id_sucursal;
        RETURN;
    END IF;
    IF opc = 2 THEN
        OPEN rs FOR SELECT r.cantidad AS "Cantidad", r.canentregada AS "Entregada", r.canpendiente AS "Pendiente"
            FROM alm.articulos_regalo r WHERE r.factura = articulos_regalo_abc_cambio.factura AND r.articulo = articulos_regalo_abc_cambio.articulo;
        RETURN;
    END IF;
    SELECT r.cantidad INTO total FROM alm.articulos_regalo r
        WHERE r.factura = articulos_regalo_abc_cambio.factura AND r.articulo = articulos_regalo_abc_cambio.articulo;
    IF total IS NULL THEN
        ierror := 1;
        msg := 'El articulo ' || articulo || ' no es un regalo de la factura ' || factura;
    ELSIF canentregada < 0 OR canpendiente < 0 OR canentregada + canpendiente <> total THEN
        ierror := 1;
        msg := 'La cantidad entregada debe estar entre 0 y ' || total;
    ELSE
        UPDATE alm.articulos_regalo r SET canentregada = articulos_regalo_abc_cambio.canentregada,
            canpendiente = articulos_regalo_abc_cambio.canpendiente, id_usuario = idusuario, fum = coalesce(fechafum, LOCALTIMESTAMP)
        WHERE r.factura = articulos_regalo_abc_cambio.factura AND r.articulo = articulos_regalo_abc_cambio.articulo;
    END IF;
    OPEN rs FOR SELECT ierror AS "iError", msg AS "msg";
END $$;

-- ---------------------------------------------------------------------------------------------
-- Workshop: machinery of the customers, its reception at the workshop (the service), the
-- authorisation of the service and the orders of parts to the warehouse with their lines.
-- ---------------------------------------------------------------------------------------------
CREATE TABLE dbo.tipomaquinaria (
    id_tipomaquinaria int PRIMARY KEY,
    tipomaquinaria citext NOT NULL
);

CREATE TABLE dbo.modelomaquinaria (
    id_modelo int PRIMARY KEY,
    id_tipomaquinaria int NOT NULL,
    id_marca int NOT NULL,
    modelo citext NOT NULL
);

CREATE TABLE dbo.maquinaria (
    id_maquinaria int PRIMARY KEY,
    id_cliente citext NOT NULL,
    id_marca int NOT NULL,
    id_modelo int NOT NULL,
    serie citext NOT NULL DEFAULT '',
    es_propia boolean NOT NULL DEFAULT false
);

-- Employees (mechanics, reception); other screen groups may keep more of them.
CREATE TABLE IF NOT EXISTS dbo.nom_empleados (
    id_empleado int PRIMARY KEY,
    nombre citext NOT NULL DEFAULT ''
);

-- The branches (Gob_Sucursales.Id) of the supplying warehouse and of the workshop; the company as
-- Gob_Empresas.Id.
CREATE TABLE dbo.recepcionmaquinaria (
    movimiento citext PRIMARY KEY,
    folio citext NOT NULL,
    id_maquinaria int NOT NULL,
    fecharecepcion timestamp NOT NULL,
    concepto citext NOT NULL DEFAULT '',
    comentarios citext NOT NULL DEFAULT '',
    id_empleado int NOT NULL DEFAULT 0,
    id_empresa int NOT NULL,
    id_sucursal_proveedor int NOT NULL,
    id_sucursal_taller int NOT NULL,
    id_usuario_recibio int
);

CREATE TABLE dbo.autorizacionestaller (
    id_autorizacion int PRIMARY KEY,
    autoriza int NOT NULL,
    fecha timestamp NOT NULL DEFAULT LOCALTIMESTAMP
);

-- solicita: the Gob_Usuarios id of who asked; estatus CAPTURA, then ACTUALIZAD once posted.
CREATE TABLE dbo.pedidostaller (
    pedido citext PRIMARY KEY,
    movimiento citext NOT NULL,
    fecha timestamp NOT NULL,
    id_empresa citext NOT NULL,
    id_sucursal citext NOT NULL,
    id_cliente citext NOT NULL,
    grupogastos citext NOT NULL DEFAULT '',
    tipo citext NOT NULL,
    codigoautorizacion int,
    confirmo citext NOT NULL DEFAULT 'NO',
    solicita int,
    estatus citext NOT NULL DEFAULT 'CAPTURA',
    moneda citext NOT NULL DEFAULT 'MXN',
    estatusimpresion citext NOT NULL DEFAULT '',
    fum timestamp NOT NULL DEFAULT LOCALTIMESTAMP,
    id_usuario citext NOT NULL DEFAULT '',
    articulos numeric(18,4) NOT NULL DEFAULT 0,
    cantidad numeric(18,4) NOT NULL DEFAULT 0,
    renglones int NOT NULL DEFAULT 0,
    subtotalcosto numeric(18,4) NOT NULL DEFAULT 0,
    subtotalprecioventa numeric(18,4) NOT NULL DEFAULT 0,
    impuestoscosto numeric(18,4) NOT NULL DEFAULT 0,
    impuestosventa numeric(18,4) NOT NULL DEFAULT 0,
    totalcosto numeric(18,4) NOT NULL DEFAULT 0,
    totalprecioventa numeric(18,4) NOT NULL DEFAULT 0
);

CREATE TABLE dbo.pedidostallerdet (
    pedido citext NOT NULL,
    renglon int NOT NULL,
    articulo citext NOT NULL,
    descripcion citext NOT NULL DEFAULT '',
    estatus citext NOT NULL DEFAULT 'ACTIVO',
    factura citext NOT NULL DEFAULT '',
    cotizacion citext NOT NULL DEFAULT '',
    costo numeric(18,4) NOT NULL DEFAULT 0,
    precioventa numeric(18,4) NOT NULL DEFAULT 0,
    iva numeric(18,4) NOT NULL DEFAULT 16,
    pedida numeric(18,4) NOT NULL DEFAULT 0,
    recibida numeric(18,4) NOT NULL DEFAULT 0,
    pendiente numeric(18,4) NOT NULL DEFAULT 0,
    devuelta numeric(18,4) NOT NULL DEFAULT 0,
    importecosto numeric(18,4) NOT NULL DEFAULT 0,
    importeprecioventa numeric(18,4) NOT NULL DEFAULT 0,
    impivacosto numeric(18,4) NOT NULL DEFAULT 0,
    impivaprecioventa numeric(18,4) NOT NULL DEFAULT 0,
    subtotalcosto numeric(18,4) NOT NULL DEFAULT 0,
    subtotalprecioventa numeric(18,4) NOT NULL DEFAULT 0,
    fum timestamp,
    id_usuario citext,
    PRIMARY KEY (pedido, renglon)
);

-- Operations that a supervisor authorised, with the reason given.
CREATE TABLE logs.autorizaciones (
    id serial PRIMARY KEY,
    registro citext NOT NULL,
    tipopermiso citext NOT NULL,
    supervisor citext NOT NULL,
    razon citext NOT NULL,
    tabla citext NOT NULL DEFAULT '',
    forma citext NOT NULL DEFAULT '',
    id_usuario citext NOT NULL DEFAULT '',
    fum timestamp NOT NULL DEFAULT LOCALTIMESTAMP
);

-- The header totals of a workshop order from its lines.
CREATE FUNCTION dbo.totalespedidotaller(p_pedido text) RETURNS void
LANGUAGE sql AS $$
    UPDATE dbo.pedidostaller p SET articulos = d.articulos, cantidad = d.cantidad, renglones = d.renglones,
        subtotalcosto = d.subc, subtotalprecioventa = d.subp, impuestoscosto = d.impc, impuestosventa = d.impp,
        totalcosto = d.totc, totalprecioventa = d.totp
    FROM (SELECT count(DISTINCT articulo) AS articulos, coalesce(sum(pedida), 0) AS cantidad, count(*) AS renglones,
                 coalesce(sum(importecosto), 0) AS subc, coalesce(sum(importeprecioventa), 0) AS subp,
                 coalesce(sum(impivacosto), 0) AS impc, coalesce(sum(impivaprecioventa), 0) AS impp,
                 coalesce(sum(subtotalcosto), 0) AS totc, coalesce(sum(subtotalprecioventa), 0) AS totp
          FROM dbo.pedidostallerdet WHERE pedido = p_pedido) d
    WHERE p.pedido = p_pedido;
$$;

-- Why a workshop order may not move on from the status p_estatus ('' when it may).
CREATE FUNCTION dbo.validapedidotaller(p_pedido text, p_estatus text) RETURNS text
LANGUAGE sql AS $$
    SELECT CASE WHEN NOT EXISTS (SELECT 1 FROM dbo.pedidostaller WHERE pedido = p_pedido) THEN 'No existe el pedido ' || p_pedido
                WHEN EXISTS (SELECT 1 FROM dbo.pedidostaller WHERE pedido = p_pedido AND upper(estatus) <> p_estatus)
                THEN 'El pedido ' || p_pedido || ' no esta en ' || p_estatus
                ELSE '' END;
$$;

-- Posts an order in CAPTURA: its lines with nothing ordered are removed and it becomes ACTUALIZAD.
CREATE FUNCTION dbo.sp_actualizapedidostaller(pedido text, id_usuario text DEFAULT '', OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
BEGIN
    msg := dbo.validapedidotaller(pedido, 'CAPTURA');
    ierror := CASE WHEN msg = '' THEN 0 ELSE 1 END;
    IF ierror <> 0 THEN RETURN; END IF;
    DELETE FROM dbo.pedidostallerdet d WHERE d.pedido = sp_actualizapedidostaller.pedido AND d.pedida = 0;
    PERFORM dbo.totalespedidotaller(pedido);
    UPDATE dbo.pedidostaller p SET estatus = 'ACTUALIZAD', fum = LOCALTIMESTAMP, id_usuario = sp_actualizapedidostaller.id_usuario
        WHERE p.pedido = sp_actualizapedidostaller.pedido;
END $$;

-- Unposts an ACTUALIZAD order back to CAPTURA, recording who authorised it and why.
CREATE FUNCTION dbo.sp_desactualizapedidostaller(pedido text, id_usuario text DEFAULT '', tipopermiso text DEFAULT '',
    supervisor text DEFAULT '', razon text DEFAULT '', tabla text DEFAULT '', forma text DEFAULT '', OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
BEGIN
    msg := dbo.validapedidotaller(pedido, 'ACTUALIZAD');
    IF msg = '' AND (trim(coalesce(razon, '')) = '' OR trim(coalesce(supervisor, '')) = '') THEN
        msg := 'Falta el supervisor o la razon de la desactualizacion';
    END IF;
    ierror := CASE WHEN msg = '' THEN 0 ELSE 1 END;
    IF ierror <> 0 THEN RETURN; END IF;
    UPDATE dbo.pedidostaller p SET estatus = 'CAPTURA', fum = LOCALTIMESTAMP, id_usuario = sp_desactualizapedidostaller.id_usuario
        WHERE p.pedido = sp_desactualizapedidostaller.pedido;
    INSERT INTO logs.autorizaciones (registro, tipopermiso, supervisor, razon, tabla, forma, id_usuario)
    VALUES (pedido, tipopermiso, supervisor, trim(razon), tabla, forma, sp_desactualizapedidostaller.id_usuario);
END $$;

-- ---------------------------------------------------------------------------------------------
-- Seed data.
-- ---------------------------------------------------------------------------------------------
INSERT INTO dbo.crmcasos (foliocaso, descripcion) VALUES
    ('CASO-001', 'SEGUIMIENTO CONSTRUCTORA REGIOMONTANA'), ('CASO-002', 'COTIZACION TRANSPORTES DEL BAJIO');

-- ROOT (id 1) and SUPERVISOR (id 2) of 00-inicio.sql.
INSERT INTO dbo.crmactividades (id_actividad, foliocaso, fechaactividad, tituloactividad, descripcionactividad, prioridadactividad,
                                checarvence, fechavenceactividad, estatus, id_usuario, asignadoa) VALUES
    (1, 'CASO-001', '2025-07-01 09:00', 'EXISTENCIAS', 'REVISAR EXISTENCIAS DE ACEITE EN MTY', 'ALTA', 'SI', '2025-07-10', 'ACTIVO', 'SUPERVISOR', 1),
    (2, 'CASO-002', '2025-07-02 10:00', 'COTIZACION', 'ENVIAR COTIZACION DE FILTROS', 'NORMAL', 'NO', '2025-07-15', 'ACTIVO', 'SUPERVISOR', 1),
    (3, 'CASO-001', '2025-07-03 11:00', 'VISITA', 'VISITAR OBRA DEL CLIENTE', 'BAJA', 'NO', '2025-07-20', 'REALIZADO', 'ROOT', 2),
    (4, 'CASO-002', '2025-07-04 12:00', 'LLAMADA', 'LLAMAR AL PROVEEDOR DE FILTROS', 'NORMAL', 'NO', '2025-07-20', 'ACTIVO', 'SUPERVISOR', 2),
    (5, 'CASO-001', '2025-06-20 08:00', 'CIERRE', 'ACTIVIDAD YA FINALIZADA', 'BAJA', 'NO', '2025-06-30', 'FINALIZADO', 'SUPERVISOR', 1),
    (6, 'CASO-002', '2025-07-05 13:00', 'ENTREGA', 'CONFIRMAR ENTREGA DE ACEITE', 'ALTA', 'NO', '2025-07-25', 'ACTIVO', 'ROOT', 2);
SELECT setval('dbo.crmactividades_id_actividad_seq', 100);

INSERT INTO dbo.crmactividadesdet (id_actividad, comentario, estatus, id_usuario, fum) VALUES
    (3, 'YA SE VISITO LA OBRA', 'PENDIENTE', 'SUPERVISOR', '2025-07-04 09:00'),
    (6, 'FALTA CONFIRMAR LA HORA', 'PENDIENTE', 'SUPERVISOR', '2025-07-05 14:00');

INSERT INTO alm.articulos_regalo (factura, articulo, id_cliente, sucursal, fecha, cantidad, canentregada, canpendiente) VALUES
    ('FAC-1001', '100001', '000001', 'MTY', '2025-07-01', 2, 0, 2),
    ('FAC-1001', '200001', '000001', 'MTY', '2025-07-01', 3, 1, 2),
    ('FAC-1002', '200001', '000002', 'MTY', '2025-07-02', 1, 1, 0),
    ('FAC-1003', '100002', '000002', 'GDL', '2025-07-03', 4, 0, 4);

INSERT INTO dbo.tipomaquinaria (id_tipomaquinaria, tipomaquinaria) VALUES (1, 'TRACTOR'), (2, 'MONTACARGAS');
INSERT INTO dbo.modelomaquinaria (id_modelo, id_tipomaquinaria, id_marca, modelo) VALUES (1, 1, 2, 'NT-5500'), (2, 2, 2, 'MC-25');
INSERT INTO dbo.maquinaria (id_maquinaria, id_cliente, id_marca, id_modelo, serie, es_propia) VALUES
    (1801, '000001', 2, 1, 'SER-5500-01', false), (1802, '000002', 2, 2, 'SER-MC25-07', true);
INSERT INTO dbo.nom_empleados (id_empleado, nombre) VALUES (1801, 'PEDRO RAMOS MECANICO'), (1802, 'LUIS SOTO RECEPCION')
    ON CONFLICT DO NOTHING;

INSERT INTO dbo.recepcionmaquinaria (movimiento, folio, id_maquinaria, fecharecepcion, concepto, id_empleado, id_empresa,
                                     id_sucursal_proveedor, id_sucursal_taller, id_usuario_recibio)
SELECT m.movimiento, m.folio, m.maq, m.fecha::timestamp, m.concepto, 1801, e.id, s.id, s.id, 1802
FROM (VALUES ('ST-0001', '1', 1801, '2025-07-01 08:00', 'SERVICIO DE 500 HORAS'),
             ('ST-0002', '2', 1802, '2025-07-02 08:00', 'CAMBIO DE FILTROS')) AS m (movimiento, folio, maq, fecha, concepto)
CROSS JOIN dbo.gob_empresas e CROSS JOIN dbo.gob_sucursales s
WHERE e.id_empresa = 'EAGLE' AND s.id_sucursal = 'MTY';

INSERT INTO dbo.autorizacionestaller (id_autorizacion, autoriza) VALUES (5001, 2), (5002, 2);

-- PT-0001 and PT-0002 in CAPTURA with nothing delivered yet (PT-0001 has a line with nothing
-- ordered), PT-0003 posted; PT-0004 posted with an invoiced line; PT-0005 not confirmed.
INSERT INTO dbo.pedidostaller (pedido, movimiento, fecha, id_empresa, id_sucursal, id_cliente, tipo, codigoautorizacion, confirmo, solicita, estatus, id_usuario) VALUES
    ('PT-0001', 'ST-0001', '2025-07-01 09:00', 'EAGLE', 'MTY', '000001', 'TALLER', 5001, 'SI', 2, 'CAPTURA', 'SUPERVISOR'),
    ('PT-0002', 'ST-0002', '2025-07-02 09:00', 'EAGLE', 'MTY', '000002', 'GARANTIA', 5002, 'SI', 2, 'CAPTURA', 'SUPERVISOR'),
    ('PT-0003', 'ST-0001', '2025-07-03 09:00', 'EAGLE', 'MTY', '000001', 'ACOND', 5001, 'SI', 2, 'ACTUALIZAD', 'SUPERVISOR'),
    ('PT-0004', 'ST-0002', '2025-07-04 09:00', 'EAGLE', 'MTY', '000002', 'TALLER', 5002, 'SI', 2, 'ACTUALIZAD', 'SUPERVISOR'),
    ('PT-0005', 'ST-0002', '2025-07-05 09:00', 'EAGLE', 'MTY', '000002', 'TALLER', 5002, 'NO', 2, 'CAPTURA', 'SUPERVISOR');

INSERT INTO dbo.pedidostallerdet (pedido, renglon, articulo, descripcion, factura, costo, precioventa, pedida, recibida, pendiente) VALUES
    ('PT-0001', 1, '100001', 'ACEITE MOTOR 15W40 CUBETA 19 L', '', 500, 700, 2, 0, 2),
    ('PT-0001', 2, '200001', 'FILTRO DE AIRE PESADO', '', 150, 250, 3, 0, 3),
    ('PT-0001', 3, '100002', 'ACEITE HIDRAULICO ISO 68 TAMBOR 208 L', '', 4000, 5200, 0, 0, 0),
    ('PT-0002', 1, '100001', 'ACEITE MOTOR 15W40 CUBETA 19 L', '', 500, 700, 10, 0, 10),
    ('PT-0003', 1, '200001', 'FILTRO DE AIRE PESADO', '', 150, 250, 1, 1, 0),
    ('PT-0004', 1, '100001', 'ACEITE MOTOR 15W40 CUBETA 19 L', 'FACT-2001', 500, 700, 1, 1, 0),
    ('PT-0005', 1, '200001', 'FILTRO DE AIRE PESADO', '', 150, 250, 1, 0, 1);
UPDATE dbo.pedidostallerdet SET importecosto = pedida * costo, importeprecioventa = pedida * precioventa,
    impivacosto = pedida * costo * iva / 100, impivaprecioventa = pedida * precioventa * iva / 100,
    subtotalcosto = pedida * costo * (1 + iva / 100), subtotalprecioventa = pedida * precioventa * (1 + iva / 100);
SELECT dbo.totalespedidotaller(pedido) FROM dbo.pedidostaller;
