-- 032 TestCroseus (Syvafen.Fenix.Croseus): the Fenix documents sent for approval (received and issued invoices,
-- orders) with the EID the approval service gave them, and the files attached to them.
CREATE TABLE IF NOT EXISTS uc_doklad (
    id_dokladu INT NOT NULL,
    druh VARCHAR(10) NOT NULL,
    cislo VARCHAR(30) NULL,
    ico_partnera DECIMAL(12,0) NULL,
    nazev_partnera VARCHAR(100) NULL,
    castka DECIMAL(15,2) NOT NULL DEFAULT 0,
    datum_splatnosti DATE NULL,
    popis VARCHAR(255) NULL,
    eid_croseus VARCHAR(30) NULL,
    PRIMARY KEY (id_dokladu, druh)
);
CREATE TABLE IF NOT EXISTS uc_priloha (
    id_souboru INT NOT NULL PRIMARY KEY,
    nazev_souboru VARCHAR(255) NOT NULL,
    obsah LONGBLOB NULL
);
