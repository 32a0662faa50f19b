-- MivaTia database: schema and the account the program logs in with (user and password "mivatia").
-- Run as root: mysql < mivatia.sql   (re-runnable; keeps existing tables and rows)
-- Keys: numfila<S> is the only primary key of each table (DataTables are filled with AddWithKey).
-- Depths are DECIMAL(7,2) (Decimal keys in the program), measurements DOUBLE (sentinel 9999999999.99).
-- The server must run without ONLY_FULL_GROUP_BY in sql_mode (MariaDB's default).

CREATE DATABASE IF NOT EXISTS mivatia CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;
USE mivatia;

-- Stations: the alias the user picks and the id that is its key.
CREATE TABLE IF NOT EXISTS MMB03_config (
  idMMB03c INT NOT NULL PRIMARY KEY,
  aliasMMB03c VARCHAR(41) NOT NULL UNIQUE
);

-- Sensor configuration history; the newest row (highest numfila) per station applies.
CREATE TABLE IF NOT EXISTS ADCP_config (
  numfilaADCP_info INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  idMMB03 INT NOT NULL,
  Vel_Unidades VARCHAR(20), Dir_Unidades VARCHAR(20), VelZ_Unidades VARCHAR(20),
  Ampl_Unidades VARCHAR(20), Corr_Unidades VARCHAR(20),
  PlanFino_Calado DOUBLE, PlanFino_Blanking DOUBLE, PlanFino_CellSize DOUBLE, PlanFino_NumCapas INT,
  PlanGrueso_Calado DOUBLE, PlanGrueso_Blanking DOUBLE, PlanGrueso_CellSize DOUBLE, PlanGrueso_NumCapas INT,
  chkADCPs VARCHAR(255),  -- one 0/1 flag per cell, fine plan first
  KEY (idMMB03)
);

CREATE TABLE IF NOT EXISTS CTD_config (
  numfilaCTD_info INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  idMMB03 INT NOT NULL,
  profCTDs_info VARCHAR(255),  -- depths separated by ';', e.g. '1;5;10,5'
  Temp_Unidades VARCHAR(20), Conduc_Unidades VARCHAR(20), ConducEsp_Unidades VARCHAR(20),
  Presion_Unidades VARCHAR(20), Oxigeno_Unidades VARCHAR(20), Salinidad_Unidades VARCHAR(20),
  VelSonido_Unidades VARCHAR(20),
  KEY (idMMB03)
);

CREATE TABLE IF NOT EXISTS OLAS_config (
  numfilaOLAS INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  idMMB03 INT NOT NULL,
  Altura_Unidades VARCHAR(20), Periodo_Unidades VARCHAR(20), Direccion_Unidades VARCHAR(20),
  IntervaloPromedio INT,
  ProcesadoAltMin DOUBLE, ProcesadoAltMax DOUBLE, ProcesadoPeriodoMin DOUBLE, ProcesadoPeriodoMax DOUBLE,
  KEY (idMMB03)
);

-- Units of each weather channel, in columns named like the data columns.
CREATE TABLE IF NOT EXISTS METEO_config (
  numfilaMETEO INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  idMMB03 INT NOT NULL,
  VelVientoMediaMETEO VARCHAR(20), RafagaVientoMETEO VARCHAR(20), DireccionVientoMETEO VARCHAR(20),
  DireccionRafagaVientoMETEO VARCHAR(20), TemperaturaAireMETEO VARCHAR(20), HumedadRelativaMETEO VARCHAR(20),
  PuntoRocioMETEO VARCHAR(20), PresionAireMETEO VARCHAR(20), TendenciaPresionAireMETEO VARCHAR(20),
  EstadoMarMETEO VARCHAR(20),
  KEY (idMMB03)
);

-- Data tables <S>_datos: numfila<S> grows with time; fecha<S> + hora<S> must equal datetime<S>.
CREATE TABLE IF NOT EXISTS MMB03_datos (
  numfilaMMB03 INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  fechaMMB03 DATE NOT NULL, horaMMB03 TIME NOT NULL, datetimeMMB03 DATETIME NOT NULL,
  idMMB03 INT NOT NULL,
  latitudMMB03 VARCHAR(32), longitudMMB03 VARCHAR(32),  -- text, e.g. '43º 30.5` N', '8º 20.1` O'
  Vbateria DOUBLE, V1 DOUBLE, V2 DOUBLE, V3 DOUBLE,
  consumoMMB03 DOUBLE, cargabateriaMMB03 DOUBLE,
  KEY (idMMB03, datetimeMMB03)
);

CREATE TABLE IF NOT EXISTS ADCP_datos (
  numfilaADCP INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  fechaADCP DATE NOT NULL, horaADCP TIME NOT NULL, datetimeADCP DATETIME NOT NULL,
  idMMB03 INT NOT NULL,
  numceldaADCP INT NOT NULL,
  profundidadADCP DECIMAL(7,2) NOT NULL,  -- calado + blanking + k*cellsize of ADCP_config
  velocidadzADCP DOUBLE, velocidadADCP DOUBLE, direccionADCP DOUBLE,
  amplitudADCP DOUBLE, amplitudBeam1ADCP DOUBLE, amplitudBeam2ADCP DOUBLE, amplitudBeam3ADCP DOUBLE,
  correlacionADCP DOUBLE, correlacionBeam1ADCP DOUBLE, correlacionBeam2ADCP DOUBLE, correlacionBeam3ADCP DOUBLE,
  rawADCP TEXT, numPaquete INT,
  KEY (idMMB03, datetimeADCP)
);

CREATE TABLE IF NOT EXISTS CTD_datos (
  numfilaCTD INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  fechaCTD DATE NOT NULL, horaCTD TIME NOT NULL, datetimeCTD DATETIME NOT NULL,
  idMMB03 INT NOT NULL,
  idCTD INT NOT NULL,  -- probe 0..8
  idIntCTD INT,
  numSerieCTD INT NOT NULL,
  profundidadCTD DECIMAL(7,2) NOT NULL,
  temperaturaCTD DOUBLE, conductividadCTD DOUBLE, presionCTD DOUBLE, oxigenoCTD DOUBLE,
  salinidadCTD DOUBLE, velocidadCTD DOUBLE,
  muestraCTD INT, vmainCTD DOUBLE, vlithCTD DOUBLE, samplenumbersCTD INT, freeCTD INT,
  statuscableCTD VARCHAR(50), rawCTD TEXT,
  KEY (idMMB03, datetimeCTD)
);

CREATE TABLE IF NOT EXISTS OLAS_datos (
  numfilaOLAS INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  fechaOLAS DATE NOT NULL, horaOLAS TIME NOT NULL, datetimeOLAS DATETIME NOT NULL,
  idMMB03 INT NOT NULL,
  numolasOLAS DOUBLE,
  alturasignificanteOLAS DOUBLE, alturasignificante10OLAS DOUBLE, alturapromedioOLAS DOUBLE, alturamaximaOLAS DOUBLE,
  periodopicoOLAS DOUBLE, periodo3OLAS DOUBLE, periodo10OLAS DOUBLE, periodopromedioOLAS DOUBLE, periodomaximoOLAS DOUBLE,
  direccionmediaOLAS DOUBLE, dispersionmediaOLAS DOUBLE,
  rawOLAS TEXT, FlagHeadingOLAS INT, FlagAlignOLAS INT, numPaquete INT,
  KEY (idMMB03, datetimeOLAS)
);

CREATE TABLE IF NOT EXISTS METEO_datos (
  numfilaMETEO INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  fechaMETEO DATE NOT NULL, horaMETEO TIME NOT NULL, datetimeMETEO DATETIME NOT NULL,
  idMMB03 INT NOT NULL,
  VelVientoMediaMETEO DOUBLE, RafagaVientoMETEO DOUBLE, DireccionVientoMETEO DOUBLE, DireccionRafagaVientoMETEO DOUBLE,
  TemperaturaAireMETEO DOUBLE, HumedadRelativaMETEO DOUBLE, PuntoRocioMETEO DOUBLE, PresionAireMETEO DOUBLE,
  TendenciaPresionAireMETEO DOUBLE, EstadoMarMETEO DOUBLE,
  VelocidadActualMETEO DOUBLE, DireccionActualMETEO DOUBLE, NivelMedicionActualMETEO DOUBLE,
  numPaquete INT,
  KEY (idMMB03, datetimeMETEO)
);

-- Camera pictures (JPEG bytes); only rows with estadoIMG = 1 are listed.
CREATE TABLE IF NOT EXISTS Imagenes_Registro (
  numfilaIMG INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  idMMB03 INT NOT NULL,
  datetimeIMG DATETIME NOT NULL,
  dataIMG LONGBLOB,
  motivoIMG INT,  -- 1 Solicitada, 2 Alarma, 3 Intrusión
  direccionIMG VARCHAR(50),
  estadoIMG INT NOT NULL DEFAULT 1,
  KEY (idMMB03, datetimeIMG)
);

-- Written only by EjecutarInstruccionSQL_GuardarImagen, which nothing calls (it would need INSERT on it).
-- fechaIMAGEN is text because that INSERT pastes CStr(Now.Date), whose format follows the culture.
CREATE TABLE IF NOT EXISTS IMAGENES (
  numfilaIMAGEN INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  idMMB03 INT NOT NULL, fechaIMAGEN VARCHAR(30), horaIMAGEN TIME,
  dataIMAGEN_01 LONGBLOB, dataIMAGEN_02 LONGBLOB, dataIMAGEN_03 LONGBLOB, dataIMAGEN_04 LONGBLOB,
  usuarioIMAGEN VARCHAR(50)
);

-- Template of the per-connection temporary tables ztbl_tmp_mini_local and ztbl_tmp_local (never holds rows).
CREATE TABLE IF NOT EXISTS ztbl_tmp (
  ddtt DATETIME NULL
);

-- The account compiled into the program (CTE_BBDD_USUARIO / CTE_BBDD_PASS): read and temporary tables only.
CREATE USER IF NOT EXISTS 'mivatia'@'localhost' IDENTIFIED BY 'mivatia';
CREATE USER IF NOT EXISTS 'mivatia'@'127.0.0.1' IDENTIFIED BY 'mivatia';
GRANT SELECT, CREATE TEMPORARY TABLES ON mivatia.* TO 'mivatia'@'localhost';
GRANT SELECT, CREATE TEMPORARY TABLES ON mivatia.* TO 'mivatia'@'127.0.0.1';
