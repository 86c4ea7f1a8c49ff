-- Delivery configuration (RegistroReparto.Configuracion, .Optimizacion, CatalogoController):
-- measures and skills, delivery periods per branch, urgent-delivery reasons, rental vehicles with
-- their rentals, and the deliveries of the daily route-optimisation requests with the
-- configuration of each. The procedures answer through OUT parbitopexitosa / parcadmsg
-- (CreacionCartaPorte.ConexionesCartaPorte.AnadeParametrosSalida).

-- Employees (shared with other parts; created here only if no earlier file did).
CREATE TABLE IF NOT EXISTS dbo.nom_empleados (
    id_empleado int PRIMARY KEY,
    nombre citext NOT NULL DEFAULT '',
    id_sucursal citext,
    estatus citext NOT NULL DEFAULT 'ACTIVO',
    estatusope citext NOT NULL DEFAULT 'ACTIVO',
    s_empleado citext
);

CREATE TABLE regrep.medidas (
    renglon serial PRIMARY KEY,
    nombre citext NOT NULL UNIQUE,
    descripcion citext NOT NULL DEFAULT '',
    activo boolean NOT NULL DEFAULT true,
    incluirsiempre boolean NOT NULL DEFAULT false,
    puedeconversion boolean NOT NULL DEFAULT false,
    usuario citext NOT NULL DEFAULT '',
    fum timestamp NOT NULL DEFAULT LOCALTIMESTAMP
);

CREATE TABLE regrep.skills (
    renglon serial PRIMARY KEY,
    nombre citext NOT NULL UNIQUE,
    descripcion citext NOT NULL DEFAULT '',
    activo boolean NOT NULL DEFAULT true,
    usuario citext NOT NULL DEFAULT '',
    fum timestamp NOT NULL DEFAULT LOCALTIMESTAMP
);

-- Hours a branch has to deliver an invoice.
CREATE TABLE regrep.periodosentrega (
    id_empresa citext NOT NULL,
    id_sucursal citext NOT NULL,
    cantidadhoras int NOT NULL DEFAULT 0,
    usuario citext NOT NULL DEFAULT '',
    fum timestamp NOT NULL DEFAULT LOCALTIMESTAMP,
    PRIMARY KEY (id_empresa, id_sucursal)
);

CREATE TABLE regrep.motivosentregaurgente (
    id serial PRIMARY KEY,
    descripcion citext NOT NULL,
    activo boolean NOT NULL DEFAULT true,
    usuario citext NOT NULL DEFAULT '',
    fum timestamp NOT NULL DEFAULT LOCALTIMESTAMP
);

-- Rental vehicles: active while a rental is open (a period with no end date).
CREATE TABLE regrep.vehiculosrenta (
    id serial PRIMARY KEY,
    sucursal citext NOT NULL,
    placas citext NOT NULL,
    id_proveedor int NOT NULL,
    id_empleado citext NOT NULL DEFAULT '',
    activo boolean NOT NULL DEFAULT false,
    usuario citext NOT NULL DEFAULT '',
    fum timestamp NOT NULL DEFAULT LOCALTIMESTAMP
);

-- The skills a vehicle has and the measures it has a value for.
CREATE TABLE regrep.vehiculosrentaskills (
    id_vehiculo int NOT NULL REFERENCES regrep.vehiculosrenta,
    renglon int NOT NULL REFERENCES regrep.skills,
    PRIMARY KEY (id_vehiculo, renglon)
);

CREATE TABLE regrep.vehiculosrentamedidas (
    id_vehiculo int NOT NULL REFERENCES regrep.vehiculosrenta,
    renglon int NOT NULL REFERENCES regrep.medidas,
    valormaximo numeric(18,4) NOT NULL,
    PRIMARY KEY (id_vehiculo, renglon)
);

CREATE TABLE regrep.vehiculosrentaperiodos (
    idrenta serial PRIMARY KEY,
    id_vehiculo int NOT NULL REFERENCES regrep.vehiculosrenta,
    fechainicio date NOT NULL,
    fechafin date,
    ordencompra citext NOT NULL DEFAULT '',
    usuario citext NOT NULL DEFAULT '',
    fum timestamp NOT NULL DEFAULT LOCALTIMESTAMP
);

-- A route-optimisation request of a day and branch, and the invoices it delivers (entregas):
-- minutes to unload (service) and load (setup), the skills each needs and, for a partial
-- delivery, how much of each pending article goes.
CREATE TABLE regrep.solicitudes (
    idsolicitud citext PRIMARY KEY,
    id_empresa citext NOT NULL,
    id_sucursal citext NOT NULL,
    fecha date NOT NULL,
    horasalida citext NOT NULL DEFAULT '',
    estatus citext NOT NULL DEFAULT 'CAPTURA',
    usuario citext NOT NULL DEFAULT '',
    fum timestamp NOT NULL DEFAULT LOCALTIMESTAMP
);

CREATE TABLE regrep.solicitudesentregas (
    idsolicitud citext NOT NULL REFERENCES regrep.solicitudes,
    entrega int NOT NULL,
    factura citext NOT NULL,
    id_cliente citext NOT NULL,
    service int NOT NULL DEFAULT 0,
    setup int NOT NULL DEFAULT 0,
    esentregaparcial boolean NOT NULL DEFAULT false,
    usuario citext NOT NULL DEFAULT '',
    fum timestamp NOT NULL DEFAULT LOCALTIMESTAMP,
    PRIMARY KEY (idsolicitud, entrega)
);

CREATE TABLE regrep.solicitudesentregasnecesidades (
    idsolicitud citext NOT NULL,
    entrega int NOT NULL,
    renglon int NOT NULL REFERENCES regrep.skills,
    PRIMARY KEY (idsolicitud, entrega, renglon),
    FOREIGN KEY (idsolicitud, entrega) REFERENCES regrep.solicitudesentregas
);

CREATE TABLE regrep.solicitudesentregasarticulos (
    idsolicitud citext NOT NULL,
    entrega int NOT NULL,
    idmovimiento citext NOT NULL,
    renglonarticulo int NOT NULL,
    articulo citext NOT NULL,
    unidad citext NOT NULL DEFAULT '',
    cantidaddisponible numeric(18,4) NOT NULL,
    cantidadprogramada numeric(18,4) NOT NULL,
    PRIMARY KEY (idsolicitud, entrega, idmovimiento, renglonarticulo),
    FOREIGN KEY (idsolicitud, entrega) REFERENCES regrep.solicitudesentregas
);

-- Table-valued parameters, their columns in the order the program fills them.
CREATE TYPE regrep.t_periodoentrega AS (id_empresa text, id_sucursal text, cantidadhoras int, usuario text);
CREATE TYPE regrep.t_skillactivo AS (renglon int, activo boolean);
CREATE TYPE regrep.t_medidavalor AS (renglon int, valormaximo numeric);
CREATE TYPE regrep.t_entregaparcial AS (idmovimiento text, renglonarticulo int, cantidadprogramada numeric);

-- Catalogues (RegistroReparto.CatalogosRegistroReparto): 1 branches of a company (filtro1),
-- 2 orders of a branch (filtro1) by who asked (filtro2) and concept, 3 who asked for orders in a
-- company (filtro1) and branch (filtro2), 4 suppliers and 5 employees by name.
CREATE FUNCTION regrep.catalogo(parcadusuario text, parintcatalogo int, parcadfiltro1 text DEFAULT '', parcadfiltro2 text DEFAULT '',
                                parcadfiltro3 text DEFAULT '', parcadsugerencia text DEFAULT '')
RETURNS SETOF refcursor LANGUAGE plpgsql AS $$
DECLARE
    c refcursor;
    sugerencia text := '%' || coalesce(parcadsugerencia, '') || '%';
BEGIN
    CASE parintcatalogo
    WHEN 1 THEN
        OPEN c FOR SELECT r.id_sucursal AS "Clave", coalesce(s.nombre, r.id_sucursal) AS "Nombre"
            FROM dbo.gob_rel_dirempsuc r LEFT JOIN dbo.gob_sucursales s ON s.id_sucursal = r.id_sucursal
            WHERE r.id_empresa = parcadfiltro1 AND r.estatus = 1 ORDER BY r.id_sucursal;
    WHEN 2 THEN
        OPEN c FOR SELECT p.pedido AS "Pedido", p.fecha AS "Fecha", p.solicita AS "Solicita", p.concepto_gasto AS "Concepto"
            FROM dbo.pedidos p
            WHERE p.id_sucursal = parcadfiltro1 AND (coalesce(parcadfiltro2, '') = '' OR p.id_solicita = parcadfiltro2)
              AND coalesce(p.concepto_gasto, '') ILIKE sugerencia
            ORDER BY p.fecha DESC;
    WHEN 3 THEN
        OPEN c FOR SELECT DISTINCT p.id_solicita AS "Clave", p.solicita AS "Nombre"
            FROM dbo.pedidos p
            WHERE p.id_empresa = parcadfiltro1 AND p.id_sucursal = parcadfiltro2 AND p.id_solicita IS NOT NULL
            ORDER BY 2;
    WHEN 4 THEN
        OPEN c FOR SELECT DISTINCT ON (p.proveedor) p.proveedor AS "Proveedor", p.nombre AS "Nombre"
            FROM dbo.proveedores p
            WHERE p.estatus = 'NORMAL' AND p.nombre ILIKE sugerencia ORDER BY p.proveedor;
    ELSE
        OPEN c FOR SELECT e.id_empleado AS "Empleado", e.nombre AS "Nombre"
            FROM dbo.nom_empleados e
            WHERE e.estatus = 'ACTIVO' AND e.nombre ILIKE sugerencia ORDER BY e.nombre;
    END CASE;
    RETURN NEXT c;
END $$;

-- The text of one key of a catalogue (NULL when it is not there). A supplier's key is compared
-- without its leading zeros, since vehicles keep it as a number.
CREATE FUNCTION regrep.catalogoclavedescripcion(parcadusuario text, parintcatalogo int, parcadclave text, OUT parcaddescripcion text)
LANGUAGE sql AS $$
    SELECT CASE parintcatalogo
        WHEN 1 THEN (SELECT s.nombre::text FROM dbo.gob_sucursales s WHERE s.id_sucursal = parcadclave)
        WHEN 4 THEN (SELECT p.nombre::text FROM dbo.proveedores p
                     WHERE p.estatus = 'NORMAL' AND ltrim(p.proveedor, '0') = ltrim(parcadclave, '0') ORDER BY p.proveedor LIMIT 1)
        WHEN 5 THEN (SELECT e.nombre::text FROM dbo.nom_empleados e WHERE e.id_empleado::text = parcadclave)
    END
$$;

-- Measures (parcadtipo MEDIDA) or skills (SKILL) whose name holds parcadnombre, the inactive ones
-- too with parbitinactivos; parintrenglon > 0: that one alone.
CREATE FUNCTION regrep.abcskillsmedidas(parcadtipo text, parcadnombre text DEFAULT '', parbitinactivos boolean DEFAULT false,
                                        parintrenglon int DEFAULT 0)
RETURNS TABLE (renglon int, nombre citext, activo boolean, "incluirSiempre" boolean, "puedeConversion" boolean,
               descripcion citext, usuario citext, "Fum" timestamp)
LANGUAGE sql AS $$
    SELECT m.renglon, m.nombre, m.activo, m.incluirsiempre, m.puedeconversion, m.descripcion, m.usuario, m.fum
    FROM regrep.medidas m
    WHERE upper(parcadtipo) = 'MEDIDA' AND (parintrenglon <= 0 OR m.renglon = parintrenglon)
      AND (parbitinactivos OR m.activo) AND m.nombre ILIKE '%' || coalesce(parcadnombre, '') || '%'
    UNION ALL
    SELECT s.renglon, s.nombre, s.activo, false, false, s.descripcion, s.usuario, s.fum
    FROM regrep.skills s
    WHERE upper(parcadtipo) = 'SKILL' AND (parintrenglon <= 0 OR s.renglon = parintrenglon)
      AND (parbitinactivos OR s.activo) AND s.nombre ILIKE '%' || coalesce(parcadnombre, '') || '%'
    ORDER BY 2
$$;

-- Adds (parintrenglon <= 0) or changes a measure or a skill; names are unique.
CREATE FUNCTION regrep.skillmedidaguarda(parcadtipo text, parintrenglon int, parcadnombre text, parcaddescripcion text,
                                         parbitincluirsiempre boolean, parbitpuedeconversion boolean, parcadusuario text,
                                         OUT parbitopexitosa boolean, OUT parcadmsg text)
LANGUAGE plpgsql AS $$
DECLARE
    medida boolean := upper(parcadtipo) = 'MEDIDA';
    que text := CASE WHEN upper(parcadtipo) = 'MEDIDA' THEN 'La medida' ELSE 'El skill' END;
BEGIN
    parbitopexitosa := false;
    IF (medida AND EXISTS (SELECT 1 FROM regrep.medidas WHERE nombre = parcadnombre AND renglon <> parintrenglon))
       OR (NOT medida AND EXISTS (SELECT 1 FROM regrep.skills WHERE nombre = parcadnombre AND renglon <> parintrenglon)) THEN
        parcadmsg := que || ' ' || parcadnombre || ' ya existe.';
        RETURN;
    END IF;
    IF medida AND parintrenglon <= 0 THEN
        INSERT INTO regrep.medidas (nombre, descripcion, incluirsiempre, puedeconversion, usuario)
        VALUES (parcadnombre, coalesce(parcaddescripcion, ''), parbitincluirsiempre, parbitpuedeconversion, parcadusuario);
    ELSIF medida THEN
        UPDATE regrep.medidas SET nombre = parcadnombre, descripcion = coalesce(parcaddescripcion, ''), incluirsiempre = parbitincluirsiempre,
               puedeconversion = parbitpuedeconversion, usuario = parcadusuario, fum = LOCALTIMESTAMP
        WHERE renglon = parintrenglon;
    ELSIF parintrenglon <= 0 THEN
        INSERT INTO regrep.skills (nombre, descripcion, usuario) VALUES (parcadnombre, coalesce(parcaddescripcion, ''), parcadusuario);
    ELSE
        UPDATE regrep.skills SET nombre = parcadnombre, descripcion = coalesce(parcaddescripcion, ''), usuario = parcadusuario, fum = LOCALTIMESTAMP
        WHERE renglon = parintrenglon;
    END IF;
    IF NOT FOUND THEN
        parcadmsg := que || ' no existe.';
        RETURN;
    END IF;
    parbitopexitosa := true;
    parcadmsg := que || ' ' || parcadnombre || ' se guardó.';
END $$;

-- parintopcion 1 activates, 2 deactivates, 3 deletes a measure or a skill; one in use by a
-- vehicle or a delivery is not deleted.
CREATE FUNCTION regrep.skillmedidaestatus(parcadtipo text, parintrenglon int, parcadusuario text, parintopcion int,
                                          OUT parbitopexitosa boolean, OUT parcadmsg text)
LANGUAGE plpgsql AS $$
DECLARE
    medida boolean := upper(parcadtipo) = 'MEDIDA';
    que text := CASE WHEN upper(parcadtipo) = 'MEDIDA' THEN 'La medida' ELSE 'El skill' END;
    nombre_ text;
BEGIN
    parbitopexitosa := false;
    IF medida THEN
        SELECT nombre INTO nombre_ FROM regrep.medidas WHERE renglon = parintrenglon;
    ELSE
        SELECT nombre INTO nombre_ FROM regrep.skills WHERE renglon = parintrenglon;
    END IF;
    IF nombre_ IS NULL THEN
        parcadmsg := que || ' no existe.';
        RETURN;
    END IF;
    IF parintopcion = 3 THEN
        IF (medida AND EXISTS (SELECT 1 FROM regrep.vehiculosrentamedidas WHERE renglon = parintrenglon))
           OR (NOT medida AND (EXISTS (SELECT 1 FROM regrep.vehiculosrentaskills WHERE renglon = parintrenglon)
                               OR EXISTS (SELECT 1 FROM regrep.solicitudesentregasnecesidades WHERE renglon = parintrenglon))) THEN
            parcadmsg := que || ' ' || nombre_ || ' está en uso; desactívela en su lugar.';
            RETURN;
        END IF;
        IF medida THEN
            DELETE FROM regrep.medidas WHERE renglon = parintrenglon;
        ELSE
            DELETE FROM regrep.skills WHERE renglon = parintrenglon;
        END IF;
        parcadmsg := que || ' ' || nombre_ || ' se eliminó.';
    ELSE
        IF medida THEN
            UPDATE regrep.medidas SET activo = parintopcion = 1, usuario = parcadusuario, fum = LOCALTIMESTAMP WHERE renglon = parintrenglon;
        ELSE
            UPDATE regrep.skills SET activo = parintopcion = 1, usuario = parcadusuario, fum = LOCALTIMESTAMP WHERE renglon = parintrenglon;
        END IF;
        parcadmsg := que || ' ' || nombre_ || CASE WHEN parintopcion = 1 THEN ' se activó.' ELSE ' se desactivó.' END;
    END IF;
    parbitopexitosa := true;
END $$;

-- Every active branch of the company with its delivery period (0 hours when it has none).
CREATE FUNCTION regrep.periodosentrega(parcadempresa text, parcadusuario text DEFAULT '')
RETURNS TABLE (id_empresa citext, id_sucursal citext, cantidadhoras int, usuario citext, fum timestamp)
LANGUAGE sql AS $$
    SELECT r.id_empresa, r.id_sucursal, coalesce(p.cantidadhoras, 0), coalesce(p.usuario, ''), p.fum
    FROM dbo.gob_rel_dirempsuc r
    LEFT JOIN regrep.periodosentrega p ON p.id_empresa = r.id_empresa AND p.id_sucursal = r.id_sucursal
    WHERE r.id_empresa = parcadempresa AND r.estatus = 1
    ORDER BY r.id_sucursal
$$;

CREATE FUNCTION regrep.periodosentregaguarda(partabperiodos regrep.t_periodoentrega[], OUT parbitopexitosa boolean, OUT parcadmsg text)
LANGUAGE plpgsql AS $$
DECLARE
    negativa text;
BEGIN
    SELECT t.id_sucursal INTO negativa FROM unnest(partabperiodos) t WHERE t.cantidadhoras < 0 LIMIT 1;
    IF negativa IS NOT NULL THEN
        parbitopexitosa := false;
        parcadmsg := 'El período de entrega de la sucursal ' || negativa || ' no puede ser negativo.';
        RETURN;
    END IF;
    INSERT INTO regrep.periodosentrega AS p (id_empresa, id_sucursal, cantidadhoras, usuario)
    SELECT t.id_empresa, t.id_sucursal, t.cantidadhoras, coalesce(t.usuario, '') FROM unnest(partabperiodos) t
    ON CONFLICT (id_empresa, id_sucursal) DO UPDATE
        SET cantidadhoras = excluded.cantidadhoras, usuario = excluded.usuario, fum = LOCALTIMESTAMP
        WHERE p.cantidadhoras IS DISTINCT FROM excluded.cantidadhoras;
    parbitopexitosa := true;
    parcadmsg := 'Los períodos de entrega se guardaron.';
END $$;

CREATE FUNCTION regrep.motivosentrega(parbitsoloactivos boolean DEFAULT false)
RETURNS TABLE (id int, descripcion citext, activo boolean, usuario citext, fum timestamp)
LANGUAGE sql AS $$
    SELECT m.id, m.descripcion, m.activo, m.usuario, m.fum FROM regrep.motivosentregaurgente m
    WHERE m.activo OR NOT parbitsoloactivos ORDER BY m.descripcion
$$;

-- Adds (parintid <= 0) or changes an urgent-delivery reason.
CREATE FUNCTION regrep.motivoentregaguarda(parintid int, parcaddescripcion text, parbitactivo boolean, parcadusuario text,
                                           OUT parbitopexitosa boolean, OUT parcadmsg text)
LANGUAGE plpgsql AS $$
BEGIN
    IF parintid <= 0 THEN
        INSERT INTO regrep.motivosentregaurgente (descripcion, activo, usuario) VALUES (parcaddescripcion, parbitactivo, parcadusuario);
    ELSE
        UPDATE regrep.motivosentregaurgente SET descripcion = parcaddescripcion, activo = parbitactivo, usuario = parcadusuario, fum = LOCALTIMESTAMP
        WHERE id = parintid;
    END IF;
    parbitopexitosa := FOUND;
    parcadmsg := CASE WHEN FOUND THEN 'El motivo ' || parcaddescripcion || ' se guardó.' ELSE 'El motivo no existe.' END;
END $$;

-- The lists of the vehicle screens: branches of the company, active skills, and the active
-- measures after the no-selection row '-01'.
CREATE FUNCTION regrep.vehiculorentafiltros(parcadusuario text, parcadempresa text)
RETURNS SETOF refcursor LANGUAGE plpgsql AS $$
DECLARE
    sucursales refcursor;
    skills refcursor;
    medidas refcursor;
BEGIN
    OPEN sucursales FOR SELECT r.id_sucursal::text AS "Clave", coalesce(s.nombre, r.id_sucursal)::text AS "Nombre"
        FROM dbo.gob_rel_dirempsuc r LEFT JOIN dbo.gob_sucursales s ON s.id_sucursal = r.id_sucursal
        WHERE r.id_empresa = parcadempresa AND r.estatus = 1 ORDER BY r.id_sucursal;
    RETURN NEXT sucursales;
    OPEN skills FOR SELECT s.renglon AS "Clave", s.nombre::text AS "Nombre" FROM regrep.skills s WHERE s.activo ORDER BY s.nombre;
    RETURN NEXT skills;
    OPEN medidas FOR SELECT t.clave AS "Clave", t.nombre AS "Nombre" FROM (
            SELECT '-01' AS clave, '(Seleccione)' AS nombre, 0 AS orden
            UNION ALL
            SELECT m.renglon::text, m.nombre::text, 1 FROM regrep.medidas m WHERE m.activo) t
        ORDER BY t.orden, t.nombre;
    RETURN NEXT medidas;
END $$;

-- A vehicle, every active skill (activo: the vehicle has it), every active measure with the
-- vehicle's value (0 when it has none) and its rentals, the latest first.
CREATE FUNCTION regrep.vehiculorentacarga(parintid int)
RETURNS SETOF refcursor LANGUAGE plpgsql AS $$
DECLARE
    vehiculo refcursor;
    skills refcursor;
    medidas refcursor;
    rentas refcursor;
BEGIN
    IF NOT EXISTS (SELECT 1 FROM regrep.vehiculosrenta WHERE id = parintid) THEN
        RAISE EXCEPTION 'El vehículo % no existe.', parintid;
    END IF;
    OPEN vehiculo FOR SELECT v.id, v.sucursal, v.placas, v.id_proveedor, v.id_empleado, v.activo FROM regrep.vehiculosrenta v WHERE v.id = parintid;
    RETURN NEXT vehiculo;
    OPEN skills FOR SELECT s.renglon, s.nombre, vs.renglon IS NOT NULL AS activo
        FROM regrep.skills s LEFT JOIN regrep.vehiculosrentaskills vs ON vs.renglon = s.renglon AND vs.id_vehiculo = parintid
        WHERE s.activo ORDER BY s.nombre;
    RETURN NEXT skills;
    OPEN medidas FOR SELECT m.renglon, m.nombre, coalesce(vm.valormaximo, 0) AS valormaximo
        FROM regrep.medidas m LEFT JOIN regrep.vehiculosrentamedidas vm ON vm.renglon = m.renglon AND vm.id_vehiculo = parintid
        WHERE m.activo ORDER BY m.nombre;
    RETURN NEXT medidas;
    OPEN rentas FOR SELECT p.idrenta, p.fechainicio, p.fechafin, p.ordencompra
        FROM regrep.vehiculosrentaperiodos p WHERE p.id_vehiculo = parintid ORDER BY p.fechainicio DESC, p.idrenta DESC;
    RETURN NEXT rentas;
END $$;

-- Adds (parintid <= 0) or changes a vehicle with the skills it has and its measure values;
-- plates are required and unique.
CREATE FUNCTION regrep.vehiculorentainsertaactualiza(parintid int, parcadsucursal text, parcadplacas text, parintproveedor int,
                                                     parcadempleado text, parcadusuario text,
                                                     partabskills regrep.t_skillactivo[], partabmedidas regrep.t_medidavalor[],
                                                     OUT parintidgenerado int, OUT parbitopexitosa boolean, OUT parcadmsg text)
LANGUAGE plpgsql AS $$
DECLARE
    otro int;
BEGIN
    parbitopexitosa := false;
    IF coalesce(trim(parcadplacas), '') = '' THEN
        parcadmsg := 'Capture las placas del vehículo.';
        RETURN;
    END IF;
    SELECT id INTO otro FROM regrep.vehiculosrenta WHERE placas = trim(parcadplacas) AND id <> parintid;
    IF otro IS NOT NULL THEN
        parcadmsg := 'Las placas ' || trim(parcadplacas) || ' ya están registradas en el vehículo ' || otro || '.';
        RETURN;
    END IF;
    IF parintid <= 0 THEN
        INSERT INTO regrep.vehiculosrenta (sucursal, placas, id_proveedor, id_empleado, usuario)
        VALUES (parcadsucursal, trim(parcadplacas), parintproveedor, coalesce(parcadempleado, ''), parcadusuario)
        RETURNING id INTO parintidgenerado;
    ELSE
        UPDATE regrep.vehiculosrenta SET sucursal = parcadsucursal, placas = trim(parcadplacas), id_proveedor = parintproveedor,
               id_empleado = coalesce(parcadempleado, ''), usuario = parcadusuario, fum = LOCALTIMESTAMP
        WHERE id = parintid RETURNING id INTO parintidgenerado;
        IF parintidgenerado IS NULL THEN
            parcadmsg := 'El vehículo ' || parintid || ' no existe.';
            RETURN;
        END IF;
    END IF;
    DELETE FROM regrep.vehiculosrentaskills WHERE id_vehiculo = parintidgenerado;
    INSERT INTO regrep.vehiculosrentaskills (id_vehiculo, renglon)
    SELECT parintidgenerado, t.renglon FROM unnest(partabskills) t WHERE t.activo;
    DELETE FROM regrep.vehiculosrentamedidas WHERE id_vehiculo = parintidgenerado;
    INSERT INTO regrep.vehiculosrentamedidas (id_vehiculo, renglon, valormaximo)
    SELECT parintidgenerado, t.renglon, t.valormaximo FROM unnest(partabmedidas) t WHERE t.valormaximo <> 0;
    parbitopexitosa := true;
    parcadmsg := 'El vehículo ' || parintidgenerado || ' se guardó.';
END $$;

-- parintopcion 1 starts a rental of an inactive vehicle, which becomes active; 2 closes the open
-- rental parintidrenta with its end date and purchase order, and the vehicle becomes inactive;
-- 3 changes a rental's dates and purchase order. An end date never comes before the start.
CREATE FUNCTION regrep.vehiculorentaperiodoguarda(parintopcion int, parintidvehiculo int, parintidrenta int, pardatfechainicio date,
                                                  pardatfechafin date DEFAULT NULL, parcadordencompra text DEFAULT '',
                                                  parcadusuario text DEFAULT '',
                                                  OUT parbitopexitosa boolean, OUT parcadmsg text)
LANGUAGE plpgsql AS $$
DECLARE
    renta regrep.vehiculosrentaperiodos%ROWTYPE;
BEGIN
    parbitopexitosa := false;
    IF parintopcion = 1 THEN
        IF NOT EXISTS (SELECT 1 FROM regrep.vehiculosrenta WHERE id = parintidvehiculo AND NOT activo) THEN
            parcadmsg := 'El vehículo ' || parintidvehiculo || ' no existe o ya tiene una renta activa.';
            RETURN;
        END IF;
        INSERT INTO regrep.vehiculosrentaperiodos (id_vehiculo, fechainicio, usuario) VALUES (parintidvehiculo, pardatfechainicio, parcadusuario);
        UPDATE regrep.vehiculosrenta SET activo = true, usuario = parcadusuario, fum = LOCALTIMESTAMP WHERE id = parintidvehiculo;
        parbitopexitosa := true;
        parcadmsg := 'Se activó la renta del vehículo ' || parintidvehiculo || '.';
        RETURN;
    END IF;
    SELECT * INTO renta FROM regrep.vehiculosrentaperiodos WHERE idrenta = parintidrenta;
    IF renta.idrenta IS NULL OR (parintopcion = 2 AND renta.fechafin IS NOT NULL) THEN
        parcadmsg := 'La renta no existe o ya está cerrada.';
        RETURN;
    END IF;
    IF pardatfechafin < coalesce(pardatfechainicio, renta.fechainicio) THEN
        parcadmsg := 'La fecha fin no puede ser anterior a la fecha inicio.';
        RETURN;
    END IF;
    UPDATE regrep.vehiculosrentaperiodos SET fechainicio = coalesce(pardatfechainicio, fechainicio), fechafin = pardatfechafin,
           ordencompra = coalesce(parcadordencompra, ''), usuario = parcadusuario, fum = LOCALTIMESTAMP
    WHERE idrenta = parintidrenta;
    IF parintopcion = 2 THEN
        UPDATE regrep.vehiculosrenta SET activo = false, usuario = parcadusuario, fum = LOCALTIMESTAMP WHERE id = renta.id_vehiculo;
        parcadmsg := 'Se desactivó la renta del vehículo ' || renta.id_vehiculo || '.';
    ELSE
        parcadmsg := 'La renta se actualizó.';
    END IF;
    parbitopexitosa := true;
END $$;

-- A delivery of a request: its invoice's customer and address, minutes and partial flag; every
-- active skill (activo: the delivery needs it); the invoice's articles.
CREATE FUNCTION regrep.solicituddiariacargaconfiguracion(parcadidsolicitud text, parintentrega int)
RETURNS SETOF refcursor LANGUAGE plpgsql AS $$
DECLARE
    c_entrega refcursor;
    c_necesidades refcursor;
    c_articulos refcursor;
BEGIN
    IF NOT EXISTS (SELECT 1 FROM regrep.solicitudesentregas WHERE idsolicitud = parcadidsolicitud AND entrega = parintentrega) THEN
        RAISE EXCEPTION 'La entrega % de la solicitud % no existe.', parintentrega, parcadidsolicitud;
    END IF;
    OPEN c_entrega FOR SELECT e.idsolicitud, e.entrega, e.factura, coalesce(c.nombre, '') AS nombrecliente,
            concat_ws(', ', nullif(c.direccion, ''), nullif(c.colonia, ''), nullif(c.ciudad, '')) AS direccion,
            e.service, e.setup, e.esentregaparcial
        FROM regrep.solicitudesentregas e LEFT JOIN dbo.clientes c ON c.id_cliente = e.id_cliente
        WHERE e.idsolicitud = parcadidsolicitud AND e.entrega = parintentrega;
    RETURN NEXT c_entrega;
    OPEN c_necesidades FOR SELECT s.renglon, s.nombre, n.renglon IS NOT NULL AS activo
        FROM regrep.skills s
        LEFT JOIN regrep.solicitudesentregasnecesidades n ON n.renglon = s.renglon AND n.idsolicitud = parcadidsolicitud AND n.entrega = parintentrega
        WHERE s.activo ORDER BY s.nombre;
    RETURN NEXT c_necesidades;
    OPEN c_articulos FOR SELECT a.idmovimiento, a.renglonarticulo, a.articulo, coalesce(ar.nombre, '') AS nombre, a.unidad,
            a.cantidaddisponible, a.cantidadprogramada
        FROM regrep.solicitudesentregasarticulos a LEFT JOIN alm.articulos ar ON ar.articulo = a.articulo
        WHERE a.idsolicitud = parcadidsolicitud AND a.entrega = parintentrega
        ORDER BY a.idmovimiento, a.renglonarticulo;
    RETURN NEXT c_articulos;
END $$;

-- Stores a delivery's minutes, the skills it needs and how much of each article goes, which
-- never exceeds what is pending to deliver.
CREATE FUNCTION regrep.solicituddiariaconfiguracionactualiza(parcadidsolicitud text, parintentrega int, parintservice int, parintsetup int,
                                                             parbitentregaparcial boolean, parcadusuario text,
                                                             partabnecesidades regrep.t_skillactivo[], partabarticulos regrep.t_entregaparcial[],
                                                             OUT parbitopexitosa boolean, OUT parcadmsg text)
LANGUAGE plpgsql AS $$
DECLARE
    excede record;
BEGIN
    parbitopexitosa := false;
    SELECT a.articulo, t.cantidadprogramada, a.cantidaddisponible INTO excede
    FROM unnest(partabarticulos) t
    JOIN regrep.solicitudesentregasarticulos a ON a.idsolicitud = parcadidsolicitud AND a.entrega = parintentrega
         AND a.idmovimiento = t.idmovimiento AND a.renglonarticulo = t.renglonarticulo
    WHERE t.cantidadprogramada < 0 OR t.cantidadprogramada > a.cantidaddisponible
    LIMIT 1;
    IF FOUND THEN
        parcadmsg := 'La cantidad programada del artículo ' || excede.articulo || ' (' || trim_scale(excede.cantidadprogramada)
                     || ') debe estar entre 0 y la pendiente de entregar (' || trim_scale(excede.cantidaddisponible) || ').';
        RETURN;
    END IF;
    UPDATE regrep.solicitudesentregas SET service = parintservice, setup = parintsetup, esentregaparcial = parbitentregaparcial,
           usuario = parcadusuario, fum = LOCALTIMESTAMP
    WHERE idsolicitud = parcadidsolicitud AND entrega = parintentrega;
    IF NOT FOUND THEN
        parcadmsg := 'La entrega ' || parintentrega || ' de la solicitud ' || parcadidsolicitud || ' no existe.';
        RETURN;
    END IF;
    DELETE FROM regrep.solicitudesentregasnecesidades WHERE idsolicitud = parcadidsolicitud AND entrega = parintentrega;
    INSERT INTO regrep.solicitudesentregasnecesidades (idsolicitud, entrega, renglon)
    SELECT parcadidsolicitud, parintentrega, t.renglon FROM unnest(partabnecesidades) t WHERE t.activo;
    UPDATE regrep.solicitudesentregasarticulos a SET cantidadprogramada = t.cantidadprogramada
    FROM unnest(partabarticulos) t
    WHERE a.idsolicitud = parcadidsolicitud AND a.entrega = parintentrega AND a.idmovimiento = t.idmovimiento AND a.renglonarticulo = t.renglonarticulo;
    parbitopexitosa := true;
    parcadmsg := 'Se guardó la configuración de la entrega ' || parintentrega || '.';
END $$;

-- Seed rows: measures, skills, reasons, two employees, a rental vehicle and today's request of
-- Monterrey with two invoices to deliver.
INSERT INTO regrep.medidas (nombre, descripcion, incluirsiempre, puedeconversion, usuario) VALUES
    ('PESO', 'Peso máximo de carga (kg)', true, true, 'ROOT'),
    ('VOLUMEN', 'Volumen de carga (m3)', false, false, 'ROOT');

INSERT INTO regrep.skills (nombre, descripcion, usuario) VALUES
    ('RAMPA', 'Rampa hidráulica', 'ROOT'),
    ('MONTACARGAS', 'Descarga con montacargas', 'ROOT');

INSERT INTO regrep.motivosentregaurgente (descripcion, usuario) VALUES
    ('Cliente sin existencia', 'ROOT'),
    ('Paro de línea del cliente', 'ROOT');

INSERT INTO dbo.nom_empleados (id_empleado, nombre, id_sucursal, estatus, estatusope)
SELECT e.id, e.nombre, e.suc, 'ACTIVO', 'ACTIVO'
FROM (VALUES (1601, 'JUAN PEREZ LOPEZ', 'MTY'), (1602, 'MARIA GARCIA RUIZ', 'GDL')) e (id, nombre, suc)
WHERE NOT EXISTS (SELECT 1 FROM dbo.nom_empleados n WHERE n.id_empleado::text = e.id::text);

INSERT INTO regrep.vehiculosrenta (sucursal, placas, id_proveedor, id_empleado, usuario) VALUES ('MTY', 'RTA-101-A', 101, '1601', 'ROOT');
INSERT INTO regrep.vehiculosrentamedidas (id_vehiculo, renglon, valormaximo)
SELECT 1, renglon, 3500 FROM regrep.medidas WHERE nombre = 'PESO';

INSERT INTO regrep.solicitudes (idsolicitud, id_empresa, id_sucursal, fecha, horasalida, usuario)
VALUES ('SOL-000001', 'EAGLE', 'MTY', CURRENT_DATE, '08:00', 'ROOT');
INSERT INTO regrep.solicitudesentregas (idsolicitud, entrega, factura, id_cliente, service, setup) VALUES
    ('SOL-000001', 1, 'FAC-1001', '000001', 15, 10),
    ('SOL-000001', 2, 'FAC-1002', '000002', 20, 5);
INSERT INTO regrep.solicitudesentregasarticulos (idsolicitud, entrega, idmovimiento, renglonarticulo, articulo, unidad, cantidaddisponible, cantidadprogramada) VALUES
    ('SOL-000001', 1, 'FAC-1001', 1, '100001', 'CUBETA', 10, 10),
    ('SOL-000001', 1, 'FAC-1001', 2, '200001', 'PIEZA', 4, 4),
    ('SOL-000001', 2, 'FAC-1002', 1, '100002', 'TAMBOR', 6, 6);
