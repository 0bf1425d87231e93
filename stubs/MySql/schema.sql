-- The shop's MySQL server (the connection string MySql in src/app.config: db.example, database
-- app_db, user app_user), as MariaDB on this machine: the database, its user and the tables the
-- built code uses (the MySql screen). Run as root through the unix socket: mariadb < stubs/MySql/schema.sql
-- The code sends every value as text in the shop's culture ('150,5') and reads prices back with
-- CDbl, so prices are kept as text.
-- MySql.Data (6.9) cannot read the NULL collation ids MariaDB 10.10+ lists; this keeps them out
-- (until the server restarts: run this script after each start).
SET GLOBAL old_mode = 'UTF8_IS_UTF8MB3,NO_NULL_COLLATION_IDS';
CREATE DATABASE IF NOT EXISTS app_db CHARACTER SET utf8mb4;
CREATE USER IF NOT EXISTS 'app_user'@'%' IDENTIFIED BY '<password>';
GRANT ALL ON app_db.* TO 'app_user'@'%';
USE app_db;
-- Read into Productos (Button3), emptied by Button4.
CREATE TABLE IF NOT EXISTS productos (Codigo VARCHAR(50), codigobarras VARCHAR(50), Descripcion VARCHAR(255),
  PrecioPublico VARCHAR(20), PrecioProfesional VARCHAR(20));
-- Filled from ActProductos (Button1).
CREATE TABLE IF NOT EXISTS productosmulti (codigo VARCHAR(50), codigobarras VARCHAR(50), descripcion VARCHAR(255),
  preciopublico VARCHAR(20), precioprofesional VARCHAR(20), proveedor VARCHAR(100));
