-- Deliveries: the delivery orders of frmOrdenReparto (drivers, vehicles, the invoices they carry,
-- their status and mileage) and the delivery reports of frmReportePeriodosEntrega and
-- RegistroReparto.Reporte.RegistroRepartoConexiones (regions, zones, delivery periods and the
-- four regrep procedures, computed from the orders and invoices below). Loaded after
-- 00-inicio.sql and 01-comun.sql.

-- Employees (other parts read them too): the drivers (puesto REPARTIDOR) and sellers (VENDEDOR)
-- of the orders, by their code s_empleado, and the companies each one works for.
CREATE TABLE IF NOT EXISTS dbo.nom_empleados (
    id_empleado int PRIMARY KEY,
    nombre citext NOT NULL DEFAULT '',
    id_sucursal citext,
    estatus citext NOT NULL DEFAULT 'ACTIVO',
    estatusope citext NOT NULL DEFAULT 'ACTIVO'
);
ALTER TABLE dbo.nom_empleados ADD COLUMN IF NOT EXISTS s_empleado citext,
                              ADD COLUMN IF NOT EXISTS puesto citext NOT NULL DEFAULT '';

CREATE TABLE IF NOT EXISTS dbo.nom_rel_emp_emp (
    id_empleado int NOT NULL,
    id_empresa citext NOT NULL,
    PRIMARY KEY (id_empleado, id_empresa)
);

-- The delivery vehicles of each company and the branch that keeps them (sucursal: a column
-- id_sucursal would be ambiguous in the order list's join).
CREATE TABLE dbo.actfijos_vehiculo (
    id_empresa citext NOT NULL,
    id_vehiculo citext NOT NULL,
    marca citext NOT NULL DEFAULT '',
    modelo citext NOT NULL DEFAULT '',
    matricula citext NOT NULL DEFAULT '',
    sucursal citext NOT NULL,
    estatus citext NOT NULL DEFAULT 'ACTIVO',
    PRIMARY KEY (id_empresa, id_vehiculo)
);

-- The invoices that the deliveries carry, and the customers' statements that keep the CFDI UUID
-- of each (cve_documento: the invoice's movimiento followed by its customer).
CREATE TABLE dbo.facturas (
    id_empresa citext NOT NULL,
    movimiento citext NOT NULL,
    id_sucursal citext NOT NULL,
    fecha timestamp NOT NULL,
    id_cliente citext NOT NULL,
    nomfac citext NOT NULL DEFAULT '',
    seriefiscal citext NOT NULL DEFAULT '',
    folio citext NOT NULL DEFAULT '',
    concepto citext NOT NULL DEFAULT '',
    renglones int NOT NULL DEFAULT 0,
    articulos int NOT NULL DEFAULT 0,
    subtotal numeric(18,2) NOT NULL DEFAULT 0,
    impuesto numeric(18,2) NOT NULL DEFAULT 0,
    impretencion numeric(18,2),
    total numeric(18,2) NOT NULL DEFAULT 0,
    id_vendedor citext,
    estatus citext NOT NULL DEFAULT 'VIGENTE',
    PRIMARY KEY (id_empresa, movimiento)
);

CREATE TABLE dbo.cli_edocta (
    cve_documento citext PRIMARY KEY,
    cfdi_uuid citext
);

-- Delivery orders: CAPTURA (invoices are added; next action ENVIAR A REPARTO), TRANSITO (on the
-- road since fechasalida; next action FINALIZAR), FINALIZADO (delivered at fechafin) or
-- CANCELADO. tempaccion is the next action; movimientos the customers of its invoices.
CREATE SEQUENCE dbo.alm_ordenesreparto_folio;

CREATE TABLE dbo.alm_ordenesreparto (
    id_empresa citext NOT NULL,
    orden citext PRIMARY KEY,
    tipo citext NOT NULL DEFAULT 'PROGRAMADO',
    fecha timestamp NOT NULL,
    id_sucursal citext NOT NULL,
    id_repartidor citext NOT NULL,
    id_vehiculo citext,
    estatus citext NOT NULL DEFAULT 'CAPTURA',
    tempaccion citext,
    km_salida int,
    km_regreso int,
    renglones int NOT NULL DEFAULT 0,
    articulos int NOT NULL DEFAULT 0,
    movimientos citext NOT NULL DEFAULT '',
    fechasalida timestamp,
    fechafin timestamp,
    id_usuario citext NOT NULL DEFAULT '',
    fum timestamp NOT NULL DEFAULT LOCALTIMESTAMP
);

CREATE TABLE dbo.alm_ordenesrepartodet (
    orden citext NOT NULL REFERENCES dbo.alm_ordenesreparto,
    movimiento citext NOT NULL,
    id_cliente citext NOT NULL,
    id_usuario citext NOT NULL DEFAULT '',
    fum timestamp NOT NULL DEFAULT LOCALTIMESTAMP,
    PRIMARY KEY (orden, movimiento)
);

-- The invoices of an order as the program sends them (a table of one column, Movimiento).
CREATE TYPE dbo.t_movimiento AS (movimiento citext);

-- A new order in CAPTURA with its number (OR + 6 digits).
CREATE FUNCTION dbo.alm_sp_generaordenreparto(id_empresa citext, id_sucursal citext, fecha timestamp, tipo citext,
    id_repartidor citext, id_vehiculo citext, id_usuario citext DEFAULT '',
    OUT orden citext, OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
BEGIN
    orden := 'OR' || lpad(nextval('dbo.alm_ordenesreparto_folio')::text, 6, '0');
    INSERT INTO dbo.alm_ordenesreparto (id_empresa, orden, tipo, fecha, id_sucursal, id_repartidor, id_vehiculo, estatus, tempaccion, id_usuario, fum)
    VALUES ($1, orden, $4, $3, $2, $5, nullif($6, ''), 'CAPTURA', 'ENVIAR A REPARTO', $7, LOCALTIMESTAMP);
    ierror := 0;
    msg := '';
END $$;

-- The vehicle and the invoices of an order in CAPTURA or TRANSITO: the order keeps exactly the
-- invoices given. An invoice that another order (not cancelled) holds is refused, and so is one
-- that the company does not have.
CREATE FUNCTION dbo.alm_sp_modificafactura_reparto(id_empresa citext, orden citext, id_vehiculo citext DEFAULT '',
    facturas dbo.t_movimiento[] DEFAULT '{}', id_usuario citext DEFAULT '', OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
#variable_conflict use_column
DECLARE
    v_empresa citext := $1;
    v_orden citext := $2;
    v_vehiculo citext := $3;
    v_facturas dbo.t_movimiento[] := coalesce($4, '{}');
    v_usuario citext := $5;
    v_estatus citext;
    v_ocupada record;
    v_falta citext;
BEGIN
    ierror := 0;
    msg := '';
    SELECT o.estatus INTO v_estatus FROM dbo.alm_ordenesreparto o WHERE o.id_empresa = v_empresa AND o.orden = v_orden;
    IF v_estatus IS NULL THEN
        ierror := 1; msg := 'La Orden de Reparto ' || v_orden || ' no existe'; RETURN;
    END IF;
    IF v_estatus NOT IN ('CAPTURA', 'TRANSITO') THEN
        ierror := 2; msg := 'La Orden de Reparto ' || v_orden || ' esta en ' || v_estatus || ', no es posible modificarla'; RETURN;
    END IF;
    SELECT f.movimiento, d.orden INTO v_ocupada
    FROM unnest(v_facturas) f
    JOIN dbo.alm_ordenesrepartodet d ON d.movimiento = f.movimiento
    JOIN dbo.alm_ordenesreparto o ON o.orden = d.orden
    WHERE d.orden <> v_orden AND o.id_empresa = v_empresa AND o.estatus <> 'CANCELADO'
    LIMIT 1;
    IF FOUND THEN
        ierror := 3; msg := 'La factura ' || v_ocupada.movimiento || ' ya esta en la Orden de Reparto ' || v_ocupada.orden; RETURN;
    END IF;
    SELECT f.movimiento INTO v_falta
    FROM unnest(v_facturas) f
    WHERE NOT EXISTS (SELECT 1 FROM dbo.facturas x WHERE x.id_empresa = v_empresa AND x.movimiento = f.movimiento)
    LIMIT 1;
    IF FOUND THEN
        ierror := 4; msg := 'La factura ' || v_falta || ' no existe'; RETURN;
    END IF;

    DELETE FROM dbo.alm_ordenesrepartodet d
    WHERE d.orden = v_orden AND d.movimiento NOT IN (SELECT f.movimiento FROM unnest(v_facturas) f);
    INSERT INTO dbo.alm_ordenesrepartodet (orden, movimiento, id_cliente, id_usuario, fum)
    SELECT DISTINCT v_orden, x.movimiento, x.id_cliente, v_usuario, LOCALTIMESTAMP
    FROM unnest(v_facturas) f
    JOIN dbo.facturas x ON x.id_empresa = v_empresa AND x.movimiento = f.movimiento
    WHERE NOT EXISTS (SELECT 1 FROM dbo.alm_ordenesrepartodet d WHERE d.orden = v_orden AND d.movimiento = x.movimiento);
    UPDATE dbo.alm_ordenesreparto o
    SET id_vehiculo = coalesce(nullif(v_vehiculo, ''), o.id_vehiculo), renglones = t.renglones, articulos = t.articulos,
        movimientos = t.clientes, id_usuario = v_usuario, fum = LOCALTIMESTAMP
    FROM (SELECT count(*)::int AS renglones, coalesce(sum(x.articulos), 0)::int AS articulos,
                 coalesce(string_agg(DISTINCT x.nomfac::text, ', '), '') AS clientes
          FROM dbo.alm_ordenesrepartodet d
          JOIN dbo.facturas x ON x.id_empresa = v_empresa AND x.movimiento = d.movimiento
          WHERE d.orden = v_orden) t
    WHERE o.orden = v_orden;
END $$;

-- The actions of an order: ENVIAR A REPARTO (CAPTURA with invoices -> TRANSITO), FINALIZAR
-- (TRANSITO -> FINALIZADO) and CANCELAR (any order not yet FINALIZADO or CANCELADO).
CREATE FUNCTION dbo.alm_sp_actualizaestausordenreparto(id_empresa citext, orden citext, accion citext, id_usuario citext DEFAULT '',
    OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
#variable_conflict use_column
DECLARE
    v_empresa citext := $1;
    v_orden citext := $2;
    v_accion citext := upper(trim($3));
    v_usuario citext := $4;
    v_estatus citext;
BEGIN
    ierror := 0;
    msg := '';
    SELECT o.estatus INTO v_estatus FROM dbo.alm_ordenesreparto o WHERE o.id_empresa = v_empresa AND o.orden = v_orden;
    IF v_estatus IS NULL THEN
        ierror := 1; msg := 'La Orden de Reparto ' || v_orden || ' no existe'; RETURN;
    END IF;
    IF v_accion = 'CANCELAR' THEN
        IF v_estatus IN ('FINALIZADO', 'CANCELADO') THEN
            ierror := 2; msg := 'La Orden de Reparto ' || v_orden || ' esta ' || v_estatus || ', no es posible cancelarla'; RETURN;
        END IF;
        UPDATE dbo.alm_ordenesreparto o SET estatus = 'CANCELADO', tempaccion = '', id_usuario = v_usuario, fum = LOCALTIMESTAMP
        WHERE o.orden = v_orden;
    ELSIF v_accion = 'ENVIAR A REPARTO' THEN
        IF v_estatus <> 'CAPTURA' THEN
            ierror := 2; msg := 'La Orden de Reparto ' || v_orden || ' no esta en CAPTURA'; RETURN;
        END IF;
        IF NOT EXISTS (SELECT 1 FROM dbo.alm_ordenesrepartodet d WHERE d.orden = v_orden) THEN
            ierror := 3; msg := 'La Orden de Reparto ' || v_orden || ' no tiene facturas'; RETURN;
        END IF;
        UPDATE dbo.alm_ordenesreparto o SET estatus = 'TRANSITO', tempaccion = 'FINALIZAR', fechasalida = LOCALTIMESTAMP,
            id_usuario = v_usuario, fum = LOCALTIMESTAMP
        WHERE o.orden = v_orden;
    ELSIF v_accion = 'FINALIZAR' THEN
        IF v_estatus <> 'TRANSITO' THEN
            ierror := 2; msg := 'La Orden de Reparto ' || v_orden || ' no esta en TRANSITO'; RETURN;
        END IF;
        UPDATE dbo.alm_ordenesreparto o SET estatus = 'FINALIZADO', tempaccion = '', fechafin = LOCALTIMESTAMP,
            id_usuario = v_usuario, fum = LOCALTIMESTAMP
        WHERE o.orden = v_orden;
    ELSE
        ierror := 4; msg := 'Accion no valida: ' || v_accion;
    END IF;
END $$;

-- The printed order: one row per invoice (the header alone when it has none).
CREATE FUNCTION dbo.alm_sp_imprimeordenreparto(id_empresa citext, ordenreparto citext)
RETURNS TABLE (orden citext, fecha timestamp, tipo citext, id_sucursal citext, estatus citext, id_repartidor citext, repartidor citext,
               id_vehiculo citext, vehiculo text, km_salida int, km_regreso int, movimiento citext, serie citext, folio citext,
               fechafactura timestamp, id_cliente citext, cliente citext, renglones int, articulos int, total numeric, uuid citext)
LANGUAGE sql STABLE AS $$
SELECT o.orden, o.fecha, o.tipo, o.id_sucursal, o.estatus, o.id_repartidor,
       coalesce((SELECT ne.nombre FROM dbo.nom_empleados ne JOIN dbo.nom_rel_emp_emp r ON r.id_empleado = ne.id_empleado
                 WHERE r.id_empresa = o.id_empresa AND ne.s_empleado = o.id_repartidor LIMIT 1), ''),
       o.id_vehiculo, CASE WHEN v.id_vehiculo IS NULL THEN '' ELSE concat(v.marca, ' ', v.modelo, ' Placa [', v.matricula, ']') END,
       coalesce(o.km_salida, 0), coalesce(o.km_regreso, 0), d.movimiento, f.seriefiscal, f.folio, f.fecha, f.id_cliente, f.nomfac,
       f.renglones, f.articulos, f.total, coalesce(c.cfdi_uuid, '')
FROM dbo.alm_ordenesreparto o
LEFT JOIN dbo.actfijos_vehiculo v ON v.id_empresa = o.id_empresa AND v.id_vehiculo = o.id_vehiculo
LEFT JOIN dbo.alm_ordenesrepartodet d ON d.orden = o.orden
LEFT JOIN dbo.facturas f ON f.id_empresa = o.id_empresa AND f.movimiento = d.movimiento
LEFT JOIN dbo.cli_edocta c ON c.cve_documento = f.movimiento || f.id_cliente
WHERE o.id_empresa = $1 AND o.orden = $2
ORDER BY d.movimiento
$$;

-- Regions, their zones and the zone of each branch (the filters of the delivery reports), and the
-- expenses of each delivery order (GASOLINA, SALARIOS, OTROS). The delivery period of each
-- company's branch is regrep.periodosentrega of 16-reparto.sql (frmConfiguracionOpciones), loaded
-- after this file: the function that reads it is checked when it runs.
CREATE TYPE regrep.t_val AS (val citext);

CREATE TABLE regrep.regiones (
    id_region citext PRIMARY KEY,
    region citext NOT NULL DEFAULT ''
);

CREATE TABLE regrep.zonas (
    id_zona citext PRIMARY KEY,
    zona citext NOT NULL DEFAULT '',
    id_region citext NOT NULL REFERENCES regrep.regiones
);

CREATE TABLE regrep.sucursaleszona (
    id_sucursal citext PRIMARY KEY,
    id_zona citext NOT NULL REFERENCES regrep.zonas
);

CREATE TABLE regrep.gastosreparto (
    id_empresa citext NOT NULL,
    orden citext NOT NULL,
    concepto citext NOT NULL CHECK (concepto IN ('GASOLINA', 'SALARIOS', 'OTROS')),
    importe numeric(18,2) NOT NULL DEFAULT 0,
    PRIMARY KEY (orden, concepto)
);

-- Every invoice (not cancelled) of the days inicio to fin of a branch that has a zone, with the
-- order that carries it: due (fechaentrega) the branch's period after the invoice (24 hours when
-- the branch has none), delivered (fechallegada) when that order was FINALIZADO, and 0/1 flags.
-- Filtered by regions, zones and branches (an empty list: all), company and branch ('': all).
SET check_function_bodies = off;
CREATE FUNCTION regrep.entregasfacturas(p_inicio timestamp, p_fin timestamp, p_regiones regrep.t_val[], p_zonas regrep.t_val[],
    p_sucursales regrep.t_val[], p_empresa citext, p_sucursal citext)
RETURNS TABLE (id_empresa citext, movimiento citext, id_sucursal citext, id_zona citext, zona citext, fecha timestamp, estado text,
               fechaentrega timestamp, fechallegada timestamp, entregada int, pendiente int, entregadatiempo int,
               entregadaretraso int, pendienteconretraso int)
LANGUAGE sql STABLE AS $$
SELECT x.id_empresa, x.movimiento, x.id_sucursal, x.id_zona, x.zona, x.fecha,
       CASE WHEN x.fechallegada IS NOT NULL THEN 'ENTREGADA' WHEN x.orden IS NULL THEN 'SIN ORDEN' ELSE 'EN ' || x.estatus END,
       x.fechaentrega, x.fechallegada,
       (x.fechallegada IS NOT NULL)::int,
       (x.fechallegada IS NULL)::int,
       coalesce(x.fechallegada <= x.fechaentrega, false)::int,
       coalesce(x.fechallegada > x.fechaentrega, false)::int,
       (x.fechallegada IS NULL AND LOCALTIMESTAMP > x.fechaentrega)::int
FROM (SELECT f.id_empresa, f.movimiento, f.id_sucursal, z.id_zona, z.zona, f.fecha,
             f.fecha + make_interval(hours => coalesce(p.cantidadhoras, 24)) AS fechaentrega,
             o.orden, o.estatus, CASE WHEN o.estatus = 'FINALIZADO' THEN o.fechafin END AS fechallegada
      FROM dbo.facturas f
      JOIN regrep.sucursaleszona sz ON sz.id_sucursal = f.id_sucursal
      JOIN regrep.zonas z ON z.id_zona = sz.id_zona
      LEFT JOIN regrep.periodosentrega p ON p.id_empresa = f.id_empresa AND p.id_sucursal = f.id_sucursal
      LEFT JOIN LATERAL (SELECT r.orden, r.estatus, r.fechafin
                         FROM dbo.alm_ordenesrepartodet d JOIN dbo.alm_ordenesreparto r ON r.orden = d.orden
                         WHERE d.movimiento = f.movimiento AND r.id_empresa = f.id_empresa AND r.estatus <> 'CANCELADO'
                         ORDER BY r.fecha DESC LIMIT 1) o ON true
      WHERE f.estatus <> 'CANCELADA' AND f.fecha >= $1::date AND f.fecha < $2::date + 1
        AND (coalesce(cardinality($3), 0) = 0 OR z.id_region IN (SELECT v.val FROM unnest($3) v))
        AND (coalesce(cardinality($4), 0) = 0 OR z.id_zona IN (SELECT v.val FROM unnest($4) v))
        AND (coalesce(cardinality($5), 0) = 0 OR f.id_sucursal IN (SELECT v.val FROM unnest($5) v))
        AND (coalesce($6, '') = '' OR f.id_empresa = $6)
        AND (coalesce($7, '') = '' OR f.id_sucursal = $7)) x
$$;

SET check_function_bodies = on;

-- The counters of entregasfacturas by zone (nivel 1) or by branch (nivel 2).
CREATE FUNCTION regrep.totalesentregas(p_nivel int, p_inicio timestamp, p_fin timestamp, p_regiones regrep.t_val[], p_zonas regrep.t_val[],
    p_sucursales regrep.t_val[], p_empresa citext, p_sucursal citext, p_zona citext)
RETURNS TABLE (id_zona citext, zona citext, id_sucursal citext, totalfacturas int, entregada int, pendiente int,
               entregadatiempo int, entregadaretraso int, pendienteconretraso int)
LANGUAGE sql STABLE AS $$
SELECT e.id_zona, e.zona, CASE WHEN $1 = 2 THEN e.id_sucursal ELSE '' END, count(*)::int, sum(e.entregada)::int, sum(e.pendiente)::int,
       sum(e.entregadatiempo)::int, sum(e.entregadaretraso)::int, sum(e.pendienteconretraso)::int
FROM regrep.entregasfacturas($2, $3, $4, $5, $6, $7, $8) e
WHERE coalesce($9, '') = '' OR e.id_zona = $9
GROUP BY e.id_zona, e.zona, CASE WHEN $1 = 2 THEN e.id_sucursal ELSE '' END
ORDER BY 1, 3
$$;

-- frmReportePeriodosEntrega: 1 the zones chosen, 2 the branches of one zone, 3 the invoices of
-- one branch; always within the branches chosen.
CREATE FUNCTION regrep.reporteperiodosrepartocorregido(parintopcion int, pardatfechainicio timestamp, pardatfechafin timestamp,
    partabzonas regrep.t_val[] DEFAULT '{}', partabsucursales regrep.t_val[] DEFAULT '{}',
    parcadzonaespecifica citext DEFAULT '', parcadsucursalespecifica citext DEFAULT '')
RETURNS refcursor LANGUAGE plpgsql AS $$
DECLARE
    c refcursor;
BEGIN
    IF parintopcion = 3 THEN
        OPEN c FOR
        SELECT e.movimiento AS "movimiento", e.estado AS "estado", e.fechaentrega AS "fechaEntrega", e.fechallegada AS "fechaLlegada",
               e.entregada AS "entregada", e.pendiente AS "pendiente", e.entregadatiempo AS "entregadaTiempo",
               e.entregadaretraso AS "entregadaRetraso", e.pendienteconretraso AS "pendienteConRetraso"
        FROM regrep.entregasfacturas(pardatfechainicio, pardatfechafin, '{}', '{}', partabsucursales, '', parcadsucursalespecifica) e
        ORDER BY e.fecha, e.movimiento;
    ELSE
        OPEN c FOR
        SELECT t.id_zona AS "Id_Zona", t.zona AS "Zona", t.id_sucursal AS "idSucursal", t.totalfacturas AS "totalFacturas",
               t.entregada AS "entregada", t.pendiente AS "pendiente", t.entregadatiempo AS "entregadaTiempo",
               t.entregadaretraso AS "entregadaRetraso", t.pendienteconretraso AS "pendienteConRetraso"
        FROM regrep.totalesentregas(CASE WHEN parintopcion = 2 THEN 2 ELSE 1 END, pardatfechainicio, pardatfechafin, '{}', partabzonas,
                                    partabsucursales, '', '', CASE WHEN parintopcion = 2 THEN parcadzonaespecifica ELSE '' END) t;
    END IF;
    RETURN c;
END $$;

-- RegistroRepartoConexiones.ObtenDatosPeriodo: deliveries on time by zone (1), by branch (2) or
-- invoice by invoice (3), of a company ('': all) and branch ('': all).
CREATE FUNCTION regrep.reporteentregastiempoforma(parintopcion int, pardatfechainicio timestamp, pardatfechafin timestamp,
    partabregion regrep.t_val[] DEFAULT '{}', partabzona regrep.t_val[] DEFAULT '{}', partabsucursal regrep.t_val[] DEFAULT '{}',
    parcadempresa citext DEFAULT '', parcadsucursal citext DEFAULT '')
RETURNS refcursor LANGUAGE plpgsql AS $$
DECLARE
    c refcursor;
BEGIN
    IF parintopcion = 3 THEN
        OPEN c FOR
        SELECT e.id_zona AS "idZona", e.zona AS "Zona", e.id_sucursal AS "sucursal", e.movimiento AS "movimiento", e.fecha AS "fecha",
               e.estado AS "estado", e.fechaentrega AS "fechaEntrega", e.fechallegada AS "fechaLlegada", e.entregada AS "entregada",
               e.pendiente AS "pendiente", e.entregadatiempo AS "entregadaTiempo", e.entregadaretraso AS "entregadaRetraso",
               e.pendienteconretraso AS "pendienteConRetraso"
        FROM regrep.entregasfacturas(pardatfechainicio, pardatfechafin, partabregion, partabzona, partabsucursal, parcadempresa, parcadsucursal) e
        ORDER BY e.id_zona, e.id_sucursal, e.fecha, e.movimiento;
    ELSE
        OPEN c FOR
        SELECT t.id_zona AS "idZona", t.zona AS "Zona", t.id_sucursal AS "sucursal", t.totalfacturas AS "totalFacturas",
               t.entregada AS "entregada", t.pendiente AS "pendiente", t.entregadatiempo AS "entregadaTiempo",
               t.entregadaretraso AS "entregadaRetraso", t.pendienteconretraso AS "pendienteConRetraso"
        FROM regrep.totalesentregas(CASE WHEN parintopcion = 2 THEN 2 ELSE 1 END, pardatfechainicio, pardatfechafin, partabregion,
                                    partabzona, partabsucursal, parcadempresa, parcadsucursal, '') t;
    END IF;
    RETURN c;
END $$;

-- The delivery costs of the orders FINALIZADO dated inicio to fin, by zone (nivel 1), branch (2)
-- or order (3): their expenses, the pieces of their invoices (in all, of EAGLE's and of
-- LINCOLN's) and the km travelled (km on coming back less km on leaving). Filtered as
-- entregasfacturas, and by zone, order and an invoice's movement (''/0: all).
CREATE FUNCTION regrep.totalescostos(p_nivel int, p_inicio timestamp, p_fin timestamp, p_regiones regrep.t_val[], p_zonas regrep.t_val[],
    p_sucursales regrep.t_val[], p_empresa citext, p_sucursal citext, p_zona citext, p_salida citext, p_movimiento int)
RETURNS TABLE (idzona citext, zona citext, sucursal citext, idsalida citext, fechasalida timestamp, totalotrosgastos numeric,
               totalgasolina numeric, totalentregadas int, totaldistanciarecorrida int, totalsalarios numeric, piezaseagle int, piezaslincoln int)
LANGUAGE sql STABLE AS $$
WITH salidas AS (
    SELECT o.orden, o.id_sucursal, z.id_zona, z.zona, coalesce(o.fechasalida, o.fecha) AS fechasalida,
           greatest(coalesce(o.km_regreso, 0) - coalesce(o.km_salida, 0), 0) AS km,
           coalesce((SELECT sum(g.importe) FROM regrep.gastosreparto g WHERE g.orden = o.orden AND g.concepto = 'OTROS'), 0) AS otros,
           coalesce((SELECT sum(g.importe) FROM regrep.gastosreparto g WHERE g.orden = o.orden AND g.concepto = 'GASOLINA'), 0) AS gasolina,
           coalesce((SELECT sum(g.importe) FROM regrep.gastosreparto g WHERE g.orden = o.orden AND g.concepto = 'SALARIOS'), 0) AS salarios,
           coalesce((SELECT sum(f.articulos) FROM dbo.alm_ordenesrepartodet d JOIN dbo.facturas f ON f.movimiento = d.movimiento
                     WHERE d.orden = o.orden), 0) AS piezas,
           coalesce((SELECT sum(f.articulos) FROM dbo.alm_ordenesrepartodet d JOIN dbo.facturas f ON f.movimiento = d.movimiento
                     WHERE d.orden = o.orden AND f.id_empresa = 'EAGLE'), 0) AS eagle,
           coalesce((SELECT sum(f.articulos) FROM dbo.alm_ordenesrepartodet d JOIN dbo.facturas f ON f.movimiento = d.movimiento
                     WHERE d.orden = o.orden AND f.id_empresa = 'LINCOLN'), 0) AS lincoln
    FROM dbo.alm_ordenesreparto o
    JOIN regrep.sucursaleszona sz ON sz.id_sucursal = o.id_sucursal
    JOIN regrep.zonas z ON z.id_zona = sz.id_zona
    WHERE o.estatus = 'FINALIZADO' AND o.fecha >= $2::date AND o.fecha < $3::date + 1
      AND (coalesce(cardinality($4), 0) = 0 OR z.id_region IN (SELECT v.val FROM unnest($4) v))
      AND (coalesce(cardinality($5), 0) = 0 OR z.id_zona IN (SELECT v.val FROM unnest($5) v))
      AND (coalesce(cardinality($6), 0) = 0 OR o.id_sucursal IN (SELECT v.val FROM unnest($6) v))
      AND (coalesce($7, '') = '' OR o.id_empresa = $7)
      AND (coalesce($8, '') = '' OR o.id_sucursal = $8)
      AND (coalesce($9, '') = '' OR z.id_zona = $9)
      AND (coalesce($10, '') = '' OR o.orden = $10)
      AND (coalesce($11, 0) = 0 OR EXISTS (SELECT 1 FROM dbo.alm_ordenesrepartodet d WHERE d.orden = o.orden AND d.movimiento = $11::text)))
SELECT s.id_zona, s.zona, CASE WHEN $1 >= 2 THEN s.id_sucursal ELSE '' END, CASE WHEN $1 = 3 THEN s.orden ELSE '' END,
       CASE WHEN $1 = 3 THEN s.fechasalida END, sum(s.otros), sum(s.gasolina), sum(s.piezas)::int, sum(s.km)::int, sum(s.salarios),
       sum(s.eagle)::int, sum(s.lincoln)::int
FROM salidas s
GROUP BY s.id_zona, s.zona, CASE WHEN $1 >= 2 THEN s.id_sucursal ELSE '' END, CASE WHEN $1 = 3 THEN s.orden ELSE '' END,
         CASE WHEN $1 = 3 THEN s.fechasalida END
ORDER BY 1, 3, 4
$$;

-- RegistroRepartoConexiones.ObtenDatos / ObtenDatosDataSet: the delivery costs by zone (1),
-- branch (2) or order (3) of a company.
CREATE FUNCTION regrep.reportecostos(parintopcion int, pardatfechainicio timestamp, pardatfechafin timestamp,
    partabregion regrep.t_val[] DEFAULT '{}', partabzona regrep.t_val[] DEFAULT '{}', partabsucursal regrep.t_val[] DEFAULT '{}',
    parcadempresa citext DEFAULT '', parcadsucursal citext DEFAULT '', parcadsalida citext DEFAULT '', parintmovimiento int DEFAULT 0)
RETURNS TABLE ("idZona" citext, "Zona" citext, "sucursal" citext, "idSalida" citext, "fechaSalida" timestamp, "totalOtrosGastos" numeric,
               "totalGasolina" numeric, "totalEntregadas" int, "totalDistanciaRecorrida" int, "totalSalarios" numeric,
               "piezasEagle" int, "piezasLincoln" int)
LANGUAGE sql STABLE AS $$
SELECT * FROM regrep.totalescostos($1, $2, $3, $4, $5, $6, $7, $8, '', $9, $10)
$$;

-- RegistroRepartoConexiones.ReporteCostosCorregido: the delivery costs of the zones chosen (1),
-- of the branches of one zone (2) or of the orders of one branch (3), within the branches chosen.
CREATE FUNCTION regrep.reportecostosreparto(parintopcion int, pardatefechainicio timestamp, pardatefechafin timestamp,
    partabzona regrep.t_val[] DEFAULT '{}', partabsucursal regrep.t_val[] DEFAULT '{}', parcadzonaespecifica citext DEFAULT '',
    parcadsucursalespecifica citext DEFAULT '', parcadsalidaespecifica citext DEFAULT '', parintmovimientoespecifico int DEFAULT 0)
RETURNS TABLE ("idZona" citext, "Zona" citext, "sucursal" citext, "idSalida" citext, "fechaSalida" timestamp, "totalOtrosGastos" numeric,
               "totalGasolina" numeric, "totalEntregadas" int, "totalDistanciaRecorrida" int, "totalSalarios" numeric,
               "piezasEagle" int, "piezasLincoln" int)
LANGUAGE sql STABLE AS $$
SELECT * FROM regrep.totalescostos($1, $2, $3, '{}', $4, $5, '', CASE WHEN $1 = 3 THEN $7 ELSE '' END,
                                   CASE WHEN $1 = 2 THEN $6 ELSE '' END, $8, $9)
$$;

-- Seed data.
-- Drivers and sellers of EAGLE.
INSERT INTO dbo.nom_empleados (id_empleado, s_empleado, nombre, id_sucursal, puesto) VALUES
    (9001, 'R01', 'JUAN PEREZ GARZA', 'MTY', 'REPARTIDOR'),
    (9002, 'R02', 'PEDRO LOPEZ RAMOS', 'GDL', 'REPARTIDOR'),
    (9003, 'R03', 'LUIS TORRES VEGA', 'MTY', 'REPARTIDOR'),
    (9004, 'V01', 'ANA MARTINEZ SOTO', 'MTY', 'VENDEDOR'),
    (9005, 'V02', 'CARLOS RUIZ DIAZ', 'GDL', 'VENDEDOR');
INSERT INTO dbo.nom_rel_emp_emp (id_empleado, id_empresa)
SELECT id_empleado, 'EAGLE' FROM dbo.nom_empleados WHERE id_empleado BETWEEN 9001 AND 9005;

INSERT INTO dbo.actfijos_vehiculo (id_empresa, id_vehiculo, marca, modelo, matricula, sucursal) VALUES
    ('EAGLE', 'V-001', 'NISSAN', 'NP300', 'SMX-1234', 'MTY'),
    ('EAGLE', 'V-003', 'ISUZU', 'ELF 400', 'SMX-5678', 'MTY'),
    ('EAGLE', 'V-002', 'HINO', '300', 'JAL-4321', 'GDL');

-- Regions, zones and branches.
INSERT INTO regrep.regiones (id_region, region) VALUES ('NTE', 'NORTE'), ('OCC', 'OCCIDENTE');
INSERT INTO regrep.zonas (id_zona, zona, id_region) VALUES ('ZNE', 'NORESTE', 'NTE'), ('ZOC', 'OCCIDENTE', 'OCC');
INSERT INTO regrep.sucursaleszona (id_sucursal, id_zona) VALUES ('MTY', 'ZNE'), ('GDL', 'ZOC');

-- Invoices pending delivery, of today: two of MTY, two of GDL.
INSERT INTO dbo.facturas (id_empresa, movimiento, id_sucursal, fecha, id_cliente, nomfac, seriefiscal, folio, concepto, renglones, articulos,
                          subtotal, impuesto, total, id_vendedor) VALUES
    ('EAGLE', '60001', 'MTY', current_date + time '09:00', '000001', 'CONSTRUCTORA REGIOMONTANA SA DE CV', 'A', '1201', 'VENTA DE LUBRICANTES', 2, 6, 5000, 800, 5800, 'V01'),
    ('EAGLE', '60002', 'MTY', current_date + time '09:30', '000002', 'TRANSPORTES DEL BAJIO SA DE CV', 'A', '1202', 'VENTA DE FILTROS', 1, 12, 1000, 160, 1160, 'V01'),
    ('EAGLE', '60003', 'GDL', current_date + time '10:00', '000002', 'TRANSPORTES DEL BAJIO SA DE CV', 'B', '301', 'VENTA DE LUBRICANTES', 3, 9, 8000, 1280, 9280, 'V02'),
    ('EAGLE', '60004', 'GDL', current_date + time '10:30', '000001', 'CONSTRUCTORA REGIOMONTANA SA DE CV', 'B', '302', 'VENTA DE FILTROS', 1, 4, 400, 64, 464, 'V02');
INSERT INTO dbo.cli_edocta (cve_documento, cfdi_uuid)
SELECT f.movimiento || f.id_cliente, upper(md5(f.movimiento)::uuid::text) FROM dbo.facturas f WHERE f.movimiento LIKE '6%';

-- Last month's deliveries, for the reports (all on its first days, so that a pending invoice is
-- already late): in zone ZNE (MTY) 50001 and 50002 delivered on time by OR900001 and 50005 on the
-- road with OR900003; in zone ZOC (GDL) 50003 delivered late by OR900002 and 50004 with no order.
INSERT INTO dbo.facturas (id_empresa, movimiento, id_sucursal, fecha, id_cliente, nomfac, seriefiscal, folio, concepto, renglones, articulos,
                          subtotal, impuesto, total, id_vendedor)
SELECT 'EAGLE', m, s, date_trunc('month', current_date) - interval '1 month' + h, c, n, 'A', m, 'VENTA', 1, p, t, t * 0.16, t * 1.16, v
FROM (VALUES ('50001', 'MTY', interval '7 hours', '000001', 'CONSTRUCTORA REGIOMONTANA SA DE CV', 10, 1000, 'V01'),
             ('50002', 'MTY', interval '7 hours 30 minutes', '000002', 'TRANSPORTES DEL BAJIO SA DE CV', 5, 500, 'V01'),
             ('50003', 'GDL', interval '8 hours', '000002', 'TRANSPORTES DEL BAJIO SA DE CV', 8, 800, 'V02'),
             ('50004', 'GDL', interval '10 hours', '000001', 'CONSTRUCTORA REGIOMONTANA SA DE CV', 3, 300, 'V02'),
             ('50005', 'MTY', interval '1 day 9 hours', '000001', 'CONSTRUCTORA REGIOMONTANA SA DE CV', 4, 400, 'V01')) AS x (m, s, h, c, n, p, t, v);

INSERT INTO dbo.alm_ordenesreparto (id_empresa, orden, tipo, fecha, id_sucursal, id_repartidor, id_vehiculo, estatus, tempaccion,
                                    km_salida, km_regreso, renglones, articulos, movimientos, fechasalida, fechafin, id_usuario)
SELECT 'EAGLE', o, 'PROGRAMADO', b + f, s, r, v, e, a, ks, kr, n, p, c, b + f + interval '1 hour', b + ff, 'ROOT'
FROM (SELECT date_trunc('month', current_date) - interval '1 month' AS b) base,
     (VALUES ('OR900001', interval '8 hours', 'MTY', 'R01', 'V-001', 'FINALIZADO', '', 1000, 1080, 2, 15,
              'CONSTRUCTORA REGIOMONTANA SA DE CV, TRANSPORTES DEL BAJIO SA DE CV', interval '15 hours'),
             ('OR900002', interval '1 day 8 hours', 'GDL', 'R02', 'V-002', 'FINALIZADO', '', 500, 620, 1, 8,
              'TRANSPORTES DEL BAJIO SA DE CV', interval '2 days 12 hours'),
             ('OR900003', interval '1 day 10 hours', 'MTY', 'R03', 'V-003', 'TRANSITO', 'FINALIZAR', 2000, NULL, 1, 4,
              'CONSTRUCTORA REGIOMONTANA SA DE CV', NULL)) AS x (o, f, s, r, v, e, a, ks, kr, n, p, c, ff);
INSERT INTO dbo.alm_ordenesrepartodet (orden, movimiento, id_cliente, id_usuario)
SELECT d.o, d.m, f.id_cliente, 'ROOT'
FROM (VALUES ('OR900001', '50001'), ('OR900001', '50002'), ('OR900002', '50003'), ('OR900003', '50005')) AS d (o, m)
JOIN dbo.facturas f ON f.id_empresa = 'EAGLE' AND f.movimiento = d.m;
INSERT INTO regrep.gastosreparto (id_empresa, orden, concepto, importe) VALUES
    ('EAGLE', 'OR900001', 'GASOLINA', 800), ('EAGLE', 'OR900001', 'SALARIOS', 400), ('EAGLE', 'OR900001', 'OTROS', 100),
    ('EAGLE', 'OR900002', 'GASOLINA', 1200), ('EAGLE', 'OR900002', 'SALARIOS', 600);
