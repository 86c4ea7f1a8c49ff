-- Delivery planning and delivery exits (RegistroReparto.Salida, RegistroReparto.Optimizacion):
-- new route-optimisation requests, the sellers' pick-ups, the exits of the day (salidas) with
-- their invoices, departure and return, undeliverable invoices, delay reasons, travel expenses and
-- the points of the map. The procedures answer through OUT parbitopexitosa / parcadmsg.

-- What the sellers' customers pick up at a branch (movimientos); idsalida once an exit takes it.
CREATE TABLE regrep.entregasvendedor (
    movimiento citext PRIMARY KEY,
    id_sucursal citext NOT NULL,
    fecha date NOT NULL,
    folio citext NOT NULL,
    idvendedor citext NOT NULL,
    vendedor citext NOT NULL DEFAULT '',
    id_cliente citext NOT NULL,
    domicilioentrega citext NOT NULL DEFAULT '',
    idsalida citext
);

-- An exit of a vehicle with its operator: km and times of departure and return, the fuel order
-- and the request (idsolicitud) or seller it came from.
CREATE TABLE regrep.salidas (
    idsalida citext PRIMARY KEY,
    id_empresa citext NOT NULL,
    sucursal citext NOT NULL,
    id_empleado citext NOT NULL DEFAULT '',
    idsolicitud citext,
    vendedor citext NOT NULL DEFAULT '',
    fechasalida date NOT NULL,
    horasalida citext NOT NULL DEFAULT '',
    fechallegada date,
    horallegada citext NOT NULL DEFAULT '',
    kmprevio numeric(18,2) NOT NULL DEFAULT 0,
    kmfinal numeric(18,2) NOT NULL DEFAULT 0,
    usopedidogasolina boolean NOT NULL DEFAULT false,
    pedido citext NOT NULL DEFAULT '',
    ocurresalida boolean NOT NULL DEFAULT false,
    ocurreretorno boolean NOT NULL DEFAULT false,
    usuario citext NOT NULL DEFAULT '',
    fum timestamp NOT NULL DEFAULT LOCALTIMESTAMP
);

-- The invoices an exit delivers, with the place (latitud, longitud) and what happened.
CREATE TABLE regrep.salidasfacturas (
    idsalida citext NOT NULL REFERENCES regrep.salidas,
    factura citext NOT NULL,
    folio citext NOT NULL DEFAULT '',
    id_cliente citext NOT NULL DEFAULT '',
    vendedor citext NOT NULL DEFAULT '',
    latitud numeric(10,6),
    longitud numeric(10,6),
    retraso boolean NOT NULL DEFAULT false,
    motivoretraso citext NOT NULL DEFAULT '',
    noentregada boolean NOT NULL DEFAULT false,
    problema citext NOT NULL DEFAULT '',
    usuario citext NOT NULL DEFAULT '',
    fum timestamp NOT NULL DEFAULT LOCALTIMESTAMP,
    PRIMARY KEY (idsalida, factura)
);

-- The travel expenses (orders of type GASTO in dbo.pedidos) an exit carries.
CREATE TABLE regrep.salidasgastos (
    idsalida citext NOT NULL REFERENCES regrep.salidas,
    idsolicitud citext NOT NULL,
    PRIMARY KEY (idsalida, idsolicitud)
);

CREATE TYPE regrep.t_clave AS (clave text);

CREATE SEQUENCE regrep.salidas_folio;
CREATE SEQUENCE regrep.solicitudes_folio START 2;

-- A new route-optimisation request of a branch for a day and time of departure; the optimiser (an
-- outside service) takes it from here. One request per branch and day; never for a past day.
CREATE FUNCTION regrep.solicitudoptimizacioncrea(parcadempresa text, parcadsucursal text, pardatfecha date, parcadhora text,
                                                 parcadusuario text, OUT parbitopexitosa boolean, OUT parcadmsg text)
LANGUAGE plpgsql AS $$
DECLARE
    id text;
BEGIN
    parbitopexitosa := false;
    IF pardatfecha < CURRENT_DATE THEN
        parcadmsg := 'La fecha de salida no puede ser anterior a hoy.';
        RETURN;
    END IF;
    SELECT idsolicitud INTO id FROM regrep.solicitudes
    WHERE id_empresa = parcadempresa AND id_sucursal = parcadsucursal AND fecha = pardatfecha;
    IF id IS NOT NULL THEN
        parcadmsg := 'Ya existe la solicitud ' || id || ' de la sucursal ' || parcadsucursal || ' para el ' || to_char(pardatfecha, 'DD/MM/YYYY') || '.';
        RETURN;
    END IF;
    id := 'SOL-' || lpad(nextval('regrep.solicitudes_folio')::text, 6, '0');
    INSERT INTO regrep.solicitudes (idsolicitud, id_empresa, id_sucursal, fecha, horasalida, usuario)
    VALUES (id, parcadempresa, parcadsucursal, pardatfecha, parcadhora, parcadusuario);
    parbitopexitosa := true;
    parcadmsg := 'Se creó la solicitud ' || id || ' para el ' || to_char(pardatfecha, 'DD/MM/YYYY') || ' a las ' || parcadhora || '.';
END $$;

-- The request of a branch for a day (if any) and its deliveries.
CREATE FUNCTION regrep.solicituddiariacarga(parcadempresa text, parcadsucursal text, pardatfecha date)
RETURNS SETOF refcursor LANGUAGE plpgsql AS $$
DECLARE
    c_solicitud refcursor;
    c_entregas refcursor;
BEGIN
    OPEN c_solicitud FOR SELECT s.idsolicitud, s.horasalida, s.estatus FROM regrep.solicitudes s
        WHERE s.id_empresa = parcadempresa AND s.id_sucursal = parcadsucursal AND s.fecha = pardatfecha;
    RETURN NEXT c_solicitud;
    OPEN c_entregas FOR SELECT e.entrega, e.factura, coalesce(c.nombre, '') AS cliente,
            concat_ws(', ', nullif(c.direccion, ''), nullif(c.colonia, ''), nullif(c.ciudad, '')) AS direccion,
            e.service, e.setup, e.esentregaparcial
        FROM regrep.solicitudes s JOIN regrep.solicitudesentregas e ON e.idsolicitud = s.idsolicitud
        LEFT JOIN dbo.clientes c ON c.id_cliente = e.id_cliente
        WHERE s.id_empresa = parcadempresa AND s.id_sucursal = parcadsucursal AND s.fecha = pardatfecha
        ORDER BY e.entrega;
    RETURN NEXT c_entregas;
END $$;

-- Hands a request with deliveries to the route optimiser (its status: ENVIADA).
CREATE FUNCTION regrep.solicitudoptimizacionenvia(parcadidsolicitud text, parcadusuario text,
                                                  OUT parbitopexitosa boolean, OUT parcadmsg text)
LANGUAGE plpgsql AS $$
BEGIN
    parbitopexitosa := false;
    IF NOT EXISTS (SELECT 1 FROM regrep.solicitudesentregas WHERE idsolicitud = parcadidsolicitud) THEN
        parcadmsg := 'La solicitud ' || coalesce(parcadidsolicitud, '') || ' no tiene entregas.';
        RETURN;
    END IF;
    UPDATE regrep.solicitudes SET estatus = 'ENVIADA', usuario = parcadusuario, fum = LOCALTIMESTAMP WHERE idsolicitud = parcadidsolicitud;
    parbitopexitosa := true;
    parcadmsg := 'La solicitud ' || parcadidsolicitud || ' se envió al cálculo de rutas.';
END $$;

-- A seller's movements of a branch and day not yet taken by an exit.
CREATE FUNCTION regrep.entregavendedorcarga(parcadsucursal text, pardatfecha date)
RETURNS TABLE (recoge boolean, movimiento citext, folio citext, "idVendedor" citext, vendedor citext, cliente citext, "domicilioEntrega" citext)
LANGUAGE sql AS $$
    SELECT false, v.movimiento, v.folio, v.idvendedor, v.vendedor, coalesce(c.nombre, v.id_cliente), v.domicilioentrega
    FROM regrep.entregasvendedor v LEFT JOIN dbo.clientes c ON c.id_cliente = v.id_cliente
    WHERE v.id_sucursal = parcadsucursal AND v.fecha = pardatfecha AND v.idsalida IS NULL
    ORDER BY v.folio
$$;

-- The next exit's id.
CREATE FUNCTION regrep.salidanuevoid() RETURNS text LANGUAGE sql AS $$
    SELECT 'SAL-' || lpad(nextval('regrep.salidas_folio')::text, 6, '0')
$$;

-- An exit of today for a seller's movements.
CREATE FUNCTION regrep.salidavendedorcrea(parcadempresa text, parcadsucursal text, parcadvendedor text, partabmovimientos regrep.t_clave[],
                                          parcadusuario text, OUT parbitopexitosa boolean, OUT parcadmsg text)
LANGUAGE plpgsql AS $$
DECLARE
    id text;
BEGIN
    parbitopexitosa := false;
    IF EXISTS (SELECT 1 FROM unnest(partabmovimientos) t LEFT JOIN regrep.entregasvendedor v ON v.movimiento = t.clave
               WHERE v.movimiento IS NULL OR v.idsalida IS NOT NULL) THEN
        parcadmsg := 'Uno de los movimientos no existe o ya tiene salida.';
        RETURN;
    END IF;
    id := regrep.salidanuevoid();
    INSERT INTO regrep.salidas (idsalida, id_empresa, sucursal, vendedor, fechasalida, usuario)
    VALUES (id, parcadempresa, parcadsucursal, coalesce(parcadvendedor, ''), CURRENT_DATE, parcadusuario);
    INSERT INTO regrep.salidasfacturas (idsalida, factura, folio, id_cliente, vendedor, usuario)
    SELECT id, v.movimiento, v.folio, v.id_cliente, v.vendedor, parcadusuario
    FROM unnest(partabmovimientos) t JOIN regrep.entregasvendedor v ON v.movimiento = t.clave;
    UPDATE regrep.entregasvendedor SET idsalida = id WHERE movimiento IN (SELECT t.clave FROM unnest(partabmovimientos) t);
    parbitopexitosa := true;
    parcadmsg := 'Se creó la salida ' || id || '.';
END $$;

-- An exit of today for the deliveries of a request (its routes).
CREATE FUNCTION regrep.salidasolicitudcrea(parcadidsolicitud text, parcadusuario text, OUT parbitopexitosa boolean, OUT parcadmsg text)
LANGUAGE plpgsql AS $$
DECLARE
    s regrep.solicitudes%ROWTYPE;
    id text;
BEGIN
    parbitopexitosa := false;
    SELECT * INTO s FROM regrep.solicitudes WHERE idsolicitud = parcadidsolicitud;
    IF s.idsolicitud IS NULL THEN
        parcadmsg := 'No hay una solicitud activa.';
        RETURN;
    END IF;
    IF EXISTS (SELECT 1 FROM regrep.salidas WHERE idsolicitud = s.idsolicitud) THEN
        parcadmsg := 'La solicitud ' || s.idsolicitud || ' ya tiene salida.';
        RETURN;
    END IF;
    id := regrep.salidanuevoid();
    INSERT INTO regrep.salidas (idsalida, id_empresa, sucursal, idsolicitud, fechasalida, horasalida, usuario)
    VALUES (id, s.id_empresa, s.id_sucursal, s.idsolicitud, s.fecha, s.horasalida, parcadusuario);
    INSERT INTO regrep.salidasfacturas (idsalida, factura, folio, id_cliente, usuario)
    SELECT id, e.factura, e.factura, e.id_cliente, parcadusuario FROM regrep.solicitudesentregas e WHERE e.idsolicitud = s.idsolicitud;
    parbitopexitosa := true;
    parcadmsg := 'Se creó la salida ' || id || '.';
END $$;

-- The exits of a company and day.
CREATE FUNCTION regrep.salidasindice(parcadempresa text, pardatfecha date)
RETURNS TABLE (idsalida citext, sucursal citext, operador citext, facturas bigint, salio boolean, regreso boolean, kmprevio numeric, kmfinal numeric)
LANGUAGE sql AS $$
    SELECT s.idsalida, s.sucursal, coalesce(e.nombre, s.id_empleado), (SELECT count(*) FROM regrep.salidasfacturas f WHERE f.idsalida = s.idsalida),
           s.ocurresalida, s.ocurreretorno, s.kmprevio, s.kmfinal
    FROM regrep.salidas s LEFT JOIN dbo.nom_empleados e ON e.id_empleado::text = s.id_empleado
    WHERE s.id_empresa = parcadempresa AND s.fechasalida = pardatfecha
    ORDER BY s.idsalida
$$;

-- The lists of the exit screens: branches of the company and active employees (operators).
CREATE FUNCTION regrep.salidafiltros(parcadempresa text, parcadusuario text)
RETURNS SETOF refcursor LANGUAGE plpgsql AS $$
DECLARE
    sucursales refcursor;
    operadores refcursor;
BEGIN
    OPEN sucursales FOR SELECT r.id_sucursal::text AS "Clave", coalesce(s.nombre, r.id_sucursal)::text AS "Nombre"
        FROM dbo.gob_rel_dirempsuc r LEFT JOIN dbo.gob_sucursales s ON s.id_sucursal = r.id_sucursal
        WHERE r.id_empresa = parcadempresa AND r.estatus = 1 ORDER BY r.id_sucursal;
    RETURN NEXT sucursales;
    OPEN operadores FOR SELECT e.id_empleado::text AS "Clave", e.nombre::text AS "Nombre" FROM dbo.nom_empleados e
        WHERE e.estatus = 'ACTIVO' ORDER BY e.nombre;
    RETURN NEXT operadores;
END $$;

-- An exit, its invoices and its travel expenses. An exit that does not exist raises an error.
CREATE FUNCTION regrep.salidacarga(parcadidsalida text)
RETURNS SETOF refcursor LANGUAGE plpgsql AS $$
DECLARE
    c_salida refcursor;
    c_facturas refcursor;
    c_gastos refcursor;
BEGIN
    IF NOT EXISTS (SELECT 1 FROM regrep.salidas WHERE idsalida = parcadidsalida) THEN
        RAISE EXCEPTION 'La salida % no existe.', parcadidsalida;
    END IF;
    OPEN c_salida FOR SELECT s.idsalida, s.sucursal, s.id_empleado, s.kmprevio, s.kmfinal, s.fechasalida,
            coalesce(s.fechallegada, s.fechasalida) AS fechallegada, s.horasalida, s.horallegada, s.usopedidogasolina, s.pedido,
            s.ocurresalida, s.ocurreretorno
        FROM regrep.salidas s WHERE s.idsalida = parcadidsalida;
    RETURN NEXT c_salida;
    OPEN c_facturas FOR SELECT f.factura, f.folio, coalesce(c.nombre, f.id_cliente) AS cliente,
            concat_ws(', ', nullif(c.direccion, ''), nullif(c.colonia, ''), nullif(c.ciudad, '')) AS direccion,
            f.vendedor, f.retraso
        FROM regrep.salidasfacturas f LEFT JOIN dbo.clientes c ON c.id_cliente = f.id_cliente
        WHERE f.idsalida = parcadidsalida ORDER BY f.folio, f.factura;
    RETURN NEXT c_facturas;
    OPEN c_gastos FOR SELECT p.pedido AS idsolicitud, p.solicita, p.concepto_gasto AS concepto, p.fecha
        FROM regrep.salidasgastos g JOIN dbo.pedidos p ON p.pedido = g.idsolicitud
        WHERE g.idsalida = parcadidsalida ORDER BY p.pedido;
    RETURN NEXT c_gastos;
END $$;

-- Adds (parcadidsalida '') or changes an exit not yet departed: branch, operator, day and invoices.
CREATE FUNCTION regrep.salidaguarda(parcadidsalida text, parcadempresa text, parcadsucursal text, parcadempleado text, pardatfecha date,
                                    partabfacturas regrep.t_clave[], parcadusuario text,
                                    OUT parcadidgenerado text, OUT parbitopexitosa boolean, OUT parcadmsg text)
LANGUAGE plpgsql AS $$
BEGIN
    parbitopexitosa := false;
    IF coalesce(parcadempleado, '') = '' THEN
        parcadmsg := 'Seleccione el operador.';
        RETURN;
    END IF;
    IF coalesce(array_length(partabfacturas, 1), 0) = 0 THEN
        parcadmsg := 'Agregue al menos una factura.';
        RETURN;
    END IF;
    IF coalesce(parcadidsalida, '') = '' THEN
        parcadidgenerado := regrep.salidanuevoid();
        INSERT INTO regrep.salidas (idsalida, id_empresa, sucursal, id_empleado, fechasalida, usuario)
        VALUES (parcadidgenerado, parcadempresa, parcadsucursal, parcadempleado, pardatfecha, parcadusuario);
    ELSE
        UPDATE regrep.salidas SET sucursal = parcadsucursal, id_empleado = parcadempleado, fechasalida = pardatfecha,
               usuario = parcadusuario, fum = LOCALTIMESTAMP
        WHERE idsalida = parcadidsalida AND NOT ocurresalida RETURNING idsalida INTO parcadidgenerado;
        IF parcadidgenerado IS NULL THEN
            parcadmsg := 'La salida ' || parcadidsalida || ' no existe o ya salió.';
            RETURN;
        END IF;
        DELETE FROM regrep.salidasfacturas f WHERE f.idsalida = parcadidgenerado
            AND f.factura NOT IN (SELECT t.clave FROM unnest(partabfacturas) t);
    END IF;
    INSERT INTO regrep.salidasfacturas (idsalida, factura, folio, id_cliente, usuario)
    SELECT DISTINCT parcadidgenerado, t.clave, t.clave, coalesce((SELECT e.id_cliente FROM regrep.solicitudesentregas e WHERE e.factura = t.clave LIMIT 1), ''),
           parcadusuario
    FROM unnest(partabfacturas) t
    ON CONFLICT (idsalida, factura) DO NOTHING;
    parbitopexitosa := true;
    parcadmsg := 'Se guardó la salida ' || parcadidgenerado || '.';
END $$;

-- Stores the exit's fuel order and travel expenses; departure (paropcion 1: km and time it left)
-- or return (2: km at return, never below the km of departure, day and time it came back).
CREATE FUNCTION regrep.salidaregistra(paropcion int, parcadidsalida text, parnumkmprevio numeric, parnumkmfinal numeric,
                                      parcadhorasalida text, pardatfechallegada date, parcadhorallegada text,
                                      parbitusopedidogasolina boolean, parcadpedido text, partabgastos regrep.t_clave[],
                                      parcadusuario text, OUT parbitopexitosa boolean, OUT parcadmsg text)
LANGUAGE plpgsql AS $$
DECLARE
    s regrep.salidas%ROWTYPE;
BEGIN
    parbitopexitosa := false;
    SELECT * INTO s FROM regrep.salidas WHERE idsalida = parcadidsalida;
    IF s.idsalida IS NULL THEN
        parcadmsg := 'La salida ' || coalesce(parcadidsalida, '') || ' no existe.';
        RETURN;
    END IF;
    IF paropcion = 1 THEN
        IF s.ocurresalida THEN
            parcadmsg := 'La salida ' || s.idsalida || ' ya salió.';
            RETURN;
        END IF;
        IF s.id_empleado = '' THEN
            parcadmsg := 'La salida ' || s.idsalida || ' no tiene operador.';
            RETURN;
        END IF;
        IF coalesce(parcadhorasalida, '') !~ '^([01][0-9]|2[0-3]):[0-5][0-9]$' THEN
            parcadmsg := 'La hora de salida no es válida (HH:mm).';
            RETURN;
        END IF;
        IF parnumkmprevio <= 0 THEN
            parcadmsg := 'Capture el kilometraje previo.';
            RETURN;
        END IF;
    ELSE
        IF NOT s.ocurresalida THEN
            parcadmsg := 'La salida ' || s.idsalida || ' aún no ha salido.';
            RETURN;
        END IF;
        IF s.ocurreretorno THEN
            parcadmsg := 'La salida ' || s.idsalida || ' ya regresó.';
            RETURN;
        END IF;
        IF coalesce(parcadhorallegada, '') !~ '^([01][0-9]|2[0-3]):[0-5][0-9]$' THEN
            parcadmsg := 'La hora de retorno no es válida (HH:mm).';
            RETURN;
        END IF;
        IF parnumkmfinal < s.kmprevio THEN
            parcadmsg := 'El kilometraje al regresar (' || trim_scale(parnumkmfinal) || ') no puede ser menor al previo ('
                         || trim_scale(s.kmprevio) || ').';
            RETURN;
        END IF;
    END IF;
    IF parbitusopedidogasolina AND coalesce(parcadpedido, '') = '' THEN
        parcadmsg := 'Capture el pedido de gasolina.';
        RETURN;
    END IF;
    UPDATE regrep.salidas SET usopedidogasolina = parbitusopedidogasolina, pedido = coalesce(parcadpedido, ''),
           usuario = parcadusuario, fum = LOCALTIMESTAMP WHERE idsalida = s.idsalida;
    IF paropcion = 1 THEN
        UPDATE regrep.salidas SET kmprevio = parnumkmprevio, horasalida = parcadhorasalida, ocurresalida = true WHERE idsalida = s.idsalida;
    ELSE
        UPDATE regrep.salidas SET kmfinal = parnumkmfinal, fechallegada = pardatfechallegada, horallegada = parcadhorallegada, ocurreretorno = true
        WHERE idsalida = s.idsalida;
    END IF;
    DELETE FROM regrep.salidasgastos WHERE idsalida = s.idsalida;
    INSERT INTO regrep.salidasgastos (idsalida, idsolicitud) SELECT DISTINCT s.idsalida, t.clave FROM unnest(partabgastos) t;
    parbitopexitosa := true;
    parcadmsg := CASE WHEN paropcion = 1 THEN 'Se registró la salida ' ELSE 'Se registró el retorno de la salida ' END || s.idsalida || '.';
END $$;

-- Opens again an exit that came back.
CREATE FUNCTION regrep.salidareabre(parcadidsalida text, parcadusuario text, OUT parbitopexitosa boolean, OUT parcadmsg text)
LANGUAGE plpgsql AS $$
BEGIN
    UPDATE regrep.salidas SET ocurreretorno = false, usuario = parcadusuario, fum = LOCALTIMESTAMP
    WHERE idsalida = parcadidsalida AND ocurreretorno;
    parbitopexitosa := FOUND;
    parcadmsg := CASE WHEN FOUND THEN 'Se reabrió la salida ' || parcadidsalida || '.'
                      ELSE 'La salida ' || parcadidsalida || ' no ha regresado.' END;
END $$;

-- An invoice that could not be delivered (in the exit on the road that carries it), or the
-- reason of a late delivery (in the latest exit where it is flagged late).
CREATE FUNCTION regrep.salidafacturareporta(paropcion int, parcadfactura text, parcadoperador text, parcadmotivo text, parcadusuario text,
                                            OUT parbitopexitosa boolean, OUT parcadmsg text)
LANGUAGE plpgsql AS $$
DECLARE
    id text;
BEGIN
    parbitopexitosa := false;
    IF coalesce(trim(parcadmotivo), '') = '' THEN
        parcadmsg := 'Capture el motivo.';
        RETURN;
    END IF;
    SELECT f.idsalida INTO id FROM regrep.salidasfacturas f JOIN regrep.salidas s ON s.idsalida = f.idsalida
    WHERE f.factura = parcadfactura
      AND (paropcion = 2 AND f.retraso OR paropcion <> 2 AND s.ocurresalida AND NOT s.ocurreretorno AND s.id_empleado = coalesce(parcadoperador, ''))
    ORDER BY s.fechasalida DESC, s.idsalida DESC LIMIT 1;
    IF id IS NULL THEN
        parcadmsg := 'La factura ' || coalesce(parcadfactura, '') || ' no está en una salida en ruta de ese operador.';
        RETURN;
    END IF;
    IF paropcion = 1 THEN
        UPDATE regrep.salidasfacturas SET noentregada = true, problema = trim(parcadmotivo), usuario = parcadusuario, fum = LOCALTIMESTAMP
        WHERE idsalida = id AND factura = parcadfactura;
        parcadmsg := 'La factura ' || parcadfactura || ' se reportó como no entregada.';
    ELSE
        UPDATE regrep.salidasfacturas SET motivoretraso = trim(parcadmotivo), usuario = parcadusuario, fum = LOCALTIMESTAMP
        WHERE idsalida = id AND factura = parcadfactura;
        parcadmsg := 'Se guardó el motivo del retraso de la factura ' || parcadfactura || '.';
    END IF;
    parbitopexitosa := true;
END $$;

-- The travel-expense requests (orders of type GASTO) whose concept holds the text.
CREATE FUNCTION regrep.gastosbusca(parcadempresa text, parcadconcepto text DEFAULT '')
RETURNS TABLE (idsolicitud citext, solicita citext, concepto citext, fecha timestamp)
LANGUAGE sql AS $$
    SELECT p.pedido, p.solicita, p.concepto_gasto, p.fecha FROM dbo.pedidos p
    WHERE p.id_empresa = parcadempresa AND p.tipo = 'GASTO' AND coalesce(p.concepto_gasto, '') ILIKE '%' || coalesce(parcadconcepto, '') || '%'
    ORDER BY p.pedido
$$;

-- One travel-expense request; one that does not exist raises an error.
CREATE FUNCTION regrep.gastocarga(parcadidgasto text)
RETURNS TABLE (idsolicitud citext, solicita citext, concepto citext, fecha timestamp)
LANGUAGE plpgsql AS $$
BEGIN
    RETURN QUERY SELECT p.pedido, p.solicita, p.concepto_gasto, p.fecha FROM dbo.pedidos p
        WHERE p.pedido = parcadidgasto AND p.tipo = 'GASTO';
    IF NOT FOUND THEN
        RAISE EXCEPTION 'La solicitud de gasto % no existe.', coalesce(parcadidgasto, '');
    END IF;
END $$;

-- The exit's invoices as GeoJSON points (the ones with a place).
CREATE FUNCTION regrep.salidageojson(parcadidsalida text)
RETURNS TABLE (geojson text)
LANGUAGE sql AS $$
    SELECT json_build_object('type', 'FeatureCollection', 'features', coalesce(json_agg(json_build_object(
               'type', 'Feature',
               'geometry', json_build_object('type', 'Point', 'coordinates', json_build_array(f.longitud, f.latitud)),
               'properties', json_build_object('factura', f.factura, 'cliente', coalesce(c.nombre, f.id_cliente)))
               ORDER BY f.folio, f.factura), '[]'::json))::text
    FROM regrep.salidasfacturas f LEFT JOIN dbo.clientes c ON c.id_cliente = f.id_cliente
    WHERE f.idsalida = parcadidsalida AND f.latitud IS NOT NULL AND f.longitud IS NOT NULL
$$;

-- Seed rows: two operators, three pick-ups of today at Monterrey, two travel-expense requests and
-- today's exit SAL-000001 of Monterrey with the two invoices of request SOL-000001 (one late).
INSERT INTO dbo.nom_empleados (id_empleado, nombre, id_sucursal, estatus, estatusope) VALUES
    (1701, 'PEDRO RAMIREZ SOTO', 'MTY', 'ACTIVO', 'ACTIVO'),
    (1702, 'RAUL CANTU MORA', 'MTY', 'ACTIVO', 'ACTIVO');

INSERT INTO regrep.entregasvendedor (movimiento, id_sucursal, fecha, folio, idvendedor, vendedor, id_cliente, domicilioentrega) VALUES
    ('MOV-2001', 'MTY', CURRENT_DATE, 'F-2001', 'V01', 'ANA MARTINEZ SOTO', '000001', 'AV. CONSTITUCION 1500'),
    ('MOV-2002', 'MTY', CURRENT_DATE, 'F-2002', 'V01', 'ANA MARTINEZ SOTO', '000002', 'CARRETERA 57 KM 10'),
    ('MOV-2003', 'GDL', CURRENT_DATE, 'F-2003', 'V02', 'JOSE DIAZ', '000002', 'CARRETERA 57 KM 10');

INSERT INTO dbo.pedidos (pedido, id_empresa, id_sucursal, tipo, estatus, fecha, solicita, id_solicita, concepto_gasto) VALUES
    ('GTO-0001', 'EAGLE', 'MTY', 'GASTO', 'AUTORIZADO', CURRENT_DATE, 'PEDRO RAMIREZ SOTO', '1701', 'CASETAS MONTERREY-SALTILLO'),
    ('GTO-0002', 'EAGLE', 'MTY', 'GASTO', 'AUTORIZADO', CURRENT_DATE, 'PEDRO RAMIREZ SOTO', '1701', 'VIATICOS COMIDA');

INSERT INTO regrep.salidas (idsalida, id_empresa, sucursal, id_empleado, idsolicitud, fechasalida, horasalida, usuario)
VALUES (regrep.salidanuevoid(), 'EAGLE', 'MTY', '1701', 'SOL-000001', CURRENT_DATE, '08:00', 'ROOT');
INSERT INTO regrep.salidasfacturas (idsalida, factura, folio, id_cliente, vendedor, latitud, longitud, retraso, usuario) VALUES
    ('SAL-000001', 'FAC-1001', 'FAC-1001', '000001', 'ANA MARTINEZ SOTO', 25.686600, -100.316100, false, 'ROOT'),
    ('SAL-000001', 'FAC-1002', 'FAC-1002', '000002', 'JOSE DIAZ', 25.725000, -100.200000, true, 'ROOT');

-- The branch a user works at (NetVariables.Glb_Id_Sucursal, set at login).
ALTER TABLE dbo.gob_usuarios ADD COLUMN id_sucursal citext NOT NULL DEFAULT '';
UPDATE dbo.gob_usuarios SET id_sucursal = 'MTY' WHERE usuario IN ('ROOT', 'SUPERVISOR');
