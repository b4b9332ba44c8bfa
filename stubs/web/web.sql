-- Stand-in for the remote MySQL databases that Fennedex calls (not the service's own schema): only the tables and
-- columns its code names, as WebSend.vb, ModInternet.vb and PublicVar.vb (MySQLSRC, MySQLSRC2) use them.
-- Run by start.sh as root at each start: every start gives empty, fresh databases.

-- rdv-sync.example (WebSend: "Database=YOUR_DATABASE;User ID=YOUR_USER;Password=YOUR_PASSWORD;SslMode=VerifyFull")
DROP DATABASE IF EXISTS YOUR_DATABASE;
CREATE DATABASE YOUR_DATABASE CHARACTER SET utf8mb4;
CREATE TABLE YOUR_DATABASE.RDV (id_clinic INT NOT NULL, id_med INT NOT NULL, dater DATE, heurer TIME,
  patient VARCHAR(255), tel VARCHAR(100), rdv VARCHAR(1000), state INT,
  num_rdv INT NOT NULL, UNIQUE KEY rdv_key (num_rdv, id_med, id_clinic));
CREATE TABLE YOUR_DATABASE.med (id_clinic INT NOT NULL, id_med INT NOT NULL, ut INT, PRIMARY KEY (id_med, id_clinic));
-- The HTTPS stand-in's own tables: clinics allowed by /rdvapi/check, and what /cashapi/sync received.
CREATE TABLE YOUR_DATABASE.clinic (id_clinic INT PRIMARY KEY, active INT NOT NULL);
INSERT INTO YOUR_DATABASE.clinic VALUES (1, 1), (2, 0);
CREATE TABLE YOUR_DATABASE.cash_sync (id INT AUTO_INCREMENT PRIMARY KEY, id_clinic INT, dt_date DATE,
  med VARCHAR(255), vers INT, nb_soins INT, new_pat INT, UNIQUE KEY cash_key (id_clinic, dt_date, med));
CREATE USER IF NOT EXISTS 'YOUR_USER'@'%' IDENTIFIED BY 'YOUR_PASSWORD';
GRANT ALL ON YOUR_DATABASE.* TO 'YOUR_USER'@'%';

-- db.example (PublicVar.MySQLSRC / MySQLSRC2: "Database=g5db;User ID=<USER>;Password=<PASSWORD>")
DROP DATABASE IF EXISTS g5db;
CREATE DATABASE g5db CHARACTER SET utf8mb4;
CREATE TABLE g5db.Cash (date_cash DATE, num_clinic INT, med VARCHAR(255), total_cash DECIMAL(14,2),
  global_cash DECIMAL(14,2), total_pat INT, total_newpat INT);
CREATE TABLE g5db.clinic (id_clinic INT PRIMARY KEY, id_med INT, active INT, active_exp DATE);
CREATE TABLE g5db.med (id_clinic INT, id_med INT PRIMARY KEY, med VARCHAR(255), ut INT);
CREATE USER IF NOT EXISTS '<USER>'@'%' IDENTIFIED BY '<PASSWORD>';
GRANT ALL ON g5db.* TO '<USER>'@'%';
