-- STAND-IN, not the vendor's database.
-- The vendor's "master" licence and sign-in server
-- (databases locagest2020 and wwwlocagest_secours2020). It holds no licence and takes no registration: inserts into the account
-- and licence tables are refused, so the program's licence and trial checks stay in force.
-- Only the tables and columns that the program's code (003 Data, 004 DataStd) sends to this
-- database, built from the code's own SQL. Loaded by stubs/MasterDb/load.sh.

CREATE TABLE IF NOT EXISTS `user_register` (
  `id` int(11) NOT NULL AUTO_INCREMENT,
  `login` varchar(255) NULL DEFAULT NULL,
  `password` varchar(255) NULL DEFAULT NULL,
  `statut` int(11) NULL DEFAULT 0,
  `raison_social` varchar(255) NULL DEFAULT NULL,
  `siret` varchar(255) NULL DEFAULT NULL,
  `nom` varchar(255) NULL DEFAULT NULL,
  `prenom` varchar(255) NULL DEFAULT NULL,
  `civilite` int(11) NULL DEFAULT 0,
  `adresse` text NULL DEFAULT NULL,
  `cp` varchar(255) NULL DEFAULT NULL,
  `ville` varchar(255) NULL DEFAULT NULL,
  `tel1` varchar(255) NULL DEFAULT NULL,
  `tel2` varchar(255) NULL DEFAULT NULL,
  `email_principal` varchar(255) NULL DEFAULT NULL,
  `email_secondaire` varchar(255) NULL DEFAULT NULL,
  `email_confirmee` tinyint(1) NULL DEFAULT 0,
  `site_web` varchar(255) NULL DEFAULT NULL,
  `domaine_utilisation` varchar(255) NULL DEFAULT NULL,
  `est_user_valide` tinyint(1) NULL DEFAULT 0,
  `date_enregistrement` datetime NULL DEFAULT NULL,
  `date_derniere_connexion` datetime NULL DEFAULT NULL,
  `nb_connexion` int(11) NULL DEFAULT 0,
  `compte_supprimer` tinyint(1) NULL DEFAULT 0,
  `date_suppression` datetime NULL DEFAULT NULL,
  `cle_api` varchar(255) NULL DEFAULT NULL,
  `password_api` varchar(255) NULL DEFAULT NULL,
  PRIMARY KEY (`id`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `user_licence` (
  `ID_LICENCE` int(11) NOT NULL AUTO_INCREMENT,
  `ID_USER_REGISTER` int(11) NULL DEFAULT 0,
  `NB_USER_MAX` int(11) NULL DEFAULT 0,
  `TYPE_LICENCE` int(11) NULL DEFAULT 0,
  `NUM_LICENCE` varchar(255) NULL DEFAULT NULL,
  `DATE_SOUSCRIPTION` datetime NULL DEFAULT NULL,
  `DATE_EXPIRATION` datetime NULL DEFAULT NULL,
  `DATE_RENOUVELLEMENT` datetime NULL DEFAULT NULL,
  `REMARQUE_LICENCE` text NULL DEFAULT NULL,
  PRIMARY KEY (`ID_LICENCE`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `user_licence_token` (
  `ID` int(11) NOT NULL AUTO_INCREMENT,
  `ID_USER_REGISTER` int(11) NULL DEFAULT 0,
  `GUID_TOKEN` varchar(255) NULL DEFAULT NULL,
  `USER_SESSION_NAME` varchar(255) NULL DEFAULT NULL,
  `DATE_CREATION_TOKEN` datetime NULL DEFAULT NULL,
  `DATE_DERNIERE_CONNEXION` datetime NULL DEFAULT NULL,
  `DATE_EXPIRATION_TOKEN` datetime NULL DEFAULT NULL,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `user_vps` (
  `id` int(11) NOT NULL AUTO_INCREMENT,
  `id_user_register` int(11) NULL DEFAULT 0,
  `en_attente_paie` tinyint(1) NULL DEFAULT 0,
  `est_non_renouvelable` tinyint(1) NULL DEFAULT 0,
  `licence` varchar(255) NULL DEFAULT NULL,
  `email` varchar(255) NULL DEFAULT NULL,
  `id_serveur_vps` int(11) NULL DEFAULT 0,
  `login_bdd` varchar(255) NULL DEFAULT NULL,
  `password_bdd` varchar(255) NULL DEFAULT NULL,
  `port_bdd` varchar(255) NULL DEFAULT NULL,
  `name_bdd` varchar(255) NULL DEFAULT NULL,
  `id_serveur_vps_secours` int(11) NULL DEFAULT 0,
  `login_bdd_secours` varchar(255) NULL DEFAULT NULL,
  `password_bdd_secours` varchar(255) NULL DEFAULT NULL,
  `port_bdd_secours` varchar(255) NULL DEFAULT NULL,
  `name_bdd_secours` varchar(255) NULL DEFAULT NULL,
  `date_inscription` datetime NULL DEFAULT NULL,
  `date_expiration` datetime NULL DEFAULT NULL,
  `date_envoi_licence` datetime NULL DEFAULT NULL,
  `email_confirmee` tinyint(1) NULL DEFAULT 0,
  `remarque` text NULL DEFAULT NULL,
  `compte_supprimer` tinyint(1) NULL DEFAULT 0,
  `date_suppression` datetime NULL DEFAULT NULL,
  PRIMARY KEY (`id`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `serveur_vps` (
  `ID_SERVEUR` int(11) NOT NULL AUTO_INCREMENT,
  `ORDRE_AFFICHAGE` int(11) NULL DEFAULT 0,
  `EST_SERVEUR_SECOURS` tinyint(1) NULL DEFAULT 0,
  `EST_SERVEUR_BASE` tinyint(1) NULL DEFAULT 0,
  `EST_SERVEUR_TEST` tinyint(1) NULL DEFAULT 0,
  `EST_SELECTIONNABLE` tinyint(1) NULL DEFAULT 0,
  `EST_COMPLET` tinyint(1) NULL DEFAULT 0,
  `SERVEUR_ADRESS` varchar(255) NULL DEFAULT NULL,
  `SERVEUR_BDD` varchar(255) NULL DEFAULT NULL,
  `SERVEUR_LOGIN` varchar(255) NULL DEFAULT NULL,
  `SERVEUR_PASSWORD` varchar(255) NULL DEFAULT NULL,
  `SERVEUR_PORT` varchar(255) NULL DEFAULT NULL,
  `ID_LIEU` int(11) NULL DEFAULT 0,
  `LIBELLE_LIEU` varchar(255) NULL DEFAULT NULL,
  `LIBELLE_CBO` varchar(255) NULL DEFAULT NULL,
  `ID_PUISSANCE` int(11) NULL DEFAULT 0,
  `LIBELLE_PUISSANCE` varchar(255) NULL DEFAULT NULL,
  `PROVIDER` varchar(255) NULL DEFAULT NULL,
  `PRIX_MOIS` decimal(18,4) NULL DEFAULT 0,
  `PRIX_ANNEE` decimal(18,4) NULL DEFAULT 0,
  `DESCRIPTIF` text NULL DEFAULT NULL,
  `CODE_BTN_PAYPAL` varchar(255) NULL DEFAULT NULL,
  PRIMARY KEY (`ID_SERVEUR`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `user_api` (
  `ID_USER` int(11) NOT NULL AUTO_INCREMENT,
  `ID_USER_REGISTER` int(11) NULL DEFAULT 0,
  `ID_USER_LOGICIEL` int(11) NULL DEFAULT 0,
  `NOM` varchar(255) NULL DEFAULT NULL,
  `PRENOM` varchar(255) NULL DEFAULT NULL,
  `LOGIN` varchar(255) NULL DEFAULT NULL,
  `EMAIL` varchar(255) NULL DEFAULT NULL,
  `PASSWORD` varchar(255) NULL DEFAULT NULL,
  `CLE_API` varchar(255) NULL DEFAULT NULL,
  `PASSWORD_API` varchar(255) NULL DEFAULT NULL,
  `ID_VPS_CONFIG` varchar(255) NULL DEFAULT NULL,
  PRIMARY KEY (`ID_USER`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `versions_logiciel` (
  `ID` int(11) NOT NULL AUTO_INCREMENT,
  `VERSION_MAJEUR` varchar(50) NULL DEFAULT NULL,
  `VERSION_ACTUEL` varchar(50) NULL DEFAULT NULL,
  `VERSION_MINI` varchar(50) NULL DEFAULT NULL,
  `URL_DOWNLOAD` varchar(255) NULL DEFAULT NULL,
  `HASH` varchar(255) NULL DEFAULT NULL,
  PRIMARY KEY (`ID`)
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

-- No registration, no licence: the stand-in refuses new accounts, licences, sessions and VPS accounts.
CREATE TRIGGER IF NOT EXISTS `standin_no_register` BEFORE INSERT ON `user_register` FOR EACH ROW SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'stand-in master: no registration';
CREATE TRIGGER IF NOT EXISTS `standin_no_licence` BEFORE INSERT ON `user_licence` FOR EACH ROW SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'stand-in master: no licence';
CREATE TRIGGER IF NOT EXISTS `standin_no_token` BEFORE INSERT ON `user_licence_token` FOR EACH ROW SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'stand-in master: no sign-in';
CREATE TRIGGER IF NOT EXISTS `standin_no_vps` BEFORE INSERT ON `user_vps` FOR EACH ROW SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'stand-in master: no account';
CREATE TRIGGER IF NOT EXISTS `standin_no_api` BEFORE INSERT ON `user_api` FOR EACH ROW SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'stand-in master: no account';

-- The version row the start reads (MDIPrincipal.ChargementEtConditionsGenerales.vb: GetParamVersionLogicielInMaster(2, "")).
-- load.sh puts the version being built in place of BUILD_VERSION, so no update is offered.
DELETE FROM `versions_logiciel` WHERE `ID` = 2;
INSERT INTO `versions_logiciel` (`ID`, `VERSION_MAJEUR`, `VERSION_ACTUEL`, `VERSION_MINI`, `URL_DOWNLOAD`, `HASH`) VALUES (2, 'BUILD_MAJOR', 'BUILD_VERSION', 'BUILD_VERSION', '', '');
