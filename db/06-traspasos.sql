-- Inventory movements and transfers between branches: the procedures behind the movement
-- wrappers of Conexiones.Movimientos.vb (insert, modify, post, unpost, cancel/delete) and the
-- transfer flow of the hubs FrmTraspasos / FrmTraspasosTodoTipoSuc:
--   SOLTRA (request; id_sucursal = the branch asked to send, id_sucursal1 = the requesting one)
--     CAPTURA -> Solicitar -> PENDIENTE -> Aceptar (quantities to send) -> ACEPTADO
--     -> Enviar (a posted TRAENV out of id_sucursal) -> ENVIADO;  PENDIENTE/ACEPTADO -> RECHAZADO
--   TRAENV (sent; id_sucursal = sender, id_sucursal1 = receiver, Movimiento1 = its TRAREC when a hub received it)
--   TRAREC (received; id_sucursal = receiver, id_sucursal1 = sender, Movimiento1 = its TRAENV)
--   A TRAENV is received once a TRAREC not CANCELADO names it in Movimiento1, whichever screen made it.
-- Posting moves Existencias of the movement's branch (store key Gob_Rel_DirEmpSuc.Clave) by the
-- sign of its type in OperacionesInv (E/TE in, S/TS out) and keeps the average cost
-- (Existencias.CostoProm, and MovtosInventDet.CostoProm of each line). Loaded after 01-comun.sql.

-- Average cost per store, and each article's cost range that a transfer line must respect.
ALTER TABLE dbo.existencias ADD COLUMN costoprom numeric(18,4) NOT NULL DEFAULT 0;
ALTER TABLE alm.articulos ADD COLUMN costominimo numeric(18,4) NOT NULL DEFAULT 0;
ALTER TABLE alm.articulos ADD COLUMN costomaximo numeric(18,4) NOT NULL DEFAULT 0;

-- Movement numbers, and the folio of each company, branch and movement type.
CREATE SEQUENCE dbo.movtosinvent_seq;
CREATE TABLE dbo.foliosmovtosinvent (
    id_empresa citext NOT NULL,
    id_sucursal citext NOT NULL,
    tipo citext NOT NULL,
    ultimo int NOT NULL DEFAULT 0,
    PRIMARY KEY (id_empresa, id_sucursal, tipo)
);

-- The next folio of a company, branch and movement type.
CREATE FUNCTION dbo.alm_folio(pempresa text, psucursal text, ptipo text) RETURNS text
LANGUAGE sql AS $$
    INSERT INTO dbo.foliosmovtosinvent AS f (id_empresa, id_sucursal, tipo, ultimo) VALUES (pempresa, psucursal, ptipo, 1)
    ON CONFLICT (id_empresa, id_sucursal, tipo) DO UPDATE SET ultimo = f.ultimo + 1
    RETURNING lpad(ultimo::text, 6, '0');
$$;

-- The store key of a branch of a company.
CREATE FUNCTION dbo.alm_tienda(pempresa text, psucursal text) RETURNS text
LANGUAGE sql STABLE AS $$
    SELECT coalesce((SELECT clave::text FROM dbo.gob_rel_dirempsuc WHERE id_empresa = pempresa AND id_sucursal = psucursal), '');
$$;

-- Replaces the lines of a movement with those of a screen's detail table, sent as a json array of
-- objects whose keys are the table's column names in lower case (Renglon, Articulo, solicitada,
-- enviada, recibida, cantidad, costo, iva...). The quantity moved (Cantidad) is the sent one for
-- SOLTRA and TRAENV, the received one for TRAREC, else the first of cantidad/enviada/recibida;
-- Pedida is the requested one when the table has it.
CREATE FUNCTION dbo.alm_guarda_detalle(pempresa text, pmovimiento text, pdetalle jsonb) RETURNS void
LANGUAGE plpgsql AS $$
DECLARE
    m record;
BEGIN
    SELECT * INTO m FROM dbo.movtosinvent WHERE id_empresa = pempresa AND movimiento = pmovimiento;
    DELETE FROM dbo.movtosinventdet WHERE id_empresa = pempresa AND movimiento = pmovimiento;
    INSERT INTO dbo.movtosinventdet (id_empresa, movimiento, renglon, id_sucursal, id_sucursal1, cve_sucursal, cve_sucursal1,
                                     articulo, cantidad, pedida, pendiente, costoneto, iva, fum, id_usuario)
    SELECT pempresa, pmovimiento, row_number() OVER (ORDER BY d.ord), m.id_sucursal, m.id_sucursal1,
           dbo.alm_tienda(pempresa, m.id_sucursal), dbo.alm_tienda(pempresa, coalesce(m.id_sucursal1, '')),
           d.articulo, d.cantidad, coalesce(d.solicitada, d.cantidad), greatest(coalesce(d.solicitada, d.cantidad) - d.cantidad, 0),
           d.costo, d.iva, LOCALTIMESTAMP, m.id_usuario
    FROM (SELECT x.ord, trim(x.r->>'articulo') AS articulo,
                 nullif(x.r->>'solicitada', '')::numeric AS solicitada,
                 coalesce(CASE WHEN m.tipo IN ('SOLTRA', 'TRAENV') THEN nullif(x.r->>'enviada', '')
                               WHEN m.tipo = 'TRAREC' THEN nullif(x.r->>'recibida', '') END,
                          nullif(x.r->>'cantidad', ''), nullif(x.r->>'enviada', ''), nullif(x.r->>'recibida', ''), '0')::numeric AS cantidad,
                 coalesce(nullif(x.r->>'costo', ''), '0')::numeric AS costo,
                 coalesce(nullif(x.r->>'iva', ''), '0')::numeric AS iva
          FROM jsonb_array_elements(pdetalle) WITH ORDINALITY AS x (r, ord)) d
    WHERE coalesce(d.articulo, '') <> '';
END $$;

-- Header totals from the lines: requests count what was requested, the rest what they move.
CREATE FUNCTION dbo.alm_totales(pempresa text, pmovimiento text) RETURNS void
LANGUAGE sql AS $$
    UPDATE dbo.movtosinvent m SET
        renglones = t.renglones, cantart = t.cantart, costo = t.costo, ivacosto = t.ivacosto, fum = LOCALTIMESTAMP
    FROM (SELECT count(*)::int AS renglones,
                 coalesce(sum(CASE WHEN mm.tipo = 'SOLTRA' THEN d.pedida ELSE d.cantidad END), 0) AS cantart,
                 coalesce(sum(d.costoneto * CASE WHEN mm.tipo = 'SOLTRA' THEN d.pedida ELSE d.cantidad END), 0) AS costo,
                 coalesce(sum(d.costoneto * CASE WHEN mm.tipo = 'SOLTRA' THEN d.pedida ELSE d.cantidad END * d.iva / 100), 0) AS ivacosto
          FROM dbo.movtosinvent mm LEFT JOIN dbo.movtosinventdet d ON d.id_empresa = mm.id_empresa AND d.movimiento = mm.movimiento
          WHERE mm.id_empresa = pempresa AND mm.movimiento = pmovimiento) t
    WHERE m.id_empresa = pempresa AND m.movimiento = pmovimiento;
$$;

-- Posts (psigno 1) or unposts (psigno -1) a movement's lines in the stock of its branch. An entry
-- (E, TE) adds its quantity at the line's cost and averages the cost; an exit (S, TS) takes it
-- out at the average cost, which the line keeps. Raises why it cannot be done (no stock...).
CREATE FUNCTION dbo.alm_postea(pempresa text, pmovimiento text, psigno int) RETURNS void
LANGUAGE plpgsql AS $$
DECLARE
    m record;
    d record;
    es text;
    vtienda text;
    e record;
    entra boolean;
    nueva numeric;
BEGIN
    SELECT * INTO m FROM dbo.movtosinvent WHERE id_empresa = pempresa AND movimiento = pmovimiento;
    SELECT entrada_salida INTO es FROM dbo.operacionesinv WHERE id_empresa = pempresa AND id_sucursal = m.id_sucursal AND tipo = m.tipo;
    IF es IS NULL THEN
        RAISE EXCEPTION 'El tipo de movimiento % no esta dado de alta en la sucursal %', m.tipo, m.id_sucursal;
    END IF;
    vtienda := dbo.alm_tienda(pempresa, m.id_sucursal);
    entra := es IN ('E', 'TE');
    FOR d IN SELECT * FROM dbo.movtosinventdet WHERE id_empresa = pempresa AND movimiento = pmovimiento ORDER BY renglon LOOP
        INSERT INTO dbo.existencias (id_empresa, tienda, articulo) VALUES (pempresa, vtienda, d.articulo) ON CONFLICT DO NOTHING;
        SELECT * INTO e FROM dbo.existencias WHERE id_empresa = pempresa AND existencias.tienda = vtienda AND articulo = d.articulo FOR UPDATE;
        IF entra = (psigno = 1) THEN
            nueva := e.existencia + d.cantidad;
            UPDATE dbo.existencias SET existencia = nueva,
                   costoprom = CASE WHEN nueva > 0 THEN round((greatest(e.existencia, 0) * e.costoprom + d.cantidad * CASE WHEN entra THEN d.costoneto ELSE d.costoprom END) / (greatest(e.existencia, 0) + d.cantidad), 4) ELSE e.costoprom END
             WHERE id_empresa = pempresa AND existencias.tienda = vtienda AND articulo = d.articulo;
        ELSE
            IF e.existencia < d.cantidad THEN
                RAISE EXCEPTION 'No hay existencia suficiente del articulo % en la sucursal % (%)', d.articulo, m.id_sucursal, e.existencia::numeric(18,2);
            END IF;
            nueva := e.existencia - d.cantidad;
            UPDATE dbo.existencias SET existencia = nueva,
                   costoprom = CASE WHEN entra AND nueva > 0 THEN round((e.existencia * e.costoprom - d.cantidad * d.costoneto) / nueva, 4) ELSE e.costoprom END
             WHERE id_empresa = pempresa AND existencias.tienda = vtienda AND articulo = d.articulo;
        END IF;
        IF psigno = 1 THEN
            UPDATE dbo.movtosinventdet SET
                costoprom = CASE WHEN entra THEN (SELECT x.costoprom FROM dbo.existencias x WHERE x.id_empresa = pempresa AND x.tienda = vtienda AND x.articulo = d.articulo) ELSE e.costoprom END,
                entrada = CASE WHEN entra THEN d.cantidad ELSE 0 END,
                salida = CASE WHEN entra THEN 0 ELSE d.cantidad END
             WHERE id_empresa = pempresa AND movimiento = pmovimiento AND renglon = d.renglon;
        ELSE
            UPDATE dbo.movtosinventdet SET entrada = 0, salida = 0
             WHERE id_empresa = pempresa AND movimiento = pmovimiento AND renglon = d.renglon;
        END IF;
    END LOOP;
    UPDATE dbo.movtosinvent SET estatus = CASE WHEN psigno = 1 THEN 'ACTUALIZAD' ELSE 'CAPTURA' END, fum = LOCALTIMESTAMP
     WHERE id_empresa = pempresa AND movimiento = pmovimiento;
END $$;

-- The movement of type ptipo that follows pmovimiento (the TRAENV of a request, the TRAREC of a
-- sent transfer): in the branch psucursal towards psucursal1, pmovimiento as its origin document,
-- with its lines that move something (at their cost, or at the average cost they left with when
-- pcostoprom), posted. Returns its number; an error (no stock...) undoes it all.
CREATE FUNCTION dbo.alm_genera_posteado(pempresa text, pmovimiento text, ptipo text, psucursal text, psucursal1 text,
    pmovimiento1 text, pusuario text, pcostoprom boolean) RETURNS text
LANGUAGE plpgsql AS $$
DECLARE
    m record;
    nuevo text;
BEGIN
    SELECT * INTO m FROM dbo.movtosinvent WHERE id_empresa = pempresa AND movimiento = pmovimiento;
    SELECT x.pmovto INTO nuevo FROM dbo.alm_sp_insertar_movtosinvent(pempresa, psucursal, psucursal1, LOCALTIMESTAMP, ptipo,
        m.coment1, m.coment2, pmovimiento1, coalesce(nullif(pusuario, ''), m.id_usuario)) x;
    UPDATE dbo.movtosinvent SET tipofactura = m.tipo, numerofactura = m.folio, fechafactura = m.fecha WHERE id_empresa = pempresa AND movimiento = nuevo;
    INSERT INTO dbo.movtosinventdet (id_empresa, movimiento, renglon, renglon1, id_sucursal, id_sucursal1, cve_sucursal, cve_sucursal1,
                                     articulo, cantidad, pedida, costoneto, iva, fum, id_usuario)
    SELECT pempresa, nuevo, row_number() OVER (ORDER BY d.renglon), d.renglon, psucursal, psucursal1,
           dbo.alm_tienda(pempresa, psucursal), dbo.alm_tienda(pempresa, psucursal1),
           d.articulo, d.cantidad, d.pedida, CASE WHEN pcostoprom THEN d.costoprom ELSE d.costoneto END, d.iva, LOCALTIMESTAMP, d.id_usuario
    FROM dbo.movtosinventdet d WHERE d.id_empresa = pempresa AND d.movimiento = pmovimiento AND d.cantidad > 0;
    PERFORM dbo.alm_totales(pempresa, nuevo);
    PERFORM dbo.alm_postea(pempresa, nuevo, 1);
    RETURN nuevo;
END $$;

-- Why a step cannot be done on a movement (ierror 0 and '' when it can): the movement of the
-- company (of that branch and type, when given) must exist with one of the statuses pestatus;
-- paccion names the step in the message.
CREATE FUNCTION dbo.alm_no_procede(pempresa text, psucursal text, pmovimiento text, ptipo text, pestatus text[], paccion text,
    OUT ierror int, OUT msg text)
LANGUAGE plpgsql STABLE AS $$
DECLARE
    m record;
BEGIN
    ierror := 0;
    msg := '';
    SELECT * INTO m FROM dbo.movtosinvent WHERE id_empresa = pempresa AND movimiento = pmovimiento
       AND (psucursal IS NULL OR id_sucursal = psucursal) AND (ptipo IS NULL OR tipo = ptipo);
    IF NOT FOUND THEN
        ierror := 1; msg := 'El movimiento ' || coalesce(ptipo || ' ', '') || pmovimiento || ' no existe' || coalesce(' en la sucursal ' || psucursal, '');
    ELSIF NOT (m.estatus::text = ANY (pestatus)) THEN
        ierror := 2; msg := 'El movimiento ' || pmovimiento || ' tiene estatus ' || m.estatus || ', solo ' || paccion || ' ' || array_to_string(pestatus, ' o ');
    END IF;
END $$;

-- A new movement in CAPTURA, with its lines when the screen sends them.
CREATE FUNCTION dbo.alm_sp_insertar_movtosinvent(pempresa text, psucursal text, psucursal1 text, pfecha timestamp, ptipo text,
    pconcepto text, pcomentarios text, pmovimiento1 text DEFAULT '', pusuario text DEFAULT '', pdetalle jsonb DEFAULT NULL,
    OUT pmovto text, OUT pfolio text, OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
BEGIN
    -- A TRAREC given with the sending branch first (as the received-transfers screen sends it) is
    -- stored, and numbered, at the receiving one.
    IF ptipo = 'TRAREC' AND coalesce(psucursal1, '') <> '' AND EXISTS (SELECT 1 FROM dbo.movtosinvent e
           WHERE e.id_empresa = pempresa AND e.movimiento = pmovimiento1 AND e.tipo = 'TRAENV' AND e.id_sucursal = psucursal) THEN
        SELECT psucursal1, psucursal INTO psucursal, psucursal1;
    END IF;
    pmovto := upper(trim(psucursal)) || '-' || lpad(nextval('dbo.movtosinvent_seq')::text, 8, '0');
    pfolio := dbo.alm_folio(pempresa, psucursal, ptipo);
    INSERT INTO dbo.movtosinvent (id_empresa, movimiento, id_sucursal, id_sucursal1, cve_sucursal1, tipo, folio, estatus, fecha,
                                  coment1, coment2, movimiento1, fum, id_usuario)
    VALUES (pempresa, pmovto, psucursal, nullif(psucursal1, ''), dbo.alm_tienda(pempresa, coalesce(psucursal1, '')), ptipo, pfolio, 'CAPTURA',
            coalesce(pfecha, LOCALTIMESTAMP), pconcepto, pcomentarios, nullif(pmovimiento1, ''), LOCALTIMESTAMP, pusuario);
    IF pdetalle IS NOT NULL THEN
        PERFORM dbo.alm_guarda_detalle(pempresa, pmovto, pdetalle);
    END IF;
    PERFORM dbo.alm_totales(pempresa, pmovto);
    ierror := 0;
    msg := '';
END $$;

-- Changes the header (date, concept, comments, user) and, when sent, the lines of a movement still
-- in CAPTURA.
CREATE FUNCTION dbo.alm_sp_modifica_movtosinvent(pempresa text, pmovimiento text, pfecha timestamp, pconcepto text,
    pcomentarios text, pusuario text DEFAULT '', pdetalle jsonb DEFAULT NULL, OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
BEGIN
    SELECT * INTO ierror, msg FROM dbo.alm_no_procede(pempresa, NULL, pmovimiento, NULL, '{CAPTURA}', 'se modifica en');
    IF ierror <> 0 THEN RETURN; END IF;
    UPDATE dbo.movtosinvent SET fecha = coalesce(pfecha, fecha), coment1 = pconcepto, coment2 = pcomentarios,
           id_usuario = coalesce(nullif(pusuario, ''), id_usuario), fum = LOCALTIMESTAMP
     WHERE id_empresa = pempresa AND movimiento = pmovimiento;
    IF pdetalle IS NOT NULL THEN
        PERFORM dbo.alm_guarda_detalle(pempresa, pmovimiento, pdetalle);
    END IF;
    PERFORM dbo.alm_totales(pempresa, pmovimiento);
END $$;

-- The sending branch accepts a PENDIENTE request with the quantities it will send (the lines'
-- enviada, at most what was requested).
CREATE FUNCTION dbo.alm_sp_acepta_soltra(pempresa text, pmovimiento text, pfecha timestamp, pconcepto text,
    pcomentarios text, pusuario text DEFAULT '', pdetalle jsonb DEFAULT NULL, OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
BEGIN
    SELECT * INTO ierror, msg FROM dbo.alm_no_procede(pempresa, NULL, pmovimiento, 'SOLTRA', '{PENDIENTE}', 'se acepta');
    IF ierror <> 0 THEN RETURN; END IF;
    UPDATE dbo.movtosinventdet d SET cantidad = greatest(least(x.enviada, d.pedida), 0), pendiente = d.pedida - greatest(least(x.enviada, d.pedida), 0)
    FROM (SELECT trim(r->>'articulo') AS articulo, coalesce(nullif(r->>'enviada', ''), '0')::numeric AS enviada
          FROM jsonb_array_elements(coalesce(pdetalle, '[]')) r) x
    WHERE d.id_empresa = pempresa AND d.movimiento = pmovimiento AND d.articulo = x.articulo;
    IF NOT EXISTS (SELECT 1 FROM dbo.movtosinventdet WHERE id_empresa = pempresa AND movimiento = pmovimiento AND cantidad > 0) THEN
        ierror := 3; msg := 'La solicitud ' || pmovimiento || ' no tiene cantidades por enviar'; RETURN;
    END IF;
    UPDATE dbo.movtosinvent SET estatus = 'ACEPTADO', coment2 = pcomentarios, id_usuario = coalesce(nullif(pusuario, ''), id_usuario), fum = LOCALTIMESTAMP
     WHERE id_empresa = pempresa AND movimiento = pmovimiento;
END $$;

-- The requesting branch sends a request in CAPTURA that has lines: PENDIENTE, with the requested
-- quantities proposed as the ones to send.
CREATE FUNCTION dbo.alm_sp_solicitar_traspaso(pempresa text, psucursal text, pmovimiento text, pusuario text DEFAULT '',
    OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
BEGIN
    SELECT * INTO ierror, msg FROM dbo.alm_no_procede(pempresa, psucursal, pmovimiento, 'SOLTRA', '{CAPTURA}', 'se solicita en');
    IF ierror <> 0 THEN RETURN; END IF;
    IF coalesce((SELECT id_sucursal1 FROM dbo.movtosinvent WHERE id_empresa = pempresa AND movimiento = pmovimiento), '') = '' THEN
        ierror := 3; msg := 'La solicitud ' || pmovimiento || ' no tiene la sucursal que solicita'; RETURN;
    END IF;
    IF NOT EXISTS (SELECT 1 FROM dbo.movtosinventdet WHERE id_empresa = pempresa AND movimiento = pmovimiento AND pedida > 0) THEN
        ierror := 4; msg := 'La solicitud ' || pmovimiento || ' no tiene articulos'; RETURN;
    END IF;
    UPDATE dbo.movtosinventdet SET cantidad = pedida, pendiente = 0 WHERE id_empresa = pempresa AND movimiento = pmovimiento;
    UPDATE dbo.movtosinvent SET estatus = 'PENDIENTE', fum = LOCALTIMESTAMP WHERE id_empresa = pempresa AND movimiento = pmovimiento;
END $$;

-- The sending branch turns down a PENDIENTE or ACEPTADO request.
CREATE FUNCTION dbo.alm_sp_rechazar_soltra(pempresa text, psucursal text, pmovimiento text, pusuario text DEFAULT '',
    OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
BEGIN
    SELECT * INTO ierror, msg FROM dbo.alm_no_procede(pempresa, psucursal, pmovimiento, 'SOLTRA', '{PENDIENTE,ACEPTADO}', 'se rechaza');
    IF ierror <> 0 THEN RETURN; END IF;
    UPDATE dbo.movtosinvent SET estatus = 'RECHAZADO', fum = LOCALTIMESTAMP WHERE id_empresa = pempresa AND movimiento = pmovimiento;
END $$;

-- Posts a movement in CAPTURA. An ACEPTADO request is sent instead: a TRAENV with the accepted
-- quantities, posted out of the sending branch, becomes its Movimiento1 and the request ENVIADO.
CREATE FUNCTION dbo.alm_sp_actualizar_movtosinvent(pempresa text, psucursal text, pmovimiento text, pusuario text DEFAULT '',
    OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
DECLARE
    m record;
    env text;
BEGIN
    SELECT * INTO m FROM dbo.movtosinvent WHERE id_empresa = pempresa AND id_sucursal = psucursal AND movimiento = pmovimiento FOR UPDATE;
    IF m.tipo = 'SOLTRA' THEN
        SELECT * INTO ierror, msg FROM dbo.alm_no_procede(pempresa, psucursal, pmovimiento, NULL, '{ACEPTADO}', 'se envia');
        IF ierror <> 0 THEN RETURN; END IF;
        env := dbo.alm_genera_posteado(pempresa, pmovimiento, 'TRAENV', m.id_sucursal, m.id_sucursal1, '', pusuario, false);
        UPDATE dbo.movtosinvent SET estatus = 'ENVIADO', movimiento1 = env, fum = LOCALTIMESTAMP WHERE id_empresa = pempresa AND movimiento = pmovimiento;
    ELSE
        SELECT * INTO ierror, msg FROM dbo.alm_no_procede(pempresa, psucursal, pmovimiento, NULL, '{CAPTURA}', 'se actualiza en');
        IF ierror <> 0 THEN RETURN; END IF;
        PERFORM dbo.alm_postea(pempresa, pmovimiento, 1);
    END IF;
END $$;

-- Takes a posted movement back to CAPTURA, undoing its stock.
CREATE FUNCTION dbo.sp_desactualizarmovtoinvent(pempresa text, psucursal text, pmovimiento text, pusuario text DEFAULT '',
    OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
BEGIN
    SELECT * INTO ierror, msg FROM dbo.alm_no_procede(pempresa, psucursal, pmovimiento, NULL, '{ACTUALIZAD}', 'se desactualiza');
    IF ierror <> 0 THEN RETURN; END IF;
    PERFORM dbo.alm_postea(pempresa, pmovimiento, -1);
END $$;

-- Cancels a movement in CAPTURA (or a PENDIENTE request); deletes one already CANCELADO.
CREATE FUNCTION dbo.sp_eliminarmovtoinvent(pempresa text, psucursal text, pmovimiento text, pusuario text DEFAULT '',
    OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
DECLARE
    m record;
BEGIN
    SELECT * INTO m FROM dbo.movtosinvent WHERE id_empresa = pempresa AND id_sucursal = psucursal AND movimiento = pmovimiento;
    IF NOT FOUND THEN
        ierror := 1; msg := 'El movimiento ' || pmovimiento || ' no existe en la sucursal ' || psucursal; RETURN;
    END IF;
    IF m.estatus = 'CANCELADO' THEN
        DELETE FROM dbo.movtosinventdet WHERE id_empresa = pempresa AND movimiento = pmovimiento;
        DELETE FROM dbo.movtosinvent WHERE id_empresa = pempresa AND movimiento = pmovimiento;
    ELSIF m.estatus = 'CAPTURA' OR (m.tipo = 'SOLTRA' AND m.estatus = 'PENDIENTE') THEN
        UPDATE dbo.movtosinvent SET estatus = 'CANCELADO', fum = LOCALTIMESTAMP WHERE id_empresa = pempresa AND movimiento = pmovimiento;
    ELSE
        ierror := 2; msg := 'El movimiento ' || pmovimiento || ' tiene estatus ' || m.estatus || ', no se puede cancelar'; RETURN;
    END IF;
    ierror := 0;
    msg := '';
END $$;

-- The receiving branch takes in a posted TRAENV: a TRAREC with its quantities at the cost they
-- left with, posted into the receiving branch; its number comes back in ptrarec.
CREATE FUNCTION dbo.alm_sp_recibir_traenv(pempresa text, psucursal text, pmovimiento text, pusuario text DEFAULT '',
    OUT ptrarec text, OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
DECLARE
    m record;
BEGIN
    ptrarec := '';
    SELECT * INTO ierror, msg FROM dbo.alm_no_procede(pempresa, psucursal, pmovimiento, 'TRAENV', '{ACTUALIZAD}', 'se recibe');
    IF ierror <> 0 THEN RETURN; END IF;
    SELECT * INTO m FROM dbo.movtosinvent WHERE id_empresa = pempresa AND movimiento = pmovimiento FOR UPDATE;
    IF EXISTS (SELECT 1 FROM dbo.movtosinvent r WHERE r.id_empresa = pempresa AND r.movimiento1 = pmovimiento AND r.tipo = 'TRAREC' AND r.estatus <> 'CANCELADO') THEN
        ierror := 2; msg := 'El traspaso ' || pmovimiento || ' no esta por recibir (estatus ' || m.estatus || ')'; RETURN;
    END IF;
    ptrarec := dbo.alm_genera_posteado(pempresa, pmovimiento, 'TRAREC', m.id_sucursal1, m.id_sucursal, m.movimiento, pusuario, true);
    UPDATE dbo.movtosinvent SET movimiento1 = ptrarec, fum = LOCALTIMESTAMP WHERE id_empresa = pempresa AND movimiento = pmovimiento;
END $$;

-- The lists of the hubs' three tabs for a company, filtered by the requesting / receiving branch (p1), the
-- sending branch (p2), a movement number, a date range and a status ('' = every one).
-- Requests: every SOLTRA, with the TRAENV that sent it and the TRAREC that received that.
CREATE FUNCTION dbo.alm_sp_rpt_soltra(pempresa text, p1 text DEFAULT '', p2 text DEFAULT '', pmovimiento text DEFAULT '',
    pfechaini timestamp DEFAULT NULL, pfechafin timestamp DEFAULT NULL, pestatus text DEFAULT '')
RETURNS TABLE (movimiento text, tipomovimiento text, folioalmacen text, sucdestino text, sucorigen text, estatus text,
               traenv text, trarec text, fecha timestamp, fechaenvio timestamp, fecharecepcion timestamp, comentarios text,
               renglones int, cantart numeric, subtotal numeric, impiva numeric, importe numeric, fum timestamp, id_usuario text)
LANGUAGE sql STABLE AS $$
    SELECT s.movimiento, s.tipo, coalesce(s.folio, ''), coalesce(s.id_sucursal1, ''), s.id_sucursal, s.estatus,
           coalesce(e.movimiento, ''), coalesce(r.movimiento, ''), s.fecha,
           coalesce(e.fecha, '1900-01-01'), coalesce(r.fecha, '1900-01-01'), coalesce(s.coment2, ''),
           s.renglones, s.cantart, s.costo, s.ivacosto, s.costo + s.ivacosto, coalesce(s.fum, s.fecha), coalesce(s.id_usuario, '')
    FROM dbo.movtosinvent s
    LEFT JOIN dbo.movtosinvent e ON e.id_empresa = s.id_empresa AND e.movimiento = s.movimiento1 AND e.tipo = 'TRAENV'
    LEFT JOIN dbo.movtosinvent r ON r.id_empresa = e.id_empresa AND r.movimiento1 = e.movimiento AND r.tipo = 'TRAREC' AND r.estatus <> 'CANCELADO'
    WHERE s.id_empresa = pempresa AND s.tipo = 'SOLTRA'
      AND (coalesce(p1, '') = '' OR s.id_sucursal1 = p1) AND (coalesce(p2, '') = '' OR s.id_sucursal = p2)
      AND (coalesce(pmovimiento, '') = '' OR s.movimiento = pmovimiento)
      AND (pfechaini IS NULL OR s.fecha >= pfechaini) AND (pfechafin IS NULL OR s.fecha <= pfechafin)
      AND (coalesce(pestatus, '') = '' OR s.estatus = pestatus)
    ORDER BY s.fecha, s.movimiento;
$$;

-- Sent: the requests that reached the sending branch (every status but CAPTURA), each with the
-- TRAENV that sent it (Movimiento1; X is empty while there is none).
CREATE FUNCTION dbo.alm_sp_rpt_traenv(pempresa text, p1 text DEFAULT '', p2 text DEFAULT '', pmovimiento text DEFAULT '',
    pfechaini timestamp DEFAULT NULL, pfechafin timestamp DEFAULT NULL, pestatus text DEFAULT '')
RETURNS TABLE (sucorigen text, movimiento text, tipomovimiento text, folioalmacen text, sucdestino text, movimiento1 text,
               tipomovimiento1 text, folioalmacen1 text, estatus text, poliza text, fecha timestamp, concepto text, renglones int,
               cantart numeric, subtotal numeric, impiva numeric, importe numeric, fum timestamp, id_usuario text,
               entrada_salida text, cfdi_traslado text, xml_traslado text, x text)
LANGUAGE sql STABLE AS $$
    SELECT s.id_sucursal, s.movimiento, s.tipo, coalesce(s.folio, ''), coalesce(s.id_sucursal1, ''), coalesce(e.movimiento, ''),
           coalesce(e.tipo, ''), coalesce(e.folio, ''), s.estatus,
           coalesce((SELECT min(d.poliza) FROM dbo.movtosinventdet d WHERE d.id_empresa = e.id_empresa AND d.movimiento = e.movimiento), ''),
           s.fecha, coalesce(s.coment1, ''), s.renglones, s.cantart, s.costo, s.ivacosto, s.costo + s.ivacosto,
           coalesce(s.fum, s.fecha), coalesce(s.id_usuario, ''), coalesce(o.entrada_salida, ''), ''::text, ''::text, coalesce(e.movimiento, '')
    FROM dbo.movtosinvent s
    LEFT JOIN dbo.movtosinvent e ON e.id_empresa = s.id_empresa AND e.movimiento = s.movimiento1 AND e.tipo = 'TRAENV'
    LEFT JOIN dbo.operacionesinv o ON o.id_empresa = s.id_empresa AND o.id_sucursal = s.id_sucursal AND o.tipo = s.tipo
    WHERE s.id_empresa = pempresa AND s.tipo = 'SOLTRA' AND s.estatus <> 'CAPTURA'
      AND (coalesce(p1, '') = '' OR s.id_sucursal1 = p1) AND (coalesce(p2, '') = '' OR s.id_sucursal = p2)
      AND (coalesce(pmovimiento, '') = '' OR s.movimiento = pmovimiento OR e.movimiento = pmovimiento)
      AND (pfechaini IS NULL OR s.fecha >= pfechaini) AND (pfechafin IS NULL OR s.fecha <= pfechafin)
      AND (coalesce(pestatus, '') = '' OR s.estatus = pestatus)
    ORDER BY s.fecha, s.movimiento;
$$;

-- Received: the posted TRAENV bound for the receiving branch, each with the TRAREC that receives it;
-- ES is the step it is at: TRAENV while it waits to be received, TRAREC once it is.
CREATE FUNCTION dbo.alm_sp_rpt_trarec(pempresa text, p1 text DEFAULT '', p2 text DEFAULT '', pmovimiento text DEFAULT '',
    pfechaini timestamp DEFAULT NULL, pfechafin timestamp DEFAULT NULL, pestatus text DEFAULT '')
RETURNS TABLE (sucorigen text, movimiento text, tipomovimiento text, folioalmacen text, sucdestino text, movimiento1 text,
               tipomovimiento1 text, folioalmacen1 text, estatus text, poliza text, fecha timestamp, concepto text, renglones int,
               cantart numeric, subtotal numeric, impiva numeric, importe numeric, fum timestamp, id_usuario text,
               entrada_salida text, es text, x text)
LANGUAGE sql STABLE AS $$
    SELECT e.id_sucursal, e.movimiento, e.tipo, coalesce(e.folio, ''), coalesce(e.id_sucursal1, ''), coalesce(r.movimiento, ''),
           coalesce(r.tipo, ''), coalesce(r.folio, ''), e.estatus,
           coalesce((SELECT min(d.poliza) FROM dbo.movtosinventdet d WHERE d.id_empresa = r.id_empresa AND d.movimiento = r.movimiento), ''),
           e.fecha, coalesce(e.coment1, ''), e.renglones, e.cantart, e.costo, e.ivacosto, e.costo + e.ivacosto,
           coalesce(e.fum, e.fecha), coalesce(e.id_usuario, ''), coalesce(o.entrada_salida, ''),
           CASE WHEN r.movimiento IS NULL THEN 'TRAENV' ELSE 'TRAREC' END, coalesce(r.movimiento, '')
    FROM dbo.movtosinvent e
    LEFT JOIN dbo.movtosinvent r ON r.id_empresa = e.id_empresa AND r.movimiento1 = e.movimiento AND r.tipo = 'TRAREC' AND r.estatus <> 'CANCELADO'
    LEFT JOIN dbo.operacionesinv o ON o.id_empresa = e.id_empresa AND o.id_sucursal = e.id_sucursal AND o.tipo = e.tipo
    WHERE e.id_empresa = pempresa AND e.tipo = 'TRAENV' AND e.estatus = 'ACTUALIZAD'
      AND (coalesce(p1, '') = '' OR e.id_sucursal1 = p1) AND (coalesce(p2, '') = '' OR e.id_sucursal = p2)
      AND (coalesce(pmovimiento, '') = '' OR e.movimiento = pmovimiento OR r.movimiento = pmovimiento)
      AND (pfechaini IS NULL OR e.fecha >= pfechaini) AND (pfechafin IS NULL OR e.fecha <= pfechafin)
      AND (coalesce(pestatus, '') = '' OR e.estatus = pestatus)
    ORDER BY e.fecha, e.movimiento;
$$;

-- Seed data: the average cost of the stock and each article's cost range.
UPDATE dbo.existencias SET costoprom = CASE articulo WHEN '100001' THEN 850 WHEN '100002' THEN 7800 WHEN '200001' THEN 320 ELSE 0 END;
UPDATE alm.articulos SET costominimo = CASE articulo WHEN '100001' THEN 500 WHEN '100002' THEN 5000 WHEN '200001' THEN 150 WHEN '100003' THEN 100 END,
                         costomaximo = CASE articulo WHEN '100001' THEN 1500 WHEN '100002' THEN 12000 WHEN '200001' THEN 600 WHEN '100003' THEN 400 END;
