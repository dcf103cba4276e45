-- Seed rows for the spare-part and labour-time forms' lookups (catalogue items, checklist
-- tests, systems): a new site has none, and those forms pick from them.
INSERT INTO cat_catalogo (catalogo_codigo, codigoInventario, descripcion, eid, uid, active) VALUES
 ('REP-FILTRO', 'INV-REP-01', 'Filtro de aceite', 1, '', 1),
 ('REP-EMPAQUE', 'INV-REP-02', 'Empaque del filtro', 1, '', 1),
 ('TMP-MANT', 'INV-TMP-01', 'Mantenimiento preventivo', 1, '', 1);
INSERT INTO cat_pruebaCheckList (pruebaCheckList, pruebaCheckList_codigo, eid, uid, active) VALUES
 ('Prueba de presion', 'PP', 1, '', 1);
INSERT INTO cat_sistema (sistema, sistema_codigo, eid, uid, active) VALUES
 ('Sistema hidraulico', 'HID', 1, '', 1);
