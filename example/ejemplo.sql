-- Sample data for the example and the tests: two concentrators, their card types, every card
-- parameter on for store EMP1 / 000001, register 001 (keyboard card reader) and register 009 (PIN pad).
INSERT INTO concentrador (conid, connombre) VALUES (1, 'PUNTOS URUGUAY'), (2, 'PUNTOS REGIONAL');
INSERT INTO tarjeta (tarid, conid, tarnombre, tarprefijo) VALUES
    (1, 1, 'TARJETA PUNTO', '6042'), (2, 1, 'PUNTO ORO', '604299'), (3, 2, 'PUNTO REGIONAL', '6043');
INSERT INTO tarjeta_parametro (empresa, deposito, tarid, partarid, partarvalor)
    SELECT 'EMP1', '000001', t, p, true FROM generate_series(1, 3) t, generate_series(22, 43) p;
INSERT INTO caja_terminal (empresa, deposito, caja, tipoterminal, pppuerto, ppmodelo) VALUES
    ('EMP1', '000001', '001', 1, 0, 0), ('EMP1', '000001', '009', 9, 7, 1);
