-- STAND-IN for the point-of-sale system's databases, which cannot be had here: the general
-- databases generalseldazo (companies, stored files and tools, the Crystal Reports runtime list)
-- and generalpuntozero (companies), and three stores (datos01, datos02, datos03) with only the
-- tables and columns that the program reads or writes, and a little sample data. Loading it again
-- puts every database back as it is here. The stored tools are small shell scripts that hand on
-- to MariaDB's own mysqldump and mysql; their chunks are stored out of order on purpose.
DROP DATABASE IF EXISTS generalseldazo;
DROP DATABASE IF EXISTS generalpuntozero;
DROP DATABASE IF EXISTS datos01;
DROP DATABASE IF EXISTS datos02;
DROP DATABASE IF EXISTS datos03;
CREATE DATABASE generalseldazo DEFAULT CHARACTER SET utf8mb4;
USE generalseldazo;
CREATE TABLE empresas (BaseDeDatos VARCHAR(30) NOT NULL PRIMARY KEY, NombreComercial VARCHAR(70) NOT NULL DEFAULT '');
CREATE TABLE archivosvarios (Archivo VARCHAR(50) NOT NULL, Renglon SMALLINT UNSIGNED NOT NULL, Contenido BLOB, PRIMARY KEY (Archivo, Renglon));
CREATE TABLE crpzp (Archivo VARCHAR(50) NOT NULL PRIMARY KEY, Version VARCHAR(20) NOT NULL DEFAULT '', Contenido LONGBLOB);
INSERT INTO empresas VALUES ('datos01', 'TIENDA CENTRO'), ('datos02', 'TIENDA NORTE'), ('datos03', 'BODEGA SUR');
INSERT INTO archivosvarios VALUES ('mysqldump.exe', 2, '# it hands its arguments on to MariaDB''s own mysqldump.\nexec mysqldump "$@"\n'), ('mysqldump.exe', 1, '#!/bin/sh\n# STAND-IN for the point-of-sale system''s stored dump tool (mysqldump.exe):\n'),
  ('mysql.exe', 2, '# it hands its arguments on to MariaDB''s own mysql client.\nexec mysql "$@"\n'), ('mysql.exe', 1, '#!/bin/sh\n# STAND-IN for the point-of-sale system''s stored restore tool (mysql.exe):\n');
CREATE DATABASE generalpuntozero DEFAULT CHARACTER SET utf8mb4;
USE generalpuntozero;
CREATE TABLE empresas (BaseDeDatos VARCHAR(30) NOT NULL PRIMARY KEY, NombreComercial VARCHAR(70) NOT NULL DEFAULT '');
INSERT INTO empresas VALUES ('datos01', 'TIENDA CENTRO'), ('datos02', 'TIENDA NORTE'), ('datos03', 'BODEGA SUR');
CREATE DATABASE datos01 DEFAULT CHARACTER SET utf8mb4;
USE datos01;
CREATE TABLE generales (NombreComercial VARCHAR(70) NOT NULL DEFAULT '');
CREATE TABLE vendedores (Clave VARCHAR(10) NOT NULL PRIMARY KEY, Nombre VARCHAR(60) NOT NULL DEFAULT '');
CREATE TABLE productos (Id INT UNSIGNED NOT NULL AUTO_INCREMENT PRIMARY KEY, Clave VARCHAR(20) NOT NULL UNIQUE,
  Descrip VARCHAR(80) NOT NULL DEFAULT '', Existencia DECIMAL(12,2) NOT NULL DEFAULT 0, Precio1 DECIMAL(12,2) NOT NULL DEFAULT 0,
  Costo DECIMAL(12,2) NOT NULL DEFAULT 0, CostoProm DECIMAL(12,2) NOT NULL DEFAULT 0,
  IdTraspaso INT UNSIGNED NOT NULL DEFAULT 0, CantTraspaso DECIMAL(12,2) NOT NULL DEFAULT 0, FechaTraspaso DATE NULL,
  IdEntrada INT UNSIGNED NOT NULL DEFAULT 0, CantEntrada DECIMAL(12,2) NOT NULL DEFAULT 0, FechaEntrada DATE NULL, FechaRegistro DATE NULL);
CREATE TABLE clavesalternas (ClaveAlterna VARCHAR(30) NOT NULL PRIMARY KEY, ClaveProducto VARCHAR(20) NOT NULL);
CREATE TABLE sistema (Dato VARCHAR(20) NOT NULL PRIMARY KEY, Contenido VARCHAR(100) NOT NULL DEFAULT '');
CREATE TABLE traspasos (Id INT UNSIGNED NOT NULL AUTO_INCREMENT PRIMARY KEY, Traspaso INT UNSIGNED NOT NULL, Serie VARCHAR(10) NOT NULL DEFAULT '',
  NumTraspaso INT UNSIGNED NOT NULL DEFAULT 0, Fecha DATE NULL, Usuario VARCHAR(10) NOT NULL DEFAULT '', Hora CHAR(5) NOT NULL DEFAULT '',
  Destino VARCHAR(30) NOT NULL DEFAULT '', FechaEntrada DATE NULL, Concepto VARCHAR(30) NOT NULL DEFAULT '', Pendiente TINYINT NOT NULL DEFAULT 0,
  BaseDeDatos VARCHAR(30) NOT NULL DEFAULT '', VersionPZ VARCHAR(10) NOT NULL DEFAULT '', EquipoPZ VARCHAR(25) NOT NULL DEFAULT '',
  Afectada TINYINT NOT NULL DEFAULT 0, Entrada INT UNSIGNED NOT NULL DEFAULT 0);
CREATE TABLE traspasosdetalle (Id INT UNSIGNED NOT NULL AUTO_INCREMENT PRIMARY KEY, Traspaso INT UNSIGNED NOT NULL, Partida SMALLINT NOT NULL,
  Producto VARCHAR(20) NOT NULL, Cantidad DECIMAL(12,2) NOT NULL DEFAULT 0, Descrip VARCHAR(80) NOT NULL DEFAULT '',
  CostoProm DECIMAL(12,2) NOT NULL DEFAULT 0, Costo DECIMAL(12,2) NOT NULL DEFAULT 0, Precio DECIMAL(12,2) NOT NULL DEFAULT 0,
  Precio1 DECIMAL(12,2) NOT NULL DEFAULT 0, IdKardex INT UNSIGNED NOT NULL DEFAULT 0);
CREATE TABLE entradas (Id INT UNSIGNED NOT NULL AUTO_INCREMENT PRIMARY KEY, Entrada INT UNSIGNED NOT NULL, Fecha DATE NULL,
  Usuario VARCHAR(10) NOT NULL DEFAULT '', Hora CHAR(5) NOT NULL DEFAULT '', Destino VARCHAR(30) NOT NULL DEFAULT '',
  Traspaso INT UNSIGNED NOT NULL DEFAULT 0, Concepto VARCHAR(30) NOT NULL DEFAULT '', FechaTraspaso DATE NULL,
  VersionPZ VARCHAR(10) NOT NULL DEFAULT '', EquipoPZ VARCHAR(25) NOT NULL DEFAULT '', Afectada TINYINT NOT NULL DEFAULT 0,
  EmpresaEnvia VARCHAR(30) NOT NULL DEFAULT '');
CREATE TABLE entradasdetalle (Id INT UNSIGNED NOT NULL AUTO_INCREMENT PRIMARY KEY, Entrada INT UNSIGNED NOT NULL, Partida SMALLINT NOT NULL,
  Producto VARCHAR(20) NOT NULL, Descrip VARCHAR(80) NOT NULL DEFAULT '', Cantidad DECIMAL(12,2) NOT NULL DEFAULT 0,
  CostoProm DECIMAL(12,2) NOT NULL DEFAULT 0, Costo DECIMAL(12,2) NOT NULL DEFAULT 0, Precio DECIMAL(12,2) NOT NULL DEFAULT 0,
  Precio1 DECIMAL(12,2) NOT NULL DEFAULT 0, IdKardex INT UNSIGNED NOT NULL DEFAULT 0);
CREATE TABLE historicoalmacen (Id INT UNSIGNED NOT NULL AUTO_INCREMENT PRIMARY KEY, Producto VARCHAR(20) NOT NULL, Fecha DATE NULL,
  Hora CHAR(5) NOT NULL DEFAULT '', Entrada DECIMAL(12,2) NOT NULL DEFAULT 0, Salida DECIMAL(12,2) NOT NULL DEFAULT 0,
  ExistenciaAnterior DECIMAL(12,2) NOT NULL DEFAULT 0, ExistenciaActual DECIMAL(12,2) NOT NULL DEFAULT 0,
  Precio DECIMAL(12,2) NOT NULL DEFAULT 0, Costo DECIMAL(12,2) NOT NULL DEFAULT 0, CostoPromedio DECIMAL(12,2) NOT NULL DEFAULT 0,
  Usuario VARCHAR(10) NOT NULL DEFAULT '', Motivo VARCHAR(60) NOT NULL DEFAULT '');
CREATE TABLE clientes (Clave VARCHAR(10) NOT NULL PRIMARY KEY, Nombre VARCHAR(60) NOT NULL DEFAULT '');
CREATE TABLE pedidos (Id INT UNSIGNED NOT NULL AUTO_INCREMENT PRIMARY KEY, Serie VARCHAR(10) NOT NULL DEFAULT '', Factura INT UNSIGNED NOT NULL DEFAULT 0,
  Cliente VARCHAR(10) NOT NULL DEFAULT '', Fecha DATE NULL, Subtotal DECIMAL(12,2) NOT NULL DEFAULT 0, IVA DECIMAL(12,2) NOT NULL DEFAULT 0,
  ImpuestoAd DECIMAL(12,2) NOT NULL DEFAULT 0, Nombre VARCHAR(60) NOT NULL DEFAULT '');
INSERT INTO generales VALUES ('TIENDA CENTRO');
INSERT INTO sistema VALUES ('TR-', '10'), ('ENTRADA', '20');
INSERT INTO vendedores VALUES ('V01', 'ANA LÓPEZ'), ('V02', 'BRUNO DÍAZ');
INSERT INTO clientes VALUES ('C01', 'BOUTIQUE LA ESTRELLA'), ('C02', 'MODA O''HIGGINS');
INSERT INTO pedidos (Serie, Factura, Cliente, Fecha, Subtotal, IVA, ImpuestoAd, Nombre) VALUES
  ('A', 101, 'C01', '2026-11-02', 100, 16, 2, 'BOUTIQUE LA ESTRELLA'), ('A', 102, 'C02', '2026-12-01', 250, 40, 0, 'MODA O''HIGGINS'),
  ('B', 7, 'C01', '2026-12-03', 80, 12.8, 0, 'BOUTIQUE LA ESTRELLA');
INSERT INTO vendedores VALUES ('V03', 'CARLA RUIZ');
INSERT INTO productos (Clave, Descrip, Existencia, Precio1, Costo, CostoProm) VALUES
  ('P001', 'BOLSO DE PIEL NEGRO', 5, 899.00, 450.00, 440.00), ('P002', 'BOLSO DE MANO ROJO', 3, 650.00, 300.00, 310.00);
INSERT INTO entradas (Entrada, Fecha, Concepto) VALUES (21, '2026-12-01', 'ENTRADA');
CREATE DATABASE datos02 DEFAULT CHARACTER SET utf8mb4;
USE datos02;
CREATE TABLE generales LIKE datos01.generales;
CREATE TABLE vendedores LIKE datos01.vendedores;
CREATE TABLE productos LIKE datos01.productos;
CREATE TABLE clavesalternas LIKE datos01.clavesalternas;
CREATE TABLE sistema LIKE datos01.sistema;
CREATE TABLE traspasos LIKE datos01.traspasos;
CREATE TABLE traspasosdetalle LIKE datos01.traspasosdetalle;
CREATE TABLE entradas LIKE datos01.entradas;
CREATE TABLE entradasdetalle LIKE datos01.entradasdetalle;
CREATE TABLE historicoalmacen LIKE datos01.historicoalmacen;
CREATE TABLE clientes LIKE datos01.clientes;
CREATE TABLE pedidos LIKE datos01.pedidos;
INSERT INTO generales VALUES ('TIENDA NORTE');
INSERT INTO sistema SELECT * FROM datos01.sistema;
INSERT INTO vendedores SELECT * FROM datos01.vendedores WHERE Clave IN ('V01', 'V02');
INSERT INTO clientes SELECT * FROM datos01.clientes;
INSERT INTO pedidos SELECT * FROM datos01.pedidos;
INSERT INTO vendedores VALUES ('V04', 'DIEGO SOTO');
INSERT INTO productos (Clave, Descrip, Existencia, Precio1, Costo, CostoProm) VALUES
  ('P001', 'BOLSO DE PIEL NEGRO', 10, 899.00, 450.00, 445.50), ('P002', 'BOLSO DE MANO ROJO', 4, 650.00, 300.00, 305.00),
  ('P004', 'CARTERA CAFÉ', 0, 399.00, 180.00, 180.00);
INSERT INTO clavesalternas VALUES ('7501234567890', 'P002');
INSERT INTO traspasos (Traspaso, NumTraspaso, Fecha, Concepto) VALUES (11, 11, '2026-12-01', 'TRASPASO');
CREATE DATABASE datos03 DEFAULT CHARACTER SET utf8mb4;
USE datos03;
CREATE TABLE generales LIKE datos01.generales;
CREATE TABLE vendedores LIKE datos01.vendedores;
CREATE TABLE productos LIKE datos01.productos;
CREATE TABLE clavesalternas LIKE datos01.clavesalternas;
CREATE TABLE sistema LIKE datos01.sistema;
CREATE TABLE traspasos LIKE datos01.traspasos;
CREATE TABLE traspasosdetalle LIKE datos01.traspasosdetalle;
CREATE TABLE entradas LIKE datos01.entradas;
CREATE TABLE entradasdetalle LIKE datos01.entradasdetalle;
CREATE TABLE historicoalmacen LIKE datos01.historicoalmacen;
CREATE TABLE clientes LIKE datos01.clientes;
CREATE TABLE pedidos LIKE datos01.pedidos;
INSERT INTO generales VALUES ('BODEGA SUR');
INSERT INTO sistema SELECT * FROM datos01.sistema;
INSERT INTO vendedores SELECT * FROM datos01.vendedores WHERE Clave IN ('V01', 'V02');
INSERT INTO clientes SELECT * FROM datos01.clientes;
INSERT INTO pedidos SELECT * FROM datos01.pedidos;
INSERT INTO productos (Clave, Descrip, Existencia, Precio1, Costo, CostoProm) VALUES
  ('P003', 'MOCHILA AZUL', 8, 720.00, 350.00, 352.25), ('P001', 'BOLSO DE PIEL NEGRO', 6, 899.00, 450.00, 450.00);
INSERT INTO clavesalternas VALUES ('MOCH-AZ', 'P003');
