-- 069 UpdateServiceControl: the installation log that the log viewer reads (written by the installer).
CREATE TABLE IF NOT EXISTS usv_log_instal (
    id DECIMAL(18,0) NOT NULL,
    n SMALLINT NOT NULL,
    module_code CHAR(3) NOT NULL,
    message_level SMALLINT NOT NULL,
    message_content TEXT NULL,
    install_date DATETIME NOT NULL,
    type CHAR(1) NOT NULL,
    PRIMARY KEY (id, module_code, message_level, n)
);
