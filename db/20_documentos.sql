-- Documents (capadatos doc_*): the base table doc_documento, one table per document subtype
-- (`doc_documento.solicitud` etc., same id as the doc_documento row), the document catalogues
-- and the lookups the document forms read. Every table: id, eid (company), uid (licence string
-- stored on insert), active, and the entity's columns. Views: 91_vistas_documentos.sql.

-- Documents of every type (the common part of each subtype).
CREATE TABLE `doc_documento` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `documento` VARCHAR(2000) NOT NULL DEFAULT '',
  `documento_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  `documento_numero` INT NOT NULL DEFAULT 0,
  `prefijo` VARCHAR(50) NOT NULL DEFAULT '',
  `id_tipoDocumento` INT NOT NULL DEFAULT 0,
  `id_subtipoDocumento` INT NOT NULL DEFAULT 0,
  `id_estadoTipoDocumento` INT NOT NULL DEFAULT 0,
  `id_motivoestado` INT NOT NULL DEFAULT 0,
  `id_documento` INT NOT NULL DEFAULT 0,
  `id_prioridadDocumento` INT NOT NULL DEFAULT 0,
  `id_moneda` INT NOT NULL DEFAULT 0,
  `id_tercero_cliente` INT NOT NULL DEFAULT 0,
  `id_tercero_proveedor` INT NOT NULL DEFAULT 0,
  `id_usuario_asignado` INT NOT NULL DEFAULT 0,
  `fecha_fh` DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
  `fechaSugerida_fh` DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
  `fechaLimite_fh` DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
  `fechaCierre_ff` DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
  `subtotal` DOUBLE NOT NULL DEFAULT 0,
  `descuento` DOUBLE NOT NULL DEFAULT 0,
  `iva` DOUBLE NOT NULL DEFAULT 0,
  `total` DOUBLE NOT NULL DEFAULT 0,
  `costo` DOUBLE NOT NULL DEFAULT 0,
  `rentabilidad` DOUBLE NOT NULL DEFAULT 0,
  `trm` DOUBLE NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1,
  KEY `ix_doc_documento_subtipo` (`id_subtipoDocumento`)
);

-- Service requests (type 1).
CREATE TABLE `doc_documento.solicitud` (
  id INT NOT NULL PRIMARY KEY,
  `documento.solicitud` VARCHAR(2000) NOT NULL DEFAULT '',
  `id_departamentoSolicitud` INT NOT NULL DEFAULT 0,
  `id_medioSolicitud` INT NOT NULL DEFAULT 0,
  `id_equipo` INT NOT NULL DEFAULT 0,
  `id_sucursal` INT NOT NULL DEFAULT 0,
  `id_zona` INT NOT NULL DEFAULT 0,
  `email` VARCHAR(255) NOT NULL DEFAULT '',
  `fax` VARCHAR(255) NOT NULL DEFAULT '',
  `telefono` VARCHAR(255) NOT NULL DEFAULT '',
  `solicitante` VARCHAR(255) NOT NULL DEFAULT '',
  `motivoServicio` VARCHAR(2000) NOT NULL DEFAULT '',
  `cargo` VARCHAR(255) NOT NULL DEFAULT '',
  `direccion` VARCHAR(500) NOT NULL DEFAULT '',
  `solucionTelefonica` BIT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Work orders (type 2).
CREATE TABLE `doc_documento.ot` (
  id INT NOT NULL PRIMARY KEY,
  `documento.ot` VARCHAR(2000) NOT NULL DEFAULT '',
  `id_equipo` INT NOT NULL DEFAULT 0,
  `enTaller` BIT NOT NULL DEFAULT 0,
  `id_sucursal` INT NOT NULL DEFAULT 0,
  `id_zona` INT NOT NULL DEFAULT 0,
  `telefono` VARCHAR(255) NOT NULL DEFAULT '',
  `direccionUbicacion` VARCHAR(500) NOT NULL DEFAULT '',
  `contacto` VARCHAR(255) NOT NULL DEFAULT '',
  `email` VARCHAR(255) NOT NULL DEFAULT '',
  `fax` VARCHAR(255) NOT NULL DEFAULT '',
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Quotations (type 4).
CREATE TABLE `doc_documento.cotizacion` (
  id INT NOT NULL PRIMARY KEY,
  `documento.cotizacion` VARCHAR(2000) NOT NULL DEFAULT '',
  `id_equipo` INT NOT NULL DEFAULT 0,
  `id_sucursal` INT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Incoming documents (type 5).
CREATE TABLE `doc_documento.entrada` (
  id INT NOT NULL PRIMARY KEY,
  `documento.entrada` VARCHAR(2000) NOT NULL DEFAULT '',
  `telefonoEntrega` VARCHAR(255) NOT NULL DEFAULT '',
  `direccionEntrega` VARCHAR(500) NOT NULL DEFAULT '',
  `asunto` VARCHAR(500) NOT NULL DEFAULT '',
  `observaciones` VARCHAR(2000) NOT NULL DEFAULT '',
  `solicitante` VARCHAR(255) NOT NULL DEFAULT '',
  `id_usuario_recibe` INT NOT NULL DEFAULT 0,
  `id_tercero_transportador` INT NOT NULL DEFAULT 0,
  `id_sucursal` INT NOT NULL DEFAULT 0,
  `esPorAjuste` BIT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Requisitions (type 6).
CREATE TABLE `doc_documento.requisicion` (
  id INT NOT NULL PRIMARY KEY,
  `id_sucursal` INT NOT NULL DEFAULT 0,
  `solicitante` VARCHAR(255) NOT NULL DEFAULT '',
  `asunto` VARCHAR(500) NOT NULL DEFAULT '',
  `telefonoEntrega` VARCHAR(255) NOT NULL DEFAULT '',
  `direccionEntrega` VARCHAR(500) NOT NULL DEFAULT '',
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Purchase orders (type 7).
CREATE TABLE `doc_documento.ordenCompra` (
  id INT NOT NULL PRIMARY KEY,
  `solicitante` VARCHAR(255) NOT NULL DEFAULT '',
  `asunto` VARCHAR(500) NOT NULL DEFAULT '',
  `telefonoEntrega` VARCHAR(255) NOT NULL DEFAULT '',
  `direccionEntrega` VARCHAR(500) NOT NULL DEFAULT '',
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Rentals (type 9); id_documento.ot is the work order whose equipment was linked.
CREATE TABLE `doc_documento.alquiler` (
  id INT NOT NULL PRIMARY KEY,
  `documento.alquiler` VARCHAR(2000) NOT NULL DEFAULT '',
  `id_documento.ot` INT NOT NULL DEFAULT 0,
  `mesVencido` BIT NOT NULL DEFAULT 0,
  `fechaFin_ff` DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
  `observaciones` VARCHAR(2000) NOT NULL DEFAULT '',
  `ejecutaDevolucion` BIT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Contacts (ter_contacto) linked to a document.
CREATE TABLE `doc_documento_contacto` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `id_documento` INT NOT NULL DEFAULT 0,
  `id_contacto` INT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1,
  KEY `ix_doc_documento_contacto` (`id_documento`)
);

-- Document types (ids fixed by the code: samm_logica.enu_tipoDocumento).
CREATE TABLE `doc_tipoDocumento` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `tipoDocumento` VARCHAR(255) NOT NULL DEFAULT '',
  `tipoDocumento_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  `esSalida` BIT NOT NULL DEFAULT 0,
  `mostrarBodega` BIT NOT NULL DEFAULT 0,
  `mostrarCentroCosto` BIT NOT NULL DEFAULT 0,
  `mostrarIncoterm` BIT NOT NULL DEFAULT 0,
  `puedeSerMayor` BIT NOT NULL DEFAULT 0,
  `puedeSerMenor` BIT NOT NULL DEFAULT 0,
  `esUrgente` BIT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Document subtypes; prefijo is the numbering prefix of their documents.
CREATE TABLE `doc_subtipoDocumento` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `subtipoDocumento` VARCHAR(255) NOT NULL DEFAULT '',
  `subtipoDocumento_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  `prefijo` VARCHAR(50) NOT NULL DEFAULT '',
  `id_tipoDocumento` INT NOT NULL DEFAULT 0,
  `cargarSolicitante` BIT NOT NULL DEFAULT 0,
  `ejecutaDevolucion` BIT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- States of each document type (code NUE = new, the initial state; CER = closed).
CREATE TABLE `doc_estadoTipoDocumento` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `estadoTipoDocumento` VARCHAR(255) NOT NULL DEFAULT '',
  `estadoTipoDocumento_codigo` VARCHAR(50) NOT NULL DEFAULT '',
  `id_tipoDocumento` INT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- How the deadline of a priority is worked out (read beside the priorities).
CREATE TABLE `doc_estrategiaPrioridad` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `estrategiaPrioridad` VARCHAR(255) NOT NULL DEFAULT '',
  `estrategiaPrioridad_codigo` VARCHAR(50) NOT NULL DEFAULT '',
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Priorities per document type; tiempoRespuesta = hours from the document date to its deadline.
CREATE TABLE `doc_prioridadDocumento` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `prioridadDocumento` VARCHAR(255) NOT NULL DEFAULT '',
  `prioridadDocumento_codigo` VARCHAR(50) NOT NULL DEFAULT '',
  `id_tipoDocumento` INT NOT NULL DEFAULT 0,
  `tiempoRespuesta` INT NOT NULL DEFAULT 0,
  `id_estrategiaPrioridad` INT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Priorities offered for a subtype.
CREATE TABLE `doc_prioridadSubtipoDocumento` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `id_subtipoDocumento` INT NOT NULL DEFAULT 0,
  `id_prioridadDocumento` INT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Document flow: a document of subtype destino may be created from one of subtype/state origen
-- (origen 0/0 = created from nothing); replicarItems = the origin's items are copied.
CREATE TABLE `doc_flujoDocumento` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `id_subtipoDocumento_origen` INT NOT NULL DEFAULT 0,
  `id_estadoTipoDocumento_origen` INT NOT NULL DEFAULT 0,
  `id_subtipoDocumento_destino` INT NOT NULL DEFAULT 0,
  `replicarItems` BIT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Payment terms.
CREATE TABLE `doc_formaPago` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `formaPago` VARCHAR(255) NOT NULL DEFAULT '',
  `formaPago_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  `diasPago` INT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Reasons of a document state (doc_documento.id_motivoestado).
CREATE TABLE `doc_motivoEstado` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `motivoEstado` VARCHAR(255) NOT NULL DEFAULT '',
  `motivoEstado_codigo` VARCHAR(50) NOT NULL DEFAULT '',
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Currencies (doc_documento.id_moneda).
CREATE TABLE `gen_moneda` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `moneda` VARCHAR(255) NOT NULL DEFAULT '',
  `moneda_codigo` VARCHAR(50) NOT NULL DEFAULT '',
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Zones, a tree by code: a zone's code starts with its parent's (zona_codigo like '01%').
CREATE TABLE `gen_zona` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `zona` VARCHAR(255) NOT NULL DEFAULT '',
  `zona_codigo` VARCHAR(50) NOT NULL DEFAULT '',
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- How a request came in (doc_documento.solicitud.id_medioSolicitud).
CREATE TABLE `ort_medioSolicitud` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `medioSolicitud` VARCHAR(255) NOT NULL DEFAULT '',
  `medioSolicitud_codigo` VARCHAR(50) NOT NULL DEFAULT '',
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Required fields of the document forms (camposRequeridos*.f_dtt_document(tipo) -> columna,
-- requerido): one row per field key and document type.
CREATE TABLE `config_doc_camposRequeridos` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `id_tipoDocumento` INT NOT NULL DEFAULT 0,
  `columna` VARCHAR(100) NOT NULL DEFAULT '',
  `requerido` BIT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1,
  KEY `ix_config_doc_camposRequeridos` (`id_tipoDocumento`)
);
