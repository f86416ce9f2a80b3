-- Stand-in for the ERP's table tssoc206, with sample rows: key (SO1001,1,1) stored three times,
-- key (SO'1002,2,1) twice with differing columns, key (SO1003,1,1) once.
DROP TABLE IF EXISTS tssoc206;
CREATE TABLE tssoc206 (
  orno VARCHAR(20), acln INT, asln INT, emno VARCHAR(20),
  dltm DATETIME, actm DATETIME, rjtm DATETIME, pstm DATETIME, pftm DATETIME,
  astm DATETIME, aftm DATETIME, jctm DATETIME, ltct DATETIME,
  upd_flag INT, atyn BIT(1)
);
INSERT INTO tssoc206 VALUES
 ('SO1001', 1, 1, 'EMP01', '2026-01-05 08:00:00', '2026-01-05 09:00:00', NULL, NULL, NULL, NULL, NULL, NULL, '2026-01-06 10:00:00', 1, NULL),
 ('SO1001', 1, 1, 'EMP02', '2026-02-05 08:00:00', NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, 1, 1),
 ('SO1001', 1, 1, 'EMP03', NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, 1, 0),
 ('SO''1002', 2, 1, 'EMP04', '2026-03-01 12:30:15', NULL, '2026-03-02 07:00:00', NULL, NULL, NULL, NULL, NULL, NULL, 1, 0),
 ('SO''1002', 2, 1, 'EMP05', '2026-04-01 12:30:15', NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, 1, 1),
 ('SO1003', 1, 1, 'EMP06', '2026-05-01 00:00:00', NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, 1, 1);
