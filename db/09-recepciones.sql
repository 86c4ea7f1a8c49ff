-- Purchase receipts (RECPED), adjustment entries taken from a purchase order (EAJ) and returns
-- to supplier of a posted receipt (DEVPRO): the procedures behind Conexiones.Recepciones.vb.
-- Posting, unposting and deleting are those of db/06-traspasos.sql; a trigger keeps the order's
-- received and pending quantities (PedidosDet) in step when a receipt is posted or unposted.
-- A return's lines are kept with negative quantities, and DEVPRO is an entry ('E') in
-- OperacionesInv, as the return screen lists only entry types: posting it takes the quantities
-- out of the branch. Loaded after 06-traspasos.sql.

UPDATE dbo.operacionesinv SET entrada_salida = 'E' WHERE tipo = 'DEVPRO';

-- The lines of a receipt from the screen's detail table (json, keys in lower case): the order's
-- line (renglon), the quantity offered (enviada) and the one received (recibida), at the line's
-- cost and tax. Returns '' or why they cannot be taken: more than the order has pending.
CREATE FUNCTION dbo.alm_guarda_detalle_recped(pempresa text, pmovimiento text, ppedido text, pdetalle jsonb) RETURNS text
LANGUAGE plpgsql AS $$
DECLARE
    m record;
    r record;
BEGIN
    SELECT * INTO m FROM dbo.movtosinvent WHERE id_empresa = pempresa AND movimiento = pmovimiento;
    DELETE FROM dbo.movtosinventdet WHERE id_empresa = pempresa AND movimiento = pmovimiento;
    FOR r IN SELECT x.ord, trim(x.r->>'articulo') AS articulo, nullif(x.r->>'renglon', '')::int AS renglon,
                    coalesce(nullif(x.r->>'enviada', ''), '0')::numeric AS enviada,
                    coalesce(nullif(x.r->>'recibida', ''), '0')::numeric AS recibida,
                    coalesce(nullif(x.r->>'costo', ''), '0')::numeric AS costo,
                    coalesce(nullif(x.r->>'iva', ''), '0')::numeric AS iva
             FROM jsonb_array_elements(coalesce(pdetalle, '[]')) WITH ORDINALITY AS x (r, ord)
             WHERE coalesce(trim(x.r->>'articulo'), '') <> '' ORDER BY x.ord LOOP
        IF r.recibida < 0 OR r.recibida > coalesce((SELECT d.cantpendiente FROM dbo.pedidosdet d
                WHERE d.pedido = ppedido AND d.renglon = r.renglon AND d.articulo = r.articulo), 0) THEN
            RETURN 'La cantidad recibida del articulo ' || r.articulo || ' (' || r.recibida::numeric(18,2)
                || ') es mayor a la pendiente del pedido ' || coalesce(ppedido, '');
        END IF;
        INSERT INTO dbo.movtosinventdet (id_empresa, movimiento, renglon, renglon1, id_sucursal, id_sucursal1, cve_sucursal, cve_sucursal1,
                                         articulo, cantidad, pedida, pendiente, costoneto, iva, pedido, fum, id_usuario)
        VALUES (pempresa, pmovimiento, r.ord, r.renglon, m.id_sucursal, coalesce(m.id_sucursal1, ''), dbo.alm_tienda(pempresa, m.id_sucursal), '',
                r.articulo, r.recibida, r.enviada, greatest(r.enviada - r.recibida, 0), r.costo, r.iva, ppedido, LOCALTIMESTAMP, m.id_usuario);
    END LOOP;
    PERFORM dbo.alm_totales(pempresa, pmovimiento);
    RETURN '';
END $$;

-- A new receipt (or adjustment entry) of a purchase order, in CAPTURA.
CREATE FUNCTION dbo.alm_sp_insertar_movtosinvent_recped(pempresa text, psucursal text, pfecha timestamp, pproveedor text, ptipo text,
    pconcepto text, pcomentarios text, ptipofactura text DEFAULT '', pfechafactura timestamp DEFAULT NULL, pnumerofactura text DEFAULT '',
    ppedido text DEFAULT '', pusuario text DEFAULT '', pdetalle jsonb DEFAULT NULL,
    OUT pmovto text, OUT pfolio text, OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
DECLARE
    r text;
BEGIN
    pmovto := '';
    pfolio := '';
    IF coalesce(trim(pproveedor), '') = '' THEN
        ierror := 1; msg := 'No es posible registrar el movimiento sin proveedor'; RETURN;
    END IF;
    IF NOT EXISTS (SELECT 1 FROM dbo.proveedores WHERE id_empresa = pempresa AND proveedor = pproveedor) THEN
        ierror := 2; msg := 'El proveedor ' || pproveedor || ' no existe'; RETURN;
    END IF;
    SELECT x.pmovto, x.pfolio INTO pmovto, pfolio
      FROM dbo.alm_sp_insertar_movtosinvent(pempresa, psucursal, '', pfecha, ptipo, pconcepto, pcomentarios, '', pusuario) x;
    UPDATE dbo.movtosinvent SET proveedor = pproveedor, pedido1 = nullif(ppedido, ''), tipofactura = ptipofactura,
           fechafactura = pfechafactura, numerofactura = pnumerofactura
     WHERE id_empresa = pempresa AND movimiento = pmovto;
    r := dbo.alm_guarda_detalle_recped(pempresa, pmovto, ppedido, pdetalle);
    IF r <> '' THEN
        RAISE EXCEPTION '%', r;
    END IF;
    ierror := 0;
    msg := '';
END $$;

-- Changes a receipt (or adjustment entry) still in CAPTURA, with its lines.
CREATE FUNCTION dbo.alm_sp_modificar_movtosinvent_recped(pempresa text, pmovimiento text, pfecha timestamp, pproveedor text,
    pconcepto text, pcomentarios text, ptipofactura text DEFAULT '', pfechafactura timestamp DEFAULT NULL, pnumerofactura text DEFAULT '',
    ppedido text DEFAULT '', pusuario text DEFAULT '', pdetalle jsonb DEFAULT NULL, OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
DECLARE
    m record;
    r text;
BEGIN
    SELECT * INTO m FROM dbo.movtosinvent WHERE id_empresa = pempresa AND movimiento = pmovimiento;
    IF NOT FOUND THEN
        ierror := 1; msg := 'El movimiento ' || pmovimiento || ' no existe'; RETURN;
    END IF;
    IF m.estatus <> 'CAPTURA' THEN
        ierror := 2; msg := 'El movimiento ' || pmovimiento || ' tiene estatus ' || m.estatus || ', solo se modifica en CAPTURA'; RETURN;
    END IF;
    IF coalesce(trim(pproveedor), '') = '' THEN
        ierror := 3; msg := 'No es posible registrar el movimiento sin proveedor'; RETURN;
    END IF;
    UPDATE dbo.movtosinvent SET fecha = coalesce(pfecha, fecha), proveedor = pproveedor, coment1 = pconcepto, coment2 = pcomentarios,
           tipofactura = ptipofactura, fechafactura = pfechafactura, numerofactura = pnumerofactura, pedido1 = nullif(ppedido, ''),
           id_usuario = coalesce(nullif(pusuario, ''), id_usuario), fum = LOCALTIMESTAMP
     WHERE id_empresa = pempresa AND movimiento = pmovimiento;
    IF pdetalle IS NOT NULL THEN
        r := dbo.alm_guarda_detalle_recped(pempresa, pmovimiento, ppedido, pdetalle);
        IF r <> '' THEN
            RAISE EXCEPTION '%', r;
        END IF;
    END IF;
    ierror := 0;
    msg := '';
END $$;

-- A posted receipt (or adjustment entry) of an order adds its quantities to what the order's
-- lines have received and takes them from what they have pending; unposting gives them back.
CREATE FUNCTION dbo.alm_recped_pedido() RETURNS trigger
LANGUAGE plpgsql AS $$
DECLARE
    s int;
BEGIN
    IF NEW.tipo NOT IN ('RECPED', 'EAJ') OR coalesce(NEW.pedido1, '') = '' THEN
        RETURN NEW;
    END IF;
    IF OLD.estatus = 'CAPTURA' AND NEW.estatus = 'ACTUALIZAD' THEN
        s := 1;
    ELSIF OLD.estatus = 'ACTUALIZAD' AND NEW.estatus = 'CAPTURA' THEN
        s := -1;
    ELSE
        RETURN NEW;
    END IF;
    UPDATE dbo.pedidosdet p SET recibida = p.recibida + s * d.cantidad, cantpendiente = p.cantpendiente - s * d.cantidad, fum = LOCALTIMESTAMP
      FROM dbo.movtosinventdet d
     WHERE d.id_empresa = NEW.id_empresa AND d.movimiento = NEW.movimiento AND p.pedido = d.pedido AND p.renglon = d.renglon1;
    RETURN NEW;
END $$;

CREATE TRIGGER movtosinvent_recped_pedido AFTER UPDATE OF estatus ON dbo.movtosinvent
    FOR EACH ROW EXECUTE FUNCTION dbo.alm_recped_pedido();

-- The lines of a return from the screen's detail table: the receipt's line (renglon) and the
-- quantity returned (cantdevpro, negative on the screen), kept negative, at the receipt's cost.
-- Lines with nothing to return are left out. Returns '' or why they cannot be taken.
CREATE FUNCTION dbo.alm_guarda_detalle_devpro(pempresa text, pmovimiento text, precped text, pdetalle jsonb) RETURNS text
LANGUAGE plpgsql AS $$
DECLARE
    m record;
    r record;
    n int := 0;
    disponible numeric;
BEGIN
    SELECT * INTO m FROM dbo.movtosinvent WHERE id_empresa = pempresa AND movimiento = pmovimiento;
    DELETE FROM dbo.movtosinventdet WHERE id_empresa = pempresa AND movimiento = pmovimiento;
    FOR r IN SELECT trim(x.r->>'articulo') AS articulo, nullif(x.r->>'renglon', '')::int AS renglon,
                    abs(coalesce(nullif(x.r->>'cantdevpro', ''), '0')::numeric) AS cantidad
             FROM jsonb_array_elements(coalesce(pdetalle, '[]')) WITH ORDINALITY AS x (r, ord)
             WHERE coalesce(trim(x.r->>'articulo'), '') <> '' ORDER BY x.ord LOOP
        CONTINUE WHEN r.cantidad = 0;
        SELECT d.cantidad - coalesce((SELECT sum(-v.cantidad) FROM dbo.movtosinventdet v JOIN dbo.movtosinvent vm
                    ON vm.id_empresa = v.id_empresa AND vm.movimiento = v.movimiento
                 WHERE vm.id_empresa = pempresa AND vm.tipo = 'DEVPRO' AND vm.movimiento1 = precped AND vm.movimiento <> pmovimiento
                   AND vm.estatus <> 'CANCELADO' AND v.renglon1 = d.renglon), 0)
          INTO disponible
          FROM dbo.movtosinventdet d WHERE d.id_empresa = pempresa AND d.movimiento = precped AND d.renglon = r.renglon AND d.articulo = r.articulo;
        IF disponible IS NULL OR r.cantidad > disponible THEN
            RETURN 'La cantidad a devolver del articulo ' || r.articulo || ' (' || r.cantidad::numeric(18,2)
                || ') es mayor a la recibida pendiente de devolver (' || coalesce(disponible, 0)::numeric(18,2) || ')';
        END IF;
        n := n + 1;
        INSERT INTO dbo.movtosinventdet (id_empresa, movimiento, renglon, renglon1, id_sucursal, cve_sucursal, articulo, cantidad, pedida,
                                         costoneto, iva, pedido, fum, id_usuario)
        SELECT pempresa, pmovimiento, n, d.renglon, m.id_sucursal, d.cve_sucursal, d.articulo, -r.cantidad, -r.cantidad,
               d.costoneto, d.iva, d.pedido, LOCALTIMESTAMP, m.id_usuario
          FROM dbo.movtosinventdet d WHERE d.id_empresa = pempresa AND d.movimiento = precped AND d.renglon = r.renglon;
    END LOOP;
    IF n = 0 THEN
        RETURN 'No hay articulos que devolver';
    END IF;
    PERFORM dbo.alm_totales(pempresa, pmovimiento);
    RETURN '';
END $$;

-- A new return (in CAPTURA) of a posted receipt, at the receipt's branch and supplier.
CREATE FUNCTION dbo.alm_sp_genera_devpro(pempresa text, pmovimientorecped text, pconcepto text, pfecha timestamp,
    pusuario text DEFAULT '', pdetalle jsonb DEFAULT NULL, OUT pmovto text, OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
DECLARE
    rp record;
    r text;
BEGIN
    pmovto := '';
    SELECT * INTO rp FROM dbo.movtosinvent WHERE id_empresa = pempresa AND movimiento = pmovimientorecped AND tipo = 'RECPED';
    IF NOT FOUND THEN
        ierror := 1; msg := 'La recepcion ' || coalesce(pmovimientorecped, '') || ' no existe'; RETURN;
    END IF;
    IF rp.estatus <> 'ACTUALIZAD' THEN
        ierror := 2; msg := 'La recepcion ' || pmovimientorecped || ' tiene estatus ' || rp.estatus || ', solo se devuelve ACTUALIZAD'; RETURN;
    END IF;
    SELECT x.pmovto INTO pmovto
      FROM dbo.alm_sp_insertar_movtosinvent(pempresa, rp.id_sucursal, '', pfecha, 'DEVPRO', pconcepto, '', pmovimientorecped, pusuario) x;
    UPDATE dbo.movtosinvent SET proveedor = rp.proveedor, pedido1 = rp.pedido1, tipofactura = rp.tipo, numerofactura = rp.folio,
           fechafactura = rp.fecha
     WHERE id_empresa = pempresa AND movimiento = pmovto;
    r := dbo.alm_guarda_detalle_devpro(pempresa, pmovto, pmovimientorecped, pdetalle);
    IF r <> '' THEN
        RAISE EXCEPTION '%', r;
    END IF;
    ierror := 0;
    msg := '';
END $$;

-- Changes the concept, date and lines of a return still in CAPTURA.
CREATE FUNCTION dbo.alm_sp_modificar_devpro(pempresa text, pmovimiento text, pconcepto text, pfecha timestamp,
    pusuario text DEFAULT '', pdetalle jsonb DEFAULT NULL, OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
DECLARE
    m record;
    r text;
BEGIN
    SELECT * INTO m FROM dbo.movtosinvent WHERE id_empresa = pempresa AND movimiento = pmovimiento AND tipo = 'DEVPRO';
    IF NOT FOUND THEN
        ierror := 1; msg := 'La devolucion ' || coalesce(pmovimiento, '') || ' no existe'; RETURN;
    END IF;
    IF m.estatus <> 'CAPTURA' THEN
        ierror := 2; msg := 'La devolucion ' || pmovimiento || ' tiene estatus ' || m.estatus || ', solo se modifica en CAPTURA'; RETURN;
    END IF;
    UPDATE dbo.movtosinvent SET fecha = coalesce(pfecha, fecha), coment1 = pconcepto,
           id_usuario = coalesce(nullif(pusuario, ''), id_usuario), fum = LOCALTIMESTAMP
     WHERE id_empresa = pempresa AND movimiento = pmovimiento;
    r := dbo.alm_guarda_detalle_devpro(pempresa, pmovimiento, m.movimiento1, pdetalle);
    IF r <> '' THEN
        RAISE EXCEPTION '%', r;
    END IF;
    ierror := 0;
    msg := '';
END $$;

-- Purchase orders of Monterrey to receive: one for each job of the screens and their tests.
INSERT INTO dbo.pedidos (pedido, id_empresa, id_sucursal, tipo, estatus, fecha, comprador, proveedor, observ1) VALUES
    ('OC-0901', 'EAGLE', 'MTY', 'OC', 'AUTORIZADO', CURRENT_DATE - 3, 'COMPRAS', '000101', 'ACEITES DEL MES'),
    ('OC-0902', 'EAGLE', 'MTY', 'OC', 'AUTORIZADO', CURRENT_DATE - 3, 'COMPRAS', '000101', 'AJUSTE DE ACEITES'),
    ('OC-0903', 'EAGLE', 'MTY', 'OC', 'AUTORIZADO', CURRENT_DATE - 2, 'COMPRAS', '000102', 'FILTROS'),
    ('OC-0904', 'EAGLE', 'MTY', 'OC', 'AUTORIZADO', CURRENT_DATE - 1, 'COMPRAS', '000101', 'ACEITES PARA DEVOLVER');

INSERT INTO dbo.pedidosdet (pedido, renglon, articulo, descripcion, id_empresa, id_sucursal, id_sucursal1, cve_sucursal, cve_sucursal1,
                            pedida, recibida, cantpendiente, costoneto, iva) VALUES
    ('OC-0901', 1, '100001', 'ACEITE MOTOR 15W40 CUBETA 19 L', 'EAGLE', 'MTY', '', '01', '', 10, 0, 10, 100, 16),
    ('OC-0901', 2, '100002', 'ACEITE HIDRAULICO ISO 68 TAMBOR 208 L', 'EAGLE', 'MTY', '', '01', '', 4, 0, 4, 500, 16),
    ('OC-0902', 1, '100001', 'ACEITE MOTOR 15W40 CUBETA 19 L', 'EAGLE', 'MTY', '', '01', '', 6, 0, 6, 110, 16),
    ('OC-0902', 2, '200001', 'FILTRO DE AIRE PESADO', 'EAGLE', 'MTY', '', '01', '', 8, 0, 8, 50, 16),
    ('OC-0903', 1, '200001', 'FILTRO DE AIRE PESADO', 'EAGLE', 'MTY', '', '01', '', 12, 0, 12, 45, 16),
    ('OC-0904', 1, '100001', 'ACEITE MOTOR 15W40 CUBETA 19 L', 'EAGLE', 'MTY', '', '01', '', 8, 0, 8, 100, 16),
    ('OC-0904', 2, '200001', 'FILTRO DE AIRE PESADO', 'EAGLE', 'MTY', '', '01', '', 5, 0, 5, 40, 16);
