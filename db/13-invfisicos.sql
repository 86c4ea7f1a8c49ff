-- Physical inventory (frmInvFisicos, frmInvFisicoMasivo): the counts of a branch for a period
-- with their lines, the closing snapshots of the stock that a count may start from, and the
-- procedures that create, capture, save, delete and list the counts. Loaded after 01-comun.sql.

-- The names that the lists show for a responsible user (Gob_Usuarios.Id).
CREATE VIEW dbo.nombresusuarioweb AS SELECT u.id, u.nombre FROM dbo.gob_usuarios u;

-- Stock frozen at a cut-off (tipo AUTO_3AM: the nightly one; oficial 1: the period's official
-- closing) and its rows per company, store (Gob_Rel_DirEmpSuc.Clave) and article, with the
-- average cost of that moment.
CREATE TABLE dbo.zz_snap_cierre_cab (
    id_snapshot serial PRIMARY KEY,
    ejercicio int NOT NULL,
    periodo int NOT NULL,
    tipo citext NOT NULL DEFAULT '',
    fecha_corte timestamp NOT NULL DEFAULT LOCALTIMESTAMP,
    oficial int NOT NULL DEFAULT 0
);

CREATE TABLE dbo.zz_snap_exist (
    id_snapshot int NOT NULL REFERENCES dbo.zz_snap_cierre_cab,
    id_empresa citext NOT NULL,
    tienda citext NOT NULL,
    articulo citext NOT NULL,
    existencia numeric(18,4) NOT NULL DEFAULT 0,
    costopromedio numeric(18,4) NOT NULL DEFAULT 0,
    PRIMARY KEY (id_snapshot, id_empresa, tienda, articulo)
);

-- A count: one per company, branch and period (ejercicio, periodo); estatus 0 open, 1 closed;
-- id_snapshot the snapshot its system stock came from (0: the live stock); responsable and
-- id_usuario are Gob_Usuarios.Id.
CREATE SEQUENCE dbo.invfisicos_folio;

CREATE TABLE dbo.invfisicos (
    movimiento citext PRIMARY KEY,
    id_empresa citext NOT NULL,
    id_sucursal citext NOT NULL,
    ejercicio int NOT NULL,
    periodo int NOT NULL,
    estatus int NOT NULL DEFAULT 0,
    fechaapertura timestamp NOT NULL DEFAULT LOCALTIMESTAMP,
    fechacierre timestamp,
    responsable int,
    id_snapshot int NOT NULL DEFAULT 0,
    fum timestamp,
    id_usuario int,
    UNIQUE (id_empresa, id_sucursal, ejercicio, periodo)
);

-- Its lines: the system stock and the counted one, the average cost and both totals, and the
-- adjustments that the difference calls for (entries when more was counted, exits when less).
CREATE TABLE dbo.invfisicosdet (
    movimiento citext NOT NULL REFERENCES dbo.invfisicos,
    id_empresa citext NOT NULL,
    id_sucursal citext NOT NULL,
    articulo citext NOT NULL,
    descripcion citext NOT NULL DEFAULT '',
    existenciasistema numeric(18,4) NOT NULL DEFAULT 0,
    existenciafisica numeric(18,4) NOT NULL DEFAULT 0,
    costopromedio numeric(18,4) NOT NULL DEFAULT 0,
    costototalsistema numeric(18,4) NOT NULL DEFAULT 0,
    costototalexistenciafisica numeric(18,4) NOT NULL DEFAULT 0,
    ajusteentradas numeric(18,4) NOT NULL DEFAULT 0,
    ajustesalidas numeric(18,4) NOT NULL DEFAULT 0,
    arancel citext,
    PRIMARY KEY (movimiento, articulo)
);

-- The lines of the count screen as SP_UpdateInventFisicosDet receives them (the columns of its
-- dtDetalleInvFisico, in order).
CREATE TYPE dbo.t_invfisicosdet AS (
    articulo text, descripcion text, um text, existenciasistema numeric, existenciafisica numeric,
    diferencia numeric, existenciaactual numeric, faltante numeric, dañado numeric, obsoleto numeric,
    sobrante numeric, costopromedio numeric, costototalsistema numeric, costototalexistenciafisica numeric,
    ajusteentradas numeric, ajustesalidas numeric, arancel text, movimiento text
);

-- The average cost of an article in a branch: that of its last posted movement (as
-- Conexiones.TraeArticulo takes it), 0 when there is none.
CREATE FUNCTION dbo.invfisico_costo(p_empresa text, p_sucursal text, p_articulo text)
RETURNS numeric LANGUAGE sql STABLE AS $$
    SELECT coalesce((SELECT d.costoprom FROM dbo.movtosinvent m
                     JOIN dbo.movtosinventdet d ON d.id_empresa = m.id_empresa AND d.movimiento = m.movimiento
                     WHERE m.id_empresa = p_empresa AND m.estatus = 'ACTUALIZAD' AND d.articulo = p_articulo
                       AND d.id_sucursal = p_sucursal
                     ORDER BY m.fecha DESC LIMIT 1), 0)
$$;

-- The system stock and cost of an article for a count: from the snapshot (p_snapshot > 0) or
-- the live stock of the branch's store; no row when the store has none.
CREATE FUNCTION dbo.invfisico_existencias(p_empresa text, p_sucursal text, p_snapshot int)
RETURNS TABLE (articulo citext, existencia numeric, costo numeric) LANGUAGE sql STABLE AS $$
    SELECT e.articulo, e.existencia, dbo.invfisico_costo(p_empresa, p_sucursal, e.articulo)
    FROM dbo.existencias e
    JOIN dbo.gob_rel_dirempsuc r ON r.id_empresa = e.id_empresa AND r.clave = e.tienda
    WHERE p_snapshot = 0 AND e.id_empresa = p_empresa AND r.id_sucursal = p_sucursal
    UNION ALL
    SELECT s.articulo, s.existencia, s.costopromedio
    FROM dbo.zz_snap_exist s
    JOIN dbo.gob_rel_dirempsuc r ON r.id_empresa = s.id_empresa AND r.clave = s.tienda
    WHERE p_snapshot > 0 AND s.id_snapshot = p_snapshot AND s.id_empresa = p_empresa AND r.id_sucursal = p_sucursal
$$;

-- Creates the count of a branch and period, open, with one line per article that the store
-- holds (system stock as found, nothing counted yet). Returns its movement number.
CREATE FUNCTION dbo.invfisico_genera(p_empresa text, p_sucursal text, p_ejercicio int, p_periodo int,
    p_responsable int, p_usuario int, p_snapshot int)
RETURNS text LANGUAGE plpgsql AS $$
DECLARE
    v_mov text := 'INVF' || lpad(nextval('dbo.invfisicos_folio')::text, 6, '0');
BEGIN
    INSERT INTO dbo.invfisicos (movimiento, id_empresa, id_sucursal, ejercicio, periodo, estatus, fechaapertura,
                                responsable, id_snapshot, fum, id_usuario)
    VALUES (v_mov, p_empresa, p_sucursal, p_ejercicio, p_periodo, 0, LOCALTIMESTAMP, p_responsable, p_snapshot,
            LOCALTIMESTAMP, p_usuario);
    INSERT INTO dbo.invfisicosdet (movimiento, id_empresa, id_sucursal, articulo, descripcion, existenciasistema,
                                   existenciafisica, costopromedio, costototalsistema, costototalexistenciafisica,
                                   ajusteentradas, ajustesalidas, arancel)
    SELECT v_mov, p_empresa, p_sucursal, a.articulo, a.nombre, x.existencia, 0, x.costo, round(x.existencia * x.costo, 4),
           0, 0, x.existencia, a.arancel
    FROM dbo.invfisico_existencias(p_empresa, p_sucursal, p_snapshot) x
    JOIN alm.articulos a ON a.articulo = x.articulo;
    RETURN v_mov;
END $$;

-- A new count (frmInvFisicos, Aceptar on a new record) of a branch of the company for a period,
-- from the live stock (id_snapshot 0) or a snapshot. ierror 0: created, its number in
-- movimiento; otherwise msg tells why not.
CREATE FUNCTION dbo.invfisico_alta(p_empresa text, p_sucursal text, p_ejercicio int, p_periodo int,
    p_responsable int, p_usuario int, p_snapshot int, OUT movimiento text, OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
DECLARE
    v_otro text;
BEGIN
    movimiento := '';
    ierror := 1;
    IF NOT EXISTS (SELECT 1 FROM dbo.gob_rel_dirempsuc r WHERE r.id_empresa = p_empresa AND r.id_sucursal = p_sucursal) THEN
        msg := 'La sucursal ' || p_sucursal || ' no pertenece a la empresa ' || p_empresa;
    ELSIF p_ejercicio <= 0 OR p_periodo NOT BETWEEN 1 AND 12 THEN
        msg := 'El ejercicio o el periodo no son validos';
    ELSIF p_snapshot > 0 AND NOT EXISTS (SELECT 1 FROM dbo.zz_snap_cierre_cab c WHERE c.id_snapshot = p_snapshot) THEN
        msg := 'El snapshot ' || p_snapshot || ' no existe';
    ELSE
        SELECT f.movimiento INTO v_otro FROM dbo.invfisicos f
        WHERE f.id_empresa = p_empresa AND f.id_sucursal = p_sucursal AND f.ejercicio = p_ejercicio AND f.periodo = p_periodo;
        IF FOUND THEN
            msg := 'Ya existe el inventario fisico ' || v_otro || ' de la sucursal ' || p_sucursal || ' para el periodo';
        ELSE
            movimiento := dbo.invfisico_genera(p_empresa, p_sucursal, p_ejercicio, p_periodo, p_responsable, p_usuario, p_snapshot);
            ierror := 0;
            msg := '';
        END IF;
    END IF;
END $$;

CREATE FUNCTION dbo.sp_insertainvfisico(id_empresa text, id_sucursal text, ejercicio int, periodo int, responsable int,
    id_usuario int, OUT movimiento text, OUT ierror int, OUT msg text)
LANGUAGE sql AS $$
    SELECT * FROM dbo.invfisico_alta($1, $2, $3, $4, $5, $6, 0)
$$;

CREATE FUNCTION dbo.sp_insertainvfisico_snapshot(id_empresa text, id_sucursal text, ejercicio int, periodo int,
    responsable int, id_usuario int, id_snapshot int, OUT movimiento text, OUT ierror int, OUT msg text)
LANGUAGE sql AS $$
    SELECT * FROM dbo.invfisico_alta($1, $2, $3, $4, $5, $6, $7)
$$;

-- frmInvFisicoMasivo: the counts of the snapshot's period for every active branch of the company
-- that has none yet, from that snapshot (a branch without stock in it gets a count of no lines).
-- creados: how many were made.
CREATE FUNCTION dbo.sp_insertainvfisico_snapshot_masivo(id_snapshot int, id_usuario int, id_empresa text,
    OUT creados int, OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
DECLARE
    v_cab dbo.zz_snap_cierre_cab;
    v_suc record;
    v_omitidas int := 0;
BEGIN
    creados := 0;
    SELECT * INTO v_cab FROM dbo.zz_snap_cierre_cab c WHERE c.id_snapshot = $1;
    IF NOT FOUND THEN
        ierror := 1;
        msg := 'El snapshot ' || $1 || ' no existe';
        RETURN;
    END IF;
    FOR v_suc IN SELECT r.id_sucursal FROM dbo.gob_rel_dirempsuc r JOIN dbo.gob_sucursales s ON s.id_sucursal = r.id_sucursal
                 WHERE r.id_empresa = $3 AND r.estatus = 1 AND s.estatus = 'ACTIVO' ORDER BY r.id_sucursal LOOP
        IF EXISTS (SELECT 1 FROM dbo.invfisicos f WHERE f.id_empresa = $3 AND f.id_sucursal = v_suc.id_sucursal
                   AND f.ejercicio = v_cab.ejercicio AND f.periodo = v_cab.periodo) THEN
            v_omitidas := v_omitidas + 1;
        ELSE
            PERFORM dbo.invfisico_genera($3, v_suc.id_sucursal, v_cab.ejercicio, v_cab.periodo, $2, $2, $1);
            creados := creados + 1;
        END IF;
    END LOOP;
    ierror := 0;
    msg := 'Se generaron ' || creados || ' inventarios fisicos del periodo ' || v_cab.ejercicio || '-' ||
           lpad(v_cab.periodo::text, 2, '0') || ' (' || v_omitidas || ' sucursales ya lo tenian).';
END $$;

-- Capture by article (opcion 3: add the article to the open count, or set its counted stock when
-- it is there already). An article new to the count takes its system stock and cost from the
-- count's source. ierror 0: done; otherwise msg tells why not.
CREATE FUNCTION dbo.sp_updateinventfisicosdetxarticulo(movimiento text, articulo text, existenciafisica numeric,
    arancel text, opcion int, OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
DECLARE
    v_inv dbo.invfisicos;
    v_nombre text;
BEGIN
    ierror := 1;
    SELECT * INTO v_inv FROM dbo.invfisicos f WHERE f.movimiento = $1;
    IF NOT FOUND OR v_inv.estatus <> 0 THEN
        msg := 'El inventario fisico ' || $1 || ' no esta abierto';
        RETURN;
    END IF;
    SELECT a.nombre INTO v_nombre FROM alm.articulos a WHERE a.articulo = $2;
    IF NOT FOUND THEN
        msg := 'El articulo ' || $2 || ' no existe';
        RETURN;
    ELSIF $5 <> 3 THEN
        msg := 'Opcion no valida';
        RETURN;
    END IF;
    INSERT INTO dbo.invfisicosdet AS d (movimiento, id_empresa, id_sucursal, articulo, descripcion, existenciasistema,
                                        costopromedio, costototalsistema, arancel)
    SELECT v_inv.movimiento, v_inv.id_empresa, v_inv.id_sucursal, $2, v_nombre, coalesce(x.existencia, 0),
           coalesce(x.costo, 0), round(coalesce(x.existencia * x.costo, 0), 4), nullif($4, '')
    FROM (SELECT 1) uno
    LEFT JOIN dbo.invfisico_existencias(v_inv.id_empresa, v_inv.id_sucursal, v_inv.id_snapshot) x ON x.articulo = $2
    ON CONFLICT ON CONSTRAINT invfisicosdet_pkey DO UPDATE SET arancel = coalesce(nullif($4, ''), d.arancel);
    UPDATE dbo.invfisicosdet d SET existenciafisica = $3,
           costototalexistenciafisica = round($3 * d.costopromedio, 4),
           ajusteentradas = greatest($3 - d.existenciasistema, 0),
           ajustesalidas = greatest(d.existenciasistema - $3, 0)
    WHERE d.movimiento = v_inv.movimiento AND d.articulo = $2;
    ierror := 0;
    msg := '';
END $$;

-- Saves the lines as the count screen holds them (Aceptar, or an imported workbook): the counted
-- stock and arancel of each line, with its totals and adjustments, and the store's missing,
-- damaged, obsolete and surplus units of the article into Existencias (a value left empty keeps
-- the one there).
CREATE FUNCTION dbo.sp_updateinventfisicosdet(detalle dbo.t_invfisicosdet[])
RETURNS boolean LANGUAGE plpgsql AS $$
BEGIN
    UPDATE dbo.invfisicosdet d SET existenciafisica = coalesce(t.existenciafisica, 0),
           arancel = t.arancel,
           costototalexistenciafisica = round(coalesce(t.existenciafisica, 0) * d.costopromedio, 4),
           ajusteentradas = greatest(coalesce(t.existenciafisica, 0) - d.existenciasistema, 0),
           ajustesalidas = greatest(d.existenciasistema - coalesce(t.existenciafisica, 0), 0)
    FROM unnest(detalle) t
    WHERE d.movimiento = t.movimiento AND d.articulo = t.articulo;
    UPDATE dbo.existencias e SET faltante = coalesce(t.faltante, e.faltante), dañado = coalesce(t.dañado, e.dañado),
           obsoleto = coalesce(t.obsoleto, e.obsoleto), sobrante = coalesce(t.sobrante, e.sobrante)
    FROM unnest(detalle) t
    JOIN dbo.invfisicos f ON f.movimiento = t.movimiento
    JOIN dbo.gob_rel_dirempsuc r ON r.id_empresa = f.id_empresa AND r.id_sucursal = f.id_sucursal
    WHERE e.id_empresa = f.id_empresa AND e.tienda = r.clave AND e.articulo = t.articulo;
    INSERT INTO dbo.existencias (id_empresa, tienda, articulo, faltante, dañado, obsoleto, sobrante)
    SELECT f.id_empresa, r.clave, t.articulo, coalesce(t.faltante, 0), coalesce(t.dañado, 0), coalesce(t.obsoleto, 0),
           coalesce(t.sobrante, 0)
    FROM unnest(detalle) t
    JOIN dbo.invfisicos f ON f.movimiento = t.movimiento
    JOIN dbo.gob_rel_dirempsuc r ON r.id_empresa = f.id_empresa AND r.id_sucursal = f.id_sucursal
    WHERE NOT EXISTS (SELECT 1 FROM dbo.existencias e WHERE e.id_empresa = f.id_empresa AND e.tienda = r.clave
                      AND e.articulo = t.articulo);
    RETURN TRUE;
END $$;

-- Deletes an open count with its lines. ierror 0: deleted.
CREATE FUNCTION dbo.sp_elimina_inventfisicos(movimiento text, OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
DECLARE
    v_estatus int;
BEGIN
    SELECT f.estatus INTO v_estatus FROM dbo.invfisicos f WHERE f.movimiento = $1;
    IF NOT FOUND THEN
        ierror := 1;
        msg := 'El inventario fisico ' || $1 || ' no existe';
    ELSIF v_estatus <> 0 THEN
        ierror := 2;
        msg := 'El inventario fisico ' || $1 || ' esta cerrado';
    ELSE
        DELETE FROM dbo.invfisicosdet d WHERE d.movimiento = $1;
        DELETE FROM dbo.invfisicos f WHERE f.movimiento = $1;
        ierror := 0;
        msg := '';
    END IF;
END $$;

-- The counts of the company for the list of frmInvFisicos: by branch ("0": every branch), year
-- and month (0: any), with their cost and litre totals (system, counted and their difference; the
-- litres of the articles sold by the litre: units times capacidad_vta).
CREATE FUNCTION dbo.alm_sp_invfisicos(id_empresa text, sucursal text, ejercicio int, periodo int)
RETURNS TABLE (movimiento text, id_sucursal text, ejercicio int, periodo int, estatus int, fechaapertura timestamp,
    fechacierre timestamp, responsable text, costototalsistema numeric, costototalfisico numeric, difcosto numeric,
    ltostotalsistema numeric, ltostotalfisico numeric, difltos numeric, numarticulos int, fum timestamp, id_usuario int)
LANGUAGE sql STABLE AS $$
    SELECT f.movimiento, f.id_sucursal, f.ejercicio, f.periodo, f.estatus, f.fechaapertura,
           coalesce(f.fechacierre, f.fechaapertura), coalesce(n.nombre, ''),
           t.sistema, t.fisico, t.sistema - t.fisico, t.ltssistema, t.ltsfisico, t.ltssistema - t.ltsfisico,
           t.articulos, coalesce(f.fum, f.fechaapertura), coalesce(f.id_usuario, 0)
    FROM dbo.invfisicos f
    LEFT JOIN dbo.nombresusuarioweb n ON n.id = f.responsable
    CROSS JOIN LATERAL (
        SELECT coalesce(sum(d.costototalsistema), 0) AS sistema, coalesce(sum(d.costototalexistenciafisica), 0) AS fisico,
               coalesce(sum(d.existenciasistema * l.litros), 0) AS ltssistema,
               coalesce(sum(d.existenciafisica * l.litros), 0) AS ltsfisico, count(d.articulo)::int AS articulos
        FROM dbo.invfisicosdet d LEFT JOIN alm.articulos a ON a.articulo = d.articulo
        CROSS JOIN LATERAL (SELECT CASE WHEN a.unidad_operacion = 'LITRO' THEN a.capacidad_vta ELSE 0 END AS litros) l
        WHERE d.movimiento = f.movimiento) t
    WHERE f.id_empresa = $1 AND ($2 = '0' OR f.id_sucursal = $2) AND ($3 = 0 OR f.ejercicio = $3)
      AND ($4 = 0 OR f.periodo = $4)
    ORDER BY f.ejercicio DESC, f.periodo DESC, f.id_sucursal
$$;

-- Seed data: two closing snapshots of EAGLE's stores (01 MTY, 02 GDL), the newest the nightly one.
INSERT INTO dbo.zz_snap_cierre_cab (ejercicio, periodo, tipo, fecha_corte, oficial) VALUES
    (2025, 11, 'CIERRE', '2025-11-30 23:59:00', 1),
    (2025, 12, 'AUTO_3AM', '2025-12-31 03:00:00', 0);

INSERT INTO dbo.zz_snap_exist (id_snapshot, id_empresa, tienda, articulo, existencia, costopromedio) VALUES
    (1, 'EAGLE', '01', '100001', 45, 840), (1, 'EAGLE', '01', '200001', 25, 300),
    (2, 'EAGLE', '01', '100001', 48, 850), (2, 'EAGLE', '01', '100002', 10, 4200), (2, 'EAGLE', '01', '200001', 28, 310),
    (2, 'EAGLE', '02', '100001', 22, 850);
