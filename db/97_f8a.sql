-- Seed rows for the service request form (f8a).
-- The administrator profile may use the request subtypes (the subtype lookup lists only the
-- profile's subtypes): 1, and 15, a request whose subtype has a mandatory attribute (its
-- requests are kept as a draft in archivos/temp until the attribute step).
INSERT INTO doc_subtipoDocumento (id, subtipoDocumento, subtipoDocumento_codigo, prefijo, id_tipoDocumento, cargarSolicitante, ejecutaDevolucion, eid, uid, active) VALUES
 (15, 'Solicitud con datos de equipo', 'SOLE', 'SOLE', 1, 0, 0, 1, '', 1);
INSERT INTO doc_atributoSubtipoDocumento (id_subtipoDocumento, atributo, obligatorio, eid, uid, active) VALUES
 (15, 'Placa del equipo', 1, 1, '', 1);
INSERT INTO doc_prioridadSubtipoDocumento (id_subtipoDocumento, id_prioridadDocumento, eid, uid, active)
SELECT 15, p.id, 1, '', 1 FROM doc_prioridadDocumento p WHERE p.id_tipoDocumento = 1 ORDER BY p.id;
INSERT INTO doc_flujoDocumento (id_subtipoDocumento_origen, id_estadoTipoDocumento_origen, id_subtipoDocumento_destino, replicarItems, eid, uid, active) VALUES
 (0, 0, 15, 0, 1, '', 1);
INSERT INTO seg_perfil_subtipoDocumento (id_perfil, id_subtipoDocumento, eid, uid, active) VALUES
 (1, 1, 1, '', 1), (1, 15, 1, '', 1);

-- The request form shows the signed-in user's job position: the administrator gets one.
INSERT INTO seg_cargo (cargo, cargo_codigo, eid, uid, active) VALUES ('Coordinador de servicio', 'COORD-F8A', 1, '', 1);
UPDATE seg_usuario SET id_cargo = (SELECT id FROM seg_cargo WHERE cargo_codigo = 'COORD-F8A') WHERE id = 1 AND id_cargo = 0;

-- A department that receives requests.
INSERT INTO ort_departamentoSolicitud (departamentoSolicitud, departamentoSolicitud_codigo, recibeSolicitudes, eid, uid, active) VALUES
 ('Servicio técnico', 'SERV-F8A', 1, 1, '', 1);

-- Equipment of the demo client at its main branch whose model tracks an hour meter (last
-- reading 120 h).
INSERT INTO cat_catalogo (catalogo_codigo, codigoInventario, descripcion, id_subTipoCatalogo, eid, uid, active) VALUES
 ('GEN-F8A', 'INV-GEN-F8A', 'Generador diésel 50 kVA', 1, 1, '', 1);
INSERT INTO `cat_catalogo.equipo` (id, `catalogo.equipo`, manejaHorometro, eid, uid, active)
SELECT id, 'Generador diésel 50 kVA', 1, 1, '', 1 FROM cat_catalogo WHERE catalogo_codigo = 'GEN-F8A';
INSERT INTO equ_equipo (equipo, equipo_serial, id_catalogo_equipo, id_estadoEquipo, id_tercero, id_sucursal, id_zona, nombreContacto, telefonoContacto, ubicacion, horometroActual, ultimaLectura_fh, eid, uid, active)
SELECT 'Generador planta 1', 'EQ-F8A-GEN', id, 1, 2, 2, 1, 'Contacto Demo', '6010000001', 'Planta 1, cuarto de máquinas', 120, '2026-01-01 08:00:00', 1, '', 1
FROM cat_catalogo WHERE catalogo_codigo = 'GEN-F8A';

-- A work order (new or in process) may lead to a request of either request subtype (the
-- request form then offers both and takes the one the link names in st=).
INSERT INTO doc_flujoDocumento (id_subtipoDocumento_origen, id_estadoTipoDocumento_origen, id_subtipoDocumento_destino, replicarItems, eid, uid, active)
SELECT 2, e.id, d.destino, 0, 1, '', 1
FROM doc_estadoTipoDocumento e CROSS JOIN (SELECT 1 AS destino UNION ALL SELECT 15) d
WHERE e.id_tipoDocumento = 2 AND e.estadoTipoDocumento_codigo IN ('NUE', 'PRO')
ORDER BY e.id, d.destino;

-- A work order of the demo client on that equipment, priority Alta: a request is created from
-- it (doc_documento_solicitud.aspx?src=<its id>&st=1).
INSERT INTO doc_documento (documento, documento_codigo, documento_numero, prefijo, id_tipoDocumento, id_subtipoDocumento, id_estadoTipoDocumento, id_prioridadDocumento, id_moneda, id_tercero_cliente, fecha_fh, fechaSugerida_fh, fechaLimite_fh, eid, uid, active)
SELECT 'Revisión del generador', 'OT-F8A', 1, 'OT', 2, 2, e.id, p.id, 1, 2, '2026-01-10 08:00:00', '2026-01-11 08:00:00', '2026-01-10 12:00:00', 1, '', 1
FROM doc_estadoTipoDocumento e JOIN doc_prioridadDocumento p ON p.id_tipoDocumento = 2 AND p.prioridadDocumento_codigo = 'ALT'
WHERE e.id_tipoDocumento = 2 AND e.estadoTipoDocumento_codigo = 'NUE';
INSERT INTO `doc_documento.ot` (id, `documento.ot`, id_equipo, id_sucursal, id_zona, telefono, direccionUbicacion, email, eid, uid, active)
SELECT d.id, 'Revisión del generador', q.id, 2, 1, '6010000001', 'Planta 1, cuarto de máquinas', 'contacto@cliente.demo', 1, '', 1
FROM doc_documento d JOIN equ_equipo q ON q.equipo_serial = 'EQ-F8A-GEN' WHERE d.documento_codigo = 'OT-F8A';
