-- Seed rows for the forms of f7b (report options, licences, licence parameters, help, taxonomy
-- levels, request departments): a catalogue product for the licence form's product lookup.
INSERT INTO cat_catalogo (catalogo_codigo, codigoInventario, descripcion, eid, uid, active) VALUES
 ('LIC-SAMM', 'INV-LIC-01', 'Licencia de uso SAMM', 1, '', 1);
