-- Stand-in for the billing and ticketing system's MySQL database: only the tables and columns the
-- service and the client read or write. Columns the code passes through convertBloB are BLOBs.
-- Loaded into MariaDB on 127.0.0.1:3306 as database "billing", user "tickets".
CREATE DATABASE IF NOT EXISTS billing CHARACTER SET utf8;
CREATE USER IF NOT EXISTS 'tickets'@'127.0.0.1' IDENTIFIED BY 'tickets';
CREATE USER IF NOT EXISTS 'tickets'@'localhost' IDENTIFIED BY 'tickets';
GRANT ALL ON billing.* TO 'tickets'@'127.0.0.1';
GRANT ALL ON billing.* TO 'tickets'@'localhost';
USE billing;
CREATE TABLE IF NOT EXISTS tblconfiguration (setting VARCHAR(64) PRIMARY KEY, value BLOB);
CREATE TABLE IF NOT EXISTS tblclients (id INT AUTO_INCREMENT PRIMARY KEY, firstname BLOB, phonenumber BLOB);
CREATE TABLE IF NOT EXISTS tblcustomfieldsvalues (fieldid INT, relid INT, value BLOB);
CREATE TABLE IF NOT EXISTS tblinvoices (id INT AUTO_INCREMENT PRIMARY KEY, userid INT, date DATE, duedate DATE, total DECIMAL(10,2), status VARCHAR(20), notes BLOB);
CREATE TABLE IF NOT EXISTS tblaccounts (id INT AUTO_INCREMENT PRIMARY KEY, userid INT, amountin DECIMAL(10,2), invoiceid INT);
CREATE TABLE IF NOT EXISTS tbltickets (id INT AUTO_INCREMENT PRIMARY KEY, tid VARCHAR(16), c VARCHAR(16), did INT, userid INT, title TEXT, message TEXT, status VARCHAR(20), date DATETIME);
CREATE TABLE IF NOT EXISTS tblticketreplies (id INT AUTO_INCREMENT PRIMARY KEY, tid VARCHAR(16), userid INT, message TEXT);
CREATE TABLE IF NOT EXISTS tblticketdepartments (id INT AUTO_INCREMENT PRIMARY KEY, name BLOB);
CREATE TABLE IF NOT EXISTS tblknowledgebase (id INT AUTO_INCREMENT PRIMARY KEY, category INT, title BLOB);
CREATE TABLE IF NOT EXISTS tblaffiliates (id INT AUTO_INCREMENT PRIMARY KEY, clientid INT, visitors INT, balance DECIMAL(10,2), withdrawn DECIMAL(10,2));
CREATE TABLE IF NOT EXISTS tblaffiliatesaccounts (id INT AUTO_INCREMENT PRIMARY KEY, affiliateid INT);
CREATE TABLE IF NOT EXISTS tblproducts (id INT AUTO_INCREMENT PRIMARY KEY, name BLOB);
CREATE TABLE IF NOT EXISTS tblhosting (id INT AUTO_INCREMENT PRIMARY KEY, userid INT, packageid INT, domainstatus VARCHAR(20));
INSERT IGNORE INTO tblconfiguration VALUES ('SystemURL', 'http://127.0.0.1:8088');
