-- First data of the core: the company, the administrator profile and user (Web.config names
-- user 'admin'; the session takes it), and the configuration rows the forms read.
INSERT INTO gen_empresa (id, empresa, empresa_codigo, eid, uid, active) VALUES (1, 'Empresa', '01', 1, '', 1);

INSERT INTO seg_perfil (id, perfil, perfil_codigo, descripcion, mostrarBotones, paraCliente, paraProveedor, eid, uid, active)
VALUES (1, 'Administrador', 'ADM', 'Administrador del sistema', 1, 0, 0, 1, '', 1);

INSERT INTO seg_usuario (id, usuario, nombre, email, id_perfil, id_cargo, habilitado, eid, uid, active)
VALUES (1, 'admin', 'Administrador', '', 1, 0, 1, 1, '', 1);

-- gen_config (modulo, config, valor):
--  documentos/PermitirServicioProspecto: "False" limits the client lookups to clients; else prospects too (row must exist).
--  param/CamposSolicitud: comma list of the request-form field codes shown (samm_logica.enu_cam_solicitud 0..13, 12 = equipment; no blanks, each numeric).
--  param/CamposALQ: comma list of the rental-form field indices 0..7 shown.
--  ots/OTTaxonomiaCatalogoEquipos: "" or "0" = taxonomy off.
--  general/conValidacionNit: NIT pattern; empty = no NIT format check.
--  documentos/CotClientesAsociados: "1" = create a contact with each new client.
INSERT INTO gen_config (modulo, config, valor, descripcion, eid, uid, active) VALUES
 ('documentos', 'PermitirServicioProspecto', 'True', 'Permite crear servicios a prospectos', 1, '', 1),
 ('param', 'CamposSolicitud', '0,1,2,3,4,5,6,7,8,9,10,11,12,13', 'Campos visibles de la solicitud', 1, '', 1),
 ('param', 'CamposALQ', '0,1,2,3,4,5,6,7', 'Campos visibles del alquiler', 1, '', 1),
 ('ots', 'OTTaxonomiaCatalogoEquipos', '0', 'Usa la taxonomia de catalogo de equipos en las OT', 1, '', 1),
 ('general', 'conValidacionNit', '', 'Expresion regular del NIT', 1, '', 1),
 ('documentos', 'CotClientesAsociados', '0', 'Crea un contacto con cada cliente nuevo', 1, '', 1);
