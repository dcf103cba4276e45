-- Seed rows for the incoming-document and rental forms (f8b).
-- The administrator profile may use the incoming-document (6, 14) and rental (9, 10) subtypes
-- (the subtype lookups list only the profile's subtypes).
INSERT INTO seg_perfil_subtipoDocumento (id_perfil, id_subtipoDocumento, eid, uid, active) VALUES
 (1, 6, 1, '', 1), (1, 14, 1, '', 1), (1, 9, 1, '', 1), (1, 10, 1, '', 1);

-- A service request of the demo client with its contact: an incoming document is created from it.
INSERT INTO doc_documento (documento, documento_codigo, documento_numero, prefijo, id_tipoDocumento, id_subtipoDocumento, id_estadoTipoDocumento, id_prioridadDocumento, id_moneda, id_tercero_cliente, fecha_fh, fechaSugerida_fh, fechaLimite_fh, eid, uid, active)
SELECT 'Revisión de compresor', 'SOL-F8B', 1, 'SOL', 1, 1, e.id, 1, 1, 2, '2026-01-05 08:00:00', '2026-01-06 08:00:00', '2026-01-06 08:00:00', 1, '', 1
FROM doc_estadoTipoDocumento e WHERE e.id_tipoDocumento = 1 AND e.estadoTipoDocumento_codigo = 'NUE';
SET @v_sol = LAST_INSERT_ID();
INSERT INTO `doc_documento.solicitud` (id, `documento.solicitud`, id_sucursal, telefono, direccion, solicitante, eid, uid, active) VALUES
 (@v_sol, 'Revisión de compresor', 2, '6010000099', 'Carrera 2 # 2-02, bodega 3', 'Contacto Demo', 1, '', 1);
INSERT INTO doc_documento_contacto (id_documento, id_contacto, eid, uid, active) VALUES (@v_sol, 1, 1, '', 1);

-- Equipment EQ-F8B-ALQ of the demo client is already in a rental; a work order on it cannot
-- give a second rental.
INSERT INTO equ_equipo (equipo, equipo_serial, id_estadoEquipo, id_tercero, id_sucursal, eid, uid, active) VALUES
 ('Compresor alquilado', 'EQ-F8B-ALQ', 1, 2, 2, 1, '', 1);
SET @v_equ = LAST_INSERT_ID();
INSERT INTO doc_documento (documento_codigo, documento_numero, prefijo, id_tipoDocumento, id_subtipoDocumento, id_estadoTipoDocumento, id_prioridadDocumento, id_moneda, id_tercero_cliente, fecha_fh, fechaSugerida_fh, eid, uid, active)
SELECT 'ALQ-F8B', 1, 'ALQ', 9, 9, e.id, 25, 1, 2, '2026-01-02 08:00:00', '2026-01-03 08:00:00', 1, '', 1
FROM doc_estadoTipoDocumento e WHERE e.id_tipoDocumento = 9 AND e.estadoTipoDocumento_codigo = 'NUE';
SET @v_alq = LAST_INSERT_ID();
INSERT INTO `doc_documento.alquiler` (id, `documento.alquiler`, mesVencido, eid, uid, active) VALUES (@v_alq, 'Alquiler vigente', 1, 1, '', 1);
INSERT INTO equ_detalleAlquiler (`id_documento.alquiler`, id_equipo, id_sucursal, estadoalquiler, fechaDespacho, fechaCompDev, eid, uid, active) VALUES
 (@v_alq, @v_equ, 2, 1, '2026-01-03 08:00:00', '2026-02-03 08:00:00', 1, '', 1);
INSERT INTO doc_documento (documento_codigo, documento_numero, prefijo, id_tipoDocumento, id_subtipoDocumento, id_estadoTipoDocumento, id_prioridadDocumento, id_moneda, id_tercero_cliente, fecha_fh, fechaSugerida_fh, eid, uid, active)
SELECT 'OT-F8B-ALQ', 1, 'OT', 2, 2, e.id, 4, 1, 2, '2026-01-04 08:00:00', '2026-01-05 08:00:00', 1, '', 1
FROM doc_estadoTipoDocumento e WHERE e.id_tipoDocumento = 2 AND e.estadoTipoDocumento_codigo = 'NUE';
INSERT INTO `doc_documento.ot` (id, `documento.ot`, id_equipo, id_sucursal, eid, uid, active) VALUES (LAST_INSERT_ID(), 'Mantenimiento del compresor alquilado', @v_equ, 2, 1, '', 1);
