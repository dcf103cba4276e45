-- Seed rows for the forms of f7a (type, payment term, loan, failure, expense, report forms).
-- A technician (the loan form lists users whose position has esTecnico=1).
INSERT INTO seg_cargo (cargo, cargo_codigo, esTecnico, eid, uid, active) VALUES ('Técnico de campo', 'TEC-F7A', 1, 1, '', 1);
INSERT INTO seg_usuario (usuario, nombre, email, id_perfil, id_cargo, habilitado, eid, uid, active)
SELECT 'tecnico1', 'Técnico Uno', '', 1, id, 1, 1, '', 1 FROM seg_cargo WHERE cargo_codigo = 'TEC-F7A';
-- Expense types: the expense form shows the amount for type 1 and hides it for type 2, the
-- "Registro" type (code REG; ADG = an expense with an amount).
INSERT INTO gas_tipoGasto (id, tipoGasto, tipoGasto_codigo, eid, uid, active) VALUES
 (1, 'Gasto adicional', 'ADG', 1, '', 1),
 (2, 'Registro', 'REG', 1, '', 1);
-- Functions a report can belong to (the report form's lookup).
INSERT INTO rep_funcionalidad (funcionalidad, funcionalidad_codigo, eid, uid, active) VALUES
 ('Órdenes de trabajo', 'OT', 1, '', 1),
 ('Equipos', 'EQU', 1, '', 1);
