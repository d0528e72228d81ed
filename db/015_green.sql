-- 015 Fenix2GreenSynchro (Syvafen.Fenix.GreenConnector): economic subjects, receivable types, receivables
-- (prescriptions) with their payment calendars, and the synchronisation log.
CREATE TABLE IF NOT EXISTS eksub (
    id_eksub INT NOT NULL PRIMARY KEY,
    ico DECIMAL(12,0) NULL,
    nazev VARCHAR(100) NOT NULL,
    ulice VARCHAR(100) NULL,
    obec VARCHAR(100) NULL,
    psc VARCHAR(10) NULL,
    cislo_org_heg INT NULL
);
CREATE TABLE IF NOT EXISTS oc_typ_pohl (
    id_typ INT NOT NULL PRIMARY KEY,
    nazev VARCHAR(100) NOT NULL,
    cislo_knihy_heg INT NULL
);
CREATE TABLE IF NOT EXISTS oc_platba (
    id_platba INT NOT NULL PRIMARY KEY,
    id_eksub INT NOT NULL,
    id_typ INT NOT NULL,
    castka DECIMAL(15,2) NOT NULL,
    uhrazeno DECIMAL(15,2) NOT NULL DEFAULT 0,
    splatnost DATE NULL,
    zuctovano SMALLINT NOT NULL DEFAULT 0,
    cislo_predpisu_heg INT NULL
);
CREATE TABLE IF NOT EXISTS oc_plat_kal (
    id_platba INT NOT NULL,
    splatnost DATE NOT NULL,
    castka DECIMAL(15,2) NOT NULL,
    PRIMARY KEY (id_platba, splatnost)
);
CREATE TABLE IF NOT EXISTS heg_log (
    id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    cas DATETIME NOT NULL,
    aplikace VARCHAR(50) NULL,
    uzivatel VARCHAR(50) NULL,
    zprava VARCHAR(1000) NULL
);
