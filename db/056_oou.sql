-- 056 OOU (personal-data protection): agenda sheets, their code lists and links, owners' subjects, plus a
-- small sample register. The owner-change stamps live in the second database SPOLECNE (read there by the
-- owners overview, written through a view of the same name here).
CREATE TABLE IF NOT EXISTS majitel (
    ico DECIMAL(12,0) NOT NULL PRIMARY KEY,
    nazev_org VARCHAR(100) NOT NULL
);
ALTER TABLE majitel ADD COLUMN IF NOT EXISTS naz_org VARCHAR(100) NULL, ADD COLUMN IF NOT EXISTS dic_ico VARCHAR(14) NULL,
    ADD COLUMN IF NOT EXISTS naz_org1r VARCHAR(100) NULL, ADD COLUMN IF NOT EXISTS naz_org2r VARCHAR(100) NULL;
CREATE TABLE IF NOT EXISTS sau_logfenix (
    klic INT NOT NULL PRIMARY KEY, popis VARCHAR(250) NULL, uloha CHAR(8) NULL, login_uziv VARCHAR(20) NULL,
    info CHAR(1) NULL, datum DATETIME NULL, cas CHAR(8) NULL, vazba_typ VARCHAR(50) NULL
);
CREATE TABLE IF NOT EXISTS oou_agendovy_list (
    id INT NOT NULL PRIMARY KEY, prefix_aplikace VARCHAR(10) NOT NULL, prefix_modulu VARCHAR(10) NOT NULL,
    nazev_al VARCHAR(255) NOT NULL, je_ou_z_rozsudku SMALLINT NOT NULL DEFAULT 0, doba_archivace VARCHAR(2000) NULL,
    tech_bezpecnost_opatreni VARCHAR(2000) NULL, id_uzivatel INT NULL, datumcas_zmeny DATETIME NULL
);
CREATE TABLE IF NOT EXISTS oou_cis_pravni_zaklad (id INT NOT NULL PRIMARY KEY, nazev VARCHAR(255) NOT NULL);
CREATE TABLE IF NOT EXISTS oou_cis_legislativa (
    id INT NOT NULL PRIMARY KEY, kod VARCHAR(50) NULL, nazev VARCHAR(255) NOT NULL, id_uzivatel INT NULL, datumcas_zmeny DATETIME NULL
);
CREATE TABLE IF NOT EXISTS oou_cis_kategorie_ou_zvlastni (id INT NOT NULL PRIMARY KEY, nazev VARCHAR(255) NOT NULL);
CREATE TABLE IF NOT EXISTS oou_cis_kategorie_ou (id INT NOT NULL PRIMARY KEY, nazev VARCHAR(255) NOT NULL, popis VARCHAR(1000) NULL);
CREATE TABLE IF NOT EXISTS oou_cis_ou_atribut (id INT NOT NULL PRIMARY KEY, nazev VARCHAR(255) NOT NULL, id_kategorie INT NULL);
CREATE TABLE IF NOT EXISTS oou_cis_kategorie_su (id INT NOT NULL PRIMARY KEY, nazev VARCHAR(255) NOT NULL, popis VARCHAR(1000) NULL);
CREATE TABLE IF NOT EXISTS oou_cis_su_role (
    id INT NOT NULL PRIMARY KEY, nazev VARCHAR(255) NOT NULL, id_kategorie INT NULL, je_z_pohledu_obcana SMALLINT NOT NULL DEFAULT 0
);
CREATE TABLE IF NOT EXISTS oou_cis_typ_zdroj_dat (
    id INT NOT NULL PRIMARY KEY, kod VARCHAR(10) NULL, nazev VARCHAR(255) NOT NULL, je_editovatelny SMALLINT NOT NULL DEFAULT 1
);
CREATE TABLE IF NOT EXISTS oou_cis_typ_prijemce (
    id INT NOT NULL PRIMARY KEY, kod VARCHAR(10) NULL, nazev VARCHAR(255) NOT NULL, je_editovatelny SMALLINT NOT NULL DEFAULT 1
);
CREATE TABLE IF NOT EXISTS oou_listinna_podoba_ou (
    id INT NOT NULL PRIMARY KEY, nazev VARCHAR(255) NOT NULL, prefix_aplikace VARCHAR(10) NOT NULL, id_agendovy_list INT NULL
);
CREATE TABLE IF NOT EXISTS oou_opravnenost_zpracovani (id INT NOT NULL PRIMARY KEY, id_agendovy_list INT NOT NULL, id_cis_pravni_zaklad INT NOT NULL);
CREATE TABLE IF NOT EXISTS oou_pr_ucel_zpracovani (id INT NOT NULL PRIMARY KEY, id_agendovy_list INT NOT NULL, id_cis_legislativa INT NOT NULL);
CREATE TABLE IF NOT EXISTS oou_pr_kategorie_ou_zvlastni (id INT NOT NULL PRIMARY KEY, id_agendovy_list INT NOT NULL, id_cis_kategorie_ou_zvlastni INT NOT NULL);
CREATE TABLE IF NOT EXISTS oou_pr_aglist_ou_atribut (id INT NOT NULL PRIMARY KEY, id_agendovy_list INT NOT NULL, id_cis_ou_atribut INT NOT NULL);
CREATE TABLE IF NOT EXISTS oou_pr_aglist_su_role (id INT NOT NULL PRIMARY KEY, id_agendovy_list INT NOT NULL, id_cis_su_role INT NOT NULL);
CREATE TABLE IF NOT EXISTS oou_pr_al_zdroj_dat (id INT NOT NULL PRIMARY KEY, id_agendovy_list INT NOT NULL, id_typ_zdroj_dat INT NOT NULL, popis VARCHAR(2000) NULL);
CREATE TABLE IF NOT EXISTS oou_pr_al_prijemce_dat (id INT NOT NULL PRIMARY KEY, id_agendovy_list INT NOT NULL, id_typ_prijemce INT NOT NULL, popis VARCHAR(2000) NULL);
CREATE TABLE IF NOT EXISTS oou_archivace (
    id INT NOT NULL PRIMARY KEY, id_agendovy_list INT NOT NULL, doba_archivace INT NULL, popis VARCHAR(255) NULL,
    skart_znak CHAR(1) NULL, aktivni SMALLINT NOT NULL DEFAULT 1
);
CREATE TABLE IF NOT EXISTS oou_cis_typ_subjektu (id INT NOT NULL PRIMARY KEY, nazev VARCHAR(100) NOT NULL);
CREATE TABLE IF NOT EXISTS oou_subjekt (
    id INT NOT NULL PRIMARY KEY, ico_majitel DECIMAL(12,0) NOT NULL, id_typ_subjektu INT NOT NULL, subjekt_ico_majitel DECIMAL(12,0) NULL,
    ico DECIMAL(12,0) NULL, nazev VARCHAR(255) NULL, adresa VARCHAR(1000) NULL, kontakt_titul VARCHAR(50) NULL,
    kontakt_jmeno VARCHAR(100) NULL, kontakt_prijmeni VARCHAR(100) NULL, kontakt_nazev_txt VARCHAR(255) NULL,
    kontakt_telefon VARCHAR(50) NULL, kontakt_email VARCHAR(50) NULL
);
CREATE TABLE IF NOT EXISTS oou_subjekt_al (id INT NOT NULL PRIMARY KEY, id_agendovy_list INT NOT NULL, id_subjekt INT NOT NULL);

CREATE DATABASE IF NOT EXISTS spolecne;
GRANT ALL PRIVILEGES ON spolecne.* TO 'fenix'@'%';
CREATE TABLE IF NOT EXISTS spolecne.oou_zmena_majitel_subjekt (
    ico_majitel DECIMAL(12,0) NOT NULL PRIMARY KEY, id_uzivatel INT NULL, datumcas_zmeny DATETIME NULL
);
CREATE OR REPLACE VIEW spolecne.uziv AS SELECT id_uziv AS id, login_uziv FROM fenix.uzivatel;
CREATE OR REPLACE VIEW oou_zmena_majitel_subjekt AS SELECT ico_majitel, id_uzivatel, datumcas_zmeny FROM spolecne.oou_zmena_majitel_subjekt;

-- Sample register: two users (admin with every OOU right incl. code lists 550, ctenar with view-only 501),
-- two owners, three agenda sheets.
INSERT IGNORE INTO aplikace (id_apl, prefix_apl, nazev_apl) VALUES (1, 'OOU', 'Ochrana osobních údajů'), (2, 'VOL', 'Volby'), (3, 'UC', 'Účetnictví');
INSERT IGNORE INTO aplfun (id_fun, kod_fun) VALUES (501, '501'), (503, '503'), (504, '504'), (505, '505'), (506, '506'), (550, '550');
INSERT IGNORE INTO uzivatel (id_uziv, login_uziv, popis_uziv) VALUES (1, 'admin', 'Správce systému'), (2, 'ctenar', 'Čtenář');
INSERT IGNORE INTO aplskup (id_skup, id_apl) VALUES (1, 1), (1, 2), (1, 3), (2, 1), (2, 2), (2, 3);
INSERT IGNORE INTO skupfun (id_skup, id_fun) VALUES (1, 501), (1, 503), (1, 504), (1, 505), (1, 506), (1, 550), (2, 501);
INSERT IGNORE INTO uzivsk (id_uziv, id_skup) VALUES (1, 1), (2, 2);
INSERT IGNORE INTO apluziv (id_apl, id_uziv) VALUES (1, 1), (1, 2);
INSERT IGNORE INTO majitel (ico, nazev_org, naz_org, dic_ico, naz_org1r, naz_org2r) VALUES
    (78000000, 'Obec Vzorová', 'Obec Vzorová', 'CZ78000000', 'Obec Vzorová', 'Náměstí 1, Vzorová'),
    (45000001, 'Technické služby Vzorová s.r.o.', 'Technické služby Vzorová s.r.o.', 'CZ45000001', 'Technické služby', 'Průmyslová 5, Vzorová');
INSERT IGNORE INTO oou_agendovy_list (id, prefix_aplikace, prefix_modulu, nazev_al, je_ou_z_rozsudku, doba_archivace, tech_bezpecnost_opatreni) VALUES
    (1, 'VOL', 'VOL', 'Volby', 0, '5 let', 'Přístup jen oprávněným osobám, zálohy denně'),
    (2, 'UC', 'UC', 'Účetnictví', 0, '10 let', NULL),
    (3, 'OOU', 'OOU', 'Evidence souhlasů', 0, NULL, NULL);
INSERT IGNORE INTO oou_cis_pravni_zaklad (id, nazev) VALUES (1, 'Plnění právní povinnosti'), (2, 'Souhlas subjektu údajů'), (3, 'Plnění smlouvy');
INSERT IGNORE INTO oou_cis_legislativa (id, kod, nazev) VALUES (1, '275/2012', 'Zákon o volbě prezidenta republiky'), (2, '491/2001', 'Zákon o volbách do zastupitelstev obcí'), (3, '563/1991', 'Zákon o účetnictví');
INSERT IGNORE INTO oou_cis_kategorie_ou_zvlastni (id, nazev) VALUES (1, 'Údaje o zdravotním stavu'), (2, 'Politické názory'), (3, 'Náboženské vyznání');
INSERT IGNORE INTO oou_cis_kategorie_ou (id, nazev, popis) VALUES (1, 'Identifikační údaje', 'Údaje k jednoznačné identifikaci osoby'), (2, 'Kontaktní údaje', 'Údaje ke spojení s osobou');
INSERT IGNORE INTO oou_cis_ou_atribut (id, nazev, id_kategorie) VALUES (1, 'Jméno a příjmení', 1), (2, 'Datum narození', 1), (3, 'Adresa trvalého pobytu', 2), (4, 'Telefon', 2);
INSERT IGNORE INTO oou_cis_kategorie_su (id, nazev, popis) VALUES (1, 'Zaměstnanci', 'Osoby v pracovním poměru'), (2, 'Občané', 'Obyvatelé obce');
INSERT IGNORE INTO oou_cis_su_role (id, nazev, id_kategorie, je_z_pohledu_obcana) VALUES (1, 'Člen volební komise', 1, 0), (2, 'Zapisovatel', 1, 0), (3, 'Volič', 2, 1), (4, 'Kandidát', 2, 1);
INSERT IGNORE INTO oou_cis_typ_zdroj_dat (id, kod, nazev, je_editovatelny) VALUES (1, 'ROB', 'Registr obyvatel', 1), (2, 'SUB', 'Subjekt údajů', 1), (3, 'JIN', 'Jiný správce', 1);
INSERT IGNORE INTO oou_cis_typ_prijemce (id, kod, nazev, je_editovatelny) VALUES (1, 'CSU', 'Český statistický úřad', 1), (2, 'MV', 'Ministerstvo vnitra', 1), (3, 'KU', 'Krajský úřad', 1);
INSERT IGNORE INTO oou_listinna_podoba_ou (id, nazev, prefix_aplikace, id_agendovy_list) VALUES (1, 'Výpis ze seznamu voličů', 'VOL', 1), (2, 'Voličský průkaz', 'VOL', NULL), (3, 'Účetní doklad', 'UC', 2);
INSERT IGNORE INTO oou_opravnenost_zpracovani (id, id_agendovy_list, id_cis_pravni_zaklad) VALUES (1, 1, 1);
INSERT IGNORE INTO oou_pr_ucel_zpracovani (id, id_agendovy_list, id_cis_legislativa) VALUES (1, 1, 1), (2, 1, 2);
INSERT IGNORE INTO oou_pr_aglist_ou_atribut (id, id_agendovy_list, id_cis_ou_atribut) VALUES (1, 1, 1), (2, 1, 2), (3, 1, 3);
INSERT IGNORE INTO oou_pr_aglist_su_role (id, id_agendovy_list, id_cis_su_role) VALUES (1, 1, 1), (2, 1, 3);
INSERT IGNORE INTO oou_pr_al_zdroj_dat (id, id_agendovy_list, id_typ_zdroj_dat, popis) VALUES (1, 1, 1, 'Stálý seznam voličů');
INSERT IGNORE INTO oou_pr_al_prijemce_dat (id, id_agendovy_list, id_typ_prijemce, popis) VALUES (1, 1, 1, NULL);
INSERT IGNORE INTO oou_archivace (id, id_agendovy_list, doba_archivace, popis, skart_znak, aktivni) VALUES (1, 1, 5, 'Zápis o výsledku voleb', 'A', 1);
INSERT IGNORE INTO oou_cis_typ_subjektu (id, nazev) VALUES (1, 'Správce'), (2, 'Zpracovatel'), (5, 'Pověřenec');
INSERT IGNORE INTO oou_subjekt (id, ico_majitel, id_typ_subjektu, subjekt_ico_majitel, ico, nazev, adresa, kontakt_titul, kontakt_jmeno, kontakt_prijmeni, kontakt_nazev_txt, kontakt_telefon, kontakt_email) VALUES
    (1, 78000000, 5, NULL, NULL, NULL, NULL, 'Mgr.', 'Jana', 'Nováková', NULL, '+420 555 000 111', 'poverenec@vzorova.example'),
    (2, 78000000, 1, 78000000, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL),
    (3, 78000000, 2, NULL, 45000001, 'Technické služby Vzorová s.r.o.', 'Průmyslová 5, Vzorová', NULL, NULL, NULL, 'Petr Dvořák', NULL, NULL);
INSERT IGNORE INTO oou_subjekt_al (id, id_agendovy_list, id_subjekt) VALUES (1, 1, 2), (2, 1, 3);
