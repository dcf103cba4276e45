-- Core schema of capadatos (loaded first). Every table: id, eid (company), uid (licence string
-- stored on insert), active, and the entity's columns. Views view_<table, . as _> are what the
-- forms' filters, the grid and the lookups read: own columns bare, joined columns <table>_<col>,
-- a subtype's parent columns <view entity>_<col>. Views joining other owners' tables: 90_vistas_nucleo.sql.

-- Companies (eid of every row).
CREATE TABLE `gen_empresa` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `empresa` VARCHAR(255) NOT NULL DEFAULT '',
  `empresa_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Configuration values per company (eid) and module.
CREATE TABLE `gen_config` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `modulo` VARCHAR(255) NOT NULL DEFAULT '',
  `config` VARCHAR(255) NOT NULL DEFAULT '',
  `valor` VARCHAR(2000) NOT NULL DEFAULT '',
  `descripcion` VARCHAR(2000) NOT NULL DEFAULT '',
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Catalogue families, a tree under id_familia.
CREATE TABLE `gen_familia` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `familia` VARCHAR(255) NOT NULL DEFAULT '',
  `familia_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  `id_familia` INT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Taxes (lookup of cat_catalogo.id_impuesto).
CREATE TABLE `gen_impuesto` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `impuesto` VARCHAR(255) NOT NULL DEFAULT '',
  `impuesto_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Job positions.
CREATE TABLE `seg_cargo` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `cargo` VARCHAR(255) NOT NULL DEFAULT '',
  `cargo_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  `esTecnico` BIT NOT NULL DEFAULT 0,
  `esComercial` BIT NOT NULL DEFAULT 0,
  `esCoordinador` BIT NOT NULL DEFAULT 0,
  `esAdministrativo` BIT NOT NULL DEFAULT 0,
  `valorHora` DOUBLE NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- User profiles.
CREATE TABLE `seg_perfil` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `perfil` VARCHAR(255) NOT NULL DEFAULT '',
  `perfil_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  `descripcion` VARCHAR(2000) NOT NULL DEFAULT '',
  `mostrarBotones` BIT NOT NULL DEFAULT 0,
  `paraCliente` BIT NOT NULL DEFAULT 0,
  `paraProveedor` BIT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Document subtypes a profile may use.
CREATE TABLE `seg_perfil_subtipoDocumento` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `id_perfil` INT NOT NULL DEFAULT 0,
  `id_subtipoDocumento` INT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Sessions.
CREATE TABLE `seg_sesion` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `sesion` VARCHAR(255) NOT NULL DEFAULT '',
  `sesion_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Users.
CREATE TABLE `seg_usuario` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `usuario` VARCHAR(255) NOT NULL DEFAULT '',
  `nombre` VARCHAR(255) NOT NULL DEFAULT '',
  `email` VARCHAR(255) NOT NULL DEFAULT '',
  `id_perfil` INT NOT NULL DEFAULT 0,
  `id_cargo` INT NOT NULL DEFAULT 0,
  `habilitado` BIT NOT NULL DEFAULT 1,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Catalogue items (parent of the catalogue subtypes).
CREATE TABLE `cat_catalogo` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `catalogo_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  `codigoInventario` VARCHAR(255) NOT NULL DEFAULT '',
  `descripcion` VARCHAR(2000) NOT NULL DEFAULT '',
  `id_familia` INT NOT NULL DEFAULT 0,
  `id_subTipoCatalogo` INT NOT NULL DEFAULT 0,
  `id_impuesto` INT NOT NULL DEFAULT 0,
  `tiempoConsecucion` INT NOT NULL DEFAULT 0,
  `precioVenta` DOUBLE NOT NULL DEFAULT 0,
  `esNacional` BIT NOT NULL DEFAULT 0,
  `bloquearCostear` BIT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Equipment catalogue items (same id as their cat_catalogo row).
CREATE TABLE `cat_catalogo.equipo` (
  id INT NOT NULL PRIMARY KEY,
  `catalogo.equipo` VARCHAR(255) NOT NULL DEFAULT '',
  `id_marca` INT NOT NULL DEFAULT 0,
  `garantiaMeses` INT NOT NULL DEFAULT 0,
  `garantiaHoras` INT NOT NULL DEFAULT 0,
  `manejaHorometro` BIT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Catalogue subtypes (lookup of cat_catalogo.id_subTipoCatalogo).
CREATE TABLE `cat_subTipoCatalogo` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `subTipoCatalogo` VARCHAR(255) NOT NULL DEFAULT '',
  `subTipoCatalogo_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  `id_tipoCatalogo` INT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Brands.
CREATE TABLE `cat_marca` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `marca` VARCHAR(255) NOT NULL DEFAULT '',
  `marca_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  `id_tercero_fabricante` INT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Spare parts of catalogue items.
CREATE TABLE `cat_detalleRepuesto` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `detalleRepuesto` VARCHAR(255) NOT NULL DEFAULT '',
  `detalleRepuesto_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  `id_catalogo.repuesto` INT NOT NULL DEFAULT 0,
  `id_catalogo.repuesto_hijo` INT NOT NULL DEFAULT 0,
  `cantidad` DOUBLE NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Labour-time lines of catalogue items.
CREATE TABLE `cat_detalleTempario` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `detalleTempario` VARCHAR(255) NOT NULL DEFAULT '',
  `detalleTempario_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  `id_catalogo` INT NOT NULL DEFAULT 0,
  `id_catalogo_tempario` INT NOT NULL DEFAULT 0,
  `id_pruebaCheckList` INT NOT NULL DEFAULT 0,
  `id_Sistema` INT NOT NULL DEFAULT 0,
  `id_detalleTempario_padre` INT NOT NULL DEFAULT 0,
  `cantidadEstandar` DOUBLE NOT NULL DEFAULT 0,
  `orden` INT NOT NULL DEFAULT 0,
  `cantidadTropicalizada` DOUBLE NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Checklist tests (lookup of cat_detalleTempario.id_pruebaCheckList).
CREATE TABLE `cat_pruebaCheckList` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `pruebaCheckList` VARCHAR(255) NOT NULL DEFAULT '',
  `pruebaCheckList_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Equipment systems (lookup of cat_detalleTempario.id_Sistema).
CREATE TABLE `cat_sistema` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `sistema` VARCHAR(255) NOT NULL DEFAULT '',
  `sistema_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Expense types.
CREATE TABLE `gas_tipoGasto` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `tipoGasto` VARCHAR(255) NOT NULL DEFAULT '',
  `tipoGasto_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Expenses.
CREATE TABLE `gas_gasto` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `gasto` VARCHAR(255) NOT NULL DEFAULT '',
  `gasto_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  `numero` INT NOT NULL DEFAULT 0,
  `fecha_ff` DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
  `dias` INT NOT NULL DEFAULT 0,
  `valor` DOUBLE NOT NULL DEFAULT 0,
  `concepto` VARCHAR(2000) NOT NULL DEFAULT '',
  `consignado` BIT NOT NULL DEFAULT 0,
  `id_tipogasto` INT NOT NULL DEFAULT 0,
  `id_usuario_aprobo` INT NOT NULL DEFAULT 0,
  `id_usuario_solicitante` INT NOT NULL DEFAULT 0,
  `id_estadoTipoDocumento` INT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Functions a report belongs to (lookup of rep_reporte.id_funcionalidad).
CREATE TABLE `rep_funcionalidad` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `funcionalidad` VARCHAR(255) NOT NULL DEFAULT '',
  `funcionalidad_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Reports.
CREATE TABLE `rep_reporte` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `reporte` VARCHAR(255) NOT NULL DEFAULT '',
  `reporte_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  `orden` INT NOT NULL DEFAULT 0,
  `id_funcionalidad` INT NOT NULL DEFAULT 0,
  `esFormato` BIT NOT NULL DEFAULT 0,
  `basica` BIT NOT NULL DEFAULT 0,
  `tieneGraficos` BIT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Report options.
CREATE TABLE `rep_opcionReporte` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `opcionReporte` VARCHAR(255) NOT NULL DEFAULT '',
  `opcionReporte_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Licences sold to third parties.
CREATE TABLE `lic_licencia` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `licencia` VARCHAR(255) NOT NULL DEFAULT '',
  `licencia_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  `serial` VARCHAR(255) NOT NULL DEFAULT '',
  `clave` VARCHAR(255) NOT NULL DEFAULT '',
  `fechaInicio_ff` DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
  `fechaFin_ff` DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
  `id_tercero` INT NOT NULL DEFAULT 0,
  `id_catalogo` INT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Licence parameters.
CREATE TABLE `lic_parametro` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `parametro` VARCHAR(255) NOT NULL DEFAULT '',
  `parametro_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  `descripcion` VARCHAR(2000) NOT NULL DEFAULT '',
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Help entries, a tree under id_ayuda.
CREATE TABLE `gui_ayuda` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `ayuda` VARCHAR(255) NOT NULL DEFAULT '',
  `ayuda_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  `id_ayuda` INT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Departments that service requests go to.
CREATE TABLE `ort_departamentoSolicitud` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `departamentoSolicitud` VARCHAR(255) NOT NULL DEFAULT '',
  `departamentoSolicitud_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  `recibeSolicitudes` BIT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Taxonomy levels: a view, its main column and a filter.
CREATE TABLE `tax_nivelTax` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `nivelTax` VARCHAR(255) NOT NULL DEFAULT '',
  `nivelTax_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  `id_nivelTax` INT NOT NULL DEFAULT 0,
  `tabla` VARCHAR(255) NOT NULL DEFAULT '',
  `filtro` VARCHAR(2000) NOT NULL DEFAULT '',
  `columnaPrincipal` VARCHAR(255) NOT NULL DEFAULT '',
  `esEquipo` BIT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Contract types.
CREATE TABLE `cnt_tipoContrato` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `tipoContrato` VARCHAR(255) NOT NULL DEFAULT '',
  `tipoContrato_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Contract periods (lookup of cnt_contrato.id_periodoContrato).
CREATE TABLE `cnt_periodoContrato` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `periodoContrato` VARCHAR(255) NOT NULL DEFAULT '',
  `periodoContrato_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Contracts.
CREATE TABLE `cnt_contrato` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `contrato` VARCHAR(255) NOT NULL DEFAULT '',
  `contrato_codigo` VARCHAR(255) NOT NULL DEFAULT '',
  `numero` VARCHAR(255) NOT NULL DEFAULT '',
  `totalContrato` DOUBLE NOT NULL DEFAULT 0,
  `presupuesto` DOUBLE NOT NULL DEFAULT 0,
  `fechaInicio_ff` DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
  `fechaFin_ff` DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
  `diasCumplimiento` INT NOT NULL DEFAULT 0,
  `condiciones` VARCHAR(2000) NOT NULL DEFAULT '',
  `id_periodoContrato` INT NOT NULL DEFAULT 0,
  `id_tercero` INT NOT NULL DEFAULT 0,
  `id_tipoContrato` INT NOT NULL DEFAULT 0,
  `id_tercero_servicio` INT NOT NULL DEFAULT 0,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Views
CREATE VIEW view_gen_empresa AS SELECT * FROM `gen_empresa`;
CREATE VIEW view_gen_config AS SELECT * FROM `gen_config`;
CREATE VIEW view_gen_familia AS SELECT * FROM `gen_familia`;
CREATE VIEW view_gen_impuesto AS SELECT * FROM `gen_impuesto`;
CREATE VIEW view_seg_cargo AS SELECT * FROM `seg_cargo`;
CREATE VIEW view_seg_perfil AS SELECT * FROM `seg_perfil`;
CREATE VIEW view_seg_perfil_subtipoDocumento AS SELECT * FROM `seg_perfil_subtipoDocumento`;
CREATE VIEW view_seg_sesion AS SELECT * FROM `seg_sesion`;
CREATE VIEW view_seg_usuario AS SELECT u.*, COALESCE(c.cargo, '') AS seg_cargo_cargo
FROM seg_usuario u LEFT JOIN seg_cargo c ON c.id = u.id_cargo;
CREATE VIEW view_cat_catalogo AS SELECT * FROM `cat_catalogo`;
CREATE VIEW view_cat_catalogo_equipo AS SELECT e.*,
  c.`catalogo_codigo` AS `cat_catalogo_equipo_catalogo_codigo`,
  c.`codigoInventario` AS `cat_catalogo_equipo_codigoInventario`,
  c.`descripcion` AS `cat_catalogo_equipo_descripcion`,
  c.`id_familia` AS `cat_catalogo_equipo_id_familia`,
  c.`id_subTipoCatalogo` AS `cat_catalogo_equipo_id_subTipoCatalogo`,
  c.`id_impuesto` AS `cat_catalogo_equipo_id_impuesto`,
  c.`tiempoConsecucion` AS `cat_catalogo_equipo_tiempoConsecucion`,
  c.`precioVenta` AS `cat_catalogo_equipo_precioVenta`,
  c.`esNacional` AS `cat_catalogo_equipo_esNacional`,
  c.`bloquearCostear` AS `cat_catalogo_equipo_bloquearCostear`
FROM `cat_catalogo.equipo` e JOIN cat_catalogo c ON c.id = e.id;
CREATE VIEW view_cat_subTipoCatalogo AS SELECT * FROM `cat_subTipoCatalogo`;
CREATE VIEW view_cat_marca AS SELECT * FROM `cat_marca`;
CREATE VIEW view_cat_detalleRepuesto AS SELECT * FROM `cat_detalleRepuesto`;
CREATE VIEW view_cat_detalleTempario AS SELECT * FROM `cat_detalleTempario`;
CREATE VIEW view_cat_pruebaCheckList AS SELECT * FROM `cat_pruebaCheckList`;
CREATE VIEW view_cat_sistema AS SELECT * FROM `cat_sistema`;
CREATE VIEW view_gas_tipoGasto AS SELECT * FROM `gas_tipoGasto`;
CREATE VIEW view_gas_gasto AS SELECT * FROM `gas_gasto`;
CREATE VIEW view_rep_funcionalidad AS SELECT * FROM `rep_funcionalidad`;
CREATE VIEW view_rep_reporte AS SELECT * FROM `rep_reporte`;
CREATE VIEW view_rep_opcionReporte AS SELECT * FROM `rep_opcionReporte`;
CREATE VIEW view_lic_licencia AS SELECT * FROM `lic_licencia`;
CREATE VIEW view_lic_parametro AS SELECT * FROM `lic_parametro`;
CREATE VIEW view_gui_ayuda AS SELECT * FROM `gui_ayuda`;
CREATE VIEW view_ort_departamentoSolicitud AS SELECT * FROM `ort_departamentoSolicitud`;
CREATE VIEW view_tax_nivelTax AS SELECT * FROM `tax_nivelTax`;
CREATE VIEW view_cnt_tipoContrato AS SELECT * FROM `cnt_tipoContrato`;
CREATE VIEW view_cnt_periodoContrato AS SELECT * FROM `cnt_periodoContrato`;
CREATE VIEW view_cnt_contrato AS SELECT * FROM `cnt_contrato`;
