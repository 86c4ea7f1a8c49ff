-- Product conversion (CONVER), packaging (ENVASE) and custody exits of articles kept outside the
-- inventory (movtosSinInv): the procedures behind src/Conexiones.Conversion.vb. Loaded after
-- 06-traspasos.sql, whose movement procedures they reuse.
--   CONVER: one branch; each pair of lines takes an article out (Salida, Renglon1 = its in line)
--           and puts another in (Entrada, Renglon1 = its out line). Posting moves both.
--   ENVASE: from the origin branch (id_sucursal) to the destination (id_sucursal1): CAPTURA ->
--           ENPROCESO (set by the screen) -> production (ALM_SP_Actualizar_MovtosInvent): the
--           quantities leave the origin and enter the destination at the origin's average cost,
--           in a TRAREC posted there that becomes the packaging's Movimiento1. Until then its
--           lines keep their quantity in Entrada, where the screen reads them.

INSERT INTO dbo.operacionesinv (id_empresa, id_sucursal, tipo, entrada_salida)
SELECT r.id_empresa, r.id_sucursal, t.tipo, t.es
FROM dbo.gob_rel_dirempsuc r
CROSS JOIN (VALUES ('CONVER', 'S'), ('ENVASE', 'TS')) AS t (tipo, es);

-- The lines of a conversion from the screen's table (RenglonS, ArticuloS, CantidadS, CostoS,
-- ArticuloE, CantidadE, CostoE): an out line and an in line for each row.
CREATE FUNCTION dbo.alm_sp_modificarmovtosinventconver(pempresa text, pmovimiento text, pfecha timestamp, pconcepto text,
    pcomentarios text, pusuario text DEFAULT '', pdetalle jsonb DEFAULT NULL, OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
DECLARE
    m record;
BEGIN
    SELECT * INTO m FROM dbo.movtosinvent WHERE id_empresa = pempresa AND movimiento = pmovimiento;
    IF NOT FOUND THEN
        ierror := 1; msg := 'El movimiento ' || pmovimiento || ' no existe'; RETURN;
    END IF;
    IF m.estatus <> 'CAPTURA' THEN
        ierror := 2; msg := 'El movimiento ' || pmovimiento || ' tiene estatus ' || m.estatus || ', solo se modifica en CAPTURA'; RETURN;
    END IF;
    UPDATE dbo.movtosinvent SET fecha = coalesce(pfecha, fecha), coment1 = pconcepto, coment2 = pcomentarios,
           id_usuario = coalesce(nullif(pusuario, ''), id_usuario), fum = LOCALTIMESTAMP
     WHERE id_empresa = pempresa AND movimiento = pmovimiento;
    IF pdetalle IS NOT NULL THEN
        DELETE FROM dbo.movtosinventdet WHERE id_empresa = pempresa AND movimiento = pmovimiento;
        INSERT INTO dbo.movtosinventdet (id_empresa, movimiento, renglon, renglon1, id_sucursal, cve_sucursal, articulo, cantidad, pedida,
                                         costoneto, entrada, salida, fum, id_usuario)
        SELECT pempresa, pmovimiento, l.renglon, l.renglon1, m.id_sucursal, dbo.alm_tienda(pempresa, m.id_sucursal), l.articulo, l.cantidad, l.cantidad,
               l.costo, l.entrada, l.salida, LOCALTIMESTAMP, coalesce(nullif(pusuario, ''), m.id_usuario)
        FROM (SELECT 2 * x.ord - 1 AS renglon, 2 * x.ord AS renglon1, trim(x.r->>'articulos') AS articulo,
                     coalesce(nullif(x.r->>'cantidads', ''), '0')::numeric AS cantidad, coalesce(nullif(x.r->>'costos', ''), '0')::numeric AS costo,
                     0::numeric AS entrada, coalesce(nullif(x.r->>'cantidads', ''), '0')::numeric AS salida
              FROM jsonb_array_elements(pdetalle) WITH ORDINALITY AS x (r, ord)
              UNION ALL
              SELECT 2 * x.ord, 2 * x.ord - 1, trim(x.r->>'articuloe'),
                     coalesce(nullif(x.r->>'cantidade', ''), '0')::numeric, coalesce(nullif(x.r->>'costoe', ''), '0')::numeric,
                     coalesce(nullif(x.r->>'cantidade', ''), '0')::numeric, 0
              FROM jsonb_array_elements(pdetalle) WITH ORDINALITY AS x (r, ord)) l
        WHERE coalesce(l.articulo, '') <> '';
    END IF;
    PERFORM dbo.alm_totales(pempresa, pmovimiento);
    ierror := 0;
    msg := '';
END $$;

-- The lines of a packaging movement, saved as 06-traspasos.sql saves every movement's, with their
-- quantity in Entrada too.
ALTER FUNCTION dbo.alm_guarda_detalle(text, text, jsonb) RENAME TO alm_guarda_detalle_movto;

CREATE FUNCTION dbo.alm_guarda_detalle(pempresa text, pmovimiento text, pdetalle jsonb) RETURNS void
LANGUAGE sql AS $$
    SELECT dbo.alm_guarda_detalle_movto(pempresa, pmovimiento, pdetalle);
    UPDATE dbo.movtosinventdet d SET entrada = d.cantidad FROM dbo.movtosinvent m
     WHERE m.id_empresa = pempresa AND m.movimiento = pmovimiento AND m.tipo = 'ENVASE' AND d.id_empresa = m.id_empresa AND d.movimiento = m.movimiento;
$$;

-- Posting of a conversion and of a packaging movement; every other type goes on to the posting
-- of 06-traspasos.sql, and so does a packaging one out of its origin (a TS), whose destination
-- then gets its TRAREC as a sent transfer's receiver does.
ALTER FUNCTION dbo.alm_postea(text, text, int) RENAME TO alm_postea_movto;

CREATE FUNCTION dbo.alm_mueve(pempresa text, ptienda text, particulo text, pcantidad numeric, pcosto numeric) RETURNS text
LANGUAGE plpgsql AS $$
DECLARE
    e record;
BEGIN
    INSERT INTO dbo.existencias (id_empresa, tienda, articulo) VALUES (pempresa, ptienda, particulo) ON CONFLICT DO NOTHING;
    SELECT * INTO e FROM dbo.existencias WHERE id_empresa = pempresa AND tienda = ptienda AND articulo = particulo FOR UPDATE;
    IF e.existencia + pcantidad < 0 THEN
        RETURN 'No hay existencia suficiente del articulo ' || particulo || ' (' || e.existencia::numeric(18,2) || ')';
    END IF;
    UPDATE dbo.existencias SET existencia = e.existencia + pcantidad,
           costoprom = CASE WHEN pcantidad > 0 AND e.existencia + pcantidad > 0
                            THEN round((greatest(e.existencia, 0) * e.costoprom + pcantidad * pcosto) / (greatest(e.existencia, 0) + pcantidad), 4)
                            ELSE e.costoprom END
     WHERE id_empresa = pempresa AND tienda = ptienda AND articulo = particulo;
    RETURN '';
END $$;

CREATE FUNCTION dbo.alm_postea(pempresa text, pmovimiento text, psigno int) RETURNS text
LANGUAGE plpgsql AS $$
DECLARE
    m record;
    d record;
    r text;
    vcosto numeric;
    vtienda text;
BEGIN
    SELECT * INTO m FROM dbo.movtosinvent WHERE id_empresa = pempresa AND movimiento = pmovimiento;
    vtienda := dbo.alm_tienda(pempresa, m.id_sucursal);
    IF m.tipo <> 'CONVER' THEN
        PERFORM dbo.alm_postea_movto(pempresa, pmovimiento, psigno);
        IF m.tipo = 'ENVASE' AND psigno = 1 THEN
            r := dbo.alm_genera_posteado(pempresa, pmovimiento, 'TRAREC', m.id_sucursal1, m.id_sucursal, pmovimiento, '', true);
            UPDATE dbo.movtosinvent SET movimiento1 = r WHERE id_empresa = pempresa AND movimiento = pmovimiento;
        ELSIF m.tipo = 'ENVASE' THEN
            UPDATE dbo.movtosinventdet SET entrada = cantidad WHERE id_empresa = pempresa AND movimiento = pmovimiento;
        END IF;
        RETURN '';
    END IF;
    FOR d IN SELECT * FROM dbo.movtosinventdet WHERE id_empresa = pempresa AND movimiento = pmovimiento ORDER BY renglon LOOP
        vcosto := CASE WHEN d.entrada > 0 THEN d.costoneto ELSE 0 END;
        r := dbo.alm_mueve(pempresa, vtienda, d.articulo, psigno * (d.entrada - d.salida), vcosto);
        IF r <> '' THEN
            RETURN r || ' en la sucursal ' || m.id_sucursal;
        END IF;
        -- A posted line keeps the branch's average cost, as the posting of 06-traspasos.sql does.
        IF psigno = 1 THEN
            UPDATE dbo.movtosinventdet SET costoprom = (SELECT x.costoprom FROM dbo.existencias x
                   WHERE x.id_empresa = pempresa AND x.tienda = vtienda AND x.articulo = d.articulo)
             WHERE id_empresa = pempresa AND movimiento = pmovimiento AND renglon = d.renglon;
        END IF;
    END LOOP;
    UPDATE dbo.movtosinvent SET estatus = CASE WHEN psigno = 1 THEN 'ACTUALIZAD' ELSE 'CAPTURA' END, fum = LOCALTIMESTAMP
     WHERE id_empresa = pempresa AND movimiento = pmovimiento;
    RETURN '';
END $$;

-- A packaging movement in production (ENPROCESO) is posted as one in CAPTURA.
ALTER FUNCTION dbo.alm_sp_actualizar_movtosinvent(text, text, text, text) RENAME TO alm_sp_actualizar_movto;

CREATE FUNCTION dbo.alm_sp_actualizar_movtosinvent(pempresa text, psucursal text, pmovimiento text, pusuario text DEFAULT '',
    OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
BEGIN
    UPDATE dbo.movtosinvent SET estatus = 'CAPTURA'
     WHERE id_empresa = pempresa AND id_sucursal = psucursal AND movimiento = pmovimiento AND tipo = 'ENVASE' AND estatus = 'ENPROCESO';
    SELECT a.ierror, a.msg INTO ierror, msg FROM dbo.alm_sp_actualizar_movto(pempresa, psucursal, pmovimiento, pusuario) a;
    IF ierror <> 0 THEN
        UPDATE dbo.movtosinvent SET estatus = 'ENPROCESO'
         WHERE id_empresa = pempresa AND movimiento = pmovimiento AND tipo = 'ENVASE' AND estatus = 'CAPTURA';
    END IF;
END $$;

-- How many units of an article its stock at a branch allows for packaging.
CREATE FUNCTION dbo.sp_disponibilidadmp(pempresa text, psucursal text, particulo text, pcantidad numeric DEFAULT 0) RETURNS numeric
LANGUAGE sql STABLE AS $$
    SELECT coalesce((SELECT sum(existencia) FROM dbo.existencias
                     WHERE id_empresa = pempresa AND tienda = dbo.alm_tienda(pempresa, psucursal) AND articulo = particulo), 0);
$$;

-- Custody movements (movtosSinInv): numbers, folios per branch and type.
CREATE SEQUENCE dbo.movtossininv_seq;

CREATE FUNCTION dbo.sininv_guarda_detalle(pempresa text, pmovimiento text, pdetalle jsonb) RETURNS void
LANGUAGE sql AS $$
    DELETE FROM dbo.movtossininvdet WHERE id_empresa = pempresa AND movimiento = pmovimiento;
    INSERT INTO dbo.movtossininvdet (id_empresa, movimiento, renglon, articulo, cantidad)
    SELECT pempresa, pmovimiento, row_number() OVER (ORDER BY x.ord), trim(x.r->>'articulo'), coalesce(nullif(x.r->>'cantidad', ''), '0')::numeric
    FROM jsonb_array_elements(pdetalle) WITH ORDINALITY AS x (r, ord)
    WHERE coalesce(trim(x.r->>'articulo'), '') <> '';
    UPDATE dbo.movtossininv m SET renglones = t.renglones, articulos = t.articulos, fum = LOCALTIMESTAMP
    FROM (SELECT count(*)::int AS renglones, coalesce(sum(cantidad), 0) AS articulos FROM dbo.movtossininvdet
          WHERE id_empresa = pempresa AND movimiento = pmovimiento) t
    WHERE m.id_empresa = pempresa AND m.movimiento = pmovimiento;
$$;

-- A new custody movement in CAPTURA; the receiving employee is required.
CREATE FUNCTION dbo.sp_insertar_movtos_sininv(pempresa text, psucursal text, ptipo text, pconcepto text, pentrega text, precibe text,
    pfecha timestamp, pusuario text DEFAULT '', pdetalle jsonb DEFAULT NULL, OUT pmovto text, OUT pfolio text, OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
BEGIN
    pmovto := ''; pfolio := '';
    IF coalesce(trim(precibe), '') = '' THEN
        ierror := 3; msg := 'Falta el empleado que recibe'; RETURN;
    END IF;
    pmovto := upper(trim(psucursal)) || '-SI' || lpad(nextval('dbo.movtossininv_seq')::text, 8, '0');
    pfolio := dbo.alm_folio(pempresa, psucursal, ptipo);
    INSERT INTO dbo.movtossininv (id_empresa, movimiento, id_sucursal, tipo, folio, estatus, id_entrega, entrega, id_recibe, recibe,
                                  fecha, concepto, fum, id_usuario)
    VALUES (pempresa, pmovto, psucursal, upper(ptipo), pfolio, 'CAPTURA',
            trim(pentrega), coalesce((SELECT nombre FROM dbo.nom_empleados WHERE id_empleado::text = trim(pentrega)), ''),
            trim(precibe), (SELECT nombre FROM dbo.nom_empleados WHERE id_empleado::text = trim(precibe)),
            coalesce(pfecha, LOCALTIMESTAMP), pconcepto, LOCALTIMESTAMP, pusuario);
    IF pdetalle IS NOT NULL THEN
        PERFORM dbo.sininv_guarda_detalle(pempresa, pmovto, pdetalle);
    END IF;
    ierror := 0; msg := '';
END $$;

CREATE FUNCTION dbo.sp_modificarmovtossininv(pempresa text, pmovimiento text, pfecha timestamp, pentrega text, precibe text,
    pconcepto text, pusuario text DEFAULT '', pdetalle jsonb DEFAULT NULL, OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
DECLARE
    m record;
BEGIN
    SELECT * INTO m FROM dbo.movtossininv WHERE id_empresa = pempresa AND movimiento = pmovimiento;
    IF NOT FOUND THEN
        ierror := 1; msg := 'El movimiento ' || pmovimiento || ' no existe'; RETURN;
    END IF;
    IF m.estatus <> 'CAPTURA' THEN
        ierror := 2; msg := 'El movimiento ' || pmovimiento || ' tiene estatus ' || m.estatus || ', solo se modifica en CAPTURA'; RETURN;
    END IF;
    IF coalesce(trim(precibe), '') = '' THEN
        ierror := 3; msg := 'Falta el empleado que recibe'; RETURN;
    END IF;
    UPDATE dbo.movtossininv SET fecha = coalesce(pfecha, fecha), concepto = pconcepto,
           id_entrega = trim(pentrega), entrega = coalesce((SELECT nombre FROM dbo.nom_empleados WHERE id_empleado::text = trim(pentrega)), ''),
           id_recibe = trim(precibe), recibe = (SELECT nombre FROM dbo.nom_empleados WHERE id_empleado::text = trim(precibe)),
           id_usuario = coalesce(nullif(pusuario, ''), id_usuario), fum = LOCALTIMESTAMP
     WHERE id_empresa = pempresa AND movimiento = pmovimiento;
    IF pdetalle IS NOT NULL THEN
        PERFORM dbo.sininv_guarda_detalle(pempresa, pmovimiento, pdetalle);
    END IF;
    ierror := 0; msg := '';
END $$;

-- Posts a custody movement in CAPTURA; an exit may not take more than the branch holds.
CREATE FUNCTION dbo.sp_actualizarmovtosininv(pempresa text, psucursal text, pmovimiento text, pusuario text DEFAULT '',
    OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
DECLARE
    m record;
    falta text;
BEGIN
    SELECT * INTO m FROM dbo.movtossininv WHERE id_empresa = pempresa AND id_sucursal = psucursal AND movimiento = pmovimiento FOR UPDATE;
    IF NOT FOUND THEN
        ierror := 1; msg := 'El movimiento ' || pmovimiento || ' no existe en la sucursal ' || psucursal; RETURN;
    END IF;
    IF m.estatus <> 'CAPTURA' THEN
        ierror := 2; msg := 'El movimiento ' || pmovimiento || ' tiene estatus ' || m.estatus || ', solo se actualiza en CAPTURA'; RETURN;
    END IF;
    IF m.tipo = 'SALIDA' THEN
        SELECT d.articulo INTO falta FROM dbo.movtossininvdet d
         WHERE d.id_empresa = pempresa AND d.movimiento = pmovimiento
           AND d.cantidad > (SELECT coalesce(sum(CASE WHEN x.tipo = 'ENTRADA' THEN y.cantidad ELSE -y.cantidad END), 0)
                             FROM dbo.movtossininv x JOIN dbo.movtossininvdet y ON y.id_empresa = x.id_empresa AND y.movimiento = x.movimiento
                             WHERE x.id_empresa = pempresa AND x.id_sucursal = psucursal AND x.estatus = 'ACTUALIZAD' AND y.articulo = d.articulo)
         LIMIT 1;
        IF falta IS NOT NULL THEN
            ierror := 4; msg := 'No hay disponibilidad suficiente del articulo ' || falta; RETURN;
        END IF;
    END IF;
    UPDATE dbo.movtossininv SET estatus = 'ACTUALIZAD', fum = LOCALTIMESTAMP WHERE id_empresa = pempresa AND movimiento = pmovimiento;
    ierror := 0; msg := '';
END $$;

-- Cancels a custody movement in CAPTURA; deletes one already CANCELADO. The conversion screen
-- deletes its movements (MovtosInvent) through it as well.
CREATE FUNCTION dbo.sp_eliminarmovtosininv(pempresa text, psucursal text, pmovimiento text, pusuario text DEFAULT '',
    OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
DECLARE
    m record;
BEGIN
    SELECT * INTO m FROM dbo.movtossininv WHERE id_empresa = pempresa AND id_sucursal = psucursal AND movimiento = pmovimiento;
    IF NOT FOUND THEN
        SELECT s.ierror, s.msg INTO ierror, msg FROM dbo.sp_eliminarmovtoinvent(pempresa, psucursal, pmovimiento, pusuario) s;
        RETURN;
    END IF;
    IF m.estatus = 'CANCELADO' THEN
        DELETE FROM dbo.movtossininvdet WHERE id_empresa = pempresa AND movimiento = pmovimiento;
        DELETE FROM dbo.movtossininv WHERE id_empresa = pempresa AND movimiento = pmovimiento;
    ELSIF m.estatus = 'CAPTURA' THEN
        UPDATE dbo.movtossininv SET estatus = 'CANCELADO', fum = LOCALTIMESTAMP WHERE id_empresa = pempresa AND movimiento = pmovimiento;
    ELSE
        ierror := 2; msg := 'El movimiento ' || pmovimiento || ' tiene estatus ' || m.estatus || ', no se puede cancelar'; RETURN;
    END IF;
    ierror := 0; msg := '';
END $$;

-- The employees who hand over and receive custody articles (15-reparto.sql adds its columns).
CREATE TABLE IF NOT EXISTS dbo.nom_empleados (
    id_empleado int PRIMARY KEY,
    nombre citext NOT NULL DEFAULT '',
    id_sucursal citext,
    estatus citext NOT NULL DEFAULT 'ACTIVO',
    estatusope citext NOT NULL DEFAULT 'ACTIVO'
);

-- Seed: custody articles of EAGLE and what MTY holds of them, and the employees who keep them.
INSERT INTO dbo.articulossininv (id_empresa, articulo, nombre, codigo, codigobarra, division, depto, familia, marca, unidad_operacion, estatus, fum, id_usuario) VALUES
    ('EAGLE', 'C0001', 'CASCO DE SEGURIDAD', '1', '', 'LUB', 'AUT', 'ACM', '1', 'PIEZA', 'ACTIVO', LOCALTIMESTAMP, 'ROOT'),
    ('EAGLE', 'C0002', 'CHALECO REFLEJANTE', '2', '', 'LUB', 'AUT', 'ACM', '1', 'PIEZA', 'ACTIVO', LOCALTIMESTAMP, 'ROOT'),
    ('EAGLE', 'C0003', 'RADIO PORTATIL', '3', '', 'LUB', 'AUT', 'ACM', '1', 'PIEZA', 'ACTIVO', LOCALTIMESTAMP, 'ROOT');
INSERT INTO dbo.nom_empleados (id_empleado, nombre, id_sucursal) VALUES
    (9101, 'LUIS MORALES DIAZ', 'MTY'), (9102, 'ANA RUIZ SOTO', 'MTY')
ON CONFLICT (id_empleado) DO NOTHING;
INSERT INTO dbo.movtossininv (id_empresa, movimiento, id_sucursal, tipo, folio, estatus, id_recibe, recibe, concepto, renglones, articulos, fum, id_usuario)
VALUES ('EAGLE', 'MTY-SI00000000', 'MTY', 'ENTRADA', '000000', 'ACTUALIZAD', '9101', 'LUIS MORALES DIAZ', 'EXISTENCIA INICIAL', 3, 30, LOCALTIMESTAMP, 'ROOT');
INSERT INTO dbo.movtossininvdet (id_empresa, movimiento, renglon, articulo, cantidad) VALUES
    ('EAGLE', 'MTY-SI00000000', 1, 'C0001', 10), ('EAGLE', 'MTY-SI00000000', 2, 'C0002', 10), ('EAGLE', 'MTY-SI00000000', 3, 'C0003', 10);
