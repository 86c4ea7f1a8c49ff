-- Daily warehouse movements, the kardex of an article (with costs, and by customs entry) and the
-- operations by structure. Loaded after 01-comun.sql.

-- Whether a user may see the warehouse costs (Conexiones.Glb_Alm_Ver_Costos): the kardex hides its
-- cost columns from the INCLUYENTE profiles that may not.
ALTER TABLE dbo.gob_usuarios ADD COLUMN IF NOT EXISTS alm_ver_costos citext NOT NULL DEFAULT 'SI';

-- The kardex also shows a movement's number within its branch and the folio of the recosting
-- that changed its cost.
ALTER TABLE dbo.movtosinvent ADD COLUMN IF NOT EXISTS autonumsuc citext;
ALTER TABLE dbo.movtosinvent ADD COLUMN IF NOT EXISTS folio_recosteo citext;

-- The quantities of each movement line by customs entry (pedimento) of the imported goods.
CREATE TABLE dbo.movtosinventdetpedimento (
    id_empresa citext NOT NULL,
    movimiento citext NOT NULL,
    renglon int NOT NULL,
    id_sucursal citext NOT NULL,
    articulo citext NOT NULL,
    pedimento citext NOT NULL,
    entrada numeric(18,4) NOT NULL DEFAULT 0,
    salida numeric(18,4) NOT NULL DEFAULT 0,
    PRIMARY KEY (id_empresa, movimiento, renglon, pedimento)
);

-- Recalculates the average cost of the lines of a movement in a branch from the stock and the
-- average cost that the posted movements before it (by date, then number) leave: an entry
-- averages its cost in, an exit keeps the average. ierror 0 when done.
CREATE FUNCTION dbo.alm_actualiza_costos_movtosinventdet_x_movto(id_empresa citext, id_sucursal citext, movimiento citext,
                                                                  OUT ierror int, OUT msg text) AS $$
#variable_conflict use_column
DECLARE
    r record;
    v_fecha timestamp;
    v_existencia numeric;
    v_costo numeric;
BEGIN
    SELECT m.fecha INTO v_fecha FROM dbo.movtosinvent m WHERE m.id_empresa = $1 AND m.movimiento = $3;
    IF NOT FOUND THEN
        ierror := 1;
        msg := 'No existe el movimiento ' || $3;
        RETURN;
    END IF;
    ierror := 1;
    msg := 'El movimiento ' || $3 || ' no tiene renglones en la sucursal ' || $2;
    FOR r IN SELECT d.renglon, d.articulo, d.entrada, d.costoneto FROM dbo.movtosinventdet d
             WHERE d.id_empresa = $1 AND d.movimiento = $3 AND d.id_sucursal = $2 ORDER BY d.renglon LOOP
        SELECT coalesce(sum(d.entrada - d.salida), 0) INTO v_existencia
        FROM dbo.movtosinvent m JOIN dbo.movtosinventdet d ON d.id_empresa = m.id_empresa AND d.movimiento = m.movimiento
        WHERE m.id_empresa = $1 AND m.estatus = 'ACTUALIZAD' AND d.id_sucursal = $2 AND d.articulo = r.articulo
          AND (m.fecha, m.movimiento) < (v_fecha, $3);
        SELECT d.costoprom INTO v_costo
        FROM dbo.movtosinvent m JOIN dbo.movtosinventdet d ON d.id_empresa = m.id_empresa AND d.movimiento = m.movimiento
        WHERE m.id_empresa = $1 AND m.estatus = 'ACTUALIZAD' AND d.id_sucursal = $2 AND d.articulo = r.articulo
          AND (m.fecha, m.movimiento) < (v_fecha, $3)
        ORDER BY m.fecha DESC, m.movimiento DESC, d.renglon DESC LIMIT 1;
        v_costo := coalesce(v_costo, 0);
        IF r.entrada > 0 THEN
            v_costo := round((greatest(v_existencia, 0) * v_costo + r.entrada * r.costoneto) / (greatest(v_existencia, 0) + r.entrada), 4);
        END IF;
        UPDATE dbo.movtosinventdet SET costoprom = v_costo WHERE id_empresa = $1 AND movimiento = $3 AND renglon = r.renglon;
        ierror := 0;
        msg := 'OK';
    END LOOP;
END
$$ LANGUAGE plpgsql;

-- Seed data.
-- A warehouse picker: an INCLUYENTE profile that may consult the daily movements, without the
-- costs and without the cost recalculation (ACT_CTO_MOV_KDX), which ROOT holds.
INSERT INTO dbo.gob_usuarios (usuario, password, nombre, grupo, perfil, tipoperfil, alm_ver_costos)
VALUES ('SURTIDOR', 'B', 'Surtidor de almacen', 1, 'SURTIDOR', 'INCLUYENTE', 'NO');
INSERT INTO dbo.gob_perfilesacciones (perfil, forma, nuevo, modificar, consultar, eliminar)
VALUES ('SURTIDOR', 'frmMovtosDiariosAlmacen', 0, 0, 1, 0);

-- A short history of article 100002 at GDL, posted with its average costs: January's receipt
-- leaves 10 at 100; in February two receipts (10 at 120, 20 at 140) take the average to 110 and
-- 125, a transfer sends 15 to MTY, and a return to the supplier is still in capture. The goods
-- came in under two customs entries; the February receipts have their accounting entries.
INSERT INTO dbo.movtosinvent (id_empresa, movimiento, id_sucursal, id_sucursal1, tipo, folio, estatus, fecha, coment1,
                              renglones, cantart, costo, movimiento1, tipofactura, numerofactura, pedido1, proveedor,
                              autonumsuc, fum, id_usuario) VALUES
    ('EAGLE', 'K11-0000', 'GDL', NULL, 'RECPED', '90', 'ACTUALIZAD', '2023-01-20 10:00', 'RECEPCION OC 5000', 1, 10, 1000, NULL, 'FACTURA', 'A-1000', '5000', '000101', '1', '2023-01-20 10:05', 'ROOT'),
    ('EAGLE', 'K11-0001', 'GDL', NULL, 'RECPED', '91', 'ACTUALIZAD', '2023-02-13 09:00', 'RECEPCION OC 5001', 1, 10, 1200, NULL, 'FACTURA', 'A-1001', '5001', '000101', '2', '2023-02-13 09:05', 'ROOT'),
    ('EAGLE', 'K11-0002', 'GDL', NULL, 'RECPED', '92', 'ACTUALIZAD', '2023-02-14 09:00', 'RECEPCION OC 5002', 1, 20, 2800, NULL, 'FACTURA', 'A-1002', '5002', '000101', '3', '2023-02-14 09:05', 'ROOT'),
    ('EAGLE', 'K11-0003', 'GDL', 'MTY', 'TRAENV', '93', 'ACTUALIZAD', '2023-02-14 12:00', 'ENVIO A MONTERREY', 1, 15, 1875, NULL, NULL, NULL, NULL, '', '4', '2023-02-14 12:05', 'ROOT'),
    ('EAGLE', 'K11-0004', 'GDL', NULL, 'DEVPRO', '94', 'CAPTURA', '2023-02-14 16:00', 'DEVOLUCION POR DAÑO', 1, 2, 250, 'K11-0002', NULL, NULL, NULL, '000101', '5', '2023-02-14 16:05', 'ROOT');

INSERT INTO dbo.movtosinventdet (id_empresa, movimiento, renglon, id_sucursal, id_sucursal1, articulo, cantidad, costoneto,
                                 costoprom, iva, entrada, salida, poliza, fum, id_usuario) VALUES
    ('EAGLE', 'K11-0000', 1, 'GDL', NULL, '100002', 10, 100, 100, 16, 10, 0, NULL, '2023-01-20 10:05', 'ROOT'),
    ('EAGLE', 'K11-0001', 1, 'GDL', NULL, '100002', 10, 120, 110, 16, 10, 0, 'K11-P0001', '2023-02-13 09:05', 'ROOT'),
    ('EAGLE', 'K11-0002', 1, 'GDL', NULL, '100002', 20, 140, 125, 16, 20, 0, 'K11-P0002', '2023-02-14 09:05', 'ROOT'),
    ('EAGLE', 'K11-0003', 1, 'GDL', 'MTY', '100002', 15, 125, 125, 16, 0, 15, NULL, '2023-02-14 12:05', 'ROOT'),
    ('EAGLE', 'K11-0004', 1, 'GDL', NULL, '100002', 2, 125, 125, 16, 0, 2, NULL, '2023-02-14 16:05', 'ROOT');

INSERT INTO dbo.ctb_polizas (id_empresa, poliza, fecha, concepto) VALUES
    ('EAGLE', 'K11-P0001', '2023-02-13', 'RECEPCION OC 5001 FACTURA A-1001'),
    ('EAGLE', 'K11-P0002', '2023-02-14', 'RECEPCION OC 5002 FACTURA A-1002');
INSERT INTO dbo.ctb_polizasdet (id_empresa, poliza, renglon, cuenta, descripcion, cargo, abono) VALUES
    ('EAGLE', 'K11-P0001', 1, '115-001', 'INVENTARIO DE LUBRICANTES', 1200, 0),
    ('EAGLE', 'K11-P0001', 2, '119-001', 'IVA ACREDITABLE PENDIENTE', 192, 0),
    ('EAGLE', 'K11-P0001', 3, '201-000101', 'LUBRICANTES DEL NORTE SA DE CV', 0, 1392),
    ('EAGLE', 'K11-P0002', 1, '115-001', 'INVENTARIO DE LUBRICANTES', 2800, 0),
    ('EAGLE', 'K11-P0002', 2, '119-001', 'IVA ACREDITABLE PENDIENTE', 448, 0),
    ('EAGLE', 'K11-P0002', 3, '201-000101', 'LUBRICANTES DEL NORTE SA DE CV', 0, 3248);

INSERT INTO dbo.movtosinventdetpedimento (id_empresa, movimiento, renglon, id_sucursal, articulo, pedimento, entrada, salida) VALUES
    ('EAGLE', 'K11-0000', 1, 'GDL', '100002', '23 19 3001 3000101', 10, 0),
    ('EAGLE', 'K11-0001', 1, 'GDL', '100002', '23 19 3001 3000102', 10, 0),
    ('EAGLE', 'K11-0002', 1, 'GDL', '100002', '23 19 3001 3000102', 20, 0),
    ('EAGLE', 'K11-0003', 1, 'GDL', '100002', '23 19 3001 3000101', 0, 5),
    ('EAGLE', 'K11-0003', 1, 'GDL', '100002', '23 19 3001 3000102', 0, 10),
    ('EAGLE', 'K11-0004', 1, 'GDL', '100002', '23 19 3001 3000102', 0, 2);
