CREATE TABLE ire_poznamkaXSD(datumPlatiOd datetime NULL, URI varchar(255) NULL, popisZmeny varchar(255) NULL, Id_Udalost int NOT NULL)
