-- Test data for MivaTia (load as root after src/BBDD/mivatia.sql): mysql mivatia < datos_prueba.sql
-- Two stations: 'MMB03_A' (id 101) and 'MMB03_B' (id 102). Data rows every full hour for the last
-- 72 hours before loading: t = current hour - h hours, h = 71..0 (so "last N hours" finds data).
-- Re-loadable: every table is emptied first (TRUNCATE restarts numfila at 1).
SET NAMES utf8mb4;
USE mivatia;

TRUNCATE MMB03_config; TRUNCATE ADCP_config; TRUNCATE CTD_config; TRUNCATE OLAS_config; TRUNCATE METEO_config;
TRUNCATE MMB03_datos; TRUNCATE ADCP_datos; TRUNCATE CTD_datos; TRUNCATE OLAS_datos; TRUNCATE METEO_datos;
TRUNCATE Imagenes_Registro; TRUNCATE IMAGENES;

INSERT INTO MMB03_config (idMMB03c, aliasMMB03c) VALUES (101, 'MMB03_A'), (102, 'MMB03_B');

-- ADCP: A has 1 fine + 1 coarse cell, both checked: depths 1+0.5+1*1 = 2.50 and 1+2+1*4 = 7.00.
--       B has 2 fine + 2 coarse cells (4.00, 6.00, 9.00, 14.00), only 6.00 and 9.00 checked ('0110').
--       103 (no station, no data) has its two cells unchecked ('00').
INSERT INTO ADCP_config (idMMB03, Vel_Unidades, Dir_Unidades, VelZ_Unidades, Ampl_Unidades, Corr_Unidades,
  PlanFino_Calado, PlanFino_Blanking, PlanFino_CellSize, PlanFino_NumCapas,
  PlanGrueso_Calado, PlanGrueso_Blanking, PlanGrueso_CellSize, PlanGrueso_NumCapas, chkADCPs) VALUES
 (101, 'cm/s', 'º', 'cm/s', 'counts', '%', 1, 0.5, 1, 1, 1, 2, 4, 1, '11'),
 (102, 'cm/s', 'º', 'cm/s', 'counts', '%', 1, 1, 2, 2, 1, 3, 5, 2, '0110'),
 (103, 'cm/s', 'º', 'cm/s', 'counts', '%', 1, 0.5, 1, 1, 1, 2, 4, 1, '00');

-- CTD: A's older row (1;5) is superseded by 1;5;10;20 (probes idCTD 0..3); B has 2;6,5;12 (idCTD 0..2).
INSERT INTO CTD_config (idMMB03, profCTDs_info, Temp_Unidades, Conduc_Unidades, ConducEsp_Unidades,
  Presion_Unidades, Oxigeno_Unidades, Salinidad_Unidades, VelSonido_Unidades) VALUES
 (101, '1;5', 'ºC', 'mS/cm', 'mS/cm', 'dbar', 'mg/l', 'PSU', 'm/s'),
 (101, '1;5;10;20', 'ºC', 'mS/cm', 'mS/cm', 'dbar', 'mg/l', 'PSU', 'm/s'),
 (102, '2;6,5;12', 'ºC', 'mS/cm', 'mS/cm', 'dbar', 'mg/l', 'PSU', 'm/s');

INSERT INTO OLAS_config (idMMB03, Altura_Unidades, Periodo_Unidades, Direccion_Unidades, IntervaloPromedio,
  ProcesadoAltMin, ProcesadoAltMax, ProcesadoPeriodoMin, ProcesadoPeriodoMax) VALUES
 (101, 'm', 's', 'º', 30, 0.1, 15, 2, 25),
 (102, 'm', 's', 'º', 60, 0.1, 15, 2, 25);

INSERT INTO METEO_config (idMMB03, VelVientoMediaMETEO, RafagaVientoMETEO, DireccionVientoMETEO,
  DireccionRafagaVientoMETEO, TemperaturaAireMETEO, HumedadRelativaMETEO, PuntoRocioMETEO, PresionAireMETEO,
  TendenciaPresionAireMETEO, EstadoMarMETEO) VALUES
 (101, 'm/s', 'm/s', 'º', 'º', 'ºC', '%', 'ºC', 'hPa', 'hPa', 'Douglas'),
 (102, 'm/s', 'm/s', 'º', 'º', 'ºC', '%', 'ºC', 'hPa', 'hPa', 'Douglas');

-- Helper tables: the 72 sample times, the stations, and the ADCP cells / CTD probes of each station.
SET @t0 = TIMESTAMP(CURDATE(), MAKETIME(HOUR(NOW()), 0, 0));
DROP TEMPORARY TABLE IF EXISTS tmp_t;
CREATE TEMPORARY TABLE tmp_t (h INT, t DATETIME);
INSERT INTO tmp_t WITH RECURSIVE s (h) AS (SELECT 0 UNION ALL SELECT h + 1 FROM s WHERE h < 71)
  SELECT h, @t0 - INTERVAL h HOUR FROM s;

DROP TEMPORARY TABLE IF EXISTS tmp_est;
CREATE TEMPORARY TABLE tmp_est (id INT, lat0 DOUBLE, lon0 DOUBLE);
INSERT INTO tmp_est VALUES (101, 30.5, 20.1), (102, 28.2, 25.7);

DROP TEMPORARY TABLE IF EXISTS tmp_adcp;
CREATE TEMPORARY TABLE tmp_adcp (id INT, celda INT, prof DECIMAL(7,2));
INSERT INTO tmp_adcp VALUES (101, 1, 2.5), (101, 2, 7), (102, 1, 4), (102, 2, 6), (102, 3, 9), (102, 4, 14);

DROP TEMPORARY TABLE IF EXISTS tmp_ctd;
CREATE TEMPORARY TABLE tmp_ctd (id INT, idctd INT, nserie INT, prof DECIMAL(7,2));
INSERT INTO tmp_ctd VALUES (101, 0, 5100, 1), (101, 1, 5101, 5), (101, 2, 5102, 10), (101, 3, 5103, 20),
  (102, 0, 5200, 2), (102, 1, 5201, 6.5), (102, 2, 5202, 12);

-- Rows are inserted oldest first, so numfila grows with time for each station.
INSERT INTO MMB03_datos (fechaMMB03, horaMMB03, datetimeMMB03, idMMB03, latitudMMB03, longitudMMB03,
  Vbateria, V1, V2, V3, consumoMMB03, cargabateriaMMB03)
SELECT DATE(t), TIME(t), t, e.id,
  CONCAT('43º ', CAST(ROUND(e.lat0 + 0.01 * SIN(h / 5), 3) AS DECIMAL(6,3)), '` N'),
  CONCAT('8º ', CAST(ROUND(e.lon0 + 0.01 * COS(h / 5), 3) AS DECIMAL(6,3)), '` O'),
  ROUND(12.6 - 0.3 * SIN(h / 4), 2), 5.0, 3.3, 12.0, ROUND(1.2 + 0.2 * SIN(h / 3), 2), ROUND(80 + 10 * SIN(h / 12), 1)
FROM tmp_t, tmp_est e ORDER BY t, e.id;

INSERT INTO ADCP_datos (fechaADCP, horaADCP, datetimeADCP, idMMB03, numceldaADCP, profundidadADCP,
  velocidadzADCP, velocidadADCP, direccionADCP, amplitudADCP, amplitudBeam1ADCP, amplitudBeam2ADCP, amplitudBeam3ADCP,
  correlacionADCP, correlacionBeam1ADCP, correlacionBeam2ADCP, correlacionBeam3ADCP, rawADCP, numPaquete)
SELECT DATE(t), TIME(t), t, c.id, c.celda, c.prof,
  ROUND(0.5 * SIN(h / 3), 3), ROUND(25 + 10 * SIN(h / 6) - c.prof, 3), MOD(90 + 15 * h + 10 * c.celda, 360),
  ROUND(120 - 2 * c.prof, 1), ROUND(121 - 2 * c.prof, 1), ROUND(119 - 2 * c.prof, 1), ROUND(120 - 2 * c.prof, 1),
  90 - c.celda, 91 - c.celda, 89 - c.celda, 90 - c.celda, NULL, 1000 + 71 - h
FROM tmp_t, tmp_adcp c ORDER BY t, c.id, c.prof;

INSERT INTO CTD_datos (fechaCTD, horaCTD, datetimeCTD, idMMB03, idCTD, idIntCTD, numSerieCTD, profundidadCTD,
  temperaturaCTD, conductividadCTD, presionCTD, oxigenoCTD, salinidadCTD, velocidadCTD,
  muestraCTD, vmainCTD, vlithCTD, samplenumbersCTD, freeCTD, statuscableCTD, rawCTD)
SELECT DATE(t), TIME(t), t, c.id, c.idctd, c.idctd, c.nserie, c.prof,
  ROUND(16 - 0.15 * c.prof + 0.5 * SIN(h / 12), 3), ROUND(43 - 0.1 * c.prof + 0.3 * SIN(h / 12), 3),
  ROUND(c.prof * 1.006, 3), ROUND(7.5 - 0.05 * c.prof, 3), ROUND(35.4 + 0.01 * c.prof, 3), ROUND(1510 - 0.5 * c.prof, 2),
  71 - h, 12.1, 7.2, 71 - h, 0, 'OK', NULL
FROM tmp_t, tmp_ctd c ORDER BY t, c.id, c.idctd;

INSERT INTO OLAS_datos (fechaOLAS, horaOLAS, datetimeOLAS, idMMB03, numolasOLAS,
  alturasignificanteOLAS, alturasignificante10OLAS, alturapromedioOLAS, alturamaximaOLAS,
  periodopicoOLAS, periodo3OLAS, periodo10OLAS, periodopromedioOLAS, periodomaximoOLAS,
  direccionmediaOLAS, dispersionmediaOLAS, rawOLAS, FlagHeadingOLAS, FlagAlignOLAS, numPaquete)
SELECT DATE(t), TIME(t), t, e.id, 120 + MOD(h, 20),
  ROUND(1.5 + 0.5 * SIN(h / 8), 2), ROUND(1.9 + 0.6 * SIN(h / 8), 2), ROUND(1.0 + 0.3 * SIN(h / 8), 2), ROUND(2.8 + 0.8 * SIN(h / 8), 2),
  ROUND(9 + SIN(h / 10), 2), ROUND(8 + SIN(h / 10), 2), ROUND(8.5 + SIN(h / 10), 2), ROUND(7 + SIN(h / 10), 2), ROUND(12 + SIN(h / 10), 2),
  MOD(300 + 2 * h, 360), 25, NULL, 0, 0, 2000 + 71 - h
FROM tmp_t, tmp_est e ORDER BY t, e.id;

INSERT INTO METEO_datos (fechaMETEO, horaMETEO, datetimeMETEO, idMMB03,
  VelVientoMediaMETEO, RafagaVientoMETEO, DireccionVientoMETEO, DireccionRafagaVientoMETEO,
  TemperaturaAireMETEO, HumedadRelativaMETEO, PuntoRocioMETEO, PresionAireMETEO,
  TendenciaPresionAireMETEO, EstadoMarMETEO, VelocidadActualMETEO, DireccionActualMETEO, NivelMedicionActualMETEO, numPaquete)
SELECT DATE(t), TIME(t), t, e.id,
  ROUND(6 + 3 * SIN(h / 7), 2), ROUND(9 + 4 * SIN(h / 7), 2), MOD(200 + 5 * h, 360), MOD(210 + 5 * h, 360),
  ROUND(14 + 3 * SIN(h / 3.82), 2), ROUND(75 + 10 * SIN(h / 6), 1), ROUND(10 + 2 * SIN(h / 3.82), 2), ROUND(1013 + 5 * SIN(h / 24), 1),
  ROUND(0.5 * COS(h / 24), 2), 3, ROUND(0.3 + 0.1 * SIN(h / 6), 2), MOD(45 + 3 * h, 360), 1, 3000 + 71 - h
FROM tmp_t, tmp_est e ORDER BY t, e.id;

-- Pictures of station A (16x16 JPEGs): 2 h and 26 h ago listed (estadoIMG = 1), one not listed (estadoIMG = 0).
INSERT INTO Imagenes_Registro (idMMB03, datetimeIMG, dataIMG, motivoIMG, direccionIMG, estadoIMG) VALUES
 (101, @t0 - INTERVAL 26 HOUR, 0xffd8ffe000104a46494600010100000100010000ffdb004300030202020202030202020303030304060404040404080606050609080a0a090809090a0c0f0c0a0b0e0b09090d110d0e0f101011100a0c12131210130f101010ffdb00430103030304030408040408100b090b1010101010101010101010101010101010101010101010101010101010101010101010101010101010101010101010101010ffc00011080010001003011100021101031101ffc400160001010100000000000000000000000000000608ffc400171000030100000000000000000000000000001764a1ffc40017010101010100000000000000000000000000080709ffc40017110003010000000000000000000000000000166162ffda000c03010002110311003f0092524b84b0c54e88b5e82925c0c5435e8daaa4970c198a93435e82925c0c5435e8ffd9, 2, 'Norte', 1),
 (101, @t0 - INTERVAL 2 HOUR, 0xffd8ffe000104a46494600010100000100010000ffdb004300030202020202030202020303030304060404040404080606050609080a0a090809090a0c0f0c0a0b0e0b09090d110d0e0f101011100a0c12131210130f101010ffdb00430103030304030408040408100b090b1010101010101010101010101010101010101010101010101010101010101010101010101010101010101010101010101010ffc00011080010001003011100021101031101ffc4001500010100000000000000000000000000000009ffc40014100100000000000000000000000000000000ffc400160101010100000000000000000000000000000609ffc40014110100000000000000000000000000000000ffda000c03010002110311003f009eed534380000fffd9, 1, 'Sur', 1),
 (101, @t0 - INTERVAL 1 HOUR, 0xffd8ffe000104a46494600010100000100010000ffdb004300030202020202030202020303030304060404040404080606050609080a0a090809090a0c0f0c0a0b0e0b09090d110d0e0f101011100a0c12131210130f101010ffdb00430103030304030408040408100b090b1010101010101010101010101010101010101010101010101010101010101010101010101010101010101010101010101010ffc00011080010001003011100021101031101ffc4001500010100000000000000000000000000000009ffc40014100100000000000000000000000000000000ffc400160101010100000000000000000000000000000609ffc40014110100000000000000000000000000000000ffda000c03010002110311003f009eed534380000fffd9, 3, 'Este', 0);

DROP TEMPORARY TABLE tmp_t; DROP TEMPORARY TABLE tmp_est; DROP TEMPORARY TABLE tmp_adcp; DROP TEMPORARY TABLE tmp_ctd;
