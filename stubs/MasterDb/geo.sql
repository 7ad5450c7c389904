-- STAND-IN, not the vendor's database.
-- The vendor's geo database (wwwlocagest_geo): towns and countries. Empty.
-- Only the tables and columns that the program's code (003 Data, 004 DataStd) sends to this
-- database, built from the code's own SQL. Loaded by stubs/MasterDb/load.sh.

CREATE TABLE IF NOT EXISTS `www_ville2016` (
  `idVille` int(11) NOT NULL AUTO_INCREMENT,
  `ville_departement` int(11) NULL DEFAULT 0,
  `ville_code_departement` varchar(255) NULL DEFAULT NULL,
  `ville_slug` varchar(255) NULL DEFAULT NULL,
  `ville_nom` varchar(255) NULL DEFAULT NULL,
  `ville_nom_simple` varchar(255) NULL DEFAULT NULL,
  `ville_nom_reel` varchar(255) NULL DEFAULT NULL,
  `ville_nom_soundex` varchar(255) NULL DEFAULT NULL,
  `ville_nom_metaphone` varchar(255) NULL DEFAULT NULL,
  `ville_code_postal` varchar(255) NULL DEFAULT NULL,
  `ville_commune` varchar(255) NULL DEFAULT NULL,
  `ville_code_commune` varchar(255) NULL DEFAULT NULL,
  `ville_arrondissement` int(11) NULL DEFAULT 0,
  `ville_canton` varchar(255) NULL DEFAULT NULL,
  `ville_amdi` int(11) NULL DEFAULT 0,
  `ville_population_2010` int(11) NULL DEFAULT 0,
  `ville_population_1999` int(11) NULL DEFAULT 0,
  `ville_population_2012` int(11) NULL DEFAULT 0,
  `ville_densite_2010` int(11) NULL DEFAULT 0,
  `ville_surface` decimal(18,4) NULL DEFAULT 0,
  `ville_longitude_deg` decimal(18,8) NULL DEFAULT 0,
  `ville_latitude_deg` decimal(18,8) NULL DEFAULT 0,
  `ville_latitude_dms` varchar(255) NULL DEFAULT NULL,
  `ville_longitude_dms` varchar(255) NULL DEFAULT NULL,
  `ville_latitude_grd` varchar(255) NULL DEFAULT NULL,
  `ville_longitude_grd` varchar(255) NULL DEFAULT NULL,
  `ville_zmin` int(11) NULL DEFAULT 0,
  `ville_zmax` int(11) NULL DEFAULT 0,
  PRIMARY KEY (`idVille`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `www_pays2016` (
  `ID` int(11) NOT NULL AUTO_INCREMENT,
  `CODE` varchar(255) NULL DEFAULT NULL,
  `FR` varchar(255) NULL DEFAULT NULL,
  `EN` varchar(255) NULL DEFAULT NULL,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
