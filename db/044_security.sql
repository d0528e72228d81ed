-- 044 SecurityCOM / Syvafen.Fenix.Security: the password store of the suite's users.
-- sec_user: the application's users (login, e-mail, domain account, admin right, password of the old format)
CREATE TABLE IF NOT EXISTS sec_user (
    login VARCHAR(100) NOT NULL PRIMARY KEY,
    email VARCHAR(200) NULL,
    domain_account TINYINT NOT NULL DEFAULT 0,
    is_admin TINYINT NOT NULL DEFAULT 0,
    old_pwd VARCHAR(100) NULL
);
-- sec_pwd: one password record per login (PBKDF2 hash), its kind, state, expiry, failed attempts and MFA key
CREATE TABLE IF NOT EXISTS sec_pwd (
    login VARCHAR(100) NOT NULL PRIMARY KEY,
    pwd_hash VARCHAR(200) NOT NULL,
    pwd_state SMALLINT NOT NULL DEFAULT 0,
    one_shot TINYINT NOT NULL DEFAULT 0,
    time_limited TINYINT NOT NULL DEFAULT 0,
    pwd_changed DATETIME NOT NULL,
    pwd_expir DATETIME NULL,
    attempt_counter INT NOT NULL DEFAULT 0,
    last_attempt DATETIME NULL,
    locked_to DATETIME NULL,
    totp_key VARCHAR(400) NULL,
    totp_alg VARCHAR(20) NULL
);
-- sec_setting: the password policy, the lock after failed attempts, the e-mail of temporary passwords
CREATE TABLE IF NOT EXISTS sec_setting (
    name VARCHAR(50) NOT NULL PRIMARY KEY,
    value VARCHAR(400) NULL
);
-- sec_session: log-ins and log-outs (module shortcut of the connection)
CREATE TABLE IF NOT EXISTS sec_session (
    id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    login VARCHAR(100) NOT NULL,
    module VARCHAR(20) NULL,
    login_time DATETIME NOT NULL,
    logout_time DATETIME NULL
);
INSERT IGNORE INTO sec_setting (name, value) VALUES
    ('LimitedPwdLifetime', '90'), ('UseTimeLimitedPwd', '1'), ('TempPwdLifetime', '30'), ('UseTempPwd', '1'),
    ('UseMFA', '0'), ('PwdPolicyLevel', '2'), ('MaxLoginAttempts', '5'), ('LockMinutes', '15'),
    ('SmtpHost', '127.0.0.1'), ('SmtpPort', '2525'), ('SmtpFrom', 'fenix@localhost'), ('EmergencyKey', NULL);
