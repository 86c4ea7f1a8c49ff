-- Sent transfers (FrmTraspasosEnviados) and received transfers (FrmTraspasosRecibidos), on the
-- movement procedures of 06-traspasos.sql. Loaded after it.
--   TRAENV captured on its own screen: id_sucursal = sender, id_sucursal1 = receiver; its lines
--     keep in Pendiente what is still to be received.
--   TRAREC of the received-transfers screen: it is sent to ALM_SP_Insertar_MovtosInvent as the
--     screens send every transfer (origin, destination) with Movimiento1 = the TRAENV it receives;
--     that procedure stores and numbers it at the receiving branch (id_sucursal = receiver), as the
--     TRAREC of 06-traspasos.sql.

-- The lines of a TRAENV are pending to be received as they are saved.
CREATE FUNCTION dbo.alm_traenv_pendiente() RETURNS trigger
LANGUAGE plpgsql AS $$
BEGIN
    IF EXISTS (SELECT 1 FROM dbo.movtosinvent m WHERE m.id_empresa = NEW.id_empresa AND m.movimiento = NEW.movimiento AND m.tipo = 'TRAENV') THEN
        NEW.pendiente := NEW.cantidad;
    END IF;
    RETURN NEW;
END $$;

CREATE TRIGGER traenv_pendiente BEFORE INSERT ON dbo.movtosinventdet
FOR EACH ROW EXECUTE FUNCTION dbo.alm_traenv_pendiente();

-- The sent list of 06-traspasos.sql (the requests that reached the sending branch, in the same
-- order) keeps its body under another name; the list that the screens call gives it and, after
-- it, the TRAENV captured on their own (not sent from a request), every status, each with the
-- TRAREC that receives it (Movimiento1; X is empty while there is none) and its CFDI of transfer
-- (the records of 08-cfdi.sql, loaded later: the body is checked when it runs). p1 filters the
-- receiving branch and p2 the sending one, as for the requests.
ALTER FUNCTION dbo.alm_sp_rpt_traenv(text, text, text, text, timestamp, timestamp, text) RENAME TO alm_sp_rpt_traenv_soltra;

SET check_function_bodies = off;
CREATE FUNCTION dbo.alm_sp_rpt_traenv(pempresa text, p1 text DEFAULT '', p2 text DEFAULT '', pmovimiento text DEFAULT '',
    pfechaini timestamp DEFAULT NULL, pfechafin timestamp DEFAULT NULL, pestatus text DEFAULT '')
RETURNS TABLE (sucorigen text, movimiento text, tipomovimiento text, folioalmacen text, sucdestino text, movimiento1 text,
               tipomovimiento1 text, folioalmacen1 text, estatus text, poliza text, fecha timestamp, concepto text, renglones int,
               cantart numeric, subtotal numeric, impiva numeric, importe numeric, fum timestamp, id_usuario text,
               entrada_salida text, cfdi_traslado text, xml_traslado text, x text)
LANGUAGE sql STABLE AS $$
    SELECT * FROM (
    SELECT * FROM dbo.alm_sp_rpt_traenv_soltra(pempresa, p1, p2, pmovimiento, pfechaini, pfechafin, pestatus)
    UNION ALL
    SELECT t.id_sucursal, t.movimiento, t.tipo, coalesce(t.folio, ''), coalesce(t.id_sucursal1, ''), coalesce(r.movimiento, ''),
           coalesce(r.tipo, ''), coalesce(r.folio, ''), t.estatus,
           coalesce((SELECT min(d.poliza) FROM dbo.movtosinventdet d WHERE d.id_empresa = t.id_empresa AND d.movimiento = t.movimiento), ''),
           t.fecha, coalesce(t.coment1, ''), t.renglones, t.cantart, t.costo, t.ivacosto, t.costo + t.ivacosto,
           coalesce(t.fum, t.fecha), coalesce(t.id_usuario, ''), coalesce(o.entrada_salida, ''),
           coalesce(c.movimiento_cfdi, ''), coalesce(c.xml, ''), coalesce(r.movimiento, '')
    FROM dbo.movtosinvent t
    LEFT JOIN LATERAL (SELECT x.movimiento, x.tipo, x.folio FROM dbo.movtosinvent x
                        WHERE x.id_empresa = t.id_empresa AND x.movimiento1 = t.movimiento AND x.tipo = 'TRAREC' AND x.estatus <> 'CANCELADO'
                        ORDER BY x.fecha DESC, x.movimiento DESC LIMIT 1) r ON true
    LEFT JOIN dbo.operacionesinv o ON o.id_empresa = t.id_empresa AND o.id_sucursal = t.id_sucursal AND o.tipo = t.tipo
    LEFT JOIN dbo.cfdi_traslados c ON c.id_empresa = t.id_empresa AND c.movimiento = t.movimiento
    WHERE t.id_empresa = pempresa AND t.tipo = 'TRAENV' AND coalesce(t.tipofactura, '') <> 'SOLTRA'
      AND (coalesce(p1, '') = '' OR t.id_sucursal1 = p1) AND (coalesce(p2, '') = '' OR t.id_sucursal = p2)
      AND (coalesce(pmovimiento, '') = '' OR t.movimiento = pmovimiento OR r.movimiento = pmovimiento)
      AND (pfechaini IS NULL OR t.fecha >= pfechaini) AND (pfechafin IS NULL OR t.fecha <= pfechafin)
      AND (coalesce(pestatus, '') = '' OR t.estatus = pestatus)
    ) u (c1, movimiento, tipo, c4, c5, c6, c7, c8, c9, c10, fecha, c12, c13, c14, c15, c16, c17, c18, c19, c20, c21, c22, c23)
    ORDER BY u.tipo <> 'SOLTRA', u.fecha, u.movimiento;
$$;
SET check_function_bodies = on;
