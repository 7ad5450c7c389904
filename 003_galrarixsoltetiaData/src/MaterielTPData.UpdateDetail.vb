' Writes the edited detail of one equipment item back to the `mat_tp` row whose ID_ITEM matches,
' overwriting every listed column in a single parameterized UPDATE. UpdateDetail puts the
' statement text into Sql and gets a connection and command from ModuleConnectManager. It then
' binds one parameter per placeholder from the matching MaterielTP property, runs the command and
' returns the row count. The connection is handed to FermeConnection in a Finally block whether
' the update succeeds or fails. Sql, conn and cmd are not locals of the method, so their values
' are held outside each call and replaced on every call.
Imports galrarix.soltetia.CoreStd
Imports MySql.Data.MySqlClient
Imports System.Data.Common

Partial Public Class MaterielTPData


#Region "OldWay"

    ''' <summary>
    ''' Expects a fully populated MaterielTP: nothing here skips unset properties, so a property
    ''' left at its default value overwrites the stored column with that default. The row is chosen
    ''' only by value.IdItem. The Integer returned is the count from ExecuteNonQuery, so a missing
    ''' row yields 0 rather than an error. Passing Nothing fails with a NullReferenceException at
    ''' the first property read, which the MySqlException handler does not catch.
    ''' </summary>
    Public Shared Function UpdateDetail(ByVal value As MaterielTP) As Integer
        ' The text is joined from fragments with &. Each fragment ends with a comma except the
        ' last SET fragment, and the WHERE fragment carries its own leading space. A fragment may
        ' begin directly with a backtick because the preceding comma already separates the
        ' assignments, as in "`HAUTEUR_TRANSPORT` = @HAUTEUR_TRANSPORT," followed by
        ' "`POIDS_TRANSPORT`". To add a column, write `COL` = @COL with the same comma placement
        ' and add a parameter of the same name below, since every @name in the text needs one.
        Sql = "UPDATE `mat_tp` SET" _
            & " `NUM_SERIE` = @NUM_SERIE,`MARQUE` = @MARQUE,`MODELE` = @MODELE,`ANNEE` = @ANNEE,`CODE_BARRE` = @CODE_BARRE,`NB_HEURE_KM` = @NB_HEURE_KM,`DATE_REVISION` = @DATE_REVISION,`MAT_COMPATIBLE` = @MAT_COMPATIBLE,`REMARQUE_LOC` = @REMARQUE_LOC,`ID_PERMIS` = @ID_PERMIS,`STOCK_AGENCE` = @STOCK_AGENCE,`STOCK_BAT` = @STOCK_BAT,`STOCK_EMPLACEMENT` = @STOCK_EMPLACEMENT,`STOCK_PARKING` = @STOCK_PARKING,`STOCK_ALLEE` = @STOCK_ALLEE,`STOCK_ETAGE` = @STOCK_ETAGE,`LARGEUR_TRANSPORT` = @LARGEUR_TRANSPORT,`LONGUEUR_TRANSPORT` = @LONGUEUR_TRANSPORT,`HAUTEUR_TRANSPORT` = @HAUTEUR_TRANSPORT," _
            & "`POIDS_TRANSPORT` = @POIDS_TRANSPORT,`CONVOI_EXCEPTIONNEL` = @CONVOI_EXCEPTIONNEL,`LONGUEUR` = @LONGUEUR,`LARGEUR` = @LARGEUR,`HAUTEUR` = @HAUTEUR,`DIAMETRE` = @DIAMETRE,`CAPACITE_RESERVOIR` = @CAPACITE_RESERVOIR,`POIDS` = @POIDS,`POIDS_PTAC` = @POIDS_PTAC,`POIDS_PTRA` = @POIDS_PTRA,`AUTONOMIE` = @AUTONOMIE,`CONSOMMATION` = @CONSOMMATION,`DIMENSION_BENNE` = @DIMENSION_BENNE,`CAPACITE_BENNE` = @CAPACITE_BENNE,`DIMENSION_PLATEAU` = @DIMENSION_PLATEAU,`HAUTEUR_LEVAGE` = @HAUTEUR_LEVAGE," _
            & "`CAPACITE_LEVAGE1` = @CAPACITE_LEVAGE1,`CAPACITE_LEVAGE2` = @CAPACITE_LEVAGE2,`PORTEE_PLAT` = @PORTEE_PLAT,`SORTIE_TELESCOP` = @SORTIE_TELESCOP,`HAUTEUR_DEVERSEMENT` = @HAUTEUR_DEVERSEMENT,`FOURCHE` = @FOURCHE,`PROFONDEUR` = @PROFONDEUR,`PROFONDEUR_FOUILLE` = @PROFONDEUR_FOUILLE,`PROFONDEUR_COUPE` = @PROFONDEUR_COUPE,`FREQUENCE_VIBRATION` = @FREQUENCE_VIBRATION,`RAYON_BRAQUAGE` = @RAYON_BRAQUAGE,`RAYON_ACTION` = @RAYON_ACTION,`FORCE_CENTRIFUGE` = @FORCE_CENTRIFUGE,`FORCE_FRAPPE` = @FORCE_FRAPPE,`NB_VITESSE` = @NB_VITESSE,`CADENCE` = @CADENCE,`PORTEE` = @PORTEE,`BRUIT` = @BRUIT,`DEBIT` = @DEBIT,`VITESSE_MAX` = @VITESSE_MAX,`PUISSANCE` = @PUISSANCE," _
            & "`MARCHE_AVANT` = @MARCHE_AVANT,`MARCHE_ARRIERE` = @MARCHE_ARRIERE,`TELECOMMANDE` = @TELECOMMANDE,`ROUE` = @ROUE,`CHENILLE` = @CHENILLE,`LUMIERE` = @LUMIERE,`HOMOLOGUER` = @HOMOLOGUER,`TRACTER` = @TRACTER,`AUTOPORTER` = @AUTOPORTER,`TARIF_ACHAT` = @TARIF_ACHAT,`TARIF_VENTE_CONSEIL` = @TARIF_VENTE_CONSEIL,`TARIF_VENTE_MINI` = @TARIF_VENTE_MINI,`ACC_VENTE_FOURNI` = @ACC_VENTE_FOURNI,`DATE_DISPO_VENTE` = @DATE_DISPO_VENTE,`REMARQUE_VENTE` = @REMARQUE_VENTE,`DESCRIPTIF_TEXT_BRUT` = @DESCRIPTIF_TEXT_BRUT,`DESCRIPTIF_TEXT_RTF` = @DESCRIPTIF_TEXT_RTF,`DESCRIPTIF_TEXT_HTML` = @DESCRIPTIF_TEXT_HTML,`PUBLIER_INTERNET` = @PUBLIER_INTERNET,`ROUE_MOTRICE` = @ROUE_MOTRICE,`ROUE_DIRECTRICE` = @ROUE_DIRECTRICE,`ESSIEU` = @ESSIEU,`EMPATTEMENT` = @EMPATTEMENT," _
            & "`CHASSIS` = @CHASSIS,`FREIN` = @FREIN,`LARGEUR_TRAVAIL` = @LARGEUR_TRAVAIL,`HAUTEUR_TRAVAIL` = @HAUTEUR_TRAVAIL,`DIAMETRE_TRAVAIL` = @DIAMETRE_TRAVAIL,`DIMENSION_REPLIER` = @DIMENSION_REPLIER,`TRANSMISSION` = @TRANSMISSION,`GARDE_SOL` = @GARDE_SOL,`SUSPENSION` = @SUSPENSION,`DENT_COUTEAU` = @DENT_COUTEAU,`PORTE` = @PORTE,`ATTELAGE` = @ATTELAGE,`CONTENANCE` = @CONTENANCE,`CYLINDREE` = @CYLINDREE,`MOTEUR` = @MOTEUR,`CARBURANT` = @CARBURANT,`DEPORT` = @DEPORT,`INCLINAISON` = @INCLINAISON,`PRECISION` = @PRECISION,`BENNAGE` = @BENNAGE,`PRESSION` = @PRESSION,`EFFORT_RELEVAGE` = @EFFORT_RELEVAGE,`SURFACE` = @SURFACE,`NACELLE` = @NACELLE," _
            & "`VITESSE_ROTATION` = @VITESSE_ROTATION,`POSITION` = @POSITION,`STRUCTURE` = @STRUCTURE,`VOLTAGE` = @VOLTAGE,`AMPERAGE` = @AMPERAGE,`COUPLE` = @COUPLE,`TEMPERATURE` = @TEMPERATURE,`PUISSANCE_REQUIS` = @PUISSANCE_REQUIS,`PUISSANCE_FOURNI` = @PUISSANCE_FOURNI,`PALIER` = @PALIER,`MATIERE` = @MATIERE,`CAMERA` = @CAMERA,`TRACEUR_GPS` = @TRACEUR_GPS,`PUCE_RFID` = @PUCE_RFID,`AVERTISSEUR_SONOR` = @AVERTISSEUR_SONOR,`LASER` = @LASER,`PRISE_FORCE_AV` = @PRISE_FORCE_AV,`PRISE_FORCE_AR` = @PRISE_FORCE_AR,`CABINE` = @CABINE,`FRIGORIFIQUE` = @FRIGORIFIQUE,`CLIMATISATION` = @CLIMATISATION," _
            & "`CHAUFFAGE` = @CHAUFFAGE,`ARCEAU_SECU` = @ARCEAU_SECU,`TREUIL` = @TREUIL,`ISOLATION` = @ISOLATION,`ETANCHE` = @ETANCHE,`DECAPOTABLE` = @DECAPOTABLE,`POSSIBILITE_CHAUFFEUR` = @POSSIBILITE_CHAUFFEUR,`SANITAIRE` = @SANITAIRE,`DOUCHE` = @DOUCHE,`DOUCHE_PONT` = @DOUCHE_PONT,`SALLE_EAU` = @SALLE_EAU,`EAU_FROIDE` = @EAU_FROIDE,`EAU_CHAUDE` = @EAU_CHAUDE,`BAIN_SOLEIL_AV` = @BAIN_SOLEIL_AV,`BAIN_SOLEIL_AR` = @BAIN_SOLEIL_AR,`ASSISTANCE_ELEC` = @ASSISTANCE_ELEC,`SONDEUR` = @SONDEUR,`ECHELLE_BAIN` = @ECHELLE_BAIN,`PILOTE_AUTO` = @PILOTE_AUTO,`TAUD_SOLEIL` = @TAUD_SOLEIL,`VHF` = @VHF,`PRISE_220V` = @PRISE_220V,`RADIO` = @RADIO,`VOLUME` = @VOLUME,`GROUPE` = @GROUPE,`BOITE_VITESSE` = @BOITE_VITESSE,`PNEU_AV` = @PNEU_AV,`PNEU_AR` = @PNEU_AR,`NB_PLACE` = @NB_PLACE,`NB_PLACE_ASSISE` = @NB_PLACE_ASSISE,`TPS_0_100KMH` = @TPS_0_100KMH,`TPS_KM_DA` = @TPS_KM_DA,`UTILISATION` = @UTILISATION,`CATEGORIE` = @CATEGORIE,`DISCIPLINE` = @DISCIPLINE,`DIMENSION` = @DIMENSION,`TAILLE` = @TAILLE,`AGE` = @AGE,`CAPACITE` = @CAPACITE,`NB_COUCHAGE` = @NB_COUCHAGE,`MOTEUR_MARQUE` = @MOTEUR_MARQUE," _
            & "`MOTEUR_PUISSANCE_CV` = @MOTEUR_PUISSANCE_CV,`PALMARES` = @PALMARES,`TIRANT_EAU` = @TIRANT_EAU,`COULEUR` = @COULEUR,`COFFRE` = @COFFRE,`EQUIPEMENT_COMPLEMENT` = @EQUIPEMENT_COMPLEMENT,`FINITION` = @FINITION,`CONNECTIQUE` = @CONNECTIQUE,`AMPLIFICATION` = @AMPLIFICATION,`EFFET` = @EFFET,`ALIMENTATION` = @ALIMENTATION,`COMPOSITION_PACK` = @COMPOSITION_PACK,`CLASSEMENT_FEU` = @CLASSEMENT_FEU,`EQUIPEMENT_SECOURS` = @EQUIPEMENT_SECOURS,`EQUIPEMENT_INCENDIE` = @EQUIPEMENT_INCENDIE,`EQUIPEMENT_RANGEMENT` = @EQUIPEMENT_RANGEMENT,`BLINDAGE` = @BLINDAGE,`ISOTHERME` = @ISOTHERME,`ALIMENTAIRE` = @ALIMENTAIRE," _
            & "`DEMARREUR` = @DEMARREUR,`TURBO` = @TURBO,`ENVERGURE` = @ENVERGURE,`CHARGE_UTILE` = @CHARGE_UTILE,`CHARGE_MAXI` = @CHARGE_MAXI,`FORCE_ARRACHEMENT` = @FORCE_ARRACHEMENT,`RAYON_FOUILLE` = @RAYON_FOUILLE,`REGIME_MOTEUR` = @REGIME_MOTEUR,`BATTERIE` = @BATTERIE,`DIMENSION_CHENILLE` = @DIMENSION_CHENILLE,`DIMENSION_CABINE` = @DIMENSION_CABINE,`RENDEMENT` = @RENDEMENT" _
            & " WHERE `ID_ITEM` = @ID_ITEM"
        ' Only MySqlException is translated below. An exception of any other type raised in this
        ' block, whether from the connection helper, the command helper or a property read on
        ' value, leaves the method as thrown. In every case the Finally block runs first.
        Try

            ' conn must be assigned before the command is created because CreateCommande receives
            ' it. If this call throws, conn still holds whatever an earlier call left in it, and
            ' that value is what the Finally block passes to FermeConnection.
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)               'pour cette méthode
            ' The command is built from the complete text already in Sql, so Sql must be assigned
            ' before this line. Parameters are added to cmd afterwards and take effect only when
            ' ExecuteNonQuery runs.
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            ' ID_ITEM appears only in the WHERE clause and not in the SET list, so the item's
            ' identifier itself is never changed by this update. MySqlClient binds parameters by
            ' name, so adding this one first does not need to follow the order of the placeholders
            ' in the text.
            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            ' Input is the default direction of an ADO.NET parameter, and this and every following
            ' Direction line restate it. Each line looks the parameter up by the same name string
            ' just given to AddWithValue, so both strings must be edited together when a name
            ' changes.
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            'Information item materielTP
            cmd.Parameters.AddWithValue("@NUM_SERIE", value.NumSerie)
            ' AddWithValue infers each parameter's database type from the runtime type of the
            ' property value. The columns in `mat_tp` therefore receive whatever types these
            ' MaterielTP properties hold, with no conversion in this method.
            cmd.Parameters("@NUM_SERIE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MARQUE", value.Marque)
            cmd.Parameters("@MARQUE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MODELE", value.Modele)
            cmd.Parameters("@MODELE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ANNEE", value.Annee)
            cmd.Parameters("@ANNEE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CODE_BARRE", value.CodeBarre)
            cmd.Parameters("@CODE_BARRE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NB_HEURE_KM", value.NbHeureKm)
            cmd.Parameters("@NB_HEURE_KM").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_REVISION", value.DateRevision)
            cmd.Parameters("@DATE_REVISION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MAT_COMPATIBLE", value.MaterielCompatible)
            cmd.Parameters("@MAT_COMPATIBLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REMARQUE_LOC", value.RemarqueLoc)
            cmd.Parameters("@REMARQUE_LOC").Direction = ParameterDirection.Input
            ' Property names do not always mirror column names: ID_PERMIS is fed from
            ' IdPermisNecessaire and MAT_COMPATIBLE above from MaterielCompatible. Search by the
            ' column name in the SQL text when tracing where a field is written.
            cmd.Parameters.AddWithValue("@ID_PERMIS", value.IdPermisNecessaire)
            cmd.Parameters("@ID_PERMIS").Direction = ParameterDirection.Input
            ' All six STOCK_ columns are rewritten together. Changing one of them still requires
            ' the caller to carry the other five with their current values, or those values are
            ' replaced as well.
            cmd.Parameters.AddWithValue("@STOCK_AGENCE", value.StockAgence)
            cmd.Parameters("@STOCK_AGENCE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@STOCK_BAT", value.StockBatiment)
            cmd.Parameters("@STOCK_BAT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@STOCK_EMPLACEMENT", value.StockEmplacement)
            cmd.Parameters("@STOCK_EMPLACEMENT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@STOCK_PARKING", value.StockParking)
            cmd.Parameters("@STOCK_PARKING").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@STOCK_ALLEE", value.StockAllee)
            cmd.Parameters("@STOCK_ALLEE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@STOCK_ETAGE", value.StockEtage)
            cmd.Parameters("@STOCK_ETAGE").Direction = ParameterDirection.Input

            ' LONGUEUR_TRANSPORT is read from LongeurTransport, spelled as it stands on
            ' MaterielTP. The CONVOI_EXCEPTIONNEL value that closes this block is stored as given
            ' and is not derived here from the _TRANSPORT dimensions or POIDS_TRANSPORT.
            cmd.Parameters.AddWithValue("@LARGEUR_TRANSPORT", value.LargeurTransport)
            cmd.Parameters("@LARGEUR_TRANSPORT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LONGUEUR_TRANSPORT", value.LongeurTransport)
            cmd.Parameters("@LONGUEUR_TRANSPORT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@HAUTEUR_TRANSPORT", value.HauteurTransport)
            cmd.Parameters("@HAUTEUR_TRANSPORT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@POIDS_TRANSPORT", value.PoidsTotalTransport)
            cmd.Parameters("@POIDS_TRANSPORT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CONVOI_EXCEPTIONNEL", value.NecessiteConvoiExceptionnel)
            cmd.Parameters("@CONVOI_EXCEPTIONNEL").Direction = ParameterDirection.Input

            ' The dimensions and weights, including POIDS_PTAC and POIDS_PTRA, are written without
            ' any range or consistency check. A zero or negative value therefore reaches the table
            ' unchanged unless the column definition itself rejects it.
            cmd.Parameters.AddWithValue("@LONGUEUR", value.Longueur)
            cmd.Parameters("@LONGUEUR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LARGEUR", value.Largeur)
            cmd.Parameters("@LARGEUR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@HAUTEUR", value.Hauteur)
            cmd.Parameters("@HAUTEUR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DIAMETRE", value.Diametre)
            cmd.Parameters("@DIAMETRE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CAPACITE_RESERVOIR", value.CapaciteReservoir)
            cmd.Parameters("@CAPACITE_RESERVOIR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@POIDS", value.Poids)
            cmd.Parameters("@POIDS").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@POIDS_PTAC", value.PoidsPTAC)
            cmd.Parameters("@POIDS_PTAC").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@POIDS_PTRA", value.PoidsPTRA)
            cmd.Parameters("@POIDS_PTRA").Direction = ParameterDirection.Input

            ' AUTONOMIE and CONSOMMATION are independent columns. Neither is computed from the
            ' other or from CAPACITE_RESERVOIR in this method.
            cmd.Parameters.AddWithValue("@AUTONOMIE", value.Autonomie)
            cmd.Parameters("@AUTONOMIE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CONSOMMATION", value.Consommation)
            cmd.Parameters("@CONSOMMATION").Direction = ParameterDirection.Input

            ' The run from DIMENSION_BENNE through FOURCHE binds one property per column.
            ' CAPACITE_LEVAGE1 and CAPACITE_LEVAGE2 are separate columns, and no ordering between
            ' them is enforced: a first value of 500 with a second of 2000 is written as is.
            cmd.Parameters.AddWithValue("@DIMENSION_BENNE", value.DimensionBenne)
            cmd.Parameters("@DIMENSION_BENNE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CAPACITE_BENNE", value.CapaciteBenne)
            cmd.Parameters("@CAPACITE_BENNE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DIMENSION_PLATEAU", value.DimensionPlateau)
            cmd.Parameters("@DIMENSION_PLATEAU").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@HAUTEUR_LEVAGE", value.HauteurLevage)
            cmd.Parameters("@HAUTEUR_LEVAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CAPACITE_LEVAGE1", value.CapaciteLevage1)
            cmd.Parameters("@CAPACITE_LEVAGE1").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CAPACITE_LEVAGE2", value.CapaciteLevage2)
            cmd.Parameters("@CAPACITE_LEVAGE2").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PORTEE_PLAT", value.PorteeAPlat)
            cmd.Parameters("@PORTEE_PLAT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@SORTIE_TELESCOP", value.SortieTelescopique)
            cmd.Parameters("@SORTIE_TELESCOP").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@HAUTEUR_DEVERSEMENT", value.HauteurDeversement)
            cmd.Parameters("@HAUTEUR_DEVERSEMENT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FOURCHE", value.Fourche)
            cmd.Parameters("@FOURCHE").Direction = ParameterDirection.Input

            ' PROFONDEUR_FOUILLE comes from Prof_Fouille, the only property in this method with an
            ' underscore in its name. The other columns down to PUISSANCE each take one property
            ' directly.
            cmd.Parameters.AddWithValue("@PROFONDEUR", value.Profondeur)
            cmd.Parameters("@PROFONDEUR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROFONDEUR_FOUILLE", value.Prof_Fouille)
            cmd.Parameters("@PROFONDEUR_FOUILLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROFONDEUR_COUPE", value.ProfondeurCoupe)
            cmd.Parameters("@PROFONDEUR_COUPE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FREQUENCE_VIBRATION", value.FrequenceVibration)
            cmd.Parameters("@FREQUENCE_VIBRATION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@RAYON_BRAQUAGE", value.RayonBraquage)
            cmd.Parameters("@RAYON_BRAQUAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@RAYON_ACTION", value.RayonAction)
            cmd.Parameters("@RAYON_ACTION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FORCE_CENTRIFUGE", value.ForceCentrifuge)
            cmd.Parameters("@FORCE_CENTRIFUGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FORCE_FRAPPE", value.ForceDeFrappe)
            cmd.Parameters("@FORCE_FRAPPE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NB_VITESSE", value.NombreVitesse)
            cmd.Parameters("@NB_VITESSE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CADENCE", value.Cadence)
            cmd.Parameters("@CADENCE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PORTEE", value.Portee)
            cmd.Parameters("@PORTEE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@BRUIT", value.Bruit)
            cmd.Parameters("@BRUIT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DEBIT", value.Debit)
            cmd.Parameters("@DEBIT").Direction = ParameterDirection.Input
            ' VITESSE_MAX takes VitesseMaxi and NB_VITESSE above takes NombreVitesse. The values
            ' are stored side by side and are not checked against each other.
            cmd.Parameters.AddWithValue("@VITESSE_MAX", value.VitesseMaxi)
            cmd.Parameters("@VITESSE_MAX").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PUISSANCE", value.Puissance)
            cmd.Parameters("@PUISSANCE").Direction = ParameterDirection.Input

            ' MARCHE_AVANT through AUTOPORTER are each bound independently, with no mutual
            ' exclusion applied. For example, ROUE and CHENILLE can both be written with the same
            ' value in one update.
            cmd.Parameters.AddWithValue("@MARCHE_AVANT", value.MarcheAvant)
            cmd.Parameters("@MARCHE_AVANT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MARCHE_ARRIERE", value.MarcheArriere)
            cmd.Parameters("@MARCHE_ARRIERE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TELECOMMANDE", value.Telecommande)
            cmd.Parameters("@TELECOMMANDE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ROUE", value.Roue)
            cmd.Parameters("@ROUE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CHENILLE", value.Chenille)
            cmd.Parameters("@CHENILLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LUMIERE", value.Lumiere)
            cmd.Parameters("@LUMIERE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@HOMOLOGUER", value.Homologuer)
            cmd.Parameters("@HOMOLOGUER").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TRACTER", value.Tracter)
            cmd.Parameters("@TRACTER").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@AUTOPORTER", value.Autoporter)
            cmd.Parameters("@AUTOPORTER").Direction = ParameterDirection.Input
            'PRIX
            cmd.Parameters.AddWithValue("@TARIF_ACHAT", value.TarifAchat)
            ' The three TARIF_ values are stored exactly as given. Nothing here checks that
            ' TARIF_VENTE_MINI stays at or below TARIF_VENTE_CONSEIL, so a minimum of 1200 with a
            ' TARIF_VENTE_CONSEIL of 1000 is written as is.
            cmd.Parameters("@TARIF_ACHAT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_VENTE_CONSEIL", value.TarifVenteConseille)
            cmd.Parameters("@TARIF_VENTE_CONSEIL").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_VENTE_MINI", value.TarifVenteMini)
            cmd.Parameters("@TARIF_VENTE_MINI").Direction = ParameterDirection.Input
            'VENTE
            cmd.Parameters.AddWithValue("@ACC_VENTE_FOURNI", value.AccessoireFourniVente)
            ' DESCRIPTIF_TEXT_BRUT, DESCRIPTIF_TEXT_RTF and DESCRIPTIF_TEXT_HTML each come from
            ' their own property and are not generated from one another here. A caller that edits
            ' one of them must set the others itself to keep them in agreement.
            cmd.Parameters("@ACC_VENTE_FOURNI").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_DISPO_VENTE", value.DateDisponibiliteVente)
            cmd.Parameters("@DATE_DISPO_VENTE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REMARQUE_VENTE", value.RemarqueVente)
            cmd.Parameters("@REMARQUE_VENTE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DESCRIPTIF_TEXT_BRUT", value.DescriptifEnTextBrut)
            cmd.Parameters("@DESCRIPTIF_TEXT_BRUT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DESCRIPTIF_TEXT_RTF", value.DescriptifEnTextRtf)
            cmd.Parameters("@DESCRIPTIF_TEXT_RTF").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DESCRIPTIF_TEXT_HTML", value.DescriptifEnTextHtml)
            cmd.Parameters("@DESCRIPTIF_TEXT_HTML").Direction = ParameterDirection.Input
            ' PUBLIER_INTERNET is written in the same UPDATE statement as the three descriptive
            ' texts, so it cannot be changed here without also rewriting those texts.
            cmd.Parameters.AddWithValue("@PUBLIER_INTERNET", value.PublierSurInternet)
            cmd.Parameters("@PUBLIER_INTERNET").Direction = ParameterDirection.Input
            'Characteritique Equip Chantier
            cmd.Parameters.AddWithValue("@ROUE_MOTRICE", value.RoueMotrice)
            ' FREIN is read from Freins and DENT_COUTEAU from DentCouteaux, so plural property
            ' names map to singular column names. Use the column names when matching these
            ' bindings against the SQL text.
            cmd.Parameters("@ROUE_MOTRICE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ROUE_DIRECTRICE", value.RoueDirectrice)
            cmd.Parameters("@ROUE_DIRECTRICE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ESSIEU", value.Essieu)
            cmd.Parameters("@ESSIEU").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EMPATTEMENT", value.Empattement)
            cmd.Parameters("@EMPATTEMENT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CHASSIS", value.Chassis)
            cmd.Parameters("@CHASSIS").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FREIN", value.Freins)
            cmd.Parameters("@FREIN").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LARGEUR_TRAVAIL", value.LargeurTravail)
            cmd.Parameters("@LARGEUR_TRAVAIL").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@HAUTEUR_TRAVAIL", value.HauteurTravail)
            cmd.Parameters("@HAUTEUR_TRAVAIL").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DIAMETRE_TRAVAIL", value.DiametreTravail)
            cmd.Parameters("@DIAMETRE_TRAVAIL").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DIMENSION_REPLIER", value.DimensionReplier)
            cmd.Parameters("@DIMENSION_REPLIER").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TRANSMISSION", value.Transmission)
            cmd.Parameters("@TRANSMISSION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@GARDE_SOL", value.GardeAuSol)
            cmd.Parameters("@GARDE_SOL").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@SUSPENSION", value.Suspension)
            cmd.Parameters("@SUSPENSION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DENT_COUTEAU", value.DentCouteaux)
            cmd.Parameters("@DENT_COUTEAU").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PORTE", value.Porte)
            cmd.Parameters("@PORTE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ATTELAGE", value.Attelage)
            cmd.Parameters("@ATTELAGE").Direction = ParameterDirection.Input
            'Characteristique Equip CHaud
            cmd.Parameters.AddWithValue("@CONTENANCE", value.Contenance)
            ' The group comments in this method label families of properties. Some families, such
            ' as Equip Chaud and Equip Froid, appear more than once, so a column may sit far from
            ' the rest of its family. The binding order has no effect on the statement.
            cmd.Parameters("@CONTENANCE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CYLINDREE", value.Cylindree)
            cmd.Parameters("@CYLINDREE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MOTEUR", value.Moteur)
            cmd.Parameters("@MOTEUR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CARBURANT", value.Carburant)
            cmd.Parameters("@CARBURANT").Direction = ParameterDirection.Input
            'Characteristique Chantier
            cmd.Parameters.AddWithValue("@DEPORT", value.Deport)
            cmd.Parameters("@DEPORT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@INCLINAISON", value.Inclinaison)
            cmd.Parameters("@INCLINAISON").Direction = ParameterDirection.Input
            ' PRECISION is a reserved word in MySQL. It works as a column name only because the
            ' SQL text quotes it in backticks; the @PRECISION parameter name needs no quoting.
            cmd.Parameters.AddWithValue("@PRECISION", value.Precision)
            cmd.Parameters("@PRECISION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@BENNAGE", value.Bennage)
            cmd.Parameters("@BENNAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PRESSION", value.Pression)
            cmd.Parameters("@PRESSION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EFFORT_RELEVAGE", value.EffortRelevage)
            cmd.Parameters("@EFFORT_RELEVAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@SURFACE", value.Surface)
            cmd.Parameters("@SURFACE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NACELLE", value.Nacelle)
            cmd.Parameters("@NACELLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@VITESSE_ROTATION", value.VitesseRotation)
            cmd.Parameters("@VITESSE_ROTATION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@POSITION", value.Position)
            cmd.Parameters("@POSITION").Direction = ParameterDirection.Input
            ' STRUCTURE is bound from StructureItem, not from a property named Structure.
            cmd.Parameters.AddWithValue("@STRUCTURE", value.StructureItem)
            cmd.Parameters("@STRUCTURE").Direction = ParameterDirection.Input

            ' VOLTAGE through PALIER are stored as independent values. PUISSANCE_REQUIS and
            ' PUISSANCE_FOURNI are not compared, so a required value above the supplied one is
            ' accepted.
            cmd.Parameters.AddWithValue("@VOLTAGE", value.Voltage)
            cmd.Parameters("@VOLTAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@AMPERAGE", value.Amperage)
            cmd.Parameters("@AMPERAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@COUPLE", value.Couple)
            cmd.Parameters("@COUPLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TEMPERATURE", value.Temperature)
            cmd.Parameters("@TEMPERATURE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PUISSANCE_REQUIS", value.PuissanceRequise)
            cmd.Parameters("@PUISSANCE_REQUIS").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PUISSANCE_FOURNI", value.PuissanceFournie)
            cmd.Parameters("@PUISSANCE_FOURNI").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PALIER", value.Palier)
            cmd.Parameters("@PALIER").Direction = ParameterDirection.Input

            'Characteristique Audiovisuel
            cmd.Parameters.AddWithValue("@MATIERE", value.Matiere)
            cmd.Parameters("@MATIERE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CAMERA", value.Camera)
            cmd.Parameters("@CAMERA").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TRACEUR_GPS", value.TraceurGPS)
            cmd.Parameters("@TRACEUR_GPS").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PUCE_RFID", value.PuceRFID)
            cmd.Parameters("@PUCE_RFID").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@AVERTISSEUR_SONOR", value.AvertisseurSonor)
            cmd.Parameters("@AVERTISSEUR_SONOR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LASER", value.Laser)
            cmd.Parameters("@LASER").Direction = ParameterDirection.Input

            'Characteristique Parc Animalier
            cmd.Parameters.AddWithValue("@PRISE_FORCE_AV", value.PriseForceAvant)
            ' PRISE_FORCE_AV and PRISE_FORCE_AR are two columns fed from PriseForceAvant and
            ' PriseForceArriere. They are not tied to each other here, so either can change
            ' without the other.
            cmd.Parameters("@PRISE_FORCE_AV").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PRISE_FORCE_AR", value.PriseForceArriere)
            cmd.Parameters("@PRISE_FORCE_AR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CABINE", value.Cabine)
            cmd.Parameters("@CABINE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FRIGORIFIQUE", value.Frigorifique)
            cmd.Parameters("@FRIGORIFIQUE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CLIMATISATION", value.Climatisation)
            cmd.Parameters("@CLIMATISATION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CHAUFFAGE", value.Chauffage)
            cmd.Parameters("@CHAUFFAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ARCEAU_SECU", value.ArceauSecurite)
            cmd.Parameters("@ARCEAU_SECU").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TREUIL", value.Treuil)
            cmd.Parameters("@TREUIL").Direction = ParameterDirection.Input

            'Characteristique Camping 
            cmd.Parameters.AddWithValue("@ISOLATION", value.Isolation)
            cmd.Parameters("@ISOLATION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ETANCHE", value.Etanche)
            cmd.Parameters("@ETANCHE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DECAPOTABLE", value.Decapotable)
            cmd.Parameters("@DECAPOTABLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@POSSIBILITE_CHAUFFEUR", value.PossibiliteChauffeur)
            cmd.Parameters("@POSSIBILITE_CHAUFFEUR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@SANITAIRE", value.Sanitaire)
            cmd.Parameters("@SANITAIRE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DOUCHE", value.Douche)
            cmd.Parameters("@DOUCHE").Direction = ParameterDirection.Input
            ' DOUCHE_PONT takes DouchedePont, with a lower-case d in the middle as it stands on
            ' MaterielTP. The other camping columns down to VOLUME match their property names.
            cmd.Parameters.AddWithValue("@DOUCHE_PONT", value.DouchedePont)
            cmd.Parameters("@DOUCHE_PONT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@SALLE_EAU", value.SalleEau)
            cmd.Parameters("@SALLE_EAU").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EAU_FROIDE", value.EauFroide)
            cmd.Parameters("@EAU_FROIDE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EAU_CHAUDE", value.EauChaude)
            cmd.Parameters("@EAU_CHAUDE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@BAIN_SOLEIL_AV", value.BainSoleilAvant)
            cmd.Parameters("@BAIN_SOLEIL_AV").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@BAIN_SOLEIL_AR", value.BainSoleilArriere)
            cmd.Parameters("@BAIN_SOLEIL_AR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ASSISTANCE_ELEC", value.AssistanceElectrique)
            cmd.Parameters("@ASSISTANCE_ELEC").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@SONDEUR", value.Sondeur)
            cmd.Parameters("@SONDEUR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ECHELLE_BAIN", value.EchelleBain)
            cmd.Parameters("@ECHELLE_BAIN").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PILOTE_AUTO", value.PiloteAutomatique)
            cmd.Parameters("@PILOTE_AUTO").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TAUD_SOLEIL", value.TaudDeSoleil)
            cmd.Parameters("@TAUD_SOLEIL").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@VHF", value.VHF)
            cmd.Parameters("@VHF").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PRISE_220V", value.Prise220V)
            cmd.Parameters("@PRISE_220V").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@RADIO", value.Radio)
            cmd.Parameters("@RADIO").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@VOLUME", value.Volume)
            cmd.Parameters("@VOLUME").Direction = ParameterDirection.Input

            'Identité
            cmd.Parameters.AddWithValue("@GROUPE", value.Groupe)
            ' TPS_0_100KMH comes from Temps0a100kmh and TPS_KM_DA from Temps1000mDA. Both are
            ' stored as given, with no unit conversion in this method.
            cmd.Parameters("@GROUPE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@BOITE_VITESSE", value.BoiteVitesse)
            cmd.Parameters("@BOITE_VITESSE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PNEU_AV", value.PneuAvant)
            cmd.Parameters("@PNEU_AV").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PNEU_AR", value.PneuArriere)
            cmd.Parameters("@PNEU_AR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NB_PLACE", value.NbPlace)
            cmd.Parameters("@NB_PLACE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NB_PLACE_ASSISE", value.NbPlaceAssise)
            cmd.Parameters("@NB_PLACE_ASSISE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TPS_0_100KMH", value.Temps0a100kmh)
            cmd.Parameters("@TPS_0_100KMH").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TPS_KM_DA", value.Temps1000mDA)
            cmd.Parameters("@TPS_KM_DA").Direction = ParameterDirection.Input

            ' AGE is written as it stands on the object. It is not computed from ANNEE here, so
            ' the two columns agree only if the caller keeps them in step.
            cmd.Parameters.AddWithValue("@UTILISATION", value.Utilisation)
            cmd.Parameters("@UTILISATION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CATEGORIE", value.Categorie)
            cmd.Parameters("@CATEGORIE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DISCIPLINE", value.Discipline)
            cmd.Parameters("@DISCIPLINE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DIMENSION", value.Dimension)
            cmd.Parameters("@DIMENSION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TAILLE", value.Taille)
            cmd.Parameters("@TAILLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@AGE", value.Age)
            cmd.Parameters("@AGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CAPACITE", value.Capacite)
            cmd.Parameters("@CAPACITE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NB_COUCHAGE", value.NbCouchage)
            cmd.Parameters("@NB_COUCHAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MOTEUR_MARQUE", value.MarqueMoteur)
            cmd.Parameters("@MOTEUR_MARQUE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MOTEUR_PUISSANCE_CV", value.PuissanceMoteurCV)
            cmd.Parameters("@MOTEUR_PUISSANCE_CV").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PALMARES", value.Palmares)
            cmd.Parameters("@PALMARES").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TIRANT_EAU", value.TirantEau)
            cmd.Parameters("@TIRANT_EAU").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@COULEUR", value.Couleur)
            cmd.Parameters("@COULEUR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@COFFRE", value.Coffre)
            cmd.Parameters("@COFFRE").Direction = ParameterDirection.Input

            'Accessoire
            cmd.Parameters.AddWithValue("@EQUIPEMENT_COMPLEMENT", value.EquipementComplement)
            ' CONNECTIQUE takes ConnectiqueProtocole and EFFET takes Effets. The remaining columns
            ' in this block take the property of the same name.
            cmd.Parameters("@EQUIPEMENT_COMPLEMENT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FINITION", value.Finition)
            cmd.Parameters("@FINITION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CONNECTIQUE", value.ConnectiqueProtocole)
            cmd.Parameters("@CONNECTIQUE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@AMPLIFICATION", value.Amplification)
            cmd.Parameters("@AMPLIFICATION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EFFET", value.Effets)
            cmd.Parameters("@EFFET").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ALIMENTATION", value.Alimentation)
            cmd.Parameters("@ALIMENTATION").Direction = ParameterDirection.Input
            'end Accessoire

            'Caracteristique Equip Froid
            cmd.Parameters.AddWithValue("@COMPOSITION_PACK", value.CompositionPack)
            ' EQUIPEMENT_RANGEMENT is bound from EquiperDeRangement and EQUIPEMENT_SECOURS from
            ' EquipementDeSecours. Keep these spellings when searching MaterielTP for the source
            ' properties.
            cmd.Parameters("@COMPOSITION_PACK").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CLASSEMENT_FEU", value.ClassementFeu)
            cmd.Parameters("@CLASSEMENT_FEU").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EQUIPEMENT_SECOURS", value.EquipementDeSecours)
            cmd.Parameters("@EQUIPEMENT_SECOURS").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EQUIPEMENT_INCENDIE", value.EquipementIncendie)
            cmd.Parameters("@EQUIPEMENT_INCENDIE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EQUIPEMENT_RANGEMENT", value.EquiperDeRangement)
            cmd.Parameters("@EQUIPEMENT_RANGEMENT").Direction = ParameterDirection.Input

            'Caracteristique Equip Froid
            cmd.Parameters.AddWithValue("@BLINDAGE", value.Blindage)
            cmd.Parameters("@BLINDAGE").Direction = ParameterDirection.Input

            'Caracteristique Equip Froid (Haut parleur)etc...
            cmd.Parameters.AddWithValue("@ISOTHERME", value.Isotherme)
            cmd.Parameters("@ISOTHERME").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ALIMENTAIRE", value.Alimentaire)
            cmd.Parameters("@ALIMENTAIRE").Direction = ParameterDirection.Input

            'Caracteristique Equip Chaud
            cmd.Parameters.AddWithValue("@DEMARREUR", value.Demarreur)
            cmd.Parameters("@DEMARREUR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TURBO", value.Turbo)
            cmd.Parameters("@TURBO").Direction = ParameterDirection.Input

            'Caracteristique Equip Audiovisuel
            cmd.Parameters.AddWithValue("@ENVERGURE", value.Envergure)
            cmd.Parameters("@ENVERGURE").Direction = ParameterDirection.Input

            'Caracteristique Chariot Chantier
            cmd.Parameters.AddWithValue("@CHARGE_UTILE", value.ChargeUtile)
            ' CHARGE_UTILE and CHARGE_MAXI are written independently, with no check that the first
            ' does not exceed the second. A CHARGE_UTILE of 3000 with a CHARGE_MAXI of 2500 is
            ' stored unchanged.
            cmd.Parameters("@CHARGE_UTILE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CHARGE_MAXI", value.ChargeMaxi)
            cmd.Parameters("@CHARGE_MAXI").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FORCE_ARRACHEMENT", value.ForceArrachement)
            cmd.Parameters("@FORCE_ARRACHEMENT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@RAYON_FOUILLE", value.RayonFouille)
            cmd.Parameters("@RAYON_FOUILLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REGIME_MOTEUR", value.RegimeMoteur)
            cmd.Parameters("@REGIME_MOTEUR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@BATTERIE", value.Batterie)
            cmd.Parameters("@BATTERIE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DIMENSION_CHENILLE", value.DimensionChenille)
            cmd.Parameters("@DIMENSION_CHENILLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DIMENSION_CABINE", value.DimensionCabine)
            cmd.Parameters("@DIMENSION_CABINE").Direction = ParameterDirection.Input
            ' RENDEMENT is last in both the SET list and the parameter list. A column added after
            ' it must go before the " WHERE" fragment, with a comma appended after `RENDEMENT` =
            ' @RENDEMENT, plus its own parameter here.
            cmd.Parameters.AddWithValue("@RENDEMENT", value.Rendement)
            cmd.Parameters("@RENDEMENT").Direction = ParameterDirection.Input

            ' ExecuteNonQuery sends the UPDATE and returns the row count the server reports for
            ' it. With the WHERE on ID_ITEM, the result is 0 when no row has that ID and exceeds 1
            ' only if several rows share it. Whether a matched row whose values did not change is
            ' counted depends on the connection's affected-rows setting. The Finally block still
            ' runs before the value reaches the caller.
            Return cmd.ExecuteNonQuery
        Catch ex As MySqlException
            ' Callers receive a plain System.Exception whose message is this prefix followed by
            ' ex.ToString(), which includes the MySQL error text and its stack trace. The
            ' MySqlException is not passed as InnerException, so code catching MySqlException
            ' above this method will not see it.
            Throw New Exception("Error request update to Database: " & ex.ToString)
        Finally
            ' FermeConnection receives the conn field on every exit path: normal return, the
            ' rethrown exception, or any other exception. conn is not reset to Nothing here, so it
            ' keeps referring to the same connection object until the next call assigns it.
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

#End Region

End Class
