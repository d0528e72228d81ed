-- 055 Opravneni: the user permission tables that OpravneniFxI reads.
CREATE TABLE IF NOT EXISTS aplikace (
    id_apl INT NOT NULL PRIMARY KEY,
    prefix_apl VARCHAR(10) NOT NULL,
    nazev_apl VARCHAR(100) NULL
);
CREATE TABLE IF NOT EXISTS aplfun (
    id_fun INT NOT NULL PRIMARY KEY,
    kod_fun VARCHAR(20) NOT NULL
);
CREATE TABLE IF NOT EXISTS aplskup (
    id_skup INT NOT NULL,
    id_apl INT NOT NULL,
    PRIMARY KEY (id_skup, id_apl)
);
CREATE TABLE IF NOT EXISTS skupfun (
    id_skup INT NOT NULL,
    id_fun INT NOT NULL,
    PRIMARY KEY (id_skup, id_fun)
);
CREATE TABLE IF NOT EXISTS uzivatel (
    id_uziv INT NOT NULL PRIMARY KEY,
    login_uziv VARCHAR(20) NOT NULL,
    popis_uziv VARCHAR(100) NULL
);
CREATE TABLE IF NOT EXISTS uzivsk (
    id_uziv INT NOT NULL,
    id_skup INT NOT NULL,
    PRIMARY KEY (id_uziv, id_skup)
);
CREATE TABLE IF NOT EXISTS apluziv (
    id_apl INT NOT NULL,
    id_uziv INT NOT NULL,
    PRIMARY KEY (id_apl, id_uziv)
);
