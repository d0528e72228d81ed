CREATE TABLE ire_vec(spisZnacka varchar(50) NULL, druhStavRizeni varchar(20) NULL, datumVecZrusena datetime NULL, Id_Udalost int NOT NULL)
