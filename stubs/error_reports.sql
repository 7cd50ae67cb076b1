-- Stand-in for the error-report database that ErrorDialog.raportoiVirhe writes to (server
-- errors.reports.example, database and user nettivar_bugs, table reports). On this machine the host
-- name maps to 127.0.0.1 (/etc/hosts) and this script makes the database in the local MariaDB;
-- the program's code and its placeholder password stay as they are.
CREATE DATABASE IF NOT EXISTS nettivar_bugs;
CREATE USER IF NOT EXISTS 'nettivar_bugs'@'%' IDENTIFIED BY 'DB_PASSWORD_PLACEHOLDER';
CREATE USER IF NOT EXISTS 'nettivar_bugs'@'localhost' IDENTIFIED BY 'DB_PASSWORD_PLACEHOLDER';
GRANT SELECT, INSERT ON nettivar_bugs.* TO 'nettivar_bugs'@'%';
GRANT SELECT, INSERT ON nettivar_bugs.* TO 'nettivar_bugs'@'localhost';
CREATE TABLE IF NOT EXISTS nettivar_bugs.reports (
  id INT AUTO_INCREMENT PRIMARY KEY,
  aika TIMESTAMP DEFAULT CURRENT_TIMESTAMP,
  lyhyt_virhe TEXT, pitka_virhe TEXT, lisenssi VARCHAR(64), versio VARCHAR(64),
  kayttojarjestelma VARCHAR(255), yritys VARCHAR(255), tietokanta VARCHAR(64), tila VARCHAR(64),
  suojaustaso VARCHAR(16), kommentit TEXT
);
