-- Fuel requests and fixed assets (FrmGasolinas, FrmModal_CambioOdometro, ConsultasActivos, ABC_Activos,
-- regLogs): the code tables, employees, the asset catalogue and its relations, the fuel budget, the
-- portal tickets and their reconciliation, with the procedures that the program calls by name.
-- Loaded after 01-comun.sql. Columns as the program's SQL names them (shared/analysis/sql.md).

-- Tables that other parts of the program read too: created here only if no earlier file made them.
CREATE TABLE IF NOT EXISTS dbo.tablas (
    id_empresa citext NOT NULL,
    tabla citext NOT NULL,
    clave citext NOT NULL,
    descripcion citext NOT NULL DEFAULT '',
    campo1 citext,
    PRIMARY KEY (id_empresa, tabla, clave)
);

CREATE TABLE IF NOT EXISTS dbo.nom_empleados (
    id_empleado int PRIMARY KEY,
    nombre citext NOT NULL DEFAULT '',
    id_sucursal citext,
    estatus citext NOT NULL DEFAULT 'ACTIVO',
    estatusope citext NOT NULL DEFAULT 'ACTIVO',
    s_empleado citext
);

-- SQL Server compares a number with text, and matches a number with LIKE, by converting it
-- (ConsultaPresupuestoLitros: id_solicita = an INT variable; TraerEmpleados: Id_Empleado LIKE text).
CREATE FUNCTION dbo.texto_igual_entero(citext, int) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT $1::text = $2::text';
CREATE OPERATOR dbo.= (LEFTARG = citext, RIGHTARG = int, FUNCTION = dbo.texto_igual_entero);
CREATE FUNCTION dbo.entero_como_texto(int, text) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT $1::text LIKE $2';
CREATE OPERATOR dbo.~~ (LEFTARG = int, RIGHTARG = text, FUNCTION = dbo.entero_como_texto);

CREATE TABLE IF NOT EXISTS dbo.vendedores (
    id_empresa citext NOT NULL,
    id_vendedor citext NOT NULL,
    nombre citext NOT NULL DEFAULT '',
    PRIMARY KEY (id_empresa, id_vendedor)
);

CREATE TABLE IF NOT EXISTS dbo.cli_rel_suc_ven_cli (
    id_empresa citext NOT NULL,
    id_cliente citext NOT NULL,
    id_vendedor citext NOT NULL
);

CREATE TABLE IF NOT EXISTS dbo.series (
    id_empresa citext NOT NULL,
    serie citext NOT NULL,
    fechainicio timestamp,
    fechafin timestamp,
    PRIMARY KEY (id_empresa, serie)
);

-- Fuel requests are rows of dbo.pedidos (tipo 'COMBUSTIBLE'): estatus Captura -> Confirmado ->
-- Actualizad (finalized) or Cancelado; tempaccion is the next step the list offers (CONFIRMAR,
-- FINALIZAR, FINALIZADO, CANCELADO); observ1 the new odometer, odometro_anterior the vehicle's
-- before it, referencia the vehicle, compensacion the real litres. The lines (pedidosdet) are the
-- tickets, tyc their folio (a number or a CFDI UUID).
ALTER TABLE dbo.pedidos ADD COLUMN IF NOT EXISTS odometro_anterior numeric(18,2);
ALTER TABLE dbo.pedidos ALTER COLUMN es_t1 DROP DEFAULT;
ALTER TABLE dbo.pedidos ALTER COLUMN es_t1 TYPE boolean USING es_t1 <> 0;
ALTER TABLE dbo.pedidos ALTER COLUMN es_t1 SET DEFAULT false;
ALTER TABLE dbo.pedidosdet ALTER COLUMN tyc TYPE citext USING tyc::text;
CREATE SEQUENCE acf.seq_pedidos_gasolina;

-- Requests marked as loaded through the portal (btn_AsignarCarga).
CREATE TABLE dbo.cargas (
    pedido citext PRIMARY KEY,
    tiene_carga int NOT NULL DEFAULT 0,
    usuario citext,
    fecha timestamp
);

-- Switches read by sp_validaciones (Encabezado -> on/off).
CREATE TABLE dbo.validaciones (
    encabezado citext PRIMARY KEY,
    activo boolean NOT NULL DEFAULT false
);

CREATE TABLE logs.logs (
    id serial PRIMARY KEY,
    campo1 citext, campo2 citext, campo3 citext, campo4 citext, campo5 citext,
    fecha timestamp NOT NULL DEFAULT LOCALTIMESTAMP
);

-- The asset catalogue: types (one table each), categories, statuses.
CREATE TABLE acf.tipoactivosfijos (
    id_tipoaf int PRIMARY KEY,
    nombre citext NOT NULL,
    tabla text NOT NULL
);

CREATE TABLE acf.categoriaactivosfijos (
    id_categoriaaf serial PRIMARY KEY,
    nombre citext NOT NULL,
    id_tipoaf int NOT NULL REFERENCES acf.tipoactivosfijos
);

CREATE TABLE acf.estatus (
    id_estatus int PRIMARY KEY,
    nombre citext NOT NULL
);

CREATE TABLE acf.relacionesestatus (
    id_rel int PRIMARY KEY,
    nombre citext NOT NULL,
    descripcion citext NOT NULL DEFAULT ''
);

-- The eight asset tables share these columns; vehicles add theirs.
CREATE TABLE acf.terrbienesraices (
    id_actf serial PRIMARY KEY,
    empresa citext, sucursal citext, nombre citext NOT NULL DEFAULT '', id_categoria int,
    marca citext, modelo citext, serie citext, descripcion citext,
    costocompra numeric(18,2) NOT NULL DEFAULT 0, fechacompra timestamp,
    estado int NOT NULL DEFAULT 1, usuario citext, fum timestamp
);
CREATE TABLE acf.maquinaria (LIKE acf.terrbienesraices INCLUDING ALL);
CREATE TABLE acf.mobiliario (LIKE acf.terrbienesraices INCLUDING ALL);
CREATE TABLE acf.almacenamiento (LIKE acf.terrbienesraices INCLUDING ALL);
CREATE TABLE acf.seguridad (LIKE acf.terrbienesraices INCLUDING ALL);
CREATE TABLE acf.herramientas (LIKE acf.terrbienesraices INCLUDING ALL);
CREATE TABLE acf.equipocomputo (LIKE acf.terrbienesraices INCLUDING ALL);
CREATE TABLE acf.vehiculos (LIKE acf.terrbienesraices INCLUDING ALL);
CREATE SEQUENCE acf.seq_vehiculos;
ALTER TABLE acf.vehiculos
    ADD COLUMN id_vehiculo int NOT NULL UNIQUE DEFAULT nextval('acf.seq_vehiculos'),
    ADD COLUMN placas citext NOT NULL DEFAULT '',
    ADD COLUMN año int,
    ADD COLUMN numeroeconomico int,
    ADD COLUMN kilometraje numeric(18,2) NOT NULL DEFAULT 0;

-- Machines placed with customers.
CREATE TABLE acf.maq_eqpo (
    id serial PRIMARY KEY,
    id_maquinaria int NOT NULL,
    id_cliente citext NOT NULL,
    fecha timestamp NOT NULL DEFAULT LOCALTIMESTAMP
);

-- Who is responsible for an asset (Estatus: acf.RelacionesEstatus) and which employee drives a
-- vehicle (Tipo 1 Continuo, else Prestamo; Estatus Asignado, En revisión, Devuelto, Transferido,
-- HISTORIAL). The positional INSERTs of ABC_Activos rely on this column order.
CREATE TABLE acf.relacionesgeneral (
    id_rel serial PRIMARY KEY,
    id_actf int NOT NULL,
    nombre_activo citext NOT NULL DEFAULT '',
    id_tipo int NOT NULL,
    nombre_tipo citext NOT NULL DEFAULT '',
    id_responsable citext NOT NULL,
    fecharelacionin timestamp,
    fecharelacionfin timestamp,
    estatus int NOT NULL DEFAULT 1
);

CREATE TABLE acf.relacionesvehiculos (
    id_relacion serial PRIMARY KEY,
    id_vehiculo int NOT NULL,
    id_empleado int NOT NULL,
    tipo int NOT NULL DEFAULT 1,
    uso citext,
    oxxogas citext,
    sivale citext,
    fechaasignacion timestamp,
    estatus citext NOT NULL DEFAULT 'Asignado',
    fechafum timestamp,
    usuariofum citext,
    fechadevolucion timestamp,
    observaciones citext,
    sucursal citext
);

-- Litres a month (Mes: the Spanish month name) for an employee's vehicle.
CREATE TABLE acf.vehiculos_presupuesto (
    id_empleado int NOT NULL,
    anio int NOT NULL,
    mes citext NOT NULL,
    litrospresupuesto numeric(18,2) NOT NULL DEFAULT 0,
    PRIMARY KEY (id_empleado, anio, mes)
);

-- The fuel cards' portal tickets, and their reconciliation with the requests' tickets: Folio_con
-- is the reconciliation number (NULL or 0 while pending), Pedido the request it matched.
CREATE TABLE acf.portal_conciliaciones_gasolians (
    movimiento serial PRIMARY KEY,
    id_empresa citext NOT NULL,
    folio int NOT NULL,
    provedor citext,
    fecha timestamp,
    precio_unitario numeric(18,4) NOT NULL DEFAULT 0,
    litros numeric(18,4) NOT NULL DEFAULT 0,
    subtotal numeric(18,4) NOT NULL DEFAULT 0,
    iva numeric(18,4) NOT NULL DEFAULT 0,
    total numeric(18,4) NOT NULL DEFAULT 0,
    folio_con int,
    fecha_conciliacion timestamp,
    usuario citext,
    tasa_iva int NOT NULL DEFAULT 16,
    pedido citext,
    UNIQUE (id_empresa, folio)
);
CREATE SEQUENCE acf.seq_conciliaciones;

-- Table-valued parameters (their columns by position).
CREATE TYPE acf.t_campos AS (campo1 text, campo2 text, campo3 text, campo4 text, campo5 text);
-- acf.Pedidos_GASolians @sTemp: FrmGasolinas.TablaDetalleLLenado.
CREATE TYPE acf.t_detgasolina AS (
    renglon int, articulo text, fecha timestamp, concepto text, cantidad float8, subtotal float8,
    impuestos float8, retenciones float8, total float8, iva int, ret int, colrutafile text,
    cve_documento text, na1 bytea, na2 text, folioticket text, na3 text);
-- acf.ABC_ActivosFIjos @Tabla: ABC_Activos.TableDatos. Used: nv1 empresa, nv2 sucursal, nv3 nombre,
-- nv4 marca, nv5 modelo, nv6 serie, nv7 placas, te1 descripcion, de1 costocompra, de2 kilometraje,
-- da1 fechacompra, in1 año, in2 numeroeconomico, in3 estado.
CREATE TYPE acf.t_activo AS (
    nv1 text, nv2 text, nv3 text, nv4 text, nv5 text, nv6 text, nv7 text, nv8 text, nv9 text, nv10 text,
    nv11 text, nv12 text, nv13 text, nv14 text, nv15 text,
    te1 text, te2 text, te3 text, te4 text, te5 text,
    de1 numeric, de2 numeric, de3 numeric, de4 numeric, de5 numeric,
    da1 timestamp, da2 timestamp, da3 timestamp, da4 timestamp, da5 timestamp, da6 timestamp, da7 timestamp,
    in1 int, in2 int, in3 int, in4 int, in5 int, in6 int, in7 int, in8 int, in9 int,
    bit1 boolean, bit2 boolean,
    vabi1 smallint, vabi2 smallint, vabi3 smallint, vabi4 smallint, vabi5 smallint);
-- acf.importarFolios_Portal @sTemp: the portal's export, one ticket a row.
CREATE TYPE acf.t_portal AS (folio int, fecha timestamp, litros numeric, precio_unitario numeric, total numeric);

-- ---- procedures ----

-- sp_validaciones: @iError = 1 when the switch Encabezado is on.
CREATE FUNCTION dbo.sp_validaciones(encabezado text, OUT ierror int) LANGUAGE sql AS $$
    SELECT CASE WHEN EXISTS (SELECT 1 FROM dbo.validaciones v WHERE v.encabezado = $1 AND v.activo) THEN 1 ELSE 0 END
$$;

-- logs.ABCLogs: Operacion 1 keeps the rows of @dtTdatos and returns them; any other lists the log.
CREATE FUNCTION logs.abclogs(operacion int, dttdatos acf.t_campos[] DEFAULT '{}')
RETURNS TABLE (id int, campo1 citext, campo2 citext, campo3 citext, campo4 citext, campo5 citext, fecha timestamp)
LANGUAGE plpgsql AS $$
BEGIN
    IF operacion = 1 THEN
        RETURN QUERY INSERT INTO logs.logs (campo1, campo2, campo3, campo4, campo5)
            SELECT d.campo1, d.campo2, d.campo3, d.campo4, d.campo5 FROM unnest(dttdatos) d
            RETURNING logs.logs.id, logs.logs.campo1, logs.logs.campo2, logs.logs.campo3, logs.logs.campo4, logs.logs.campo5, logs.logs.fecha;
    ELSE
        RETURN QUERY SELECT l.id, l.campo1, l.campo2, l.campo3, l.campo4, l.campo5, l.fecha FROM logs.logs l ORDER BY l.id;
    END IF;
END $$;

-- acf.Pedidos_GASolians: a fuel request. sABC 1 new, 2 modify (with its tickets in sTemp),
-- 4 or 8 cancel, 5 return a finalized request to Confirmado.
CREATE FUNCTION acf.pedidos_gasolians(
    sprestamo boolean DEFAULT false, sid_empresa text DEFAULT NULL, sid_sucursal text DEFAULT NULL,
    sid_vehiculo text DEFAULT NULL, sid_empleado int DEFAULT NULL, spedido text DEFAULT NULL,
    stipopedido text DEFAULT 'COMBUSTIBLE', sfecha timestamp DEFAULT NULL, sproveedor int DEFAULT NULL,
    sconcepto text DEFAULT NULL, ssubtotal numeric DEFAULT 0, siva numeric DEFAULT 0,
    sretenciones numeric DEFAULT 0, stotal numeric DEFAULT 0, skilometraje numeric DEFAULT 0,
    sid_usuario text DEFAULT NULL, stemp acf.t_detgasolina[] DEFAULT NULL, sabc text DEFAULT NULL,
    scantidadsolicitada float8 DEFAULT 0, scantidadreal float8 DEFAULT 0, srutaodometro text DEFAULT NULL,
    OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
DECLARE
    ped dbo.pedidos%ROWTYPE;
    veh acf.vehiculos%ROWTYPE;
    nombre_emp text;
BEGIN
    ierror := 0;
    IF sabc = '1' THEN
        SELECT * INTO veh FROM acf.vehiculos WHERE id_vehiculo::text = sid_vehiculo;
        IF NOT FOUND THEN
            ierror := 1; msg := 'El vehículo ' || coalesce(sid_vehiculo, '') || ' no existe.'; RETURN;
        END IF;
        SELECT e.nombre INTO nombre_emp FROM dbo.nom_empleados e WHERE e.id_empleado = sid_empleado;
        ped.pedido := 'GAS' || lpad(nextval('acf.seq_pedidos_gasolina')::text, 6, '0');
        INSERT INTO dbo.pedidos (pedido, tempaccion, id_empresa, id_sucursal, tipo, estatus, fecha, solicita, id_solicita,
                                 comprador, es_t1, cantidad, compensacion, observ1, concepto_gasto, proveedor, referencia,
                                 rutaodometro, odometro_anterior)
        VALUES (ped.pedido, 'CONFIRMAR', sid_empresa, sid_sucursal, stipopedido, 'Captura', coalesce(sfecha, LOCALTIMESTAMP),
                coalesce(nombre_emp, ''), sid_empleado, sid_usuario, coalesce(sprestamo, false), scantidadsolicitada, '0',
                skilometraje::text, sconcepto, sproveedor::text, sid_vehiculo, srutaodometro, veh.kilometraje);
        UPDATE acf.vehiculos SET kilometraje = skilometraje, fum = LOCALTIMESTAMP WHERE id_vehiculo = veh.id_vehiculo;
        msg := 'Solicitud ' || ped.pedido || ' guardada.';
        RETURN;
    END IF;

    SELECT * INTO ped FROM dbo.pedidos WHERE pedido = spedido AND tipo = 'COMBUSTIBLE';
    IF NOT FOUND THEN
        ierror := 1; msg := 'No existe la solicitud ' || coalesce(spedido, '') || '.'; RETURN;
    END IF;

    IF sabc = '2' THEN
        IF ped.estatus IN ('Actualizad', 'Cancelado') THEN
            ierror := 1; msg := 'La solicitud ' || ped.pedido || ' está ' || lower(ped.estatus::text) || ', no se puede modificar.'; RETURN;
        END IF;
        SELECT e.nombre INTO nombre_emp FROM dbo.nom_empleados e WHERE e.id_empleado = sid_empleado;
        UPDATE dbo.pedidos SET referencia = sid_vehiculo, id_solicita = sid_empleado, solicita = coalesce(nombre_emp, solicita),
               fecha = coalesce(sfecha, fecha), proveedor = sproveedor::text, concepto_gasto = sconcepto,
               cantidad = scantidadsolicitada, observ1 = skilometraje::text, es_t1 = coalesce(sprestamo, false),
               rutaodometro = coalesce(srutaodometro, rutaodometro)
         WHERE pedido = ped.pedido;
        IF stemp IS NOT NULL THEN
            DELETE FROM dbo.pedidosdet WHERE pedido = ped.pedido;
            INSERT INTO dbo.pedidosdet (pedido, renglon, articulo, descripcion, id_empresa, id_sucursal, pedida, recibida,
                                        subtotal, impiva, descto1, descto2, total, iva, tyc, cve_documento, rutaarchivo, fum)
            SELECT ped.pedido, d.renglon, d.articulo, d.concepto, ped.id_empresa, ped.id_sucursal, coalesce(d.cantidad, 0),
                   coalesce(d.cantidad, 0), coalesce(d.subtotal, 0), coalesce(d.impuestos, 0), coalesce(d.ret, 0),
                   coalesce(d.retenciones, 0), coalesce(d.total, 0), coalesce(d.iva, 0), d.folioticket, d.cve_documento,
                   d.colrutafile, d.fecha
              FROM unnest(stemp) d;
            IF EXISTS (SELECT 1 FROM dbo.pedidosdet WHERE pedido = ped.pedido) THEN
                UPDATE dbo.pedidos SET compensacion = (SELECT sum(recibida) FROM dbo.pedidosdet WHERE pedido = ped.pedido)::text
                 WHERE pedido = ped.pedido;
            END IF;
        END IF;
        msg := 'Solicitud ' || ped.pedido || ' modificada.';
    ELSIF sabc IN ('4', '8') THEN
        IF ped.estatus NOT IN ('Captura', 'Confirmado') THEN
            ierror := 1; msg := 'La solicitud ' || ped.pedido || ' está ' || lower(ped.estatus::text) || ', no se puede cancelar.'; RETURN;
        END IF;
        UPDATE dbo.pedidos SET estatus = 'Cancelado', tempaccion = 'CANCELADO' WHERE pedido = ped.pedido;
        msg := 'Solicitud ' || ped.pedido || ' cancelada.';
    ELSIF sabc = '5' THEN
        IF ped.estatus <> 'Actualizad' THEN
            ierror := 1; msg := 'La solicitud ' || ped.pedido || ' no está finalizada.'; RETURN;
        END IF;
        UPDATE dbo.pedidos SET estatus = 'Confirmado', tempaccion = 'FINALIZAR' WHERE pedido = ped.pedido;
        msg := 'Solicitud ' || ped.pedido || ' regresada a Confirmado.';
    ELSE
        ierror := 1; msg := 'Operación desconocida: ' || coalesce(sabc, '');
    END IF;
END $$;

-- acf.Confirmar_pedidos: CONFIRMAR takes a request in Captura to Confirmado (its litres count as
-- spent), FINALIZAR a confirmed one to Actualizad (the real litres are its tickets', if any).
CREATE FUNCTION acf.confirmar_pedidos(spedido text, susuario text DEFAULT NULL, sestatus text DEFAULT NULL,
                                      OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
DECLARE
    ped dbo.pedidos%ROWTYPE;
BEGIN
    ierror := 0;
    SELECT * INTO ped FROM dbo.pedidos WHERE pedido = spedido AND tipo = 'COMBUSTIBLE';
    IF NOT FOUND THEN
        ierror := 1; msg := 'No existe la solicitud ' || coalesce(spedido, '') || '.'; RETURN;
    END IF;
    IF upper(sestatus) = 'CONFIRMAR' AND ped.estatus = 'Captura' THEN
        UPDATE dbo.pedidos SET estatus = 'Confirmado', tempaccion = 'FINALIZAR', compensacion = cantidad::text, comprador = susuario
         WHERE pedido = ped.pedido;
        msg := 'Solicitud ' || ped.pedido || ' confirmada.';
    ELSIF upper(sestatus) = 'FINALIZAR' AND ped.estatus = 'Confirmado' THEN
        UPDATE dbo.pedidos SET estatus = 'Actualizad', tempaccion = 'FINALIZADO',
               compensacion = coalesce((SELECT sum(recibida) FROM dbo.pedidosdet WHERE pedido = ped.pedido)::text, compensacion)
         WHERE pedido = ped.pedido;
        msg := 'Solicitud ' || ped.pedido || ' finalizada.';
    ELSE
        ierror := 1; msg := 'La solicitud ' || ped.pedido || ' está en ' || ped.estatus || ', no se puede ' || lower(coalesce(sestatus, '')) || '.';
    END IF;
END $$;

-- acf.ABC_Odometros: Opcion 1 the request (vehicle, employee, litres, odometer before and after);
-- 2 the vehicle's later requests (pedido, fecha, solicita, odometer before, after); 3 saves the rows
-- of @pedidosModifcar (pedido, before, after, fix "SI"/"NO" on the first row): with "SI" the
-- vehicle's odometer becomes the first row's new reading.
CREATE FUNCTION acf.abc_odometros(pedido text, opcion int, pedidosmodifcar acf.t_campos[] DEFAULT '{}',
                                  OUT ierror int, OUT msg text, OUT rs refcursor)
LANGUAGE plpgsql AS $$
DECLARE
    ped dbo.pedidos%ROWTYPE;
    r acf.t_campos;
BEGIN
    ierror := 0; msg := '';
    SELECT * INTO ped FROM dbo.pedidos p WHERE p.pedido = abc_odometros.pedido AND p.tipo = 'COMBUSTIBLE';
    IF opcion = 1 THEN
        OPEN rs FOR SELECT concat(v.nombre, ' - ', v.modelo) AS vehiculo, p.solicita AS empleado, p.cantidad AS litros,
                           p.odometro_anterior AS odometro_anterior, p.observ1 AS odometro_nuevo
                      FROM dbo.pedidos p LEFT JOIN acf.vehiculos v ON p.referencia = v.id_vehiculo::text
                     WHERE p.pedido = ped.pedido;
    ELSIF opcion = 2 THEN
        OPEN rs FOR SELECT p.pedido AS pedido, p.fecha AS fecha, p.solicita AS solicita,
                           p.odometro_anterior AS odometro_anterior, p.observ1 AS odometro_nuevo
                      FROM dbo.pedidos p
                     WHERE p.tipo = 'COMBUSTIBLE' AND p.referencia = ped.referencia AND p.estatus <> 'Cancelado'
                       AND p.fecha > ped.fecha AND p.pedido <> ped.pedido
                     ORDER BY p.fecha;
    ELSIF opcion = 3 THEN
        FOREACH r IN ARRAY pedidosmodifcar LOOP
            UPDATE dbo.pedidos p SET odometro_anterior = r.campo2::numeric, observ1 = r.campo3
             WHERE p.pedido = r.campo1 AND p.tipo = 'COMBUSTIBLE';
        END LOOP;
        IF pedidosmodifcar[1].campo4 = 'SI' THEN
            UPDATE acf.vehiculos v SET kilometraje = pedidosmodifcar[1].campo3::numeric, fum = LOCALTIMESTAMP
             WHERE v.id_vehiculo::text = ped.referencia;
        END IF;
        msg := 'Kilometrajes actualizados';
        OPEN rs FOR SELECT ierror AS ierror, msg AS msg;
    ELSE
        ierror := 1; msg := 'Opción desconocida';
        OPEN rs FOR SELECT ierror AS ierror, msg AS msg;
    END IF;
END $$;

-- acf.ABC_ActivosFIjos: Accion 1 adds an asset of category Categoria (its type names the table)
-- from the first row of @Tabla, 2 changes asset IdEspecifico, 3 sets its estado to ModEstatus.
CREATE FUNCTION acf.abc_activosfijos(categoria int, accion int, idespecifico int DEFAULT NULL, modestatus text DEFAULT NULL,
                                     tabla acf.t_activo[] DEFAULT '{}', OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
DECLARE
    t text;
    d acf.t_activo;
    nuevo int;
BEGIN
    ierror := 0;
    SELECT tp.tabla INTO t FROM acf.categoriaactivosfijos c JOIN acf.tipoactivosfijos tp ON tp.id_tipoaf = c.id_tipoaf
     WHERE c.id_categoriaaf = categoria;
    IF t IS NULL THEN
        ierror := 1; msg := 'No existe la categoría ' || coalesce(categoria::text, '') || '.'; RETURN;
    END IF;
    d := tabla[1];
    IF accion IN (1, 2) AND d IS NULL THEN
        ierror := 1; msg := 'No se recibieron los datos del activo.'; RETURN;
    END IF;
    IF accion = 1 THEN
        EXECUTE format('INSERT INTO %s (empresa, sucursal, nombre, id_categoria, marca, modelo, serie, descripcion, costocompra, '
                       'fechacompra, estado, usuario, fum) VALUES ($1, $2, $3, $4, $5, $6, $7, $8, coalesce($9, 0), $10, '
                       'coalesce($11, 1), $12, LOCALTIMESTAMP) RETURNING id_actf', t)
            INTO nuevo
            USING d.nv1, d.nv2, d.nv3, categoria, d.nv4, d.nv5, d.nv6, d.te1, d.de1, d.da1, d.in3, d.nv8;
        IF t = 'acf.vehiculos' THEN
            UPDATE acf.vehiculos SET placas = coalesce(d.nv7, ''), año = d.in1, numeroeconomico = d.in2,
                   kilometraje = coalesce(d.de2, 0) WHERE id_actf = nuevo;
        END IF;
        msg := 'Activo ' || nuevo || ' guardado.';
    ELSIF accion IN (2, 3) THEN
        EXECUTE format('SELECT id_actf FROM %s WHERE id_actf = $1', t) INTO nuevo USING idespecifico;
        IF nuevo IS NULL THEN
            ierror := 1; msg := 'No existe el activo ' || coalesce(idespecifico::text, '') || '.'; RETURN;
        END IF;
        IF accion = 3 THEN
            EXECUTE format('UPDATE %s SET estado = $1::int, fum = LOCALTIMESTAMP WHERE id_actf = $2', t) USING modestatus, idespecifico;
        ELSE
            EXECUTE format('UPDATE %s SET empresa = $1, sucursal = $2, nombre = $3, id_categoria = $4, marca = $5, modelo = $6, '
                           'serie = $7, descripcion = $8, costocompra = coalesce($9, 0), fechacompra = $10, estado = coalesce($11, estado), '
                           'usuario = $12, fum = LOCALTIMESTAMP WHERE id_actf = $13', t)
                USING d.nv1, d.nv2, d.nv3, categoria, d.nv4, d.nv5, d.nv6, d.te1, d.de1, d.da1, d.in3, d.nv8, idespecifico;
            IF t = 'acf.vehiculos' THEN
                UPDATE acf.vehiculos SET placas = coalesce(d.nv7, ''), año = d.in1, numeroeconomico = d.in2,
                       kilometraje = coalesce(d.de2, kilometraje) WHERE id_actf = idespecifico;
            END IF;
        END IF;
        msg := 'Activo ' || idespecifico || ' modificado.';
    ELSE
        ierror := 1; msg := 'Acción desconocida: ' || coalesce(accion::text, '');
    END IF;
END $$;

-- acf.Cons_ActivosFIjos: the assets of type IdTipo (1-8): Variable1 one asset (0 all), Variable2 a
-- category (0 all), Variable3 a customer (only the machines placed with it; '' all), Variable4 part
-- of the name ('' all).
CREATE FUNCTION acf.cons_activosfijos(idtipo int, variable1 int DEFAULT 0, variable2 int DEFAULT 0, variable3 text DEFAULT '',
                                      variable4 text DEFAULT '', usario text DEFAULT NULL,
                                      OUT ierror int, OUT msg text, OUT rs refcursor)
LANGUAGE plpgsql AS $$
DECLARE
    t text;
BEGIN
    ierror := 0; msg := '';
    SELECT tabla INTO t FROM acf.tipoactivosfijos WHERE id_tipoaf = idtipo;
    IF t IS NULL THEN
        ierror := 1; msg := 'No existe el tipo de activo ' || coalesce(idtipo::text, '');
        OPEN rs FOR SELECT 1 AS id_actf WHERE false;
        RETURN;
    END IF;
    OPEN rs FOR EXECUTE format(
        'SELECT a.id_actf AS "ID_ActF", a.nombre AS "Nombre", c.nombre AS "Categoria", a.empresa AS "Empresa", '
        'a.sucursal AS "Sucursal", a.marca AS "Marca", a.modelo AS "Modelo", a.serie AS "Serie", a.costocompra AS "CostoCompra", '
        'e.nombre AS "Estatus", m.id_cliente AS "Cliente" '
        'FROM %s a LEFT JOIN acf.categoriaactivosfijos c ON c.id_categoriaaf = a.id_categoria '
        'LEFT JOIN acf.estatus e ON e.id_estatus = a.estado '
        'LEFT JOIN acf.maq_eqpo m ON m.id_maquinaria = a.id_actf AND $3 <> '''' '
        'WHERE ($1 = 0 OR a.id_actf = $1) AND ($2 = 0 OR a.id_categoria = $2) '
        'AND (coalesce($3, '''') = '''' OR m.id_cliente = $3) AND a.nombre ILIKE ''%%'' || coalesce($4, '''') || ''%%'' '
        'ORDER BY a.id_actf', t)
        USING coalesce(variable1, 0), coalesce(variable2, 0), coalesce(variable3, '')::citext, variable4;
END $$;

-- acf.Cons_ActivosFIjos_Vehiculos: vehicles with their current driver. Estatus a vehicle estado
-- (0 all), NumEc a number (0 all), the texts parts ('' all).
CREATE FUNCTION acf.cons_activosfijos_vehiculos(empleado text DEFAULT '', estatus int DEFAULT 0, nomveh text DEFAULT '',
                                                placas text DEFAULT '', numec int DEFAULT 0, sucursal text DEFAULT '',
                                                usario text DEFAULT NULL, OUT ierror int, OUT msg text, OUT rs refcursor)
LANGUAGE plpgsql AS $$
BEGIN
    ierror := 0; msg := '';
    OPEN rs FOR
        SELECT v.id_actf AS "ID_ActF", v.id_vehiculo AS "ID_Vehiculo", v.nombre AS "Nombre", v.marca AS "Marca",
               v.modelo AS "Modelo", v.placas AS "Placas", v.año AS "Año", v.numeroeconomico AS "NumeroEconomico",
               v.sucursal AS "Sucursal", v.kilometraje AS "Kilometraje", e.nombre AS "Empleado", es.nombre AS "Estatus"
          FROM acf.vehiculos v
          LEFT JOIN acf.relacionesvehiculos r ON r.id_vehiculo = v.id_vehiculo AND r.estatus IN ('Asignado', 'En revisión')
          LEFT JOIN dbo.nom_empleados e ON e.id_empleado = r.id_empleado
          LEFT JOIN acf.estatus es ON es.id_estatus = v.estado
         WHERE (coalesce(cons_activosfijos_vehiculos.estatus, 0) = 0 OR v.estado = cons_activosfijos_vehiculos.estatus)
           AND (coalesce(numec, 0) = 0 OR v.numeroeconomico = numec)
           AND concat(v.nombre, ' - ', v.marca, ', ', v.modelo) ILIKE '%' || coalesce(nomveh, '') || '%'
           AND v.placas ILIKE '%' || coalesce(cons_activosfijos_vehiculos.placas, '') || '%'
           AND coalesce(v.sucursal, '') ILIKE '%' || coalesce(cons_activosfijos_vehiculos.sucursal, '') || '%'
           AND (coalesce(empleado, '') = '' OR e.nombre ILIKE '%' || empleado || '%')
         ORDER BY v.id_actf;
END $$;

-- acf.Cons_ActivosFIjos_RelacionVehiculos: the vehicle assignments; Estatus '' or 'TODOS' all.
CREATE FUNCTION acf.cons_activosfijos_relacionvehiculos(empleado text DEFAULT '', estatus text DEFAULT '', nomveh text DEFAULT '',
                                                        placas text DEFAULT '', numec int DEFAULT 0, sucursal text DEFAULT '',
                                                        usario text DEFAULT NULL, OUT ierror int, OUT msg text, OUT rs refcursor)
LANGUAGE plpgsql AS $$
BEGIN
    ierror := 0; msg := '';
    OPEN rs FOR
        SELECT r.id_relacion AS "Relacion", r.sucursal AS "Sucursal", concat(v.nombre, ' - ', v.marca, ', ', v.modelo) AS "Vehiculo",
               v.placas AS "Placas", v.numeroeconomico AS "NumeroEconomico", e.nombre AS "Empleado",
               CASE WHEN r.tipo = 1 THEN 'Continuo' ELSE 'Prestamo' END AS "Tipo", r.estatus AS "Estatus",
               r.fechaasignacion AS "FechaAsignacion"
          FROM acf.relacionesvehiculos r
          LEFT JOIN acf.vehiculos v ON v.id_vehiculo = r.id_vehiculo
          LEFT JOIN dbo.nom_empleados e ON e.id_empleado = r.id_empleado
         WHERE (coalesce(cons_activosfijos_relacionvehiculos.estatus, '') IN ('', 'TODOS') OR r.estatus = cons_activosfijos_relacionvehiculos.estatus::citext)
           AND (coalesce(numec, 0) = 0 OR v.numeroeconomico = numec)
           AND concat(v.nombre, ' - ', v.marca, ', ', v.modelo) ILIKE '%' || coalesce(nomveh, '') || '%'
           AND coalesce(v.placas, '') ILIKE '%' || coalesce(cons_activosfijos_relacionvehiculos.placas, '') || '%'
           AND coalesce(r.sucursal, '') ILIKE '%' || coalesce(cons_activosfijos_relacionvehiculos.sucursal, '') || '%'
           AND coalesce(e.nombre, '') ILIKE '%' || coalesce(empleado, '') || '%'
         ORDER BY r.id_relacion;
END $$;

-- acf.historialCliente: the machines placed with a customer in the last Meses months (0 all).
CREATE FUNCTION acf.historialcliente(id_empresa_i text, id_cliente_i text, meses int DEFAULT 0)
RETURNS TABLE ("Maquinaria" int, "Nombre" citext, "Serie" citext, "CostoCompra" numeric, "Fecha" timestamp)
LANGUAGE sql AS $$
    SELECT m.id_actf, m.nombre, m.serie, m.costocompra, me.fecha
      FROM acf.maq_eqpo me JOIN acf.maquinaria m ON m.id_actf = me.id_maquinaria
     WHERE me.id_cliente = id_cliente_i::citext AND (m.empresa IS NULL OR m.empresa = id_empresa_i::citext)
       AND (coalesce(meses, 0) = 0 OR me.fecha >= LOCALTIMESTAMP - make_interval(months => meses))
     ORDER BY me.fecha DESC
$$;

-- acf.importarFolios_Portal: the portal's tickets of a supplier (sTemp: folio, fecha, litros,
-- precio_unitario, total); the VAT is taken out of the total at sTasaIva. Folios already imported
-- are left as they are.
CREATE FUNCTION acf.importarfolios_portal(sidempresa text, sproveedor text, stasaiva int DEFAULT 16,
                                          stemp acf.t_portal[] DEFAULT '{}', OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
DECLARE
    n int;
BEGIN
    ierror := 0;
    INSERT INTO acf.portal_conciliaciones_gasolians (id_empresa, folio, provedor, fecha, precio_unitario, litros, subtotal, iva,
                                                     total, tasa_iva)
    SELECT sidempresa, d.folio, sproveedor, d.fecha, coalesce(d.precio_unitario, 0), coalesce(d.litros, 0),
           round(coalesce(d.total, 0) / (1 + coalesce(stasaiva, 0) / 100.0), 4),
           coalesce(d.total, 0) - round(coalesce(d.total, 0) / (1 + coalesce(stasaiva, 0) / 100.0), 4),
           coalesce(d.total, 0), coalesce(stasaiva, 0)
      FROM unnest(stemp) d
     WHERE d.folio IS NOT NULL
    ON CONFLICT (id_empresa, folio) DO NOTHING;
    GET DIAGNOSTICS n = ROW_COUNT;
    msg := 'Se importaron ' || n || ' folios de ' || coalesce(array_length(stemp, 1), 0) || '.';
END $$;

-- acf.Elimina_Datos_Portal: removes a portal ticket that is not reconciled.
CREATE FUNCTION acf.elimina_datos_portal(sfolio int, OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
DECLARE
    p acf.portal_conciliaciones_gasolians%ROWTYPE;
BEGIN
    ierror := 0;
    SELECT * INTO p FROM acf.portal_conciliaciones_gasolians WHERE folio = sfolio;
    IF NOT FOUND THEN
        ierror := 1; msg := 'No existe el folio ' || sfolio || '.'; RETURN;
    END IF;
    IF coalesce(p.folio_con, 0) > 0 THEN
        ierror := 1; msg := 'El folio ' || sfolio || ' está conciliado, no se puede eliminar.'; RETURN;
    END IF;
    DELETE FROM acf.portal_conciliaciones_gasolians WHERE movimiento = p.movimiento;
    msg := 'Folio ' || sfolio || ' eliminado.';
END $$;

-- Reconciles one pending portal ticket with the request ticket of the same folio (pedidosdet.tyc);
-- returns the request, or NULL when there is none.
CREATE FUNCTION acf.concilia_folio(p acf.portal_conciliaciones_gasolians, usuario text, fechapoliza timestamp) RETURNS text
LANGUAGE plpgsql AS $$
DECLARE
    ped text;
BEGIN
    SELECT d.pedido INTO ped
      FROM dbo.pedidosdet d JOIN dbo.pedidos x ON x.pedido = d.pedido
     WHERE x.tipo = 'COMBUSTIBLE' AND x.id_empresa = p.id_empresa AND x.estatus <> 'Cancelado' AND d.tyc = p.folio::text
       AND NOT EXISTS (SELECT 1 FROM acf.portal_conciliaciones_gasolians o
                        WHERE o.pedido = d.pedido AND o.folio = p.folio AND coalesce(o.folio_con, 0) > 0)
     LIMIT 1;
    IF ped IS NULL THEN RETURN NULL; END IF;
    UPDATE acf.portal_conciliaciones_gasolians
       SET folio_con = nextval('acf.seq_conciliaciones'), pedido = ped, usuario = concilia_folio.usuario,
           fecha_conciliacion = coalesce(fechapoliza, LOCALTIMESTAMP)
     WHERE movimiento = p.movimiento;
    RETURN ped;
END $$;

-- acf.ConciliacionCombustible: reconciles the portal ticket sFolio.
CREATE FUNCTION acf.conciliacioncombustible(sfolio int, id_empresa text, id_usuario text, fechapoliza timestamp DEFAULT NULL,
                                            OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
DECLARE
    p acf.portal_conciliaciones_gasolians%ROWTYPE;
    ped text;
BEGIN
    ierror := 0;
    SELECT * INTO p FROM acf.portal_conciliaciones_gasolians x WHERE x.folio = sfolio AND x.id_empresa = conciliacioncombustible.id_empresa::citext;
    IF NOT FOUND THEN
        ierror := 1; msg := 'No existe el folio ' || sfolio || ' en el portal.'; RETURN;
    END IF;
    IF coalesce(p.folio_con, 0) > 0 THEN
        ierror := 1; msg := 'El folio ' || sfolio || ' ya está conciliado.'; RETURN;
    END IF;
    ped := acf.concilia_folio(p, id_usuario, fechapoliza);
    IF ped IS NULL THEN
        ierror := 1; msg := 'Ninguna solicitud tiene el ticket con folio ' || sfolio || '.'; RETURN;
    END IF;
    msg := 'Folio ' || sfolio || ' conciliado con la solicitud ' || ped || '.';
END $$;

-- acf.ConciliacionAutomatica: reconciles every pending portal ticket of the company that a request
-- has; @todosFolios lists them.
CREATE FUNCTION acf.conciliacionautomatica(id_empresa text, id_usuario text, fechapoliza timestamp DEFAULT NULL,
                                           OUT ierror int, OUT msg text, OUT todosfolios text)
LANGUAGE plpgsql AS $$
DECLARE
    p acf.portal_conciliaciones_gasolians%ROWTYPE;
    lista text[] := '{}';
BEGIN
    ierror := 0;
    FOR p IN SELECT * FROM acf.portal_conciliaciones_gasolians x
              WHERE x.id_empresa = conciliacionautomatica.id_empresa::citext AND coalesce(x.folio_con, 0) = 0 ORDER BY x.folio LOOP
        IF acf.concilia_folio(p, id_usuario, fechapoliza) IS NOT NULL THEN
            lista := lista || p.folio::text;
        END IF;
    END LOOP;
    todosfolios := array_to_string(lista, ', ');
    msg := 'Se conciliaron ' || coalesce(array_length(lista, 1), 0) || ' folios.';
END $$;

-- acf.desconciliar_folios: undoes the reconciliation of the portal ticket sFolio.
CREATE FUNCTION acf.desconciliar_folios(sfolio int, sid_usuario text DEFAULT NULL, OUT ierror int, OUT msg text)
LANGUAGE plpgsql AS $$
BEGIN
    ierror := 0;
    UPDATE acf.portal_conciliaciones_gasolians SET folio_con = NULL, pedido = NULL, fecha_conciliacion = NULL, usuario = sid_usuario
     WHERE folio = sfolio AND coalesce(folio_con, 0) > 0;
    IF NOT FOUND THEN
        ierror := 1; msg := 'El folio ' || sfolio || ' no está conciliado.'; RETURN;
    END IF;
    msg := 'Folio ' || sfolio || ' desconciliado.';
END $$;

-- acf.InfoParaConciliar: Opcion 1 the portal's tickets, 2 the requests' tickets, of a supplier
-- ('' or '0' all) between two dates; sFolio one folio (0 all); conciliados 0 pending, 1 reconciled,
-- any other all.
CREATE FUNCTION acf.infoparaconciliar(id_empresa text, id_proveedor text DEFAULT '', sfolio int DEFAULT 0,
                                      fecha_inicio text DEFAULT NULL, fecha_fin text DEFAULT NULL,
                                      conciliados int DEFAULT 2, opcion int DEFAULT 1, OUT rs refcursor)
LANGUAGE plpgsql AS $$
DECLARE
    f1 timestamp := coalesce(nullif(fecha_inicio, '')::timestamp, '-infinity');
    f2 timestamp := coalesce(nullif(fecha_fin, '')::timestamp, 'infinity');
BEGIN
    IF opcion = 1 THEN
        OPEN rs FOR
            SELECT x.folio AS "Folio", x.fecha AS "Fecha", x.provedor AS "Proveedor", x.litros AS "Litros", x.total AS "Total",
                   coalesce(x.folio_con, 0) AS "Folio_con", x.pedido AS "Pedido"
              FROM acf.portal_conciliaciones_gasolians x
             WHERE x.id_empresa = infoparaconciliar.id_empresa::citext
               AND (coalesce(id_proveedor, '') IN ('', '0') OR x.provedor = id_proveedor::citext)
               AND (coalesce(sfolio, 0) = 0 OR x.folio = sfolio) AND x.fecha BETWEEN f1 AND f2
               AND (conciliados NOT IN (0, 1) OR (conciliados = 1) = (coalesce(x.folio_con, 0) > 0))
             ORDER BY x.folio;
    ELSE
        OPEN rs FOR
            SELECT p.pedido AS "Pedido", p.solicita AS "Solicita", d.fum AS "Fecha", d.tyc AS "Folio", d.recibida AS "Litros",
                   d.total AS "Total",
                   CASE WHEN EXISTS (SELECT 1 FROM acf.portal_conciliaciones_gasolians o
                                      WHERE o.pedido = p.pedido AND o.folio::text = d.tyc AND coalesce(o.folio_con, 0) > 0)
                        THEN 'SI' ELSE 'NO' END AS "Conciliado"
              FROM dbo.pedidos p JOIN dbo.pedidosdet d ON d.pedido = p.pedido
             WHERE p.tipo = 'COMBUSTIBLE' AND p.id_empresa = infoparaconciliar.id_empresa::citext AND p.estatus <> 'Cancelado'
               AND (coalesce(id_proveedor, '') IN ('', '0') OR p.proveedor = id_proveedor::citext)
               AND (coalesce(sfolio, 0) = 0 OR d.tyc = sfolio::text) AND coalesce(d.fum, p.fecha) BETWEEN f1 AND f2
             ORDER BY p.pedido, d.renglon;
    END IF;
END $$;

-- ---- seed data ----
INSERT INTO dbo.validaciones (encabezado, activo) VALUES ('Es Midaza', false);

INSERT INTO dbo.tablas (id_empresa, tabla, clave, descripcion, campo1) VALUES
    ('EAGLE', 'PROVEDORESGASOLINAS', '1', 'GASNGO', 'ACTIVO'),
    ('EAGLE', 'PROVEDORESGASOLINAS', '2', 'SI VALE', 'ACTIVO'),
    ('EAGLE', 'PROVEDORESGASOLINAS', '3', 'GASOLINERA CERRADA', 'INACTIVO');

INSERT INTO dbo.nom_empleados (id_empleado, nombre, id_sucursal) VALUES
    (101, 'JUAN PEREZ LOPEZ', 'MTY'), (102, 'MARIA GARZA SALINAS', 'MTY'), (103, 'PEDRO RAMIREZ DIAZ', 'GDL');

INSERT INTO dbo.series (id_empresa, serie, fechainicio, fechafin) VALUES ('EAGLE', 'GAS', '2024-01-01', '2030-12-31');

INSERT INTO acf.tipoactivosfijos (id_tipoaf, nombre, tabla) VALUES
    (1, 'TERRENOS Y BIENES RAICES', 'acf.terrbienesraices'), (2, 'MAQUINARIA', 'acf.maquinaria'),
    (3, 'MOBILIARIO', 'acf.mobiliario'), (4, 'VEHICULOS', 'acf.vehiculos'), (5, 'ALMACENAMIENTO', 'acf.almacenamiento'),
    (6, 'SEGURIDAD', 'acf.seguridad'), (7, 'HERRAMIENTAS', 'acf.herramientas'), (8, 'EQUIPO DE COMPUTO', 'acf.equipocomputo');
INSERT INTO acf.categoriaactivosfijos (nombre, id_tipoaf) VALUES
    ('CAMIONETA', 4), ('AUTOMOVIL', 4), ('MONTACARGAS', 2), ('ESCRITORIO', 3), ('LAPTOP', 8);
INSERT INTO acf.estatus (id_estatus, nombre) VALUES (1, 'Activo'), (2, 'En reparación'), (3, 'Baja');
INSERT INTO acf.relacionesestatus (id_rel, nombre, descripcion) VALUES
    (1, 'Asignado', 'En uso por el responsable'), (2, 'Devuelto', 'Regresado al almacén'), (3, 'Historial', 'Relación anterior');

INSERT INTO acf.vehiculos (empresa, sucursal, nombre, id_categoria, marca, modelo, placas, año, numeroeconomico, kilometraje, usuario, fum) VALUES
    ('EAGLE', 'MTY', 'HILUX', 1, 'TOYOTA', '2022', 'RST-123-A', 2022, 11, 45000, 'ROOT', LOCALTIMESTAMP),
    ('EAGLE', 'MTY', 'AVEO', 2, 'CHEVROLET', '2021', 'PLM-456-B', 2021, 12, 80000, 'ROOT', LOCALTIMESTAMP),
    ('EAGLE', 'GDL', 'NP300', 1, 'NISSAN', '2020', 'JAL-789-C', 2020, 13, 120000, 'ROOT', LOCALTIMESTAMP);
INSERT INTO acf.relacionesvehiculos (id_vehiculo, id_empleado, tipo, uso, oxxogas, sivale, fechaasignacion, estatus, fechafum, usuariofum, sucursal) VALUES
    (1, 101, 1, 'Personal', '', '', LOCALTIMESTAMP, 'Asignado', LOCALTIMESTAMP, 'ROOT', 'MTY'),
    (2, 102, 1, 'Personal', '', '', LOCALTIMESTAMP, 'Asignado', LOCALTIMESTAMP, 'ROOT', 'MTY');

-- Each employee's litres for every month of the current year.
INSERT INTO acf.vehiculos_presupuesto (id_empleado, anio, mes, litrospresupuesto)
SELECT e.id, extract(year FROM LOCALTIMESTAMP)::int, m.mes, e.litros
  FROM (VALUES (101, 200), (102, 150), (103, 300)) AS e (id, litros)
 CROSS JOIN unnest(ARRAY['Enero', 'Febrero', 'Marzo', 'Abril', 'Mayo', 'Junio', 'Julio', 'Agosto', 'Septiembre',
                         'Octubre', 'Noviembre', 'Diciembre']) AS m (mes);
