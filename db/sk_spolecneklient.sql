-- Syvafen.Fenix.SpolecneKlient: settings per user and global (id_uziv = 0), the owners, the admin flag of a user.
CREATE TABLE IF NOT EXISTS sau_uziv_nast (
    id_uziv INT NOT NULL DEFAULT 0,
    nazev_polozky VARCHAR(100) NOT NULL,
    hodnota VARCHAR(4000) NULL,
    PRIMARY KEY (id_uziv, nazev_polozky)
);
CREATE TABLE IF NOT EXISTS uzivatel (
    id_uziv INT NOT NULL PRIMARY KEY,
    login_uziv VARCHAR(20) NOT NULL,
    popis_uziv VARCHAR(100) NULL
);
ALTER TABLE uzivatel ADD COLUMN IF NOT EXISTS admin_uziv SMALLINT NOT NULL DEFAULT 0;
CREATE TABLE IF NOT EXISTS majitel (
    ico DECIMAL(12,0) NOT NULL PRIMARY KEY,
    nazev_org VARCHAR(100) NOT NULL
);
-- The licence record (encrypted and signed by the vendor); none is shipped, so every licence check refuses.
CREATE TABLE IF NOT EXISTS sau_licence (
    zaznam TEXT NULL
);
