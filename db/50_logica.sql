-- Tables only the business layer (samm_logica) needs, and their first data. Same conventions as
-- the other files: id, eid (company), uid (licence string), active.

-- Locks on records (samm_logica.Aplicacion.f_bol_registroEditable): while an active row holds the
-- uid of a table's record (a pending or approved transaction, or the record taken by a user), the
-- record is shown read-only. A released lock has active = 0.
CREATE TABLE `seg_bloqueoRegistro` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `tabla` VARCHAR(100) NOT NULL DEFAULT '',
  `uid_registro` VARCHAR(100) NOT NULL DEFAULT '',
  `id_usuario` INT NOT NULL DEFAULT 0,
  `fecha_fh` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1,
  KEY `ix_seg_bloqueoRegistro` (`tabla`, `uid_registro`)
);

-- Company scope of tables (samm_logica.Aplicacion.f_bol_tablaMultiempresa): multiempresa = 0 for
-- the tables whose rows all companies share; a table not listed is per company.
CREATE TABLE `gen_tablaEmpresa` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `tabla` VARCHAR(100) NOT NULL DEFAULT '',
  `multiempresa` BIT NOT NULL DEFAULT 1,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1,
  UNIQUE KEY `ux_gen_tablaEmpresa` (`tabla`)
);

-- Attributes a document subtype requires before its documents are stored
-- (samm_logica.Documento.f_bol_documentoConAtributosObligatorios); eid NULL = every company.
CREATE TABLE `doc_atributoSubtipoDocumento` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `id_subtipoDocumento` INT NOT NULL DEFAULT 0,
  `atributo` VARCHAR(255) NOT NULL DEFAULT '',
  `obligatorio` BIT NOT NULL DEFAULT 1,
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1
);

-- Permissions of each profile (role) on objects and actions (samm_logica.Seguridad).
CREATE TABLE `seg_permisoPerfil` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `id_perfil` INT NOT NULL DEFAULT 0,
  `objeto` VARCHAR(100) NOT NULL DEFAULT '',
  `accion` VARCHAR(100) NOT NULL DEFAULT '',
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1,
  KEY `ix_seg_permisoPerfil` (`id_perfil`)
);

-- Taxonomy selection of records (samm_logica.Taxonomia.f_str_guardarTaxonomia): the selection of
-- the taxonomy control for the record id_registro of table tabla; earlier ones have active = 0.
CREATE TABLE `tax_taxonomiaRegistro` (
  id INT AUTO_INCREMENT PRIMARY KEY,
  `tabla` VARCHAR(100) NOT NULL DEFAULT '',
  `id_registro` INT NOT NULL DEFAULT 0,
  `taxonomia` VARCHAR(2000) NOT NULL DEFAULT '',
  eid INT NULL, uid VARCHAR(100) NULL, active BIT NOT NULL DEFAULT 1,
  KEY `ix_tax_taxonomiaRegistro` (`tabla`, `id_registro`)
);

CREATE VIEW view_seg_bloqueoRegistro AS SELECT * FROM `seg_bloqueoRegistro`;
CREATE VIEW view_gen_tablaEmpresa AS SELECT * FROM `gen_tablaEmpresa`;
CREATE VIEW view_doc_atributoSubtipoDocumento AS SELECT * FROM `doc_atributoSubtipoDocumento`;
CREATE VIEW view_seg_permisoPerfil AS SELECT * FROM `seg_permisoPerfil`;
CREATE VIEW view_tax_taxonomiaRegistro AS SELECT * FROM `tax_taxonomiaRegistro`;

-- First data.
-- Shared by all companies: the document types (their ids are fixed by the code), the licences
-- and their parameters.
INSERT INTO gen_tablaEmpresa (tabla, multiempresa, eid, uid, active) VALUES
 ('doc_tipoDocumento', 0, NULL, '', 1),
 ('lic_licencia', 0, NULL, '', 1),
 ('lic_parametro', 0, NULL, '', 1);

-- The administrator profile may change the receiving user of incoming documents.
INSERT INTO seg_permisoPerfil (id_perfil, objeto, accion, eid, uid, active) VALUES
 (1, 'doc_documento_entrada', 'asignarUsuario', 1, '', 1);
