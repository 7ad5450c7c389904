Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd

Partial Public Class MaterielTPData

#Region "Method Insert"

    ''' <summary>
    ''' Writes one detail row for value into mat_tp and returns the affected row count. Each
    ''' property of value is bound to one named parameter. If a placeholder in Sql has no parameter
    ''' of the same name, the command fails at execution with a MySqlException, which surfaces
    ''' through the Catch below with the prefixed message.
    ''' </summary>
    Private Shared Function InsertDetail(ByVal value As MaterielTP) As Int32

        ' The statement names no columns, so each placeholder fills the mat_tp column at the same
        ' position. The placeholder order here must match the table's column order exactly.
        ' Adding, removing or reordering a column in the table, or a placeholder here, shifts
        ' every later value into the wrong column, or makes the server reject the row for a column
        ' count mismatch. Which value goes into which placeholder is decided by parameter name,
        ' not by the order of the AddWithValue calls below.
        Sql = "INSERT INTO `mat_tp` VALUES (@ID_KEY,@ID_ITEM,@NUM_SERIE,@MARQUE,@MODELE,@ANNEE,@CODE_BARRE,@NB_HEURE_KM,@DATE_REVISION,@MAT_COMPATIBLE,@REMARQUE_LOC,@ID_PERMIS,@STOCK_AGENCE,@STOCK_BAT,@STOCK_EMPLACEMENT,@STOCK_PARKING,@STOCK_ALLEE,@STOCK_ETAGE,@LARGEUR_TRANSPORT,@LONGUEUR_TRANSPORT,@HAUTEUR_TRANSPORT,@POIDS_TRANSPORT,@CONVOI_EXCEPTIONNEL,@LONGUEUR,@LARGEUR,@HAUTEUR,@DIAMETRE,@CAPACITE_RESERVOIR,@POIDS,@POIDS_PTAC,@POIDS_PTRA,@AUTONOMIE,@CONSOMMATION,@DIMENSION_BENNE,@CAPACITE_BENNE,@DIMENSION_PLATEAU,@HAUTEUR_LEVAGE,@CAPACITE_LEVAGE1,@CAPACITE_LEVAGE2,@PORTEE_PLAT,@SORTIE_TELESCOP,@HAUTEUR_DEVERSEMENT,@FOURCHE,@PROFONDEUR,@PROFONDEUR_FOUILLE,@PROFONDEUR_COUPE,@FREQUENCE_VIBRATION,@RAYON_BRAQUAGE,@RAYON_ACTION,@FORCE_CENTRIFUGE,@FORCE_FRAPPE,@NB_VITESSE,@CADENCE,@PORTEE,@BRUIT,@DEBIT,@VITESSE_MAX,@PUISSANCE,@MARCHE_AVANT,@MARCHE_ARRIERE,@TELECOMMANDE,@ROUE,@CHENILLE,@LUMIERE,@HOMOLOGUER,@TRACTER,@AUTOPORTER,@TARIF_ACHAT,@TARIF_VENTE_CONSEIL,@TARIF_VENTE_MINI,@ACC_VENTE_FOURNI,@DATE_DISPO_VENTE,@REMARQUE_VENTE,@DESCRIPTIF_TEXT_BRUT,@DESCRIPTIF_TEXT_RTF,@DESCRIPTIF_TEXT_HTML,@PUBLIER_INTERNET,@ROUE_MOTRICE,@ROUE_DIRECTRICE,@ESSIEU,@EMPATTEMENT,@CHASSIS,@FREIN,@LARGEUR_TRAVAIL,@HAUTEUR_TRAVAIL,@DIAMETRE_TRAVAIL,@DIMENSION_REPLIER,@TRANSMISSION,@GARDE_SOL,@SUSPENSION,@DENT_COUTEAU,@PORTE,@ATTELAGE,@CONTENANCE,@CYLINDREE,@MOTEUR,@CARBURANT,@DEPORT,@INCLINAISON,@PRECISION,@BENNAGE,@PRESSION,@EFFORT_RELEVAGE,@SURFACE,@NACELLE,@VITESSE_ROTATION,@POSITION,@STRUCTURE,@VOLTAGE,@AMPERAGE,@COUPLE,@TEMPERATURE,@PUISSANCE_REQUIS,@PUISSANCE_FOURNI,@PALIER,@MATIERE,@CAMERA,@TRACEUR_GPS,@PUCE_RFID,@AVERTISSEUR_SONOR,@LASER,@PRISE_FORCE_AV,@PRISE_FORCE_AR,@CABINE,@FRIGORIFIQUE,@CLIMATISATION,@CHAUFFAGE,@ARCEAU_SECU,@TREUIL,@ISOLATION,@ETANCHE,@DECAPOTABLE,@POSSIBILITE_CHAUFFEUR,@SANITAIRE,@DOUCHE,@DOUCHE_PONT,@SALLE_EAU,@EAU_FROIDE,@EAU_CHAUDE,@BAIN_SOLEIL_AV,@BAIN_SOLEIL_AR,@ASSISTANCE_ELEC,@SONDEUR,@ECHELLE_BAIN,@PILOTE_AUTO,@TAUD_SOLEIL,@VHF,@PRISE_220V,@RADIO,@VOLUME,@GROUPE,@BOITE_VITESSE,@PNEU_AV,@PNEU_AR,@NB_PLACE,@NB_PLACE_ASSISE,@TPS_0_100KMH,@TPS_KM_DA,@UTILISATION,@CATEGORIE,@DISCIPLINE,@DIMENSION,@TAILLE,@AGE,@CAPACITE,@NB_COUCHAGE,@MOTEUR_MARQUE,@MOTEUR_PUISSANCE_CV,@PALMARES,@TIRANT_EAU,@COULEUR,@COFFRE,@EQUIPEMENT_COMPLEMENT,@FINITION,@CONNECTIQUE,@AMPLIFICATION,@EFFET,@ALIMENTATION,@COMPOSITION_PACK,@CLASSEMENT_FEU, @EQUIPEMENT_SECOURS,@EQUIPEMENT_INCENDIE,@EQUIPEMENT_RANGEMENT,@BLINDAGE,@ISOTHERME,@ALIMENTAIRE,@DEMARREUR,@TURBO,@ENVERGURE,@CHARGE_UTILE,@CHARGE_MAXI,@FORCE_ARRACHEMENT,@RAYON_FOUILLE,@REGIME_MOTEUR,@BATTERIE,@DIMENSION_CHENILLE,@DIMENSION_CABINE,@RENDEMENT )"

        ' The connection setup and the command creation both sit inside this Try, so whatever they
        ' throw also reaches the Finally below. Because conn is shared, a failure inside
        ' InitialiseConnectionInXmlFile leaves the assignment undone. FermeConnection then
        ' receives whatever conn held from the previous call, not a connection opened by this one.
        ' Only a MySqlException from any of these steps is rewrapped by the Catch.
        Try

            ' Sql, conn and cmd are not declared in this method, and a Shared method can only
            ' reach shared state. Every call therefore overwrites the same three members, and
            ' after the call they keep the values of the last one.
            conn = InitialiseConnectionInXmlFile(True)
            ' CreateCommande receives the Sql text assigned just above, so that assignment must
            ' stay before this line. All parameters below are attached to the cmd returned here,
            ' and every one of them is added before ExecuteNonQuery runs. Moving any AddWithValue
            ' after the Return would leave its placeholder unbound when the statement executes.
            cmd = CreateCommande(conn, Sql)

            ' The first column always receives Nothing. No key from value or from the caller is
            ' sent for it. The method returns a row count, not the key of the new row, so nothing
            ' here tells the caller which key the row ended up with.
            cmd.Parameters.AddWithValue("@ID_KEY", Nothing)
            ' Every parameter in this method is input-only. Nothing is read back from
            ' cmd.Parameters after execution, so no value comes back from the database except the
            ' row count.
            cmd.Parameters("@ID_KEY").Direction = ParameterDirection.Input
            ' value must not be Nothing. Reading its first property would then throw
            ' NullReferenceException, which is not a MySqlException, so it escapes the Catch
            ' unwrapped and no row is written. The Finally still runs.
            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            ' Each binding takes two statements. AddWithValue creates the entry under a name, and
            ' the next line looks that entry up again by the same string literal to set Direction.
            ' Renaming a column therefore means changing three literals together: the placeholder
            ' in Sql, the name given to AddWithValue and the name used for the lookup.
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input
            ' AddWithValue gives each parameter a MySQL type taken from the runtime .NET type of
            ' the value passed. Changing the type of a property on MaterielTP therefore changes
            ' what is sent for its column without any edit in this method.
            cmd.Parameters.AddWithValue("@NUM_SERIE", value.NumSerie)
            cmd.Parameters("@NUM_SERIE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MARQUE", value.Marque)
            cmd.Parameters("@MARQUE").Direction = ParameterDirection.Input
            ' Positions in Sql count from @ID_KEY as 1, so @ID_ITEM is 2, @NUM_SERIE 3, @MARQUE 4
            ' and @MODELE 5. If @MARQUE and @MODELE swapped places in Sql while these two calls
            ' stayed as they are, Modele would be stored in column 4 and Marque in column 5. No
            ' error is raised if the column types accept both values, because names only pick the
            ' value and positions pick the column.
            cmd.Parameters.AddWithValue("@MODELE", value.Modele)
            cmd.Parameters("@MODELE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ANNEE", value.Annee)
            cmd.Parameters("@ANNEE").Direction = ParameterDirection.Input
            ' CodeBarre is written as given. Nothing here checks it for uniqueness or format
            ' against other rows, so any duplicate is accepted or refused only by the table's own
            ' constraints.
            cmd.Parameters.AddWithValue("@CODE_BARRE", value.CodeBarre)
            cmd.Parameters("@CODE_BARRE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NB_HEURE_KM", value.NbHeureKm)
            cmd.Parameters("@NB_HEURE_KM").Direction = ParameterDirection.Input
            ' DATE_REVISION and DATE_DISPO_VENTE are bound independently. No date is compared,
            ' defaulted or converted in this method, so each column receives exactly what its
            ' property holds at the moment of the call.
            cmd.Parameters.AddWithValue("@DATE_REVISION", value.DateRevision)
            cmd.Parameters("@DATE_REVISION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MAT_COMPATIBLE", value.MaterielCompatible)
            ' MAT_COMPATIBLE is filled from MaterielCompatible. The parameter name and the
            ' property name differ, so searching for the column name alone will not find this
            ' property.
            cmd.Parameters("@MAT_COMPATIBLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REMARQUE_LOC", value.RemarqueLoc)
            cmd.Parameters("@REMARQUE_LOC").Direction = ParameterDirection.Input
            ' IdPermisNecessaire is written without any lookup here. Whether it must match an
            ' existing row elsewhere is decided only by the database.
            cmd.Parameters.AddWithValue("@ID_PERMIS", value.IdPermisNecessaire)
            cmd.Parameters("@ID_PERMIS").Direction = ParameterDirection.Input
            ' The six STOCK_ placeholders occupy positions 13 to 18 in Sql, in the order AGENCE,
            ' BAT, EMPLACEMENT, PARKING, ALLEE, ETAGE. These calls follow the same order, which
            ' makes them easy to check against Sql, but only the order inside Sql decides which
            ' column each value reaches.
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
            ' LARGEUR_TRANSPORT, LONGUEUR_TRANSPORT, HAUTEUR_TRANSPORT and POIDS_TRANSPORT fill
            ' positions 19 to 22, and CONVOI_EXCEPTIONNEL follows at 23. The plain LONGUEUR,
            ' LARGEUR and HAUTEUR placeholders come next at 24 to 26 as separate columns.
            cmd.Parameters.AddWithValue("@LARGEUR_TRANSPORT", value.LargeurTransport)
            cmd.Parameters("@LARGEUR_TRANSPORT").Direction = ParameterDirection.Input
            ' The property is spelled LongeurTransport while the parameter uses LONGUEUR. The
            ' pairing on this line is the only link between them. The same holds for Prof_Fouille,
            ' Freins, StructureItem, Effets and EquiperDeRangement, whose parameter names differ
            ' from the property names. When tracing a column, search by the parameter name.
            cmd.Parameters.AddWithValue("@LONGUEUR_TRANSPORT", value.LongeurTransport)
            cmd.Parameters("@LONGUEUR_TRANSPORT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@HAUTEUR_TRANSPORT", value.HauteurTransport)
            cmd.Parameters("@HAUTEUR_TRANSPORT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@POIDS_TRANSPORT", value.PoidsTotalTransport)
            cmd.Parameters("@POIDS_TRANSPORT").Direction = ParameterDirection.Input
            ' NecessiteConvoiExceptionnel is written exactly as given. It is not derived here from
            ' LargeurTransport, LongeurTransport, HauteurTransport or PoidsTotalTransport, so
            ' keeping it consistent with them is up to the caller.
            cmd.Parameters.AddWithValue("@CONVOI_EXCEPTIONNEL", value.NecessiteConvoiExceptionnel)
            cmd.Parameters("@CONVOI_EXCEPTIONNEL").Direction = ParameterDirection.Input
            ' @LONGUEUR and @LONGUEUR_TRANSPORT are different parameters. Each placeholder in Sql
            ' runs whole up to its comma, so the shorter name does not take the value of the
            ' longer one. Two properties feed these two columns, and no copying happens between
            ' them.
            cmd.Parameters.AddWithValue("@LONGUEUR", value.Longueur)
            cmd.Parameters("@LONGUEUR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LARGEUR", value.Largeur)
            cmd.Parameters("@LARGEUR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@HAUTEUR", value.Hauteur)
            cmd.Parameters("@HAUTEUR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DIAMETRE", value.Diametre)
            cmd.Parameters("@DIAMETRE").Direction = ParameterDirection.Input
            ' CAPACITE_RESERVOIR is one of several capacity columns in this statement, together
            ' with CAPACITE_BENNE, CAPACITE_LEVAGE1, CAPACITE_LEVAGE2 and the plain CAPACITE near
            ' the end. Each is bound from its own property, and none is summed or derived from
            ' another.
            cmd.Parameters.AddWithValue("@CAPACITE_RESERVOIR", value.CapaciteReservoir)
            cmd.Parameters("@CAPACITE_RESERVOIR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@POIDS", value.Poids)
            cmd.Parameters("@POIDS").Direction = ParameterDirection.Input
            ' Poids, PoidsPTAC and PoidsPTRA go into separate columns. No relation between them is
            ' checked or computed in this method.
            cmd.Parameters.AddWithValue("@POIDS_PTAC", value.PoidsPTAC)
            cmd.Parameters("@POIDS_PTAC").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@POIDS_PTRA", value.PoidsPTRA)
            cmd.Parameters("@POIDS_PTRA").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@AUTONOMIE", value.Autonomie)
            cmd.Parameters("@AUTONOMIE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CONSOMMATION", value.Consommation)
            cmd.Parameters("@CONSOMMATION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DIMENSION_BENNE", value.DimensionBenne)
            cmd.Parameters("@DIMENSION_BENNE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CAPACITE_BENNE", value.CapaciteBenne)
            cmd.Parameters("@CAPACITE_BENNE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DIMENSION_PLATEAU", value.DimensionPlateau)
            cmd.Parameters("@DIMENSION_PLATEAU").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@HAUTEUR_LEVAGE", value.HauteurLevage)
            cmd.Parameters("@HAUTEUR_LEVAGE").Direction = ParameterDirection.Input
            ' CAPACITE_LEVAGE1 and CAPACITE_LEVAGE2 differ only by their trailing digit. If the
            ' properties were exchanged between these two calls, the stored values would swap
            ' without any error, so check both names when editing either line.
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
            ' PROFONDEUR, PROFONDEUR_FOUILLE and PROFONDEUR_COUPE are three adjacent placeholders
            ' filled from three separate properties. RAYON_FOUILLE, much further down, is a
            ' further independent column, and no depth is checked against another here.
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
            ' NB_VITESSE, VITESSE_MAX and the later VITESSE_ROTATION are separate columns. They
            ' share part of their names only, and each receives its own property without any check
            ' between them.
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
            cmd.Parameters.AddWithValue("@VITESSE_MAX", value.VitesseMaxi)
            cmd.Parameters("@VITESSE_MAX").Direction = ParameterDirection.Input
            ' PUISSANCE here, PUISSANCE_REQUIS and PUISSANCE_FOURNI further down, and
            ' MOTEUR_PUISSANCE_CV near the end are four distinct parameters. Each one is bound
            ' from a different property, and no conversion between them happens in this method.
            cmd.Parameters.AddWithValue("@PUISSANCE", value.Puissance)
            cmd.Parameters("@PUISSANCE").Direction = ParameterDirection.Input
            ' MARCHE_AVANT through AUTOPORTER are nine consecutive placeholders, each bound
            ' directly from the property of the matching name. No combination of them is checked
            ' here, so contradictory settings are stored as given.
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
            ' Prices are stored as given. This method checks no range, sign or ordering between
            ' TarifAchat, TarifVenteConseille and TarifVenteMini.
            cmd.Parameters.AddWithValue("@TARIF_ACHAT", value.TarifAchat)
            cmd.Parameters("@TARIF_ACHAT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_VENTE_CONSEIL", value.TarifVenteConseille)
            cmd.Parameters("@TARIF_VENTE_CONSEIL").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_VENTE_MINI", value.TarifVenteMini)
            cmd.Parameters("@TARIF_VENTE_MINI").Direction = ParameterDirection.Input
            ' ACC_VENTE_FOURNI is filled from AccessoireFourniVente. The parameter name is shorter
            ' than the property name, so a column search should use the parameter string.
            cmd.Parameters.AddWithValue("@ACC_VENTE_FOURNI", value.AccessoireFourniVente)
            cmd.Parameters("@ACC_VENTE_FOURNI").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_DISPO_VENTE", value.DateDisponibiliteVente)
            cmd.Parameters("@DATE_DISPO_VENTE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REMARQUE_VENTE", value.RemarqueVente)
            cmd.Parameters("@REMARQUE_VENTE").Direction = ParameterDirection.Input
            ' The plain, RTF and HTML descriptions are stored side by side, and none is built from
            ' another here. A caller that changes one format must also supply matching values for
            ' the other two to keep them in step.
            cmd.Parameters.AddWithValue("@DESCRIPTIF_TEXT_BRUT", value.DescriptifEnTextBrut)
            cmd.Parameters("@DESCRIPTIF_TEXT_BRUT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DESCRIPTIF_TEXT_RTF", value.DescriptifEnTextRtf)
            cmd.Parameters("@DESCRIPTIF_TEXT_RTF").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DESCRIPTIF_TEXT_HTML", value.DescriptifEnTextHtml)
            cmd.Parameters("@DESCRIPTIF_TEXT_HTML").Direction = ParameterDirection.Input
            ' PUBLIER_INTERNET is stored as given. It is not tied here to whether any of the three
            ' description columns above it holds content.
            cmd.Parameters.AddWithValue("@PUBLIER_INTERNET", value.PublierSurInternet)
            cmd.Parameters("@PUBLIER_INTERNET").Direction = ParameterDirection.Input
            ' ROUE_MOTRICE and ROUE_DIRECTRICE are separate from the plain ROUE bound earlier.
            ' Each of the three columns comes from its own property.
            cmd.Parameters.AddWithValue("@ROUE_MOTRICE", value.RoueMotrice)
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
            ' DIMENSION_REPLIER is one of several DIMENSION_ columns spread through the statement,
            ' along with BENNE, PLATEAU, CHENILLE, CABINE and the plain DIMENSION. Each is a
            ' separate column bound from its own property.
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
            cmd.Parameters.AddWithValue("@CONTENANCE", value.Contenance)
            cmd.Parameters("@CONTENANCE").Direction = ParameterDirection.Input
            ' CYLINDREE, MOTEUR and CARBURANT are bound independently. MOTEUR_MARQUE and
            ' MOTEUR_PUISSANCE_CV, later in the list, are separate columns and are not built from
            ' MOTEUR here.
            cmd.Parameters.AddWithValue("@CYLINDREE", value.Cylindree)
            cmd.Parameters("@CYLINDREE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MOTEUR", value.Moteur)
            cmd.Parameters("@MOTEUR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CARBURANT", value.Carburant)
            cmd.Parameters("@CARBURANT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DEPORT", value.Deport)
            cmd.Parameters("@DEPORT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@INCLINAISON", value.Inclinaison)
            cmd.Parameters("@INCLINAISON").Direction = ParameterDirection.Input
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
            cmd.Parameters.AddWithValue("@STRUCTURE", value.StructureItem)
            cmd.Parameters("@STRUCTURE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@VOLTAGE", value.Voltage)
            cmd.Parameters("@VOLTAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@AMPERAGE", value.Amperage)
            cmd.Parameters("@AMPERAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@COUPLE", value.Couple)
            cmd.Parameters("@COUPLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TEMPERATURE", value.Temperature)
            cmd.Parameters("@TEMPERATURE").Direction = ParameterDirection.Input
            ' PUISSANCE_REQUIS and PUISSANCE_FOURNI are adjacent columns with no relation enforced
            ' between them in this method.
            cmd.Parameters.AddWithValue("@PUISSANCE_REQUIS", value.PuissanceRequise)
            cmd.Parameters("@PUISSANCE_REQUIS").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PUISSANCE_FOURNI", value.PuissanceFournie)
            cmd.Parameters("@PUISSANCE_FOURNI").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PALIER", value.Palier)
            cmd.Parameters("@PALIER").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MATIERE", value.Matiere)
            cmd.Parameters("@MATIERE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CAMERA", value.Camera)
            cmd.Parameters("@CAMERA").Direction = ParameterDirection.Input
            ' TRACEUR_GPS and PUCE_RFID are filled from TraceurGPS and PuceRFID. The casing
            ' differs from the parameter names, but the pairing on each line is what links them.
            cmd.Parameters.AddWithValue("@TRACEUR_GPS", value.TraceurGPS)
            cmd.Parameters("@TRACEUR_GPS").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PUCE_RFID", value.PuceRFID)
            cmd.Parameters("@PUCE_RFID").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@AVERTISSEUR_SONOR", value.AvertisseurSonor)
            cmd.Parameters("@AVERTISSEUR_SONOR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LASER", value.Laser)
            cmd.Parameters("@LASER").Direction = ParameterDirection.Input
            ' PRISE_FORCE_AV and PRISE_FORCE_AR form a pair that differs only by suffix, as do
            ' BAIN_SOLEIL_AV/AR and PNEU_AV/AR further down. Each suffix pair must bind the avant
            ' and arriere properties to the matching suffix. A cross-over stores both values in
            ' the wrong columns without any error.
            cmd.Parameters.AddWithValue("@PRISE_FORCE_AV", value.PriseForceAvant)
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
            ' DOUCHE and DOUCHE_PONT are separate columns, and so are SALLE_EAU, EAU_FROIDE and
            ' EAU_CHAUDE. Each is bound from its own property with no dependency checked between
            ' them.
            cmd.Parameters.AddWithValue("@DOUCHE", value.Douche)
            cmd.Parameters("@DOUCHE").Direction = ParameterDirection.Input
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
            cmd.Parameters.AddWithValue("@GROUPE", value.Groupe)
            cmd.Parameters("@GROUPE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@BOITE_VITESSE", value.BoiteVitesse)
            cmd.Parameters("@BOITE_VITESSE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PNEU_AV", value.PneuAvant)
            cmd.Parameters("@PNEU_AV").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PNEU_AR", value.PneuArriere)
            cmd.Parameters("@PNEU_AR").Direction = ParameterDirection.Input
            ' NB_PLACE and NB_PLACE_ASSISE are stored independently. This method does not check
            ' that one is not larger than the other.
            cmd.Parameters.AddWithValue("@NB_PLACE", value.NbPlace)
            cmd.Parameters("@NB_PLACE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NB_PLACE_ASSISE", value.NbPlaceAssise)
            cmd.Parameters("@NB_PLACE_ASSISE").Direction = ParameterDirection.Input
            ' TPS_0_100KMH is filled from Temps0a100kmh and TPS_KM_DA from Temps1000mDA. Both
            ' parameter names differ from their property names by more than spelling, so these two
            ' pairings have to be looked up here rather than guessed.
            cmd.Parameters.AddWithValue("@TPS_0_100KMH", value.Temps0a100kmh)
            cmd.Parameters("@TPS_0_100KMH").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TPS_KM_DA", value.Temps1000mDA)
            cmd.Parameters("@TPS_KM_DA").Direction = ParameterDirection.Input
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
            ' MOTEUR_MARQUE is filled from MarqueMoteur and MOTEUR_PUISSANCE_CV from
            ' PuissanceMoteurCV. The word order is reversed between the parameter and the
            ' property.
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
            cmd.Parameters.AddWithValue("@EQUIPEMENT_COMPLEMENT", value.EquipementComplement)
            cmd.Parameters("@EQUIPEMENT_COMPLEMENT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FINITION", value.Finition)
            cmd.Parameters("@FINITION").Direction = ParameterDirection.Input
            ' CONNECTIQUE is filled from ConnectiqueProtocole. The property name carries an extra
            ' word that the parameter name does not.
            cmd.Parameters.AddWithValue("@CONNECTIQUE", value.ConnectiqueProtocole)
            cmd.Parameters("@CONNECTIQUE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@AMPLIFICATION", value.Amplification)
            cmd.Parameters("@AMPLIFICATION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EFFET", value.Effets)
            cmd.Parameters("@EFFET").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ALIMENTATION", value.Alimentation)
            cmd.Parameters("@ALIMENTATION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@COMPOSITION_PACK", value.CompositionPack)
            cmd.Parameters("@COMPOSITION_PACK").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CLASSEMENT_FEU", value.ClassementFeu)
            cmd.Parameters("@CLASSEMENT_FEU").Direction = ParameterDirection.Input
            ' In Sql a space comes before @EQUIPEMENT_SECOURS, and another comes before the
            ' closing parenthesis. Whitespace inside the VALUES list is ignored, so neither space
            ' changes the position or the binding of any placeholder.
            cmd.Parameters.AddWithValue("@EQUIPEMENT_SECOURS", value.EquipementDeSecours)
            cmd.Parameters("@EQUIPEMENT_SECOURS").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EQUIPEMENT_INCENDIE", value.EquipementIncendie)
            cmd.Parameters("@EQUIPEMENT_INCENDIE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EQUIPEMENT_RANGEMENT", value.EquiperDeRangement)
            cmd.Parameters("@EQUIPEMENT_RANGEMENT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@BLINDAGE", value.Blindage)
            cmd.Parameters("@BLINDAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ISOTHERME", value.Isotherme)
            cmd.Parameters("@ISOTHERME").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ALIMENTAIRE", value.Alimentaire)
            cmd.Parameters("@ALIMENTAIRE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DEMARREUR", value.Demarreur)
            cmd.Parameters("@DEMARREUR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TURBO", value.Turbo)
            cmd.Parameters("@TURBO").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ENVERGURE", value.Envergure)
            cmd.Parameters("@ENVERGURE").Direction = ParameterDirection.Input
            ' CHARGE_UTILE and CHARGE_MAXI are stored as two independent columns. No ordering
            ' between them is checked in this method.
            cmd.Parameters.AddWithValue("@CHARGE_UTILE", value.ChargeUtile)
            cmd.Parameters("@CHARGE_UTILE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CHARGE_MAXI", value.ChargeMaxi)
            cmd.Parameters("@CHARGE_MAXI").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FORCE_ARRACHEMENT", value.ForceArrachement)
            cmd.Parameters("@FORCE_ARRACHEMENT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@RAYON_FOUILLE", value.RayonFouille)
            cmd.Parameters("@RAYON_FOUILLE").Direction = ParameterDirection.Input
            ' REGIME_MOTEUR and BATTERIE are bound like every other column: the value is passed as
            ' the property holds it, with no defaulting or range check here.
            cmd.Parameters.AddWithValue("@REGIME_MOTEUR", value.RegimeMoteur)
            cmd.Parameters("@REGIME_MOTEUR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@BATTERIE", value.Batterie)
            cmd.Parameters("@BATTERIE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DIMENSION_CHENILLE", value.DimensionChenille)
            cmd.Parameters("@DIMENSION_CHENILLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DIMENSION_CABINE", value.DimensionCabine)
            cmd.Parameters("@DIMENSION_CABINE").Direction = ParameterDirection.Input
            ' RENDEMENT is the last placeholder in Sql, so it fills the table's last column. A
            ' column added to the table after it needs a new placeholder at the end of Sql and a
            ' new AddWithValue/Direction pair here, or the server rejects the row for a column
            ' count mismatch.
            cmd.Parameters.AddWithValue("@RENDEMENT", value.Rendement)
            cmd.Parameters("@RENDEMENT").Direction = ParameterDirection.Input
            ' ExecuteNonQuery returns the number of rows the statement affected, so a successful
            ' single-row INSERT ... VALUES gives 1. A row the server rejects raises MySqlException
            ' rather than returning 0.
            Return cmd.ExecuteNonQuery()

        Catch ex As MySql.Data.MySqlClient.MySqlException
            ' Only MySqlException is rewrapped here. The caller gets a plain Exception whose
            ' message is this prefix followed by the server's text, for example "Error request
            ' inserting Detail Item to Database: " plus the MySQL error message. The
            ' MySqlException is not attached as an inner exception, so its error number and stack
            ' cannot be reached by the caller. Any other exception type passes through this Try
            ' unchanged.
            Throw New System.Exception(String.Concat("Error request inserting Detail Item to Database: ", ex.Message))
        Finally
            ' This runs on success, after the rewrapped MySqlException, and after any other
            ' exception, so conn goes to FermeConnection on every path out of the Try. On success
            ' the row count is already computed when this runs, so closing cannot change the value
            ' returned.
            FermeConnection(conn)
        End Try

    End Function


#End Region

End Class
