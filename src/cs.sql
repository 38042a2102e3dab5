-- The empty database the program ships with (Jet's column types, read by the OleDb stand-in).
-- Make cs.bd from it: sqlite3 cs.bd < cs.sql
CREATE TABLE Settings (NSettings Int, NameSettings Varchar NULL, ValueSettings Varchar NULL);
INSERT INTO Settings VALUES (0, 'LeftX', '-4');
INSERT INTO Settings VALUES (1, 'TopY', '-4');
INSERT INTO Settings VALUES (2, 'WState', '2');
INSERT INTO Settings VALUES (3, 'tscb1', '');
INSERT INTO Settings VALUES (4, 'tsb2', 'False');
INSERT INTO Settings VALUES (5, 'tscb2', '');
INSERT INTO Settings VALUES (6, 'tsb3', 'False');
INSERT INTO Settings VALUES (7, 'tscb3', '');
INSERT INTO Settings VALUES (8, 'LeftMini', 'Стоимость литра топлива');
INSERT INTO Settings VALUES (9, 'RightMini', 'Cтоимость 1 км. пробега');
INSERT INTO Settings VALUES (10, 'CheckX', 'True');
INSERT INTO Settings VALUES (11, 'ChartsX', 'True');
INSERT INTO Settings VALUES (12, 'MiniShow', 'True');
INSERT INTO Settings VALUES (13, 'CloseOrNot', 'True');
INSERT INTO Settings VALUES (14, 'LeftOrBottom', 'True');
INSERT INTO Settings VALUES (15, 'cPenForOil', '-24454');
INSERT INTO Settings VALUES (16, 'cPenForKM', '-7278960');
INSERT INTO Settings VALUES (17, 'cPenForBack', '-15132304');
INSERT INTO Settings VALUES (18, 'cPenForGrid', '-16777011');
INSERT INTO Settings VALUES (19, 'cPenForMax', '-5103070');
INSERT INTO Settings VALUES (20, 'cPenForMin', '-14513374');
INSERT INTO Settings VALUES (21, 'cPenForZoom', '-14774017');
INSERT INTO Settings VALUES (22, 'cPenForZero', '-12490271');
INSERT INTO Settings VALUES (23, 'CurrVerCS', '1,9');
CREATE TABLE CarList (NCar Int, NameCar Varchar NULL, LoadCar Logical, DateOfBorn Date, VIN Varchar NULL, TODelta Int, CarCurrency Int, RunBefore Int, LastPrev Logical, PlusMinus Logical, OilMinus Logical, PriceKm Logical, BlackWhite Logical, ShowGrid Logical, WC0 Int, WC1 Int, WC2 Int, WC3 Int, WC4 Int, WC5 Int, WC6 Int, WC7 Int, WC8 Int, WC9 Int, FullWin Int);
