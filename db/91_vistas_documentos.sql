-- Views of the documents, third parties and equipment (view_<table with . as _>), loaded after
-- every table file because some join tables of other files (seg_usuario, cat_catalogo). Columns:
-- own columns bare, joined columns <table>_<column>, and in a document subtype's view the
-- doc_documento columns as <view entity>_<column> (view_doc_documento_solicitud has
-- doc_documento_solicitud_fecha_fh). These are the names the forms' filters use.

CREATE VIEW `view_doc_documento` AS SELECT * FROM `doc_documento`;

CREATE VIEW `view_doc_documento_solicitud` AS SELECT s.*,
  d.`documento` AS `doc_documento_solicitud_documento`,
  d.`documento_codigo` AS `doc_documento_solicitud_documento_codigo`,
  d.`documento_numero` AS `doc_documento_solicitud_documento_numero`,
  d.`prefijo` AS `doc_documento_solicitud_prefijo`,
  d.`id_tipoDocumento` AS `doc_documento_solicitud_id_tipoDocumento`,
  d.`id_subtipoDocumento` AS `doc_documento_solicitud_id_subtipoDocumento`,
  d.`id_estadoTipoDocumento` AS `doc_documento_solicitud_id_estadoTipoDocumento`,
  d.`id_motivoestado` AS `doc_documento_solicitud_id_motivoestado`,
  d.`id_documento` AS `doc_documento_solicitud_id_documento`,
  d.`id_prioridadDocumento` AS `doc_documento_solicitud_id_prioridadDocumento`,
  d.`id_moneda` AS `doc_documento_solicitud_id_moneda`,
  d.`id_tercero_cliente` AS `doc_documento_solicitud_id_tercero_cliente`,
  d.`id_tercero_proveedor` AS `doc_documento_solicitud_id_tercero_proveedor`,
  d.`id_usuario_asignado` AS `doc_documento_solicitud_id_usuario_asignado`,
  d.`fecha_fh` AS `doc_documento_solicitud_fecha_fh`,
  d.`fechaSugerida_fh` AS `doc_documento_solicitud_fechaSugerida_fh`,
  d.`fechaLimite_fh` AS `doc_documento_solicitud_fechaLimite_fh`,
  d.`fechaCierre_ff` AS `doc_documento_solicitud_fechaCierre_ff`,
  d.`subtotal` AS `doc_documento_solicitud_subtotal`,
  d.`descuento` AS `doc_documento_solicitud_descuento`,
  d.`iva` AS `doc_documento_solicitud_iva`,
  d.`total` AS `doc_documento_solicitud_total`,
  d.`costo` AS `doc_documento_solicitud_costo`,
  d.`rentabilidad` AS `doc_documento_solicitud_rentabilidad`,
  d.`trm` AS `doc_documento_solicitud_trm`,
  s_suc.`codigorecursiva` AS `ter_sucursal_codigorecursiva`
FROM `doc_documento.solicitud` s JOIN `doc_documento` d ON d.id = s.id
LEFT JOIN `ter_sucursal` s_suc ON s_suc.id = s.`id_sucursal`;

CREATE VIEW `view_doc_documento_ot` AS SELECT s.*,
  d.`documento` AS `doc_documento_ot_documento`,
  d.`documento_codigo` AS `doc_documento_ot_documento_codigo`,
  d.`documento_numero` AS `doc_documento_ot_documento_numero`,
  d.`prefijo` AS `doc_documento_ot_prefijo`,
  d.`id_tipoDocumento` AS `doc_documento_ot_id_tipoDocumento`,
  d.`id_subtipoDocumento` AS `doc_documento_ot_id_subtipoDocumento`,
  d.`id_estadoTipoDocumento` AS `doc_documento_ot_id_estadoTipoDocumento`,
  d.`id_motivoestado` AS `doc_documento_ot_id_motivoestado`,
  d.`id_documento` AS `doc_documento_ot_id_documento`,
  d.`id_prioridadDocumento` AS `doc_documento_ot_id_prioridadDocumento`,
  d.`id_moneda` AS `doc_documento_ot_id_moneda`,
  d.`id_tercero_cliente` AS `doc_documento_ot_id_tercero_cliente`,
  d.`id_tercero_proveedor` AS `doc_documento_ot_id_tercero_proveedor`,
  d.`id_usuario_asignado` AS `doc_documento_ot_id_usuario_asignado`,
  d.`fecha_fh` AS `doc_documento_ot_fecha_fh`,
  d.`fechaSugerida_fh` AS `doc_documento_ot_fechaSugerida_fh`,
  d.`fechaLimite_fh` AS `doc_documento_ot_fechaLimite_fh`,
  d.`fechaCierre_ff` AS `doc_documento_ot_fechaCierre_ff`,
  d.`subtotal` AS `doc_documento_ot_subtotal`,
  d.`descuento` AS `doc_documento_ot_descuento`,
  d.`iva` AS `doc_documento_ot_iva`,
  d.`total` AS `doc_documento_ot_total`,
  d.`costo` AS `doc_documento_ot_costo`,
  d.`rentabilidad` AS `doc_documento_ot_rentabilidad`,
  d.`trm` AS `doc_documento_ot_trm`
FROM `doc_documento.ot` s JOIN `doc_documento` d ON d.id = s.id;

CREATE VIEW `view_doc_documento_cotizacion` AS SELECT s.*,
  d.`documento` AS `doc_documento_cotizacion_documento`,
  d.`documento_codigo` AS `doc_documento_cotizacion_documento_codigo`,
  d.`documento_numero` AS `doc_documento_cotizacion_documento_numero`,
  d.`prefijo` AS `doc_documento_cotizacion_prefijo`,
  d.`id_tipoDocumento` AS `doc_documento_cotizacion_id_tipoDocumento`,
  d.`id_subtipoDocumento` AS `doc_documento_cotizacion_id_subtipoDocumento`,
  d.`id_estadoTipoDocumento` AS `doc_documento_cotizacion_id_estadoTipoDocumento`,
  d.`id_motivoestado` AS `doc_documento_cotizacion_id_motivoestado`,
  d.`id_documento` AS `doc_documento_cotizacion_id_documento`,
  d.`id_prioridadDocumento` AS `doc_documento_cotizacion_id_prioridadDocumento`,
  d.`id_moneda` AS `doc_documento_cotizacion_id_moneda`,
  d.`id_tercero_cliente` AS `doc_documento_cotizacion_id_tercero_cliente`,
  d.`id_tercero_proveedor` AS `doc_documento_cotizacion_id_tercero_proveedor`,
  d.`id_usuario_asignado` AS `doc_documento_cotizacion_id_usuario_asignado`,
  d.`fecha_fh` AS `doc_documento_cotizacion_fecha_fh`,
  d.`fechaSugerida_fh` AS `doc_documento_cotizacion_fechaSugerida_fh`,
  d.`fechaLimite_fh` AS `doc_documento_cotizacion_fechaLimite_fh`,
  d.`fechaCierre_ff` AS `doc_documento_cotizacion_fechaCierre_ff`,
  d.`subtotal` AS `doc_documento_cotizacion_subtotal`,
  d.`descuento` AS `doc_documento_cotizacion_descuento`,
  d.`iva` AS `doc_documento_cotizacion_iva`,
  d.`total` AS `doc_documento_cotizacion_total`,
  d.`costo` AS `doc_documento_cotizacion_costo`,
  d.`rentabilidad` AS `doc_documento_cotizacion_rentabilidad`,
  d.`trm` AS `doc_documento_cotizacion_trm`
FROM `doc_documento.cotizacion` s JOIN `doc_documento` d ON d.id = s.id;

CREATE VIEW `view_doc_documento_entrada` AS SELECT s.*,
  d.`documento` AS `doc_documento_entrada_documento`,
  d.`documento_codigo` AS `doc_documento_entrada_documento_codigo`,
  d.`documento_numero` AS `doc_documento_entrada_documento_numero`,
  d.`prefijo` AS `doc_documento_entrada_prefijo`,
  d.`id_tipoDocumento` AS `doc_documento_entrada_id_tipoDocumento`,
  d.`id_subtipoDocumento` AS `doc_documento_entrada_id_subtipoDocumento`,
  d.`id_estadoTipoDocumento` AS `doc_documento_entrada_id_estadoTipoDocumento`,
  d.`id_motivoestado` AS `doc_documento_entrada_id_motivoestado`,
  d.`id_documento` AS `doc_documento_entrada_id_documento`,
  d.`id_prioridadDocumento` AS `doc_documento_entrada_id_prioridadDocumento`,
  d.`id_moneda` AS `doc_documento_entrada_id_moneda`,
  d.`id_tercero_cliente` AS `doc_documento_entrada_id_tercero_cliente`,
  d.`id_tercero_proveedor` AS `doc_documento_entrada_id_tercero_proveedor`,
  d.`id_usuario_asignado` AS `doc_documento_entrada_id_usuario_asignado`,
  d.`fecha_fh` AS `doc_documento_entrada_fecha_fh`,
  d.`fechaSugerida_fh` AS `doc_documento_entrada_fechaSugerida_fh`,
  d.`fechaLimite_fh` AS `doc_documento_entrada_fechaLimite_fh`,
  d.`fechaCierre_ff` AS `doc_documento_entrada_fechaCierre_ff`,
  d.`subtotal` AS `doc_documento_entrada_subtotal`,
  d.`descuento` AS `doc_documento_entrada_descuento`,
  d.`iva` AS `doc_documento_entrada_iva`,
  d.`total` AS `doc_documento_entrada_total`,
  d.`costo` AS `doc_documento_entrada_costo`,
  d.`rentabilidad` AS `doc_documento_entrada_rentabilidad`,
  d.`trm` AS `doc_documento_entrada_trm`,
  s_suc.`codigorecursiva` AS `ter_sucursal_codigorecursiva`
FROM `doc_documento.entrada` s JOIN `doc_documento` d ON d.id = s.id
LEFT JOIN `ter_sucursal` s_suc ON s_suc.id = s.`id_sucursal`;

CREATE VIEW `view_doc_documento_requisicion` AS SELECT s.*,
  d.`documento` AS `doc_documento_requisicion_documento`,
  d.`documento_codigo` AS `doc_documento_requisicion_documento_codigo`,
  d.`documento_numero` AS `doc_documento_requisicion_documento_numero`,
  d.`prefijo` AS `doc_documento_requisicion_prefijo`,
  d.`id_tipoDocumento` AS `doc_documento_requisicion_id_tipoDocumento`,
  d.`id_subtipoDocumento` AS `doc_documento_requisicion_id_subtipoDocumento`,
  d.`id_estadoTipoDocumento` AS `doc_documento_requisicion_id_estadoTipoDocumento`,
  d.`id_motivoestado` AS `doc_documento_requisicion_id_motivoestado`,
  d.`id_documento` AS `doc_documento_requisicion_id_documento`,
  d.`id_prioridadDocumento` AS `doc_documento_requisicion_id_prioridadDocumento`,
  d.`id_moneda` AS `doc_documento_requisicion_id_moneda`,
  d.`id_tercero_cliente` AS `doc_documento_requisicion_id_tercero_cliente`,
  d.`id_tercero_proveedor` AS `doc_documento_requisicion_id_tercero_proveedor`,
  d.`id_usuario_asignado` AS `doc_documento_requisicion_id_usuario_asignado`,
  d.`fecha_fh` AS `doc_documento_requisicion_fecha_fh`,
  d.`fechaSugerida_fh` AS `doc_documento_requisicion_fechaSugerida_fh`,
  d.`fechaLimite_fh` AS `doc_documento_requisicion_fechaLimite_fh`,
  d.`fechaCierre_ff` AS `doc_documento_requisicion_fechaCierre_ff`,
  d.`subtotal` AS `doc_documento_requisicion_subtotal`,
  d.`descuento` AS `doc_documento_requisicion_descuento`,
  d.`iva` AS `doc_documento_requisicion_iva`,
  d.`total` AS `doc_documento_requisicion_total`,
  d.`costo` AS `doc_documento_requisicion_costo`,
  d.`rentabilidad` AS `doc_documento_requisicion_rentabilidad`,
  d.`trm` AS `doc_documento_requisicion_trm`
FROM `doc_documento.requisicion` s JOIN `doc_documento` d ON d.id = s.id;

CREATE VIEW `view_doc_documento_ordenCompra` AS SELECT s.*,
  d.`documento` AS `doc_documento_ordenCompra_documento`,
  d.`documento_codigo` AS `doc_documento_ordenCompra_documento_codigo`,
  d.`documento_numero` AS `doc_documento_ordenCompra_documento_numero`,
  d.`prefijo` AS `doc_documento_ordenCompra_prefijo`,
  d.`id_tipoDocumento` AS `doc_documento_ordenCompra_id_tipoDocumento`,
  d.`id_subtipoDocumento` AS `doc_documento_ordenCompra_id_subtipoDocumento`,
  d.`id_estadoTipoDocumento` AS `doc_documento_ordenCompra_id_estadoTipoDocumento`,
  d.`id_motivoestado` AS `doc_documento_ordenCompra_id_motivoestado`,
  d.`id_documento` AS `doc_documento_ordenCompra_id_documento`,
  d.`id_prioridadDocumento` AS `doc_documento_ordenCompra_id_prioridadDocumento`,
  d.`id_moneda` AS `doc_documento_ordenCompra_id_moneda`,
  d.`id_tercero_cliente` AS `doc_documento_ordenCompra_id_tercero_cliente`,
  d.`id_tercero_proveedor` AS `doc_documento_ordenCompra_id_tercero_proveedor`,
  d.`id_usuario_asignado` AS `doc_documento_ordenCompra_id_usuario_asignado`,
  d.`fecha_fh` AS `doc_documento_ordenCompra_fecha_fh`,
  d.`fechaSugerida_fh` AS `doc_documento_ordenCompra_fechaSugerida_fh`,
  d.`fechaLimite_fh` AS `doc_documento_ordenCompra_fechaLimite_fh`,
  d.`fechaCierre_ff` AS `doc_documento_ordenCompra_fechaCierre_ff`,
  d.`subtotal` AS `doc_documento_ordenCompra_subtotal`,
  d.`descuento` AS `doc_documento_ordenCompra_descuento`,
  d.`iva` AS `doc_documento_ordenCompra_iva`,
  d.`total` AS `doc_documento_ordenCompra_total`,
  d.`costo` AS `doc_documento_ordenCompra_costo`,
  d.`rentabilidad` AS `doc_documento_ordenCompra_rentabilidad`,
  d.`trm` AS `doc_documento_ordenCompra_trm`
FROM `doc_documento.ordenCompra` s JOIN `doc_documento` d ON d.id = s.id;

CREATE VIEW `view_doc_documento_alquiler` AS SELECT s.*,
  d.`documento` AS `doc_documento_alquiler_documento`,
  d.`documento_codigo` AS `doc_documento_alquiler_documento_codigo`,
  d.`documento_numero` AS `doc_documento_alquiler_documento_numero`,
  d.`prefijo` AS `doc_documento_alquiler_prefijo`,
  d.`id_tipoDocumento` AS `doc_documento_alquiler_id_tipoDocumento`,
  d.`id_subtipoDocumento` AS `doc_documento_alquiler_id_subtipoDocumento`,
  d.`id_estadoTipoDocumento` AS `doc_documento_alquiler_id_estadoTipoDocumento`,
  d.`id_motivoestado` AS `doc_documento_alquiler_id_motivoestado`,
  d.`id_documento` AS `doc_documento_alquiler_id_documento`,
  d.`id_prioridadDocumento` AS `doc_documento_alquiler_id_prioridadDocumento`,
  d.`id_moneda` AS `doc_documento_alquiler_id_moneda`,
  d.`id_tercero_cliente` AS `doc_documento_alquiler_id_tercero_cliente`,
  d.`id_tercero_proveedor` AS `doc_documento_alquiler_id_tercero_proveedor`,
  d.`id_usuario_asignado` AS `doc_documento_alquiler_id_usuario_asignado`,
  d.`fecha_fh` AS `doc_documento_alquiler_fecha_fh`,
  d.`fechaSugerida_fh` AS `doc_documento_alquiler_fechaSugerida_fh`,
  d.`fechaLimite_fh` AS `doc_documento_alquiler_fechaLimite_fh`,
  d.`fechaCierre_ff` AS `doc_documento_alquiler_fechaCierre_ff`,
  d.`subtotal` AS `doc_documento_alquiler_subtotal`,
  d.`descuento` AS `doc_documento_alquiler_descuento`,
  d.`iva` AS `doc_documento_alquiler_iva`,
  d.`total` AS `doc_documento_alquiler_total`,
  d.`costo` AS `doc_documento_alquiler_costo`,
  d.`rentabilidad` AS `doc_documento_alquiler_rentabilidad`,
  d.`trm` AS `doc_documento_alquiler_trm`
FROM `doc_documento.alquiler` s JOIN `doc_documento` d ON d.id = s.id;

CREATE VIEW `view_doc_documento_contacto` AS SELECT * FROM `doc_documento_contacto`;
CREATE VIEW `view_doc_tipoDocumento` AS SELECT * FROM `doc_tipoDocumento`;
CREATE VIEW `view_doc_subtipoDocumento` AS SELECT * FROM `doc_subtipoDocumento`;
CREATE VIEW `view_doc_estadoTipoDocumento` AS SELECT * FROM `doc_estadoTipoDocumento`;
CREATE VIEW `view_doc_estrategiaPrioridad` AS SELECT * FROM `doc_estrategiaPrioridad`;
CREATE VIEW `view_doc_prioridadDocumento` AS SELECT * FROM `doc_prioridadDocumento`;
CREATE VIEW `view_doc_prioridadSubtipoDocumento` AS SELECT * FROM `doc_prioridadSubtipoDocumento`;
CREATE VIEW `view_doc_flujoDocumento` AS SELECT f.*,
  so.`id_tipoDocumento` AS `doc_subtipoDocumento_origen_id_tipoDocumento`,
  sd.`id_tipoDocumento` AS `doc_subtipoDocumento_destino_id_tipoDocumento`
FROM `doc_flujoDocumento` f
LEFT JOIN `doc_subtipoDocumento` so ON so.id = f.`id_subtipoDocumento_origen`
LEFT JOIN `doc_subtipoDocumento` sd ON sd.id = f.`id_subtipoDocumento_destino`;
CREATE VIEW `view_doc_formaPago` AS SELECT * FROM `doc_formaPago`;
CREATE VIEW `view_doc_motivoEstado` AS SELECT * FROM `doc_motivoEstado`;
CREATE VIEW `view_gen_moneda` AS SELECT * FROM `gen_moneda`;
CREATE VIEW `view_gen_zona` AS SELECT * FROM `gen_zona`;
CREATE VIEW `view_ort_medioSolicitud` AS SELECT * FROM `ort_medioSolicitud`;
CREATE VIEW `view_config_doc_camposRequeridos` AS SELECT * FROM `config_doc_camposRequeridos`;

CREATE VIEW `view_ter_tercero` AS SELECT * FROM `ter_tercero`;
CREATE VIEW `view_ter_sucursal` AS SELECT * FROM `ter_sucursal`;
CREATE VIEW `view_ter_contacto` AS SELECT c.*,
  u.`id_perfil` AS `seg_usuario_id_perfil`,
  u.`usuario` AS `seg_usuario_usuario`
FROM `ter_contacto` c LEFT JOIN `seg_usuario` u ON u.id = c.`id_usuario` AND c.`id_usuario` > 0;
CREATE VIEW `view_ter_contacto_sucursal` AS SELECT cs.*,
  c.`contacto` AS `ter_contacto_contacto`,
  c.`id_tercero` AS `ter_contacto_id_tercero`,
  c.`id_usuario` AS `ter_contacto_id_usuario`
FROM `ter_contacto_sucursal` cs LEFT JOIN `ter_contacto` c ON c.id = cs.`id_contacto`;
CREATE VIEW `view_ter_estadoTercero` AS SELECT * FROM `ter_estadoTercero`;
CREATE VIEW `view_ter_naturalezaTercero` AS SELECT * FROM `ter_naturalezaTercero`;
CREATE VIEW `view_ter_sector` AS SELECT * FROM `ter_sector`;
CREATE VIEW `view_ter_tercero_sector` AS SELECT * FROM `ter_tercero_sector`;
CREATE VIEW `view_ter_listaPrecio` AS SELECT * FROM `ter_listaPrecio`;
CREATE VIEW `view_ter_tercero_listaPrecio` AS SELECT * FROM `ter_tercero_listaPrecio`;

CREATE VIEW `view_equ_equipo` AS SELECT e.*,
  c.`id_subTipoCatalogo` AS `cat_catalogo_equipo_id_subTipoCatalogo`,
  c.`id_familia` AS `cat_catalogo_equipo_id_familia`,
  es.`activo` AS `equ_estadoEquipo_activo`,
  su.`codigorecursiva` AS `ter_sucursal_codigorecursiva`
FROM `equ_equipo` e
LEFT JOIN `cat_catalogo` c ON c.id = e.`id_catalogo_equipo`
LEFT JOIN `equ_estadoEquipo` es ON es.id = e.`id_estadoEquipo`
LEFT JOIN `ter_sucursal` su ON su.id = e.`id_sucursal`;
CREATE VIEW `view_equ_estadoEquipo` AS SELECT * FROM `equ_estadoEquipo`;
CREATE VIEW `view_equ_trazabilidad` AS SELECT * FROM `equ_trazabilidad`;
CREATE VIEW `view_equ_falla` AS SELECT * FROM `equ_falla`;
CREATE VIEW `view_equ_estadoPrestamo` AS SELECT * FROM `equ_estadoPrestamo`;
CREATE VIEW `view_equ_prestamo` AS SELECT * FROM `equ_prestamo`;
CREATE VIEW `view_equ_detalleAlquiler` AS SELECT * FROM `equ_detalleAlquiler`;
