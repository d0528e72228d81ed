-- Records-service links (019 SSLeObec, 065 SSLWrapper, 062 SSLkonfig) and the signing certificates of
-- 049 Signer. 065's DbChecker would make the first three itself in SQL Server form; here they stand ready.
CREATE TABLE IF NOT EXISTS uzivatel_ssl (
    id_uziv INT NOT NULL,
    typ_ssl SMALLINT NOT NULL,
    odbor VARCHAR(10) NULL,
    uzivatel_ssl VARCHAR(10) NULL,
    heslo_ssl VARCHAR(100) NULL,
    ginis_ixsext VARCHAR(12) NULL,
    UNIQUE KEY IX_uzivatel_ssl (id_uziv)
);
CREATE TABLE IF NOT EXISTS ssl_gin_id (
    id INT NOT NULL,
    id_cizi VARCHAR(50) NOT NULL,
    nazev_objektu VARCHAR(50) NOT NULL,
    KEY IX_ssl_gin_id (nazev_objektu, id_cizi)
);
CREATE TABLE IF NOT EXISTS ssl_soubor_k_pisemnosti (
    id INT NOT NULL,
    id_uziv INT NOT NULL,
    vytvoreno DATETIME(3) NOT NULL,
    identifikator VARCHAR(255) NOT NULL,
    id_pisemnost INT NOT NULL,
    cislo_jednaci VARCHAR(255) NOT NULL,
    id_soubor INT NOT NULL,
    UNIQUE KEY UI_ssl_soubor_k_pisemnosti (identifikator, vytvoreno)
);
CREATE TABLE IF NOT EXISTS usp_certifikat (
    id_certifikat INT NOT NULL PRIMARY KEY,
    klic VARCHAR(50) NOT NULL,
    certifikat LONGBLOB NULL,
    popis VARCHAR(255) NULL,
    heslo VARCHAR(255) NULL,
    vyzadovat_heslo SMALLINT NOT NULL DEFAULT 0
);
