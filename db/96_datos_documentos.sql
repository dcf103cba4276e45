-- First data of the documents, third parties and equipment: what the document forms need to be
-- usable on a new site. Company gen_empresa 1 (95_datos_nucleo.sql).

-- Document types; the ids are samm_logica.enu_tipoDocumento (fixed by the code).
INSERT INTO doc_tipoDocumento (id, tipoDocumento, tipoDocumento_codigo, esSalida, mostrarBodega, mostrarCentroCosto, mostrarIncoterm, puedeSerMayor, puedeSerMenor, esUrgente, eid, uid, active) VALUES
 (1, 'Solicitud de servicio', 'SOL', 0, 0, 0, 0, 0, 0, 0, 1, '', 1),
 (2, 'Orden de trabajo', 'OT', 0, 0, 1, 0, 0, 0, 0, 1, '', 1),
 (3, 'Preventa', 'PRV', 1, 0, 0, 0, 0, 0, 0, 1, '', 1),
 (4, 'Cotización', 'COT', 0, 0, 0, 0, 0, 0, 0, 1, '', 1),
 (5, 'Documento de entrada', 'ENT', 0, 1, 0, 0, 1, 1, 0, 1, '', 1),
 (6, 'Requisición', 'REQ', 0, 1, 1, 0, 0, 0, 0, 1, '', 1),
 (7, 'Orden de compra', 'OC', 0, 1, 1, 1, 0, 0, 0, 1, '', 1),
 (8, 'Mantenimiento', 'MTO', 0, 0, 0, 0, 0, 0, 0, 1, '', 1),
 (9, 'Alquiler', 'ALQ', 1, 0, 0, 0, 0, 0, 0, 1, '', 1);

-- Subtypes: one per type, plus 14, the incoming document of a work order repaired in the
-- workshop (samm_logica.enu_subTipoDoc_ingreso); 6 is the general incoming document.
INSERT INTO doc_subtipoDocumento (id, subtipoDocumento, subtipoDocumento_codigo, prefijo, id_tipoDocumento, cargarSolicitante, ejecutaDevolucion, eid, uid, active) VALUES
 (1, 'Solicitud de servicio', 'SOL', 'SOL', 1, 1, 0, 1, '', 1),
 (2, 'Orden de trabajo', 'OT', 'OT', 2, 0, 0, 1, '', 1),
 (3, 'Preventa', 'PRV', 'PRV', 3, 0, 0, 1, '', 1),
 (4, 'Cotización', 'COT', 'COT', 4, 0, 0, 1, '', 1),
 (5, 'Requisición', 'REQ', 'REQ', 6, 0, 0, 1, '', 1),
 (6, 'Entrada general', 'ENT', 'ENT', 5, 0, 0, 1, '', 1),
 (7, 'Orden de compra', 'OC', 'OC', 7, 0, 0, 1, '', 1),
 (8, 'Mantenimiento', 'MTO', 'MTO', 8, 0, 0, 1, '', 1),
 (9, 'Alquiler', 'ALQ', 'ALQ', 9, 0, 0, 1, '', 1),
 (10, 'Devolución de alquiler', 'DEV', 'DEV', 9, 0, 1, 1, '', 1),
 (14, 'Mantenimiento correctivo en taller', 'ENTT', 'ENT', 5, 0, 0, 1, '', 1);

-- States of each type, type 0 included (documents without subtype, e.g. expenses). NUE is the
-- initial state (samm_logica.Documento.f_int_estadoInicial).
INSERT INTO doc_estadoTipoDocumento (estadoTipoDocumento, estadoTipoDocumento_codigo, id_tipoDocumento, eid, uid, active)
SELECT e.nombre, e.codigo, t.id, 1, '', 1
FROM (SELECT 0 AS id UNION ALL SELECT id FROM doc_tipoDocumento) t
CROSS JOIN (SELECT 1 AS orden, 'Nuevo' AS nombre, 'NUE' AS codigo UNION ALL SELECT 2, 'En proceso', 'PRO' UNION ALL SELECT 3, 'Cerrado', 'CER') e
ORDER BY t.id, e.orden;

-- Priorities: three per type, the same codes in every type (a document copies its origin's
-- priority by code). Deadline = document date + tiempoRespuesta hours. Ids 25-27 are the
-- rental's (the rental form presets the hidden priority to 25).
INSERT INTO doc_estrategiaPrioridad (id, estrategiaPrioridad, estrategiaPrioridad_codigo, eid, uid, active) VALUES
 (1, 'Horas calendario', 'HC', 1, '', 1);

INSERT INTO doc_prioridadDocumento (id, prioridadDocumento, prioridadDocumento_codigo, id_tipoDocumento, tiempoRespuesta, id_estrategiaPrioridad, eid, uid, active)
SELECT (t.id - 1) * 3 + p.orden, p.nombre, p.codigo, t.id, p.horas, 1, 1, '', 1
FROM doc_tipoDocumento t
CROSS JOIN (SELECT 1 AS orden, 'Normal' AS nombre, 'NOR' AS codigo, 24 AS horas UNION ALL SELECT 2, 'Alta', 'ALT', 4 UNION ALL SELECT 3, 'Baja', 'BAJ', 72) p
ORDER BY t.id, p.orden;

INSERT INTO doc_prioridadSubtipoDocumento (id_subtipoDocumento, id_prioridadDocumento, eid, uid, active)
SELECT s.id, p.id, 1, '', 1
FROM doc_subtipoDocumento s JOIN doc_prioridadDocumento p ON p.id_tipoDocumento = s.id_tipoDocumento
ORDER BY s.id, p.id;

-- Document flow: every subtype may be created from nothing (origin 0/0); requests lead to work
-- orders and quotations; requests, work orders and quotations (new or in process) lead to
-- incoming documents and rentals, and work orders to the workshop entry (14).
INSERT INTO doc_flujoDocumento (id_subtipoDocumento_origen, id_estadoTipoDocumento_origen, id_subtipoDocumento_destino, replicarItems, eid, uid, active)
SELECT 0, 0, s.id, 0, 1, '', 1 FROM doc_subtipoDocumento s ORDER BY s.id;

INSERT INTO doc_flujoDocumento (id_subtipoDocumento_origen, id_estadoTipoDocumento_origen, id_subtipoDocumento_destino, replicarItems, eid, uid, active)
SELECT f.origen, e.id, f.destino, f.replicar, 1, '', 1
FROM (SELECT 1 AS origen, 2 AS destino, 0 AS replicar UNION ALL SELECT 1, 4, 0 UNION ALL SELECT 1, 6, 0
      UNION ALL SELECT 2, 6, 1 UNION ALL SELECT 2, 14, 1 UNION ALL SELECT 2, 9, 0
      UNION ALL SELECT 4, 6, 1 UNION ALL SELECT 4, 9, 1) f
JOIN doc_subtipoDocumento so ON so.id = f.origen
JOIN doc_estadoTipoDocumento e ON e.id_tipoDocumento = so.id_tipoDocumento AND e.estadoTipoDocumento_codigo IN ('NUE', 'PRO')
ORDER BY f.origen, f.destino, e.id;

-- Payment terms (the form fixes 1 = 0 days and 2 = 30 days).
INSERT INTO doc_formaPago (id, formaPago, formaPago_codigo, diasPago, eid, uid, active) VALUES
 (1, 'Contado', 'CON', 0, 1, '', 1),
 (2, 'Crédito 30 días', 'C30', 30, 1, '', 1);

INSERT INTO doc_motivoEstado (id, motivoEstado, motivoEstado_codigo, eid, uid, active) VALUES
 (1, 'Solicitud del cliente', 'CLI', 1, '', 1),
 (2, 'Decisión interna', 'INT', 1, '', 1);

INSERT INTO gen_moneda (id, moneda, moneda_codigo, eid, uid, active) VALUES
 (1, 'Peso colombiano', 'COP', 1, '', 1),
 (2, 'Dólar estadounidense', 'USD', 1, '', 1);

INSERT INTO gen_zona (id, zona, zona_codigo, eid, uid, active) VALUES
 (1, 'Centro', '01', 1, '', 1),
 (2, 'Centro norte', '0101', 1, '', 1);

-- 1 is the request form's default.
INSERT INTO ort_medioSolicitud (id, medioSolicitud, medioSolicitud_codigo, eid, uid, active) VALUES
 (1, 'Teléfono', 'TEL', 1, '', 1),
 (2, 'Correo electrónico', 'MAIL', 1, '', 1),
 (3, 'Portal web', 'WEB', 1, '', 1);

-- Required fields of the document forms, by the type each form asks for: 1 (the request form;
-- the incoming-document form asks for 1 too), 5 (incoming documents), 8 and 9 (the rental form
-- asks for Mantenimiento). Every key a form looks up has a row.
INSERT INTO config_doc_camposRequeridos (id_tipoDocumento, columna, requerido, eid, uid, active)
SELECT c.tipo, c.columna, c.requerido, 1, '', 1
FROM (
  SELECT 1 AS tipo, 'id_subtipoDocumento' AS columna, 1 AS requerido UNION ALL SELECT 1, 'fecha_fh', 1
  UNION ALL SELECT 1, 'id_tercero_cliente', 1 UNION ALL SELECT 1, 'fax', 0 UNION ALL SELECT 1, 'id_usuario_asignado', 0
  UNION ALL SELECT 1, 'documento_codigo', 0 UNION ALL SELECT 1, 'cargo', 0 UNION ALL SELECT 1, 'direccion', 0
  UNION ALL SELECT 1, 'telefono', 0 UNION ALL SELECT 1, 'email', 0 UNION ALL SELECT 1, 'fechaLimite_fh', 0
  UNION ALL SELECT 1, 'fechaSugerida_fh', 0 UNION ALL SELECT 1, 'id_departamentoSolicitud', 0 UNION ALL SELECT 1, 'id_sucursal', 0
  UNION ALL SELECT 1, 'id_equipo', 0 UNION ALL SELECT 1, 'id_prioridadDocumento', 0 UNION ALL SELECT 1, 'id_zona', 0
  UNION ALL SELECT 1, 'id_tercero_proveedor', 0 UNION ALL SELECT 1, 'solicitante', 0 UNION ALL SELECT 1, 'id_medioSolicitud', 0
  UNION ALL SELECT 1, 'motivoServicio', 0 UNION ALL SELECT 1, 'solucionTelefonica', 0
  UNION ALL SELECT 1, 'telefonoEntrega', 0 UNION ALL SELECT 1, 'direccionEntrega', 0 UNION ALL SELECT 1, 'asunto', 0
  UNION ALL SELECT 1, 'id_tercero_transportador', 0 UNION ALL SELECT 1, 'observaciones', 0 UNION ALL SELECT 1, 'subtotal', 0
  UNION ALL SELECT 1, 'descuento', 0 UNION ALL SELECT 1, 'iva', 0 UNION ALL SELECT 1, 'total', 0
  UNION ALL SELECT 1, 'costo', 0 UNION ALL SELECT 1, 'id_moneda', 0 UNION ALL SELECT 1, 'esPorAjuste', 0
  UNION ALL SELECT 5, 'id_subtipoDocumento', 1 UNION ALL SELECT 5, 'fecha_fh', 1 UNION ALL SELECT 5, 'fechaSugerida_fh', 0
  UNION ALL SELECT 5, 'id_prioridadDocumento', 0 UNION ALL SELECT 5, 'fechaLimite_fh', 0 UNION ALL SELECT 5, 'id_sucursal', 0
  UNION ALL SELECT 5, 'telefonoEntrega', 0 UNION ALL SELECT 5, 'direccionEntrega', 0 UNION ALL SELECT 5, 'asunto', 0
  UNION ALL SELECT 5, 'solicitante', 0 UNION ALL SELECT 5, 'id_tercero_proveedor', 0 UNION ALL SELECT 5, 'id_tercero_transportador', 0
  UNION ALL SELECT 5, 'observaciones', 0 UNION ALL SELECT 5, 'subtotal', 0 UNION ALL SELECT 5, 'descuento', 0
  UNION ALL SELECT 5, 'iva', 0 UNION ALL SELECT 5, 'total', 0 UNION ALL SELECT 5, 'costo', 0
  UNION ALL SELECT 5, 'id_moneda', 0 UNION ALL SELECT 5, 'esPorAjuste', 0
) c ORDER BY c.tipo;

INSERT INTO config_doc_camposRequeridos (id_tipoDocumento, columna, requerido, eid, uid, active)
SELECT t.tipo, c.columna, c.requerido, 1, '', 1
FROM (SELECT 8 AS tipo UNION ALL SELECT 9) t
CROSS JOIN (
  SELECT 'id_subtipoDocumento' AS columna, 1 AS requerido UNION ALL SELECT 'fecha_fh', 1 UNION ALL SELECT 'id_tercero_cliente', 1
  UNION ALL SELECT 'fechaLimite_fh', 0 UNION ALL SELECT 'documento.alquiler', 0 UNION ALL SELECT 'documento_codigo', 0
  UNION ALL SELECT 'fechaSugerida_fh', 0 UNION ALL SELECT 'fechaFin_ff', 0 UNION ALL SELECT 'id_prioridadDocumento', 0
  UNION ALL SELECT 'mesVencido', 0 UNION ALL SELECT 'observaciones', 0
) c ORDER BY t.tipo;

-- Third parties: 1 is the own company (its support branch receives workshop equipment), 2 a
-- client that is also manufacturer and supplier.
INSERT INTO ter_estadoTercero (id, estadoTercero, estadoTercero_codigo, eid, uid, active) VALUES
 (1, 'Activo', 'ACT', 1, '', 1),
 (2, 'Bloqueado', 'BLO', 1, '', 1);

INSERT INTO ter_naturalezaTercero (id, naturalezaTercero, naturalezaTercero_codigo, eid, uid, active) VALUES
 (1, 'Persona jurídica', 'PJ', 1, '', 1),
 (2, 'Persona natural', 'PN', 1, '', 1);

INSERT INTO ter_sector (id, sector, sector_codigo, eid, uid, active) VALUES
 (1, 'Industria', 'IND', 1, '', 1);

INSERT INTO ter_listaPrecio (id, listaPrecio, listaPrecio_codigo, eid, uid, active) VALUES
 (1, 'Lista general', 'GEN', 1, '', 1);

INSERT INTO ter_tercero (id, tercero, tercero_codigo, tercero_nit, tercero_nombreCorto, direccion, contacto, telefono, email, id_zona, id_formaPago, id_estadoTercero, id_naturalezaTercero,
  esCliente, esProveedor, esTransportador, esFabricante, esEmpresaPropia, esProspecto, eid, uid, active) VALUES
 (1, 'Empresa', 'EMP', '900000001', 'Empresa', 'Calle 1 # 1-01', '', '6010000000', '', 1, 1, 1, 1, 0, 0, 1, 0, 1, 0, 1, '', 1),
 (2, 'Cliente Demo S.A.S.', 'CLI01', '900000002', 'Cliente Demo', 'Carrera 2 # 2-02', 'Contacto Demo', '6010000001', 'contacto@cliente.demo', 1, 2, 1, 1, 1, 1, 0, 1, 0, 0, 1, '', 1);

INSERT INTO ter_sucursal (id, sucursal, sucursal_codigo, id_sucursal, codigorecursiva, id_tercero, id_zona, id_estadoTercero, contacto, email, direccion, telefono, parasoporte, eid, uid, active) VALUES
 (1, 'Taller principal', 'EMP-1', 0, '01', 1, 1, 1, '', '', 'Calle 1 # 1-01', '6010000000', 1, 1, '', 1),
 (2, 'Sede principal', 'CLI01-1', 0, '01', 2, 1, 1, 'Contacto Demo', 'contacto@cliente.demo', 'Carrera 2 # 2-02', '6010000001', 0, 1, '', 1);

INSERT INTO ter_contacto (id, contacto, direccion, telefono, email, cargo, id_tercero, id_usuario, eid, uid, active) VALUES
 (1, 'Contacto Demo', 'Carrera 2 # 2-02', '6010000001', 'contacto@cliente.demo', 'Jefe de mantenimiento', 2, 0, 1, '', 1);

INSERT INTO ter_contacto_sucursal (id_contacto, id_sucursal, eid, uid, active) VALUES (1, 2, 1, '', 1);

-- Equipment and loan states.
INSERT INTO equ_estadoEquipo (id, estadoEquipo, estadoEquipo_codigo, activo, eid, uid, active) VALUES
 (1, 'Operativo', 'OPE', 1, 1, '', 1),
 (2, 'Fuera de servicio', 'FDS', 0, 1, '', 1);

INSERT INTO equ_estadoPrestamo (id, estadoPrestamo, estadoPrestamo_codigo, eid, uid, active) VALUES
 (1, 'Abierto', 'ABI', 1, '', 1),
 (2, 'Entregado', 'ENT', 1, '', 1),
 (3, 'Cerrado', 'CER', 1, '', 1);
