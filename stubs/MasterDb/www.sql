-- STAND-IN, not the vendor's database.
-- The vendor's web database (wwwlocagest2020): small ads, images,
-- attached files, payments, cloud counters. Empty.
-- Only the tables and columns that the program's code (003 Data, 004 DataStd) sends to this
-- database, built from the code's own SQL. Loaded by stubs/MasterDb/load.sh.

CREATE TABLE IF NOT EXISTS `www_tools_cloud` (
  `ID` int(11) NOT NULL AUTO_INCREMENT,
  `COMPTEUR_BDD` int(11) NULL DEFAULT 0,
  `COMPTEUR_IMGSTORED` int(11) NULL DEFAULT 0,
  `COMPTEUR_ANNONCE` int(11) NULL DEFAULT 0,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
-- The one counter row the program reserves its image and ad ids from.
INSERT IGNORE INTO `www_tools_cloud` (`ID`, `COMPTEUR_BDD`, `COMPTEUR_IMGSTORED`, `COMPTEUR_ANNONCE`) VALUES (1, 0, 0, 0);

CREATE TABLE IF NOT EXISTS `www_fichier_joint` (
  `ID_FICHIER` int(11) NOT NULL AUTO_INCREMENT,
  `LIBELLE` varchar(255) NULL DEFAULT NULL,
  `ID_USER_REGISTER` int(11) NULL DEFAULT 0,
  `ID_ITEM` int(11) NULL DEFAULT 0,
  `ID_CLIENT` int(11) NULL DEFAULT 0,
  `ID_EVT` int(11) NULL DEFAULT 0,
  `TYPE_UTILISATION` int(11) NULL DEFAULT 0,
  `DATE_DEPOT` datetime NULL DEFAULT NULL,
  `MODE_STOCKAGE` varchar(255) NULL DEFAULT NULL,
  `FILE_BASE64` longtext NULL DEFAULT NULL,
  `FILE_BLOB` longblob NULL DEFAULT NULL,
  `FILE_BLOB_SIZE` bigint(20) NULL DEFAULT 0,
  `URL` text NULL DEFAULT NULL,
  `HTTP_HOST` varchar(255) NULL DEFAULT NULL,
  `LOCAL_PATH` text NULL DEFAULT NULL,
  `FTP_HOST` varchar(255) NULL DEFAULT NULL,
  `FTP_PATH` text NULL DEFAULT NULL,
  `FTP_FILENAME` varchar(255) NULL DEFAULT NULL,
  `FTP_LOGIN` varchar(255) NULL DEFAULT NULL,
  `FTP_PASSWORD` varchar(255) NULL DEFAULT NULL,
  PRIMARY KEY (`ID_FICHIER`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `www_image` (
  `id_image` int(11) NOT NULL AUTO_INCREMENT,
  `id_annonce` int(11) NULL DEFAULT 0,
  `id_actualite` int(11) NULL DEFAULT 0,
  `id_item` int(11) NULL DEFAULT 0,
  `id_user_register` int(11) NULL DEFAULT 0,
  `image_url` text NULL DEFAULT NULL,
  `image_title` varchar(255) NULL DEFAULT NULL,
  `image_alt` varchar(255) NULL DEFAULT NULL,
  `image_data` longtext NULL DEFAULT NULL,
  `image_class` varchar(255) NULL DEFAULT NULL,
  `est_miniature` tinyint(1) NULL DEFAULT 0,
  `est_annonce` tinyint(1) NULL DEFAULT 0,
  `thumbnail_url` text NULL DEFAULT NULL,
  `image_ftp_url` text NULL DEFAULT NULL,
  `thumbnail_ftp_url` text NULL DEFAULT NULL,
  `ftp_login` varchar(255) NULL DEFAULT NULL,
  `ftp_password` varchar(255) NULL DEFAULT NULL,
  PRIMARY KEY (`id_image`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `www_petite_annonce` (
  `id` int(11) NOT NULL AUTO_INCREMENT,
  `titre` varchar(255) NULL DEFAULT NULL,
  `text_court` text NULL DEFAULT NULL,
  `text_long` text NULL DEFAULT NULL,
  `date_creation` datetime NULL DEFAULT NULL,
  `date_modif` datetime NULL DEFAULT NULL,
  `publier` tinyint(1) NULL DEFAULT 0,
  `id_pays` int(11) NULL DEFAULT 0,
  `id_departement` int(11) NULL DEFAULT 0,
  `nom_departement` varchar(255) NULL DEFAULT NULL,
  `code_postal` varchar(255) NULL DEFAULT NULL,
  `id_ville` int(11) NULL DEFAULT 0,
  `nom_ville` varchar(255) NULL DEFAULT NULL,
  `id_categorie` int(11) NULL DEFAULT 0,
  `id_sous_categorie` int(11) NULL DEFAULT 0,
  `id_annonceur` int(11) NULL DEFAULT 0,
  `type_annonce` int(11) NULL DEFAULT 0,
  `prix` decimal(18,4) NULL DEFAULT 0,
  `pseudo` varchar(255) NULL DEFAULT NULL,
  `est_pro` tinyint(1) NULL DEFAULT 0,
  `email` varchar(255) NULL DEFAULT NULL,
  `tel` varchar(255) NULL DEFAULT NULL,
  `id_item_loca` int(11) NULL DEFAULT 0,
  `id_userregister_loca` int(11) NULL DEFAULT 0,
  `url_annonce` text NULL DEFAULT NULL,
  `password` varchar(255) NULL DEFAULT NULL,
  `compteur_visite` int(11) NULL DEFAULT 0,
  `prix_heure_bs` decimal(18,4) NULL DEFAULT 0,
  `prix_heure_ms` decimal(18,4) NULL DEFAULT 0,
  `prix_heure_hs` decimal(18,4) NULL DEFAULT 0,
  `prix_jour_bs` decimal(18,4) NULL DEFAULT 0,
  `prix_jour_ms` decimal(18,4) NULL DEFAULT 0,
  `prix_jour_hs` decimal(18,4) NULL DEFAULT 0,
  `prix_weekend_bs` decimal(18,4) NULL DEFAULT 0,
  `prix_weekend_ms` decimal(18,4) NULL DEFAULT 0,
  `prix_weekend_hs` decimal(18,4) NULL DEFAULT 0,
  `prix_semaine_bs` decimal(18,4) NULL DEFAULT 0,
  `prix_semaine_ms` decimal(18,4) NULL DEFAULT 0,
  `prix_semaine_hs` decimal(18,4) NULL DEFAULT 0,
  `prix_mois_bs` decimal(18,4) NULL DEFAULT 0,
  `prix_mois_ms` decimal(18,4) NULL DEFAULT 0,
  `prix_mois_hs` decimal(18,4) NULL DEFAULT 0,
  `devise_prix` varchar(255) NULL DEFAULT NULL,
  `entete_prix` varchar(255) NULL DEFAULT NULL,
  PRIMARY KEY (`id`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `www_item_property` (
  `id` int(11) NOT NULL AUTO_INCREMENT,
  `id_annonce` int(11) NULL DEFAULT 0,
  `id_item_loca` int(11) NULL DEFAULT 0,
  `id_userregister_loca` int(11) NULL DEFAULT 0,
  `property_name` varchar(255) NULL DEFAULT NULL,
  `property_value` text NULL DEFAULT NULL,
  `ordre_affichage` int(11) NULL DEFAULT 0,
  PRIMARY KEY (`id`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `www_cat_annonce` (
  `id_cat` int(11) NOT NULL AUTO_INCREMENT,
  `libelle` varchar(255) NULL DEFAULT NULL,
  `ordre_affichage` int(11) NULL DEFAULT 0,
  PRIMARY KEY (`id_cat`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `www_souscat_annonce` (
  `id_souscat` int(11) NOT NULL AUTO_INCREMENT,
  `id_cat` int(11) NULL DEFAULT 0,
  `libelle` varchar(255) NULL DEFAULT NULL,
  `ordre_affichage` int(11) NULL DEFAULT 0,
  PRIMARY KEY (`id_souscat`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `paiement_base` (
  `ID` int(11) NOT NULL AUTO_INCREMENT,
  `PAIEMENT_KEY` varchar(255) NULL DEFAULT NULL,
  `PAIEMENT_TOKEN` varchar(255) NULL DEFAULT NULL,
  `ID_PAYEUR_PAYPAL` varchar(255) NULL DEFAULT NULL,
  `LIBELLE` varchar(255) NULL DEFAULT NULL,
  `ID_USER_LOGICIEL` int(11) NULL DEFAULT 0,
  `ID_CLIENT_FACTURER` int(11) NULL DEFAULT 0,
  `PAIEMENT_STATUT` int(11) NULL DEFAULT 0,
  `MONTANT_TOTAL` decimal(18,4) NULL DEFAULT 0,
  `ID_DEVISE` int(11) NULL DEFAULT 0,
  `METHODE_PAIEMENT` int(11) NULL DEFAULT 0,
  `ITEM_NAME` varchar(255) NULL DEFAULT NULL,
  `ITEM_QTY` int(11) NULL DEFAULT 0,
  `NUM_FACT_ENTETE` int(11) NULL DEFAULT 0,
  `DATE_CREATION_PAIEMENT` datetime NULL DEFAULT NULL,
  `DATE_RECEPTION_PAIEMENT` datetime NULL DEFAULT NULL,
  `DATE_RELANCE_PAIEMENT` datetime NULL DEFAULT NULL,
  `DATE_ANNULATION_PAIEMENT` datetime NULL DEFAULT NULL,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
