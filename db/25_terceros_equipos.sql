-- Third parties (ter_*) and equipment (equ_*) of capadatos. Every table: id, eid (company), uid
-- (licence string stored on insert), active, and the entity's columns. Views: 91_vistas_documentos.sql.

-- Third parties (clients, prospects, suppliers, carriers, manufacturers, the own company).
CREATE TABLE `ter_tercero` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `tercero` VARCHAR(255) NOT NULL DEFAULT '',
  `tercero_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  `tercero_nit` VARCHAR(50) NOT NULL DEFAULT '',
  `tercero_nombreCorto` VARCHAR(255) NOT NULL DEFAULT '',
  `direccion` VARCHAR(500) NOT NULL DEFAULT '',
  `contacto` VARCHAR(255) NOT NULL DEFAULT '',
  `telefono` VARCHAR(255) NOT NULL DEFAULT '',
  `fax` VARCHAR(255) NOT NULL DEFAULT '',
  `email` VARCHAR(255) NOT NULL DEFAULT '',
  `website` VARCHAR(255) NOT NULL DEFAULT '',
  `representante` VARCHAR(255) NOT NULL DEFAULT '',
  `notas` VARCHAR(2000) NOT NULL DEFAULT '',
  `clasificacion` VARCHAR(255) NOT NULL DEFAULT '',
  `id_zona` INT NOT NULL DEFAULT 0,
  `id_formaPago` INT NOT NULL DEFAULT 0,
  `id_estadoTercero` INT NOT NULL DEFAULT 0,
  `id_naturalezaTercero` INT NOT NULL DEFAULT 0,
  `tiempoEntrega` INT NOT NULL DEFAULT 0,
  `esCliente` BIT NOT NULL DEFAULT 0,
  `esProveedor` BIT NOT NULL DEFAULT 0,
  `esTransportador` BIT NOT NULL DEFAULT 0,
  `esFabricante` BIT NOT NULL DEFAULT 0,
  `esEmpresaPropia` BIT NOT NULL DEFAULT 0,
  `esProspecto` BIT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Branches of a third party, a tree under id_sucursal; codigorecursiva = parent's code + own
-- two digits ("01", "0102"), so a branch and its children match codigorecursiva like '01%'.
CREATE TABLE `ter_sucursal` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `sucursal` VARCHAR(255) NOT NULL DEFAULT '',
  `sucursal_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  `id_sucursal` INT NOT NULL DEFAULT 0,
  `codigorecursiva` VARCHAR(100) NOT NULL DEFAULT '',
  `id_tercero` INT NOT NULL DEFAULT 0,
  `id_zona` INT NOT NULL DEFAULT 0,
  `id_estadoTercero` INT NOT NULL DEFAULT 0,
  `contacto` VARCHAR(255) NOT NULL DEFAULT '',
  `email` VARCHAR(255) NOT NULL DEFAULT '',
  `fax` VARCHAR(255) NOT NULL DEFAULT '',
  `direccion` VARCHAR(500) NOT NULL DEFAULT '',
  `telefono` VARCHAR(255) NOT NULL DEFAULT '',
  `parasoporte` BIT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1,
  KEY `ix_ter_sucursal_tercero` (`id_tercero`)
);

-- Contacts of a third party; id_usuario = their login (0 = none).
CREATE TABLE `ter_contacto` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `contacto` VARCHAR(255) NOT NULL DEFAULT '',
  `direccion` VARCHAR(500) NOT NULL DEFAULT '',
  `telefono` VARCHAR(255) NOT NULL DEFAULT '',
  `fax` VARCHAR(255) NOT NULL DEFAULT '',
  `email` VARCHAR(255) NOT NULL DEFAULT '',
  `cargo` VARCHAR(255) NOT NULL DEFAULT '',
  `id_tercero` INT NOT NULL DEFAULT 0,
  `id_usuario` INT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1,
  KEY `ix_ter_contacto_tercero` (`id_tercero`)
);

-- Branches a contact attends.
CREATE TABLE `ter_contacto_sucursal` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `id_contacto` INT NOT NULL DEFAULT 0,
  `id_sucursal` INT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- States of a third party or branch (1 = active; above 1 = blocked).
CREATE TABLE `ter_estadoTercero` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `estadoTercero` VARCHAR(255) NOT NULL DEFAULT '',
  `estadoTercero_codigo` VARCHAR(50) NOT NULL DEFAULT '',
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Legal nature of a third party (ter_tercero.id_naturalezaTercero).
CREATE TABLE `ter_naturalezaTercero` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `naturalezaTercero` VARCHAR(255) NOT NULL DEFAULT '',
  `naturalezaTercero_codigo` VARCHAR(50) NOT NULL DEFAULT '',
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Business sectors.
CREATE TABLE `ter_sector` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `sector` VARCHAR(255) NOT NULL DEFAULT '',
  `sector_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Sectors of a third party.
CREATE TABLE `ter_tercero_sector` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `id_tercero` INT NOT NULL DEFAULT 0,
  `id_sector` INT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1,
  KEY `ix_ter_tercero_sector` (`id_tercero`)
);

-- Price lists (lookup of ter_tercero_listaPrecio.id_listaPrecio).
CREATE TABLE `ter_listaPrecio` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `listaPrecio` VARCHAR(255) NOT NULL DEFAULT '',
  `listaPrecio_codigo` VARCHAR(50) NOT NULL DEFAULT '',
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Price lists of a third party.
CREATE TABLE `ter_tercero_listaPrecio` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `id_tercero` INT NOT NULL DEFAULT 0,
  `id_listaPrecio` INT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1,
  KEY `ix_ter_tercero_listaPrecio` (`id_tercero`)
);

-- Equipment (units of an equipment catalogue item, `cat_catalogo.equipo`).
CREATE TABLE `equ_equipo` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `equipo` VARCHAR(255) NOT NULL DEFAULT '',
  `equipo_serial` VARCHAR(255) NOT NULL DEFAULT '',
  `id_catalogo_equipo` INT NOT NULL DEFAULT 0,
  `id_estadoEquipo` INT NOT NULL DEFAULT 0,
  `id_tercero` INT NOT NULL DEFAULT 0,
  `id_tercero_comprador` INT NOT NULL DEFAULT 0,
  `id_sucursal` INT NOT NULL DEFAULT 0,
  `id_zona` INT NOT NULL DEFAULT 0,
  `nombreContacto` VARCHAR(255) NOT NULL DEFAULT '',
  `telefonoContacto` VARCHAR(255) NOT NULL DEFAULT '',
  `ubicacion` VARCHAR(500) NOT NULL DEFAULT '',
  `horometroActual` DOUBLE NOT NULL DEFAULT 0,
  `ultimaLectura_fh` DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1,
  KEY `ix_equ_equipo_tercero` (`id_tercero`)
);

-- States of equipment; activo = the equipment is in service.
CREATE TABLE `equ_estadoEquipo` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `estadoEquipo` VARCHAR(255) NOT NULL DEFAULT '',
  `estadoEquipo_codigo` VARCHAR(50) NOT NULL DEFAULT '',
  `activo` BIT NOT NULL DEFAULT 1,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Movements and meter readings of equipment (id_tipoTrazabilidad: 4 = workshop entry,
-- samm_logica.enu_trazabilidad for the others).
CREATE TABLE `equ_trazabilidad` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `trazabilidad` VARCHAR(255) NOT NULL DEFAULT '',
  `esSoporte` BIT NOT NULL DEFAULT 0,
  `fecha_ff` DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
  `horometro` DOUBLE NOT NULL DEFAULT 0,
  `id_equipo` INT NOT NULL DEFAULT 0,
  `id_tercero` INT NOT NULL DEFAULT 0,
  `id_sucursal` INT NOT NULL DEFAULT 0,
  `id_documento` INT NOT NULL DEFAULT 0,
  `id_tipoTrazabilidad` INT NOT NULL DEFAULT 0,
  `id_reporteTecnico` INT NOT NULL DEFAULT 0,
  `id_estadoEquipo` INT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1,
  KEY `ix_equ_trazabilidad_equipo` (`id_equipo`)
);

-- Failures (id_tipoFalla 1) and their causes (2), a tree under id_falla.
CREATE TABLE `equ_falla` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `falla` VARCHAR(255) NOT NULL DEFAULT '',
  `falla_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  `procedimiento` VARCHAR(2000) NOT NULL DEFAULT '',
  `id_falla` INT NOT NULL DEFAULT 0,
  `id_tipoFalla` INT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- States of a loan (1 = open; 2 = delivered, date and user fixed; 3 = closed, read-only).
CREATE TABLE `equ_estadoPrestamo` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `estadoPrestamo` VARCHAR(255) NOT NULL DEFAULT '',
  `estadoPrestamo_codigo` VARCHAR(50) NOT NULL DEFAULT '',
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Loans of tools/equipment to a user.
CREATE TABLE `equ_prestamo` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `prestamo` VARCHAR(255) NOT NULL DEFAULT '',
  `prestamo_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  `notas` VARCHAR(2000) NOT NULL DEFAULT '',
  `id_usuario_entrego` INT NOT NULL DEFAULT 0,
  `id_estadoPrestamo` INT NOT NULL DEFAULT 0,
  `fechaPrestamo_ff` DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
  `fechaCompromiso_ff` DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Equipment of a rental (`doc_documento.alquiler`); estadoalquiler 1-2 = still rented.
CREATE TABLE `equ_detalleAlquiler` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `id_documento.alquiler` INT NOT NULL DEFAULT 0,
  `id_documento.ot` INT NOT NULL DEFAULT 0,
  `id_equipo` INT NOT NULL DEFAULT 0,
  `id_sucursal` INT NOT NULL DEFAULT 0,
  `estadoalquiler` INT NOT NULL DEFAULT 0,
  `fechaDespacho` DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
  `fechaCompDev` DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
  `fechaInicioFactura` DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
  `ultimaLectura` DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
  `valor` DOUBLE NOT NULL DEFAULT 0,
  `valorStandBy` DOUBLE NOT NULL DEFAULT 0,
  `horometro` DOUBLE NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1,
  KEY `ix_equ_detalleAlquiler_equipo` (`id_equipo`),
  KEY `ix_equ_detalleAlquiler_alquiler` (`id_documento.alquiler`)
);
