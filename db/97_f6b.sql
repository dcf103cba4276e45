-- Seed rows for the forms of group forms-6b (equipment catalogue, third parties, sectors, contracts, contract types).
-- Contract periods (required lookup of the contract form) and a contract type.
INSERT INTO cnt_periodoContrato (periodoContrato, periodoContrato_codigo, eid, uid, active) VALUES
 ('Mensual', 'MES', 1, '', 1), ('Anual', 'ANU', 1, '', 1);
INSERT INTO cnt_tipoContrato (tipoContrato, tipoContrato_codigo, eid, uid, active) VALUES ('Mantenimiento', 'MAN', 1, '', 1);
-- The profile the users created for service providers' contacts take (samm_logica.Tercero.f_str_validarContacto).
INSERT INTO seg_perfil (perfil, perfil_codigo, descripcion, mostrarBotones, paraCliente, paraProveedor, eid, uid, active)
VALUES ('Proveedor', 'PRO', 'Usuarios de los prestadores de servicio', 0, 0, 1, 1, '', 1);
-- Lookups of the equipment catalogue form: a brand, a tax, a subtype of catalogue type 1 and a
-- three-level family tree (the search by family takes in the family's descendants).
INSERT INTO cat_marca (marca, marca_codigo, eid, uid, active) VALUES ('Marca de equipos', 'MEQ', 1, '', 1);
INSERT INTO gen_impuesto (impuesto, impuesto_codigo, eid, uid, active) VALUES ('IVA 19%', 'IVA19', 1, '', 1);
INSERT INTO cat_subTipoCatalogo (subTipoCatalogo, subTipoCatalogo_codigo, id_tipoCatalogo, eid, uid, active) VALUES ('Maquinaria', 'MAQ', 1, 1, '', 1);
INSERT INTO gen_familia (familia, familia_codigo, id_familia, eid, uid, active) VALUES ('Equipos', 'FEQ', 0, 1, '', 1);
INSERT INTO gen_familia (familia, familia_codigo, id_familia, eid, uid, active) SELECT 'Compresores', 'FEQ-CO', id, 1, '', 1 FROM gen_familia WHERE familia_codigo = 'FEQ';
INSERT INTO gen_familia (familia, familia_codigo, id_familia, eid, uid, active) SELECT 'Compresores de tornillo', 'FEQ-CO-TO', id, 1, '', 1 FROM gen_familia WHERE familia_codigo = 'FEQ-CO';
