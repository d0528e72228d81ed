-- The insolvency-register module (042 IREBusiness, 070 IREUI, 023 IREConnector, 014 IRE).
-- The suite's base tables it reads (economic subjects, debtors, addresses, accounts, parameters), in their
-- plainest form with the columns the module uses, and the six tables of the ISIR event mirror that
-- DatabaseChecker creates from its scripts. DatabaseChecker creates the other ire_* tables at the start.
CREATE TABLE IF NOT EXISTS uc_param_ico (
    id_par INT NOT NULL PRIMARY KEY,
    ico DECIMAL(12,0) NULL,
    rok_od SMALLINT NULL,
    rok_do SMALLINT NULL,
    nazev_par VARCHAR(50) NOT NULL,
    hodnota_par VARCHAR(255) NULL
);
CREATE TABLE IF NOT EXISTS ban_zeme (
    id_zeme INT NOT NULL PRIMARY KEY,
    nazev VARCHAR(100) NULL
);
CREATE TABLE IF NOT EXISTS kdf_ekosub (
    ek_sub INT NOT NULL PRIMARY KEY,
    cislo_subjektu_ext VARCHAR(50) NULL,
    evid_cis VARCHAR(20) NULL,
    naz_org VARCHAR(255) NULL,
    naz_org2r VARCHAR(255) NULL,
    ico VARCHAR(12) NULL,
    dic_eu VARCHAR(4) NULL,
    dic_ico VARCHAR(14) NULL,
    typ_os CHAR(1) NULL,
    pldph CHAR(1) NULL,
    telefon VARCHAR(50) NULL,
    fax VARCHAR(50) NULL,
    internet_strana VARCHAR(100) NULL,
    internet_adresa VARCHAR(100) NULL,
    stav SMALLINT NULL,
    poznamka VARCHAR(255) NULL,
    id_zeme INT NULL,
    id_ds VARCHAR(10) NULL,
    typ_cinnosti SMALLINT NOT NULL DEFAULT 0,
    insolvencni_rejstrik_stav SMALLINT NULL,
    insolvencni_rejstrik_datum DATETIME NULL,
    nespolehlivy_platce_dph SMALLINT NULL,
    datum_nespolehlivy_od DATETIME NULL
);
CREATE TABLE IF NOT EXISTS kdf_ekosub_pfo (
    ek_sub INT NOT NULL PRIMARY KEY,
    prijmeni VARCHAR(50) NULL,
    jmeno VARCHAR(50) NULL,
    titul_pred VARCHAR(20) NULL,
    titul_za VARCHAR(20) NULL,
    dat_nar DATETIME NULL
);
CREATE TABLE IF NOT EXISTS kdf_adresa (
    adresa INT NOT NULL PRIMARY KEY,
    ulice VARCHAR(100) NULL,
    psc VARCHAR(10) NULL,
    po_box VARCHAR(10) NULL,
    obec VARCHAR(100) NULL,
    typ_adresy CHAR(1) NULL,
    ciso VARCHAR(10) NULL,
    cisdom VARCHAR(10) NULL,
    znakdc CHAR(1) NULL,
    nazco VARCHAR(100) NULL,
    dodaci_posta VARCHAR(100) NULL,
    naz_okr VARCHAR(100) NULL
);
CREATE TABLE IF NOT EXISTS kdf_adresa2 (
    adresa INT NOT NULL PRIMARY KEY,
    nazev_statu_cesky VARCHAR(100) NULL
);
CREATE TABLE IF NOT EXISTS kdf_adresa_vazba (
    id_adresa_vazba INT NOT NULL PRIMARY KEY,
    adresa INT NOT NULL,
    ek_sub INT NOT NULL,
    adr_typ SMALLINT NOT NULL
);
CREATE TABLE IF NOT EXISTS kdf_kont_osoba (
    id_kont_osoba INT NOT NULL PRIMARY KEY,
    id_adresa_vazba INT NOT NULL,
    jmeno VARCHAR(50) NULL,
    prijmeni VARCHAR(50) NULL,
    titul VARCHAR(20) NULL,
    funkce VARCHAR(50) NULL,
    tel_zamestnani VARCHAR(30) NULL,
    tel_domu VARCHAR(30) NULL,
    tel_mobil VARCHAR(30) NULL,
    fax VARCHAR(30) NULL,
    mail_adresa VARCHAR(100) NULL
);
CREATE TABLE IF NOT EXISTS kdd_ucet (
    ucet INT NOT NULL PRIMARY KEY,
    ek_sub INT NOT NULL,
    poradi SMALLINT NULL,
    bic VARCHAR(11) NULL,
    ucet_d VARCHAR(30) NULL,
    ucet_zahranici VARCHAR(40) NULL,
    kod_ban VARCHAR(4) NULL,
    stav SMALLINT NULL,
    typ_uctu SMALLINT NULL,
    spec_sym VARCHAR(10) NULL
);
CREATE TABLE IF NOT EXISTS heg_dic (
    id_eksub INT NOT NULL,
    dic_ext VARCHAR(20) NULL
);
CREATE TABLE IF NOT EXISTS heg_adresa (
    id_adresa INT NOT NULL,
    adresa_ext VARCHAR(50) NULL,
    adresa_vazba_ext VARCHAR(50) NULL
);
CREATE TABLE IF NOT EXISTS heg_bankovni_spojeni (
    id_ucet INT NOT NULL,
    bankovni_spojeni_ext VARCHAR(50) NULL
);
CREATE TABLE IF NOT EXISTS poh_dluznik (
    dluznik INT NOT NULL PRIMARY KEY,
    cis_dluz VARCHAR(20) NULL,
    jmeno VARCHAR(50) NULL,
    prijmeni VARCHAR(100) NULL,
    titul_pred VARCHAR(20) NULL,
    titul_za VARCHAR(20) NULL,
    narozeni DATETIME NULL,
    akt_dluznik SMALLINT NULL,
    typ_dluz SMALLINT NULL
);
CREATE TABLE IF NOT EXISTS poh_adr_dluznik (
    dluznik INT NOT NULL,
    adresa INT NOT NULL
);
CREATE TABLE IF NOT EXISTS ire_udalost (Id_Udalost int NOT NULL, spisZnacka varchar(50) NULL, oddil varchar(10) NULL, poradiVOddilu int NULL, verzeXsd varchar(20) NULL, idOsobyPuvodce varchar(50) NULL, datumUdalostZrusena datetime NULL, obecnyText text NULL, datumPravniMoci datetime NULL, priznakAnVedlejsiUdalost varchar(1) NULL, priznakAnVedlejsiDokument varchar(1) NULL, bcVecHlavni int NULL, druhVecHlavni varchar(10) NULL, rocnikHlavni int NULL, datumSpojeni datetime NULL, datumOddeleni datetime NULL, druhOddilPrihl varchar(10) NULL, cisloOddiluPrihl int NULL, osobaVeritel varchar(50) NULL, priznakPlatnyVeritel varchar(1) NULL, priznakMylnyZapisVeritelPohled varchar(1) NULL, datumUstanoveniSpravce datetime NULL, datumZverejneniOpraveneUdalost datetime NULL, datumVyskrtnuti datetime NULL, bcVecVsNs int NULL, druhVecVsNs varchar(10) NULL, rocnikVsNs int NULL, senatVsNs varchar(10) NULL, bcVecICm int NULL, druhVecICm varchar(10) NULL, rocnikICm int NULL, senatICm int NULL);
CREATE TABLE IF NOT EXISTS ire_vec (spisZnacka varchar(50) NULL, druhStavRizeni varchar(20) NULL, datumVecZrusena datetime NULL, Id_Udalost int NOT NULL);
CREATE TABLE IF NOT EXISTS ire_poznamkaXSD (datumPlatiOd datetime NULL, URI varchar(255) NULL, popisZmeny varchar(255) NULL, Id_Udalost int NOT NULL);
CREATE TABLE IF NOT EXISTS ire_osoba (idOsoby varchar(50) NULL, druhRoleVRizeni varchar(20) NULL, druhSpravce varchar(20) NULL, nazevOsoby varchar(255) NULL, nazevOsobyObchodni varchar(255) NULL, druhOsoby varchar(20) NULL, druhPravniForma varchar(100) NULL, jmeno varchar(100) NULL, titulPred varchar(50) NULL, titulZa varchar(50) NULL, ic varchar(10) NULL, dic varchar(14) NULL, rc varchar(11) NULL, datumOsobaVeVeciZrusena datetime NULL, datumNarozeni datetime NULL, Id_Udalost int NOT NULL);
CREATE TABLE IF NOT EXISTS ire_cis_udalost (idCisUdalostiProWs int NULL, popisCisUdalosti varchar(255) NULL, popisZmeny varchar(255) NULL, datumZalozeniCisUdalosti datetime NULL, datumZruseniCisUdalosti datetime NULL, priznakAnInterniCisUdalost varchar(1) NULL, Id_Udalost int NOT NULL);
CREATE TABLE IF NOT EXISTS ire_adresa (idAdresy varchar(50) NULL, druhAdresy varchar(20) NULL, datumPobytOd datetime NULL, datumPobytDo datetime NULL, mesto varchar(100) NULL, ulice varchar(100) NULL, cisloPopisne varchar(20) NULL, okres varchar(100) NULL, zeme varchar(100) NULL, psc varchar(10) NULL, telefon varchar(50) NULL, fax varchar(50) NULL, textAdresy varchar(255) NULL, spisZnacka varchar(50) NULL, Id_Udalost int NOT NULL);
-- The ISIR check service URL (setting IRE_UrlWsIsir) points at the stand-in in stubs/IsirService.
INSERT IGNORE INTO uc_param_ico (id_par, ico, rok_od, rok_do, nazev_par, hodnota_par)
    VALUES (4200, 0, 0, 9999, 'IRE_UrlWsIsir', 'http://127.0.0.1:8741/isir_cuzk_ws/IsirWsCuzkService');
