-- The CFDI of transfer of a posted transfer and its Carta Porte (FrmTraspasos,
-- FrmTrasladoCartaPorte and the classes of src/CreacionCartaPorte). The XML is built from the
-- stored data and kept; it is not stamped.

-- The SAT catalogues the Carta Porte capture offers (a small part of each).
CREATE TABLE ccp.satlugares (pais citext NOT NULL, estado citext NOT NULL DEFAULT '', municipio citext NOT NULL DEFAULT '',
    codigopostal citext NOT NULL DEFAULT '', descripcion citext NOT NULL);
INSERT INTO ccp.satlugares VALUES
    ('MEX', '', '', '', 'México'),
    ('MEX', 'NLE', '', '', 'Nuevo León'), ('MEX', 'JAL', '', '', 'Jalisco'),
    ('MEX', 'NLE', '039', '', 'Monterrey'), ('MEX', 'JAL', '039', '', 'Guadalajara'),
    ('MEX', 'NLE', '039', '64000', '64000'), ('MEX', 'JAL', '039', '44100', '44100');

-- opcion: 1 transport permits (TipoPermSCT), 2 vehicle configurations (ConfVehicular), 3 units (ClaveUnidad).
CREATE TABLE ccp.satcatalogos (opcion int NOT NULL, clave citext NOT NULL, descripcion citext NOT NULL, PRIMARY KEY (opcion, clave));
INSERT INTO ccp.satcatalogos VALUES
    (1, 'TPAF01', 'Autotransporte Federal de carga general'), (1, 'TPAF02', 'Transporte privado de carga'),
    (2, 'C2', 'Camión Unitario (2 ejes)'), (2, 'C3', 'Camión Unitario (3 ejes)'), (2, 'T3S2', 'Tractocamión Articulado (5 ejes)'),
    (3, 'H87', 'Pieza'), (3, 'XBJ', 'Cubeta'), (3, 'XBA', 'Barril'), (3, 'KGM', 'Kilogramo');
CREATE TABLE ccp.satfiguras (clave citext PRIMARY KEY, descripcion citext NOT NULL);
INSERT INTO ccp.satfiguras VALUES ('01', 'Operador'), ('02', 'Propietario'), ('03', 'Arrendador'), ('04', 'Notificado');
CREATE TABLE ccp.satpartestransporte (clave citext PRIMARY KEY, descripcion citext NOT NULL);
INSERT INTO ccp.satpartestransporte VALUES ('PT01', 'Camión unitario'), ('PT02', 'Camión'), ('PT03', 'Tractocamión'), ('PT04', 'Remolque');

-- opcion: 1 countries, 2 states of pais, 3 municipalities of estado, 4 postal codes of municipio.
CREATE FUNCTION ccp.catalogosatubicaciones(parcadpais text, parcadestado text, parcadmunicipio text, parcadlocalidad text,
    parcadcodigopostal text, parnumopcion int)
RETURNS TABLE (clave text, descripcion text) LANGUAGE sql STABLE AS $$
    SELECT CASE parnumopcion WHEN 1 THEN pais WHEN 2 THEN estado WHEN 3 THEN municipio ELSE codigopostal END, descripcion
    FROM ccp.satlugares
    WHERE (parnumopcion = 1 AND estado = '')
       OR (parnumopcion = 2 AND pais = parcadpais AND estado <> '' AND municipio = '')
       OR (parnumopcion = 3 AND pais = parcadpais AND estado = parcadestado AND municipio <> '' AND codigopostal = '')
       OR (parnumopcion = 4 AND pais = parcadpais AND estado = parcadestado AND municipio = parcadmunicipio AND codigopostal <> '')
    ORDER BY 2;
$$;

CREATE FUNCTION ccp.catalogossat(parnumopcion int, parcadsugerencia text)
RETURNS TABLE (clave text, descripcion text) LANGUAGE sql STABLE AS $$
    SELECT clave, descripcion FROM ccp.satcatalogos
    WHERE opcion = parnumopcion AND (clave || ' ' || descripcion) ILIKE '%' || coalesce(parcadsugerencia, '') || '%'
    ORDER BY clave;
$$;

CREATE FUNCTION ccp.partetransportecatalogo() RETURNS TABLE (clave text, descripcion text) LANGUAGE sql STABLE AS $$
    SELECT clave, descripcion FROM ccp.satpartestransporte ORDER BY clave;
$$;

CREATE FUNCTION ccp.catalogofiguras() RETURNS TABLE (clave text, descripcion text) LANGUAGE sql STABLE AS $$
    SELECT clave, descripcion FROM ccp.satfiguras ORDER BY clave;
$$;

-- opcion as in ccp.catalogossat; 4 a figure, 5 a transport part.
CREATE FUNCTION ccp.descripcionescatalogos(parcadclave text, parnumopcion int, OUT parcaddescripcion text) LANGUAGE sql STABLE AS $$
    SELECT CASE parnumopcion
        WHEN 4 THEN (SELECT descripcion FROM ccp.satfiguras WHERE clave = parcadclave)
        WHEN 5 THEN (SELECT descripcion FROM ccp.satpartestransporte WHERE clave = parcadclave)
        ELSE (SELECT descripcion FROM ccp.satcatalogos WHERE opcion = parnumopcion AND clave = parcadclave) END;
$$;

-- A Carta Porte: one per movement of a company; llave is its generated key (CP + number).
CREATE TABLE ccp.cartasporte (
    id serial PRIMARY KEY,
    llave citext GENERATED ALWAYS AS ('CP' || lpad(id::text, 6, '0')) STORED UNIQUE,
    id_empresa citext NOT NULL,
    movimiento citext NOT NULL,
    tipo citext NOT NULL,
    id_cliente citext NOT NULL,
    fecha timestamp NOT NULL DEFAULT LOCALTIMESTAMP,
    id_usuario citext,
    UNIQUE (id_empresa, movimiento));

-- The goods of a Carta Porte.
CREATE TABLE ccp.mercancias (
    id bigserial PRIMARY KEY,
    llave citext NOT NULL,
    esarticulointerno boolean NOT NULL DEFAULT false,
    claveprodserv citext NOT NULL DEFAULT '',
    familiasat citext NOT NULL DEFAULT '',
    id_empresa citext NOT NULL DEFAULT '',
    articulo citext NOT NULL DEFAULT '',
    descripcion citext NOT NULL DEFAULT '',
    cantidad numeric(18,4) NOT NULL DEFAULT 0,
    claveunidad citext NOT NULL DEFAULT '',
    unidad citext NOT NULL DEFAULT '',
    dimensiones citext NOT NULL DEFAULT '',
    espulgadas boolean NOT NULL DEFAULT false,
    escentimetros boolean NOT NULL DEFAULT true,
    requierenodomaterialpeligroso boolean NOT NULL DEFAULT false,
    materialpeligroso boolean NOT NULL DEFAULT false,
    clavematerialpeligroso citext NOT NULL DEFAULT '',
    embalaje citext NOT NULL DEFAULT '',
    descripcionembalaje citext NOT NULL DEFAULT '',
    peso numeric(18,4) NOT NULL DEFAULT 0,
    valor numeric(18,4) NOT NULL DEFAULT 0,
    importada boolean NOT NULL DEFAULT false,
    pedimento citext NOT NULL DEFAULT '',
    fraccionarancelaria citext NOT NULL DEFAULT '');

-- Locations (Origen / Destino), operator and transport: the form's fields as key / value pairs,
-- the keys being those of CreacionCartaPorte.Identificadores.
CREATE TABLE ccp.ubicaciones (llave citext NOT NULL, tipo citext NOT NULL, campos jsonb NOT NULL, PRIMARY KEY (llave, tipo));
CREATE TABLE ccp.operadores (llave citext PRIMARY KEY, campos jsonb NOT NULL);
CREATE TABLE ccp.transportes (llave citext PRIMARY KEY, campos jsonb NOT NULL);

-- The Carta Porte of a movement: created on first use.
CREATE FUNCTION ccp.cartaporteobten(parcadempresa text, parcadmovimiento text, parcadtipo text, parcadcliente text,
    parcadusuario text, OUT parcadllave text) LANGUAGE plpgsql AS $$
BEGIN
    SELECT llave INTO parcadllave FROM ccp.cartasporte WHERE id_empresa = parcadempresa AND movimiento = parcadmovimiento;
    IF parcadllave IS NULL THEN
        INSERT INTO ccp.cartasporte (id_empresa, movimiento, tipo, id_cliente, id_usuario)
        VALUES (parcadempresa, parcadmovimiento, parcadtipo, parcadcliente, parcadusuario) RETURNING llave INTO parcadllave;
    END IF;
END $$;

-- The articles of the company's catalogue that a goods line may name.
CREATE FUNCTION ccp.articuloscatalogo(parcadempresa text, parcadusuario text, parcaddescripcionarticulo text, parcadidarticulo text)
RETURNS TABLE (articulo text, descripcion text, claveunidad text, unidad text, peso numeric) LANGUAGE sql STABLE AS $$
    SELECT a.articulo, a.nombre, coalesce(a.c_claveunidad, ''), coalesce(a.unidadvta, ''), a.peso_uvta
    FROM alm.articulos a
    WHERE a.nombre ILIKE '%' || coalesce(parcaddescripcionarticulo, '') || '%'
      AND (coalesce(parcadidarticulo, '') = '' OR a.articulo = parcadidarticulo)
    ORDER BY a.articulo;
$$;

-- The movements chosen for import: company and movement.
CREATE TYPE ccp.t_movimientos AS (id_empresa text, movimiento text);

-- Each chosen movement's lines become goods of the Carta Porte (the TRAENV that sent a request,
-- else the movement's own lines); a movement already imported is not imported twice.
CREATE FUNCTION ccp.movimientosimportar(parcadllavecartaporte text, partabmovtosseleccionados ccp.t_movimientos[],
    OUT parbitopexitosa boolean, OUT parcadmsg text) LANGUAGE plpgsql AS $$
DECLARE n int;
BEGIN
    INSERT INTO ccp.mercancias (llave, esarticulointerno, claveprodserv, id_empresa, articulo, descripcion, cantidad, claveunidad, unidad, peso)
    SELECT parcadllavecartaporte, true, '01010101', d.id_empresa, d.articulo, a.nombre, d.cantidad, coalesce(a.c_claveunidad, ''),
           coalesce(a.unidadvta, ''), d.cantidad * a.peso_uvta
    FROM unnest(partabmovtosseleccionados) t
    JOIN dbo.movtosinvent m ON m.id_empresa = t.id_empresa AND m.movimiento = t.movimiento
    LEFT JOIN dbo.movtosinvent e ON e.id_empresa = m.id_empresa AND e.movimiento = m.movimiento1 AND e.tipo = 'TRAENV'
    JOIN dbo.movtosinventdet d ON d.id_empresa = m.id_empresa AND d.movimiento = coalesce(e.movimiento, m.movimiento)
    JOIN alm.articulos a ON a.articulo = d.articulo
    WHERE NOT EXISTS (SELECT 1 FROM ccp.mercancias x WHERE x.llave = parcadllavecartaporte AND x.id_empresa = d.id_empresa AND x.articulo = d.articulo)
    ORDER BY d.renglon;
    GET DIAGNOSTICS n = ROW_COUNT;
    parbitopexitosa := n > 0;
    parcadmsg := CASE WHEN n > 0 THEN 'Se importaron ' || n || ' mercancías' ELSE 'No hay mercancías por importar' END;
END $$;

CREATE FUNCTION ccp.mercanciasmovimiento(parcadllavegeneradacartaporte text)
RETURNS TABLE (idinterno bigint, articulo text, descripcion text, cantidad numeric, claveunidad text, peso numeric, valor numeric)
LANGUAGE sql STABLE AS $$
    SELECT id, articulo, descripcion, cantidad, claveunidad, peso, valor FROM ccp.mercancias
    WHERE llave = parcadllavegeneradacartaporte ORDER BY id;
$$;

CREATE FUNCTION ccp.mercanciascargamercancia(parnumidinterno bigint) RETURNS SETOF ccp.mercancias LANGUAGE sql STABLE AS $$
    SELECT * FROM ccp.mercancias WHERE id = parnumidinterno;
$$;

-- Saves a goods line: a new one when parnumidinterno is -1, else the line of that id.
CREATE FUNCTION ccp.mercanciaguarda(parcadllavegeneradacartaporte text, parnumidinterno bigint, parbitesarticulointerno boolean,
    parcadprodserv text, parcadfamiliasat text, parcadempresa text, parcadarticulo text, parcaddescripcioninterna text,
    parnumcantidad numeric, parcadclaveunidad text, parcadunidad text, parcaddimensiones text, parbitespulgadas boolean,
    parbitescentimetros boolean, parbitrequierenodomaterialpeligroso boolean, parbitmaterialpeligroso boolean,
    parnumpeso numeric, parnumvalor numeric, parbitmercanciaimportada boolean,
    parcadclavematerialpeligroso text DEFAULT '', parcadembalaje text DEFAULT '', parcaddescripcionembalaje text DEFAULT '',
    parcadpedimento text DEFAULT '', parcadfraccionarancelaria text DEFAULT '',
    OUT parbitopexitosa boolean, OUT parcadmsg text) LANGUAGE plpgsql AS $$
BEGIN
    IF coalesce(parcaddescripcioninterna, '') = '' OR coalesce(parnumcantidad, 0) <= 0 THEN
        parbitopexitosa := false; parcadmsg := 'La mercancía necesita descripción y cantidad'; RETURN;
    END IF;
    IF parnumidinterno = -1 THEN
        INSERT INTO ccp.mercancias (llave, esarticulointerno, claveprodserv, familiasat, id_empresa, articulo, descripcion, cantidad,
            claveunidad, unidad, dimensiones, espulgadas, escentimetros, requierenodomaterialpeligroso, materialpeligroso,
            clavematerialpeligroso, embalaje, descripcionembalaje, peso, valor, importada, pedimento, fraccionarancelaria)
        VALUES (parcadllavegeneradacartaporte, parbitesarticulointerno, parcadprodserv, parcadfamiliasat, parcadempresa, parcadarticulo,
            parcaddescripcioninterna, parnumcantidad, parcadclaveunidad, coalesce(parcadunidad, ''), parcaddimensiones, parbitespulgadas,
            parbitescentimetros, parbitrequierenodomaterialpeligroso, parbitmaterialpeligroso, coalesce(parcadclavematerialpeligroso, ''),
            coalesce(parcadembalaje, ''), coalesce(parcaddescripcionembalaje, ''), parnumpeso, parnumvalor, parbitmercanciaimportada,
            coalesce(parcadpedimento, ''), coalesce(parcadfraccionarancelaria, ''));
    ELSE
        UPDATE ccp.mercancias SET esarticulointerno = parbitesarticulointerno, claveprodserv = parcadprodserv, familiasat = parcadfamiliasat,
            id_empresa = parcadempresa, articulo = parcadarticulo, descripcion = parcaddescripcioninterna, cantidad = parnumcantidad,
            claveunidad = parcadclaveunidad, unidad = coalesce(parcadunidad, ''), dimensiones = parcaddimensiones, espulgadas = parbitespulgadas,
            escentimetros = parbitescentimetros, requierenodomaterialpeligroso = parbitrequierenodomaterialpeligroso,
            materialpeligroso = parbitmaterialpeligroso, clavematerialpeligroso = coalesce(parcadclavematerialpeligroso, ''),
            embalaje = coalesce(parcadembalaje, ''), descripcionembalaje = coalesce(parcaddescripcionembalaje, ''), peso = parnumpeso,
            valor = parnumvalor, importada = parbitmercanciaimportada, pedimento = coalesce(parcadpedimento, ''),
            fraccionarancelaria = coalesce(parcadfraccionarancelaria, '')
        WHERE id = parnumidinterno;
    END IF;
    parbitopexitosa := true; parcadmsg := 'Mercancía guardada';
END $$;

CREATE FUNCTION ccp.mercanciaelimina(parnumid bigint, OUT parbitopexitosa boolean, OUT parcadmsg text) LANGUAGE plpgsql AS $$
BEGIN
    DELETE FROM ccp.mercancias WHERE id = parnumid;
    parbitopexitosa := FOUND;
    parcadmsg := CASE WHEN FOUND THEN 'Mercancía eliminada' ELSE 'La mercancía no existe' END;
END $$;

-- Saves the fields (json [[key, value], ...]) of a location, the operator or the transport.
CREATE FUNCTION ccp.camposjson(pcampos jsonb) RETURNS jsonb LANGUAGE sql IMMUTABLE AS $$
    SELECT coalesce(jsonb_object_agg(c->>0, coalesce(c->>1, '')), '{}') FROM jsonb_array_elements(pcampos) c;
$$;

CREATE FUNCTION ccp.ubicacionguarda(parcadllavecartaporte text, parcadtipo text, partabcampos jsonb,
    OUT parbitopexitosa boolean, OUT parcadmsg text) LANGUAGE plpgsql AS $$
BEGIN
    INSERT INTO ccp.ubicaciones VALUES (parcadllavecartaporte, parcadtipo, ccp.camposjson(partabcampos))
    ON CONFLICT (llave, tipo) DO UPDATE SET campos = EXCLUDED.campos;
    parbitopexitosa := true; parcadmsg := 'Ubicación guardada';
END $$;

CREATE FUNCTION ccp.operadorguarda(parcadllavecartaporte text, partabcampos jsonb,
    OUT parbitopexitosa boolean, OUT parcadmsg text) LANGUAGE plpgsql AS $$
BEGIN
    INSERT INTO ccp.operadores VALUES (parcadllavecartaporte, ccp.camposjson(partabcampos))
    ON CONFLICT (llave) DO UPDATE SET campos = EXCLUDED.campos;
    parbitopexitosa := true; parcadmsg := 'Operador guardado';
END $$;

CREATE FUNCTION ccp.transporteguarda(parcadllavecartaporte text, partabcampos jsonb,
    OUT parbitopexitosa boolean, OUT parcadmsg text) LANGUAGE plpgsql AS $$
BEGIN
    INSERT INTO ccp.transportes VALUES (parcadllavecartaporte, ccp.camposjson(partabcampos))
    ON CONFLICT (llave) DO UPDATE SET campos = EXCLUDED.campos;
    parbitopexitosa := true; parcadmsg := 'Transporte guardado';
END $$;

-- The CFDI of transfer of a movement: CFDT + number; the XML stays empty until it is built.
CREATE TABLE dbo.cfdi_traslados (
    id serial PRIMARY KEY,
    movimiento_cfdi citext GENERATED ALWAYS AS ('CFDT' || lpad(id::text, 6, '0')) STORED UNIQUE,
    id_empresa citext NOT NULL,
    movimiento citext NOT NULL,
    id_cliente citext NOT NULL,
    tipo citext NOT NULL,
    cartaporte int NOT NULL DEFAULT 0,
    llavecartaporte citext,
    xml text NOT NULL DEFAULT '',
    fecha timestamp NOT NULL DEFAULT LOCALTIMESTAMP,
    id_usuario citext,
    UNIQUE (id_empresa, movimiento));

-- Records the CFDI of transfer of a posted movement; with pcartaporte 1 the movement's Carta Porte
-- must have goods, origin and destination, operator and transport.
CREATE FUNCTION dbo.cfdi_insertar_traslado(pempresa text, pcliente text, pmovimiento text, pcartaporte int, ptipo text, pusuario text,
    OUT ierror int, OUT msg text, OUT pmovimiento_cfdi text) LANGUAGE plpgsql AS $$
DECLARE m dbo.movtosinvent; ll text;
BEGIN
    SELECT * INTO m FROM dbo.movtosinvent WHERE id_empresa = pempresa AND movimiento = pmovimiento;
    IF NOT FOUND THEN ierror := 1; msg := 'El movimiento ' || pmovimiento || ' no existe'; RETURN; END IF;
    -- A request counts as posted once the TRAENV that sent it is.
    IF m.estatus <> 'ACTUALIZAD' AND NOT EXISTS (SELECT 1 FROM dbo.movtosinvent e WHERE e.id_empresa = m.id_empresa
           AND e.movimiento = m.movimiento1 AND e.tipo = 'TRAENV' AND e.estatus = 'ACTUALIZAD') THEN
        ierror := 2; msg := 'El movimiento ' || pmovimiento || ' no esta ACTUALIZADO'; RETURN;
    END IF;
    IF EXISTS (SELECT 1 FROM dbo.cfdi_traslados WHERE id_empresa = pempresa AND movimiento = pmovimiento) THEN
        ierror := 3; msg := 'El movimiento ' || pmovimiento || ' ya tiene un Registro de Traslado'; RETURN;
    END IF;
    IF pcartaporte = 1 THEN
        SELECT llave INTO ll FROM ccp.cartasporte WHERE id_empresa = pempresa AND movimiento = pmovimiento;
        IF ll IS NULL OR NOT EXISTS (SELECT 1 FROM ccp.mercancias WHERE llave = ll) THEN
            ierror := 4; msg := 'La Carta Porte no tiene mercancías'; RETURN;
        END IF;
        IF (SELECT count(*) FROM ccp.ubicaciones WHERE llave = ll) < 2 OR NOT EXISTS (SELECT 1 FROM ccp.operadores WHERE llave = ll)
           OR NOT EXISTS (SELECT 1 FROM ccp.transportes WHERE llave = ll) THEN
            ierror := 5; msg := 'La Carta Porte necesita origen, destino, operador y transporte'; RETURN;
        END IF;
    END IF;
    INSERT INTO dbo.cfdi_traslados (id_empresa, movimiento, id_cliente, tipo, cartaporte, llavecartaporte, id_usuario)
    VALUES (pempresa, pmovimiento, pcliente, ptipo, pcartaporte, ll, pusuario) RETURNING movimiento_cfdi INTO pmovimiento_cfdi;
    ierror := 0; msg := '';
END $$;

-- Builds and keeps the XML of a CFDI of transfer (CFDI 4.0, TipoDeComprobante T) with the Carta Porte
-- 3.1 complement when it has one: the issuer is the company, who also receives; the concepts are the
-- movement's lines (of the TRAENV that sent a request) or the Carta Porte's goods.
CREATE FUNCTION dbo.cfdi_crear_xml_tcp(pmovimiento_cfdi text, OUT ierror int, OUT msg text) LANGUAGE plpgsql AS $$
DECLARE c dbo.cfdi_traslados; emp dbo.gob_empresas; m dbo.movtosinvent; conceptos xml; complemento xml; doc xml;
BEGIN
    SELECT * INTO c FROM dbo.cfdi_traslados WHERE movimiento_cfdi = pmovimiento_cfdi;
    IF NOT FOUND THEN ierror := 1; msg := 'No existe el Registro de Traslado ' || pmovimiento_cfdi; RETURN; END IF;
    SELECT * INTO emp FROM dbo.gob_empresas WHERE id_empresa = c.id_empresa;
    SELECT * INTO m FROM dbo.movtosinvent WHERE id_empresa = c.id_empresa AND movimiento = c.movimiento;
    IF c.llavecartaporte IS NULL THEN
        SELECT xmlagg(xmlelement(name "cfdi:Concepto", xmlattributes('01010101' AS "ClaveProdServ", d.articulo AS "NoIdentificacion",
                   trim(to_char(d.cantidad, 'FM999999990.####'), '.') AS "Cantidad", coalesce(a.c_claveunidad, 'H87') AS "ClaveUnidad",
                   coalesce(a.unidadvta, '') AS "Unidad", a.nombre AS "Descripcion", '0' AS "ValorUnitario", '0' AS "Importe", '01' AS "ObjetoImp"))
                   ORDER BY d.renglon)
        INTO conceptos
        FROM dbo.movtosinventdet d JOIN alm.articulos a ON a.articulo = d.articulo
        WHERE d.id_empresa = m.id_empresa
          AND d.movimiento = coalesce((SELECT e.movimiento FROM dbo.movtosinvent e WHERE e.id_empresa = m.id_empresa AND e.movimiento = m.movimiento1 AND e.tipo = 'TRAENV'), m.movimiento);
    ELSE
        SELECT xmlagg(xmlelement(name "cfdi:Concepto", xmlattributes(g.claveprodserv AS "ClaveProdServ", g.articulo AS "NoIdentificacion",
                   trim(to_char(g.cantidad, 'FM999999990.####'), '.') AS "Cantidad", g.claveunidad AS "ClaveUnidad", g.unidad AS "Unidad",
                   g.descripcion AS "Descripcion", '0' AS "ValorUnitario", '0' AS "Importe", '01' AS "ObjetoImp")) ORDER BY g.id)
        INTO conceptos FROM ccp.mercancias g WHERE g.llave = c.llavecartaporte;
        SELECT xmlelement(name "cfdi:Complemento", xmlelement(name "cartaporte31:CartaPorte",
                   xmlattributes('3.1' AS "Version", 'No' AS "TranspInternac",
                       (SELECT coalesce(max(u.campos->>'KmRec'), '0') FROM ccp.ubicaciones u WHERE u.llave = c.llavecartaporte AND u.tipo = 'Destino') AS "TotalDistRec"),
                   xmlelement(name "cartaporte31:Ubicaciones",
                       (SELECT xmlagg(xmlelement(name "cartaporte31:Ubicacion",
                                xmlattributes(u.tipo AS "TipoUbicacion", u.campos->>'Rfc' AS "RFCRemitenteDestinatario",
                                    u.campos->>'NombreRazonSocial' AS "NombreRemitenteDestinatario", u.campos->>'FeLlS' AS "FechaHoraSalidaLlegada",
                                    CASE WHEN u.tipo = 'Destino' THEN u.campos->>'KmRec' END AS "DistanciaRecorrida"),
                                xmlelement(name "cartaporte31:Domicilio",
                                    xmlattributes(nullif(u.campos->>'CalleUbi', '') AS "Calle", u.campos->>'MunUbi' AS "Municipio",
                                        u.campos->>'EstadoUbi' AS "Estado", u.campos->>'PaisUbi' AS "Pais", u.campos->>'CPUbi' AS "CodigoPostal")))
                                ORDER BY u.tipo DESC)
                        FROM ccp.ubicaciones u WHERE u.llave = c.llavecartaporte)),
                   xmlelement(name "cartaporte31:Mercancias",
                       xmlattributes((SELECT trim(to_char(sum(g.peso), 'FM999999990.###'), '.') FROM ccp.mercancias g WHERE g.llave = c.llavecartaporte) AS "PesoBrutoTotal",
                           'KGM' AS "UnidadPeso", (SELECT count(*) FROM ccp.mercancias g WHERE g.llave = c.llavecartaporte) AS "NumTotalMercancias"),
                       (SELECT xmlagg(xmlelement(name "cartaporte31:Mercancia",
                                xmlattributes(g.claveprodserv AS "BienesTransp", g.descripcion AS "Descripcion",
                                    trim(to_char(g.cantidad, 'FM999999990.####'), '.') AS "Cantidad", g.claveunidad AS "ClaveUnidad",
                                    trim(to_char(g.peso, 'FM999999990.###'), '.') AS "PesoEnKg")) ORDER BY g.id)
                        FROM ccp.mercancias g WHERE g.llave = c.llavecartaporte),
                       (SELECT xmlelement(name "cartaporte31:Autotransporte",
                                xmlattributes(t.campos->>'TPS' AS "PermSCT", t.campos->>'NPS' AS "NumPermisoSCT"),
                                xmlelement(name "cartaporte31:IdentificacionVehicular",
                                    xmlattributes(t.campos->>'CFVEH' AS "ConfigVehicular", t.campos->>'PESOVEHICULAR' AS "PesoBrutoVehicular",
                                        t.campos->>'PLACA' AS "PlacaVM", t.campos->>'ANIOMODELO' AS "AnioModeloVM")),
                                xmlelement(name "cartaporte31:Seguros",
                                    xmlattributes(t.campos->>'ASEG' AS "AseguraRespCivil", t.campos->>'POL' AS "PolizaRespCivil")))
                        FROM ccp.transportes t WHERE t.llave = c.llavecartaporte)),
                   (SELECT xmlelement(name "cartaporte31:FiguraTransporte",
                            xmlelement(name "cartaporte31:TiposFigura",
                                xmlattributes(o.campos->>'TF' AS "TipoFigura", o.campos->>'RFC' AS "RFCFigura", o.campos->>'LIC' AS "NumLicencia",
                                    trim(concat_ws(' ', o.campos->>'NOM', o.campos->>'APP', o.campos->>'APM')) AS "NombreFigura"),
                                CASE WHEN coalesce(o.campos->>'PT', '') <> '' THEN
                                    xmlelement(name "cartaporte31:PartesTransporte", xmlattributes(o.campos->>'PT' AS "ParteTransporte")) END))
                    FROM ccp.operadores o WHERE o.llave = c.llavecartaporte)))
        INTO complemento;
    END IF;
    doc := xmlelement(name "cfdi:Comprobante",
               xmlattributes('http://www.sat.gob.mx/cfd/4' AS "xmlns:cfdi",
                   CASE WHEN c.llavecartaporte IS NOT NULL THEN 'http://www.sat.gob.mx/CartaPorte31' END AS "xmlns:cartaporte31",
                   '4.0' AS "Version", 'T' AS "TipoDeComprobante", 'TRA' AS "Serie", c.id::text AS "Folio",
                   to_char(LOCALTIMESTAMP, 'YYYY-MM-DD"T"HH24:MI:SS') AS "Fecha", '0' AS "SubTotal", '0' AS "Total", 'XXX' AS "Moneda",
                   '01' AS "Exportacion", m.id_sucursal AS "LugarExpedicion"),
               xmlelement(name "cfdi:Emisor", xmlattributes(emp.rfc AS "Rfc", emp.nombre AS "Nombre", '601' AS "RegimenFiscal")),
               xmlelement(name "cfdi:Receptor", xmlattributes(emp.rfc AS "Rfc", emp.nombre AS "Nombre", 'S01' AS "UsoCFDI")),
               xmlelement(name "cfdi:Conceptos", conceptos),
               complemento);
    UPDATE dbo.cfdi_traslados SET xml = '<?xml version="1.0" encoding="UTF-8"?>' || doc::text WHERE id = c.id;
    ierror := 0; msg := '';
END $$;

-- The sent tab (its requests part, alm_sp_rpt_traenv_soltra of 07) now shows each request's CFDI of transfer and its XML, and the status ACTUALIZAD of a
-- request whose TRAENV is posted (the status the CFDI of transfer asks for).
CREATE OR REPLACE FUNCTION dbo.alm_sp_rpt_traenv_soltra(pempresa text, p1 text DEFAULT '', p2 text DEFAULT '', pmovimiento text DEFAULT '',
    pfechaini timestamp DEFAULT NULL, pfechafin timestamp DEFAULT NULL, pestatus text DEFAULT '')
RETURNS TABLE (sucorigen text, movimiento text, tipomovimiento text, folioalmacen text, sucdestino text, movimiento1 text,
               tipomovimiento1 text, folioalmacen1 text, estatus text, poliza text, fecha timestamp, concepto text, renglones int,
               cantart numeric, subtotal numeric, impiva numeric, importe numeric, fum timestamp, id_usuario text,
               entrada_salida text, cfdi_traslado text, xml_traslado text, x text)
LANGUAGE sql STABLE AS $$
    SELECT s.id_sucursal, s.movimiento, s.tipo, coalesce(s.folio, ''), coalesce(s.id_sucursal1, ''), coalesce(e.movimiento, ''),
           coalesce(e.tipo, ''), coalesce(e.folio, ''), CASE WHEN e.estatus = 'ACTUALIZAD' THEN e.estatus ELSE s.estatus END,
           coalesce((SELECT min(d.poliza) FROM dbo.movtosinventdet d WHERE d.id_empresa = e.id_empresa AND d.movimiento = e.movimiento), ''),
           s.fecha, coalesce(s.coment1, ''), s.renglones, s.cantart, s.costo, s.ivacosto, s.costo + s.ivacosto,
           coalesce(s.fum, s.fecha), coalesce(s.id_usuario, ''), coalesce(o.entrada_salida, ''),
           coalesce(c.movimiento_cfdi, ''), coalesce(c.xml, ''), coalesce(e.movimiento, '')
    FROM dbo.movtosinvent s
    LEFT JOIN dbo.movtosinvent e ON e.id_empresa = s.id_empresa AND e.movimiento = s.movimiento1 AND e.tipo = 'TRAENV'
    LEFT JOIN dbo.operacionesinv o ON o.id_empresa = s.id_empresa AND o.id_sucursal = s.id_sucursal AND o.tipo = s.tipo
    LEFT JOIN dbo.cfdi_traslados c ON c.id_empresa = s.id_empresa AND c.movimiento = s.movimiento
    WHERE s.id_empresa = pempresa AND s.tipo = 'SOLTRA' AND s.estatus <> 'CAPTURA'
      AND (coalesce(p1, '') = '' OR s.id_sucursal1 = p1) AND (coalesce(p2, '') = '' OR s.id_sucursal = p2)
      AND (coalesce(pmovimiento, '') = '' OR s.movimiento = pmovimiento OR e.movimiento = pmovimiento)
      AND (pfechaini IS NULL OR s.fecha >= pfechaini) AND (pfechafin IS NULL OR s.fecha <= pfechafin)
      AND (coalesce(pestatus, '') = '' OR CASE WHEN e.estatus = 'ACTUALIZAD' THEN e.estatus ELSE s.estatus END = pestatus)
    ORDER BY s.fecha, s.movimiento;
$$;

-- Seed data: requests of GDL sent by MTY today (so the hub's default dates show them), each with its
-- posted TRAENV: C08-S1 and C08-S2 for the CFDI without and with Carta Porte, C08-S3 for a cancelled
-- Carta Porte, C08-S4 already with its CFDI and XML; C08-S5 is accepted and not sent yet. The lines
-- carry the articles' average costs (06-traspasos.sql).
INSERT INTO dbo.movtosinvent (id_empresa, movimiento, id_sucursal, id_sucursal1, tipo, folio, estatus, coment1, renglones, cantart, movimiento1, id_usuario)
SELECT 'EAGLE', 'C08-S' || n, 'MTY', 'GDL', 'SOLTRA', 'F08-' || n, CASE WHEN n = 5 THEN 'ACEPTADO' ELSE 'ENVIADO' END, 'CFDI ' || n, 2, 7,
       CASE WHEN n = 5 THEN NULL ELSE 'C08-E' || n END, 'ROOT'
FROM generate_series(1, 5) n;
INSERT INTO dbo.movtosinvent (id_empresa, movimiento, id_sucursal, id_sucursal1, tipo, folio, estatus, coment1, renglones, cantart, movimiento1, id_usuario)
SELECT 'EAGLE', 'C08-E' || n, 'MTY', 'GDL', 'TRAENV', 'G08-' || n, 'ACTUALIZAD', 'CFDI ' || n, 2, 7, NULL, 'ROOT' FROM generate_series(1, 4) n;
INSERT INTO dbo.movtosinventdet (id_empresa, movimiento, renglon, id_sucursal, id_sucursal1, articulo, cantidad, pedida, costoneto, costoprom, fum, id_usuario)
SELECT 'EAGLE', m, r, 'MTY', 'GDL',
       CASE r WHEN 1 THEN '100001' ELSE '200001' END, CASE r WHEN 1 THEN 2 ELSE 5 END, CASE r WHEN 1 THEN 2 ELSE 5 END,
       CASE r WHEN 1 THEN 850 ELSE 320 END, CASE r WHEN 1 THEN 850 ELSE 320 END, LOCALTIMESTAMP, 'ROOT'
FROM unnest(ARRAY['C08-S1', 'C08-S2', 'C08-S3', 'C08-S4', 'C08-S5', 'C08-E1', 'C08-E2', 'C08-E3', 'C08-E4']) m, generate_series(1, 2) r;
-- Their headers take the totals, cost and fum of their lines, as the screens' saves do.
SELECT dbo.alm_totales('EAGLE', m) FROM unnest(ARRAY['C08-S1', 'C08-S2', 'C08-S3', 'C08-S4', 'C08-S5', 'C08-E1', 'C08-E2', 'C08-E3', 'C08-E4']) m;
INSERT INTO dbo.cfdi_traslados (id_empresa, movimiento, id_cliente, tipo, xml, id_usuario)
VALUES ('EAGLE', 'C08-S4', 'XXX', 'TRASPASO', '<?xml version="1.0" encoding="UTF-8"?><cfdi:Comprobante xmlns:cfdi="http://www.sat.gob.mx/cfd/4" TipoDeComprobante="T"/>', 'ROOT');
