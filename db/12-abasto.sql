-- Supply screens: stock against target (FrmExistenciasvsObjetivo), purchase-order tracking
-- (FrmSeguimiento_Pedidos) and sales orders in back order (frmPedidosVtaEnBackOrder with
-- FrmModalComentBack). Loaded after 01-comun.sql.

-- ---------------------------------------------------------------------------------------------
-- Stock against target.
-- ---------------------------------------------------------------------------------------------

-- The weekly cut (on Saturday) of each branch's stock of each article, with the article's ABC
-- class and its critical and suggested inventory levels for that week.
CREATE TABLE alm.nivelesinventario (
    semana date NOT NULL,
    id_sucursal citext NOT NULL,
    articulo citext NOT NULL,
    clase citext NOT NULL,
    existencias numeric(18,4) NOT NULL DEFAULT 0,
    inv_critico numeric(18,4) NOT NULL DEFAULT 0,
    inv_sugerido numeric(18,4) NOT NULL DEFAULT 0,
    PRIMARY KEY (semana, id_sucursal, articulo)
);

-- The week's stock against its critical and suggested levels, for the classes asked (tipoa, tipob,
-- tipoc: "A", "B", "C", or "-" for a class left out). sucursal "NA" gives one row per branch,
-- "T" one row per branch and article (the export), any other value the articles of that branch.
-- The percentages are the stock as a percentage of each level (85 for 85 %).
CREATE FUNCTION dbo.spr_reporteinventariosminimo(semanaseleccionada timestamp, tipoa text, tipob text, tipoc text, sucursal text)
RETURNS refcursor LANGUAGE plpgsql AS $$
DECLARE
    c refcursor;
BEGIN
    IF sucursal = 'NA' THEN
        OPEN c FOR
            SELECT n.id_sucursal AS "Sucursal", sum(n.existencias) AS "Existencias",
                   sum(n.inv_critico) AS "Inventario Critico",
                   coalesce(round(sum(n.existencias) * 100 / nullif(sum(n.inv_critico), 0), 2), 0) AS "% Critico",
                   sum(n.inv_sugerido) AS "Inventario Sugerido",
                   coalesce(round(sum(n.existencias) * 100 / nullif(sum(n.inv_sugerido), 0), 2), 0) AS "% Sugerido"
            FROM alm.nivelesinventario n
            WHERE n.semana = semanaseleccionada::date AND n.clase IN (tipoa, tipob, tipoc)
            GROUP BY n.id_sucursal
            ORDER BY n.id_sucursal;
    ELSE
        OPEN c FOR
            SELECT n.id_sucursal AS "Sucursal", n.articulo AS "SKU", coalesce(a.nombre, '') AS "Descripcion", n.clase AS "Clase",
                   n.existencias AS "Existencias", n.inv_critico AS "Inventario Critico",
                   coalesce(round(n.existencias * 100 / nullif(n.inv_critico, 0), 2), 0) AS "% Critico",
                   n.inv_sugerido AS "Inventario Sugerido",
                   coalesce(round(n.existencias * 100 / nullif(n.inv_sugerido, 0), 2), 0) AS "% Sugerido"
            FROM alm.nivelesinventario n
            LEFT JOIN alm.articulos a ON a.articulo = n.articulo
            WHERE n.semana = semanaseleccionada::date AND n.clase IN (tipoa, tipob, tipoc)
              AND (sucursal = 'T' OR n.id_sucursal = sucursal)
            ORDER BY n.id_sucursal, n.articulo;
    END IF;
    RETURN c;
END $$;

-- ---------------------------------------------------------------------------------------------
-- Purchase-order tracking.
-- ---------------------------------------------------------------------------------------------

-- The shipment that brings a purchase order (dbo.pedidos) to its destination branch: the day it
-- was received for transport, when the transit starts (null: not yet), the estimated arrival
-- and the arrival that the carrier reports (null: none yet).
CREATE TABLE prov.rastreos (
    rastreo citext PRIMARY KEY,
    id_empresa citext NOT NULL,
    pedido citext NOT NULL,
    id_sucursal citext NOT NULL,
    tipoprod citext NOT NULL,
    estatus citext NOT NULL,
    fecharecepcion date,
    fechallegadaestimada date,
    fechallegadareal date
);

-- The filters of the tracking screen: 1 destination branches, 2 product types, 3 statuses, each
-- with a first entry (TODAS / TODOS) that does not filter.
CREATE FUNCTION prov.filtrosconsultas(opcconsulta int, OUT ierror int, OUT msg text, OUT rs refcursor)
LANGUAGE plpgsql AS $$
BEGIN
    ierror := 0;
    msg := '';
    IF opcconsulta = 1 THEN
        OPEN rs FOR SELECT f."Id_Sucursal" FROM (SELECT 'TODAS' AS "Id_Sucursal", 0 AS o UNION ALL
            SELECT s.id_sucursal::text, 1 FROM dbo.gob_sucursales s WHERE s.estatus = 'ACTIVO') f ORDER BY f.o, f."Id_Sucursal";
    ELSIF opcconsulta = 2 THEN
        OPEN rs FOR SELECT f."TipoProd" FROM (SELECT 'TODOS' AS "TipoProd", 0 AS o UNION
            SELECT r.tipoprod::text, 1 FROM prov.rastreos r) f ORDER BY f.o, f."TipoProd";
    ELSE
        OPEN rs FOR SELECT f."Estatus" FROM (SELECT 'TODOS' AS "Estatus", 0 AS o UNION
            SELECT r.estatus::text, 1 FROM prov.rastreos r) f ORDER BY f.o, f."Estatus";
    END IF;
END $$;

-- opcconsulta 1: the shipments of the company's purchase orders dated from fechainicio to
-- fechafin, by destination branch, product type and status (TODAS / TODOS: any), tracking id and
-- article ("0": any) and supplier (0: any); the dates as yyyy-MM-dd text, "-" when there is none.
-- opcconsulta 2: the lines of the purchase order of the shipment rastreo.
CREATE FUNCTION prov.rastreopedidos(opcconsulta int, sucursal text DEFAULT 'TODAS', tipoprod text DEFAULT 'TODOS',
    rastreo text DEFAULT '0', articulo text DEFAULT '0', estatus text DEFAULT 'TODOS', fechainicio timestamp DEFAULT NULL,
    fechafin timestamp DEFAULT NULL, proveedor int DEFAULT 0, empresa text DEFAULT '',
    OUT ierror int, OUT msg text, OUT rs refcursor)
LANGUAGE plpgsql AS $$
BEGIN
    ierror := 0;
    msg := '';
    IF opcconsulta = 1 THEN
        OPEN rs FOR
            SELECT r.rastreo AS "Id Rastreo", r.estatus AS "Estatus",
                   coalesce(to_char(r.fecharecepcion, 'YYYY-MM-DD'), '-') AS "Fecha Recepción",
                   r.pedido AS "Pedido", coalesce(pr.nombre, p.proveedor) AS "Proveedor",
                   coalesce(to_char(r.fechallegadaestimada, 'YYYY-MM-DD'), '-') AS "Fecha Llegada Estimada",
                   coalesce(to_char(r.fechallegadareal, 'YYYY-MM-DD'), '-') AS "Fecha Llegada Real",
                   r.id_sucursal AS "Sucursal", r.tipoprod AS "Tipo Producto", to_char(p.fecha, 'YYYY-MM-DD') AS "Fecha Pedido"
            FROM prov.rastreos r
            JOIN dbo.pedidos p ON p.pedido = r.pedido
            LEFT JOIN dbo.proveedores pr ON pr.id_empresa = p.id_empresa AND pr.proveedor = p.proveedor
            WHERE r.id_empresa = rastreopedidos.empresa
              AND p.fecha BETWEEN fechainicio AND fechafin
              AND (rastreopedidos.sucursal = 'TODAS' OR r.id_sucursal = rastreopedidos.sucursal)
              AND (rastreopedidos.tipoprod = 'TODOS' OR r.tipoprod = rastreopedidos.tipoprod)
              AND (rastreopedidos.estatus = 'TODOS' OR r.estatus = rastreopedidos.estatus)
              AND (rastreopedidos.rastreo = '0' OR r.rastreo = rastreopedidos.rastreo)
              AND (rastreopedidos.articulo = '0' OR EXISTS (SELECT 1 FROM dbo.pedidosdet d WHERE d.pedido = r.pedido AND d.articulo = rastreopedidos.articulo))
              AND (rastreopedidos.proveedor = 0 OR (p.proveedor ~ '^[0-9]+$' AND p.proveedor::int = rastreopedidos.proveedor))
            ORDER BY r.rastreo;
    ELSE
        OPEN rs FOR
            SELECT d.renglon AS "Renglon", d.articulo AS "Articulo", coalesce(a.nombre, d.descripcion, '') AS "Descripcion",
                   d.pedida AS "Pedida", d.recibida AS "Recibida", d.cantpendiente AS "Pendiente"
            FROM prov.rastreos r
            JOIN dbo.pedidosdet d ON d.pedido = r.pedido
            LEFT JOIN alm.articulos a ON a.articulo = d.articulo
            WHERE r.rastreo = rastreopedidos.rastreo
            ORDER BY d.renglon;
    END IF;
END $$;

-- ---------------------------------------------------------------------------------------------
-- Sales orders in back order.
-- ---------------------------------------------------------------------------------------------

-- The sales regions and zones of the branches (codes of two characters), the customers'
-- segments and channels, and the sellers.
CREATE TABLE prov.regiones (
    id_region citext PRIMARY KEY,
    nombre citext NOT NULL DEFAULT ''
);

CREATE TABLE prov.zonas (
    id_zona citext PRIMARY KEY,
    id_region citext NOT NULL,
    nombre citext NOT NULL DEFAULT ''
);

CREATE TABLE prov.zonassucursales (
    id_empresa citext NOT NULL,
    id_sucursal citext NOT NULL,
    id_zona citext NOT NULL,
    PRIMARY KEY (id_empresa, id_sucursal)
);

CREATE TABLE prov.segmentoscanales (
    tipo citext NOT NULL,
    clave citext NOT NULL,
    PRIMARY KEY (tipo, clave)
);

CREATE TABLE prov.vendedores (
    id_vendedor citext PRIMARY KEY,
    nombre citext NOT NULL DEFAULT ''
);

-- The SAT catalogues offered in combos (catalogo MONEDA: the currencies).
CREATE TABLE dbo.catalogossat (
    catalogo citext NOT NULL,
    clave citext NOT NULL,
    descripcion citext NOT NULL DEFAULT '',
    PRIMARY KEY (catalogo, clave)
);

-- Sales orders and their lines that could not be served when ordered: cantidad is the quantity
-- in back order, estatus BACKORDER (still pending), FACTURADO (invoiced later, factura) or OMITIDO.
CREATE TABLE prov.pedidosvta (
    id_empresa citext NOT NULL,
    movimiento citext NOT NULL,
    origen citext NOT NULL DEFAULT '',
    id_sucursal citext NOT NULL,
    fecha timestamp NOT NULL,
    tipo citext NOT NULL DEFAULT 'NORMAL',
    promesadias int NOT NULL DEFAULT 0,
    id_cliente citext NOT NULL,
    id_vendedor citext NOT NULL,
    moneda citext NOT NULL DEFAULT 'MXN',
    PRIMARY KEY (id_empresa, movimiento)
);

CREATE TABLE prov.pedidosvtadet (
    id_empresa citext NOT NULL,
    movimiento citext NOT NULL,
    renglon int NOT NULL,
    articulo citext NOT NULL,
    cantidad numeric(18,4) NOT NULL DEFAULT 0,
    estatus citext NOT NULL DEFAULT 'BACKORDER',
    factura citext NOT NULL DEFAULT '',
    PRIMARY KEY (id_empresa, movimiento, renglon)
);

-- The comment of an order line in back order (order and article).
CREATE TABLE alm.coments_backorders (
    pedido citext NOT NULL,
    articulo citext NOT NULL,
    comentario citext NOT NULL,
    usuario citext,
    fum timestamp,
    PRIMARY KEY (pedido, articulo)
);

-- The selections of the screen's lists, one value a row.
CREATE TYPE prov.t_valor AS (valor text);

-- The back-order lines of the orders of the branches asked, dated from fechaini to fechafin;
-- empresas, segmentos (of the customer) and canales limit them when they hold values, cliente
-- when not '' nor '000000' (the screen's no customer), estatus and moneda when not ''. Litros:
-- the quantity in litres of the articles sold by the litre.
CREATE FUNCTION prov.spr_listar_pedidosvta_backordervtas(empresas prov.t_valor[] DEFAULT NULL, segmentos prov.t_valor[] DEFAULT NULL,
    canales prov.t_valor[] DEFAULT NULL, sucursales prov.t_valor[] DEFAULT NULL, cliente text DEFAULT '', estatus text DEFAULT '',
    moneda text DEFAULT '', fechaini timestamp DEFAULT NULL, fechafin timestamp DEFAULT NULL)
RETURNS TABLE ("Id_Empresa" text, "Movimiento" text, "Origen" text, "Sucursal" text, "Fecha" timestamp, "Tipo" text,
    "PromesaDias" int, "Articulo" text, "Descripcion" text, "Unidad_Vta" text, "Cantidad" numeric, "Litros" numeric,
    "Factura" text, "Id_Vendedor" text, "Vendedor" text, "Id_Cliente" text, "Cliente" text, "Division" text,
    "Depto" text, "Familia" text, "Comentarios" text)
LANGUAGE sql STABLE AS $$
    SELECT p.id_empresa, p.movimiento, p.origen, p.id_sucursal, p.fecha, p.tipo, p.promesadias, d.articulo,
           coalesce(a.nombre, ''), coalesce(a.unidadvta, ''), d.cantidad,
           CASE WHEN a.unidad_operacion = 'LITRO' THEN round(d.cantidad * a.capacidad_vta, 2) ELSE 0 END,
           d.factura, p.id_vendedor, coalesce(v.nombre, ''), p.id_cliente, coalesce(c.nombre, ''),
           coalesce(dv.nombre, ''), coalesce(dp.nombre, ''), coalesce(f.nombre, ''), coalesce(cm.comentario, '')
    FROM prov.pedidosvta p
    JOIN prov.pedidosvtadet d ON d.id_empresa = p.id_empresa AND d.movimiento = p.movimiento
    LEFT JOIN alm.articulos a ON a.articulo = d.articulo
    LEFT JOIN alm.divisiones dv ON dv.division = a.division
    LEFT JOIN alm.departamentos dp ON dp.depto = a.depto
    LEFT JOIN alm.familias f ON f.familia = a.familia
    LEFT JOIN dbo.clientes c ON c.id_cliente = p.id_cliente
    LEFT JOIN prov.vendedores v ON v.id_vendedor = p.id_vendedor
    LEFT JOIN alm.coments_backorders cm ON cm.pedido = p.movimiento AND cm.articulo = d.articulo
    WHERE p.id_sucursal IN (SELECT x.valor FROM unnest(sucursales) x)
      AND (coalesce(cardinality(empresas), 0) = 0 OR p.id_empresa IN (SELECT x.valor FROM unnest(empresas) x))
      AND (coalesce(cardinality(segmentos), 0) = 0 OR c.segmento IN (SELECT x.valor FROM unnest(segmentos) x))
      AND (coalesce(cardinality(canales), 0) = 0 OR c.canal IN (SELECT x.valor FROM unnest(canales) x))
      AND (spr_listar_pedidosvta_backordervtas.cliente IN ('', '000000') OR p.id_cliente = spr_listar_pedidosvta_backordervtas.cliente)
      AND (spr_listar_pedidosvta_backordervtas.estatus = '' OR d.estatus = spr_listar_pedidosvta_backordervtas.estatus)
      AND (spr_listar_pedidosvta_backordervtas.moneda = '' OR p.moneda = spr_listar_pedidosvta_backordervtas.moneda)
      AND p.fecha BETWEEN fechaini AND fechafin
    ORDER BY p.fecha, p.movimiento, d.renglon
$$;

-- opc 1 reads the comment of the order line (pedido, articulo); opc 2 saves comentario as its
-- comment (an empty one removes it) and reads it back. An empty order or article saves nothing.
CREATE FUNCTION alm.abc_coments_backorders(comentario text, pedido text, articulo text, opc int, usuario text DEFAULT '')
RETURNS TABLE ("Comentario" text) LANGUAGE plpgsql AS $$
#variable_conflict use_column
BEGIN
    IF abc_coments_backorders.opc = 2 AND abc_coments_backorders.pedido <> '' AND abc_coments_backorders.articulo <> '' THEN
        IF trim(coalesce(abc_coments_backorders.comentario, '')) = '' THEN
            DELETE FROM alm.coments_backorders c
            WHERE c.pedido = abc_coments_backorders.pedido AND c.articulo = abc_coments_backorders.articulo;
        ELSE
            INSERT INTO alm.coments_backorders AS c (pedido, articulo, comentario, usuario, fum)
            VALUES (abc_coments_backorders.pedido, abc_coments_backorders.articulo, abc_coments_backorders.comentario,
                    abc_coments_backorders.usuario, LOCALTIMESTAMP)
            ON CONFLICT ON CONSTRAINT coments_backorders_pkey
            DO UPDATE SET comentario = EXCLUDED.comentario, usuario = EXCLUDED.usuario, fum = EXCLUDED.fum;
        END IF;
    END IF;
    RETURN QUERY SELECT c.comentario::text FROM alm.coments_backorders c
                 WHERE c.pedido = abc_coments_backorders.pedido AND c.articulo = abc_coments_backorders.articulo;
END $$;

-- ---------------------------------------------------------------------------------------------
-- Seed data.
-- ---------------------------------------------------------------------------------------------

-- Week of Saturday 5 July 2025 (the week the screen opens on) and the week before: Monterrey is
-- under its targets, Guadalajara over them; only Guadalajara keeps a class B article.
INSERT INTO alm.nivelesinventario (semana, id_sucursal, articulo, clase, existencias, inv_critico, inv_sugerido) VALUES
    ('2025-07-05', 'MTY', '100001', 'A', 5, 10, 20),
    ('2025-07-05', 'MTY', '100002', 'A', 2, 4, 8),
    ('2025-07-05', 'MTY', '100003', 'C', 0, 2, 4),
    ('2025-07-05', 'GDL', '100001', 'A', 30, 10, 20),
    ('2025-07-05', 'GDL', '100002', 'A', 12, 4, 8),
    ('2025-07-05', 'GDL', '200001', 'B', 3, 5, 10),
    ('2025-06-28', 'MTY', '100001', 'A', 15, 10, 20),
    ('2025-06-28', 'GDL', '100001', 'A', 25, 10, 20);

-- Purchase orders with their shipments, dated some days back: two in transit, one not yet
-- received for transport whose estimated arrival has passed, one arrived and one deleted.
INSERT INTO dbo.pedidos (pedido, id_empresa, id_sucursal, tipo, estatus, fecha, comprador, proveedor) VALUES
    ('OCT-0001', 'EAGLE', 'MTY', 'OC', 'AUTORIZADO', CURRENT_DATE - 15, 'COMPRAS', '000101'),
    ('OCT-0002', 'EAGLE', 'GDL', 'OC', 'AUTORIZADO', CURRENT_DATE - 12, 'COMPRAS', '000102'),
    ('OCT-0003', 'EAGLE', 'MTY', 'OC', 'AUTORIZADO', CURRENT_DATE - 20, 'COMPRAS', '000101'),
    ('OCT-0004', 'EAGLE', 'GDL', 'OC', 'AUTORIZADO', CURRENT_DATE - 40, 'COMPRAS', '000101'),
    ('OCT-0005', 'EAGLE', 'MTY', 'OC', 'CANCELADO', CURRENT_DATE - 5, 'COMPRAS', '000102');

INSERT INTO dbo.pedidosdet (pedido, renglon, articulo, descripcion, id_empresa, id_sucursal, pedida, recibida, cantpendiente) VALUES
    ('OCT-0001', 1, '100001', 'ACEITE MOTOR 15W40 CUBETA 19 L', 'EAGLE', 'MTY', 40, 0, 40),
    ('OCT-0001', 2, '100002', 'ACEITE HIDRAULICO ISO 68 TAMBOR 208 L', 'EAGLE', 'MTY', 6, 0, 6),
    ('OCT-0002', 1, '200001', 'FILTRO DE AIRE PESADO', 'EAGLE', 'GDL', 25, 0, 25),
    ('OCT-0003', 1, '100001', 'ACEITE MOTOR 15W40 CUBETA 19 L', 'EAGLE', 'MTY', 10, 0, 10),
    ('OCT-0004', 1, '100001', 'ACEITE MOTOR 15W40 CUBETA 19 L', 'EAGLE', 'GDL', 20, 20, 0),
    ('OCT-0005', 1, '200001', 'FILTRO DE AIRE PESADO', 'EAGLE', 'MTY', 5, 0, 5);

INSERT INTO prov.rastreos (rastreo, id_empresa, pedido, id_sucursal, tipoprod, estatus, fecharecepcion, fechallegadaestimada, fechallegadareal) VALUES
    ('R-1001', 'EAGLE', 'OCT-0001', 'MTY', 'LUBRICANTES', 'EN TRANSITO', CURRENT_DATE - 10, CURRENT_DATE + 5, CURRENT_DATE + 6),
    ('R-1002', 'EAGLE', 'OCT-0002', 'GDL', 'FILTROS', 'EN TRANSITO', CURRENT_DATE - 4, CURRENT_DATE + 10, NULL),
    ('R-1003', 'EAGLE', 'OCT-0003', 'MTY', 'LUBRICANTES', 'PENDIENTE', NULL, CURRENT_DATE - 3, NULL),
    ('R-1004', 'EAGLE', 'OCT-0004', 'GDL', 'LUBRICANTES', 'RECIBIDO', CURRENT_DATE - 30, CURRENT_DATE - 15, CURRENT_DATE - 12),
    ('R-1005', 'EAGLE', 'OCT-0005', 'MTY', 'FILTROS', 'ELIMINADO', NULL, CURRENT_DATE + 20, NULL);

-- Regions and zones: Monterrey in the north, Guadalajara in the west.
INSERT INTO prov.regiones (id_region, nombre) VALUES ('01', 'NORTE'), ('02', 'OCCIDENTE');
INSERT INTO prov.zonas (id_zona, id_region, nombre) VALUES ('11', '01', 'MONTERREY'), ('21', '02', 'JALISCO');
INSERT INTO prov.zonassucursales (id_empresa, id_sucursal, id_zona) VALUES ('EAGLE', 'MTY', '11'), ('EAGLE', 'GDL', '21');

INSERT INTO prov.segmentoscanales (tipo, clave) VALUES
    ('SEGMENTO', 'CONSTRUCCION'), ('SEGMENTO', 'TRANSPORTE'), ('CANAL', 'DIRECTO'), ('CANAL', 'DISTRIBUIDOR');
UPDATE dbo.clientes SET segmento = 'CONSTRUCCION', canal = 'DIRECTO' WHERE id_cliente = '000001';
UPDATE dbo.clientes SET segmento = 'TRANSPORTE', canal = 'DISTRIBUIDOR' WHERE id_cliente = '000002';

INSERT INTO prov.vendedores (id_vendedor, nombre) VALUES ('V01', 'JUAN PEREZ GARZA'), ('V02', 'MARIA LOPEZ RUIZ');

INSERT INTO dbo.catalogossat (catalogo, clave, descripcion) VALUES
    ('MONEDA', 'MXN', 'Peso Mexicano'), ('MONEDA', 'USD', 'Dolar americano');

-- Sales orders of this month (and one older) with lines in back order, one invoiced later and
-- one left out; one line already has a comment.
INSERT INTO prov.pedidosvta (id_empresa, movimiento, origen, id_sucursal, fecha, tipo, promesadias, id_cliente, id_vendedor, moneda) VALUES
    ('EAGLE', 'PV-MTY-0001', 'COT-0101', 'MTY', date_trunc('month', CURRENT_DATE), 'NORMAL', 3, '000001', 'V01', 'MXN'),
    ('EAGLE', 'PV-MTY-0002', '', 'MTY', date_trunc('month', CURRENT_DATE), 'URGENTE', 1, '000002', 'V02', 'MXN'),
    ('EAGLE', 'PV-GDL-0001', 'COT-0102', 'GDL', date_trunc('month', CURRENT_DATE), 'NORMAL', 5, '000002', 'V02', 'MXN'),
    ('EAGLE', 'PV-MTY-0003', '', 'MTY', date_trunc('month', CURRENT_DATE) - interval '2 months', 'NORMAL', 3, '000001', 'V01', 'MXN');

INSERT INTO prov.pedidosvtadet (id_empresa, movimiento, renglon, articulo, cantidad, estatus, factura) VALUES
    ('EAGLE', 'PV-MTY-0001', 1, '100001', 4, 'BACKORDER', ''),
    ('EAGLE', 'PV-MTY-0001', 2, '200001', 10, 'FACTURADO', 'F-1001'),
    ('EAGLE', 'PV-MTY-0002', 1, '100002', 2, 'BACKORDER', ''),
    ('EAGLE', 'PV-GDL-0001', 1, '100001', 6, 'BACKORDER', ''),
    ('EAGLE', 'PV-GDL-0001', 2, '200001', 3, 'OMITIDO', ''),
    ('EAGLE', 'PV-MTY-0003', 1, '100001', 1, 'BACKORDER', '');

INSERT INTO alm.coments_backorders (pedido, articulo, comentario, usuario, fum) VALUES
    ('PV-GDL-0001', '100001', 'Cliente acepta entrega parcial', 'ROOT', LOCALTIMESTAMP);
