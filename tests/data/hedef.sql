-- Rows for the target company database (after ObredexCommon/Sema/sirket.sql) and the master one.
INSERT INTO STKFIYTIP VALUES (1, 'Alış Fiyatı');
INSERT INTO STKFIYTIP VALUES (2, 'Satış Fiyatı');
