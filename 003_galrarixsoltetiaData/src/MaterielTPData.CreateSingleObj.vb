Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.Utilitaires
Imports System.Windows.Forms.Cursors
Imports System.Diagnostics.Debug
Imports System.Diagnostics.Debugger
Imports MySql.Data.MySqlClient
Imports System.Text

Partial Public Class MaterielTPData


    ''' <summary>
    ''' Builds one MaterielTP from the rows of _dr. Each row read overwrites the same properties, so
    ''' with several rows the result holds the values of the last one. The reader is advanced to its
    ''' end but not closed here, so closing it stays with the caller. An exception raised while
    ''' reading is passed on to the caller. A Nothing reader or an empty result set both give
    ''' back a new MaterielTP whose properties were never assigned here.
    ''' </summary>
    Private Shared Function CreateSingleObjMaterielTP(_dr As MySqlDataReader) As MaterielTP
        ' Any failure in the loop lands in the Catch, which rethrows it to the caller. Failures
        ' include a column named here that the query does not return, a null in a column read
        ' without a DBNull test, or a value that does not convert. The reader is left on the row
        ' that failed, with later rows unread.
        Try
            ' Récupération de l'objet du type Item
            Dim _objMateriel As New MaterielTP
            ' With a Nothing reader this skips straight to the Return, which hands back an empty
            ' MaterielTP rather than Nothing.
            If _dr IsNot Nothing Then
                ' Read returns False once the rows run out. With zero rows the body never runs and
                ' the default object is returned, the same outcome as a Nothing reader. A second
                ' call on the same reader finds no rows left and also gets an unfilled object.
                Do While _dr.Read
                    ' hérité de la classe Item
                    _objMateriel.IdItem = _dr.GetInt32("ID_ITEM")
                    ' Activity and group are kept or cleared as a pair. Both are copied only when
                    ' both are above zero, otherwise both become Nothing. For example, ID_ACTIVITE
                    ' = 3 with ID_GROUP = 0 gives Nothing for both. And evaluates both sides, and
                    ' neither column is tested for DBNull. A null in either makes the typed read
                    ' throw, and the call throws.
                    If (_dr.GetInt16("ID_ACTIVITE") > 0) And (_dr.GetInt16("ID_GROUP") > 0) Then
                        ' The column was already read once for the test and is read again here, so
                        ' the typed getter runs twice per row. Both reads see the same row, so the
                        ' value copied is the positive Int16 just tested. For example, a row with
                        ' ID_ACTIVITE = 3 and ID_GROUP = 7 stores 3 in IdActiviteType.
                        _objMateriel.IdActiviteType = _dr.GetInt16("ID_ACTIVITE")
                        ' ID_GROUP reaches IdItemGroup only inside this branch, so a group id
                        ' never lands on the object without a positive activity id beside it. A
                        ' row with ID_ACTIVITE = 5 and ID_GROUP = 2 copies 5 here and 2 on the
                        ' line above.
                        _objMateriel.IdItemGroup = _dr.GetInt16("ID_GROUP")
                    Else
                        ' Assigning Nothing gives the property type's default value. If
                        ' IdActiviteType is a plain numeric type, this stores 0, and code that
                        ' looks for a missing activity must then test for 0. If it is a nullable
                        ' type, it holds no value at all.
                        _objMateriel.IdActiviteType = Nothing
                        ' The group id is cleared together with the activity id. A row such as
                        ' ID_ACTIVITE = 0 with ID_GROUP = 4 therefore does not leave 4 on the
                        ' object, and neither does a group id copied from an earlier row.
                        _objMateriel.IdItemGroup = Nothing
                    End If
                    'Si les champs sont différents de null
                    If _dr("LIBELLE") IsNot DBNull.Value Then _objMateriel.Libelle = _dr.GetString("LIBELLE") Else _objMateriel.Libelle = Nothing
                    ' Each Else branch assigns a fallback instead of skipping the property. This
                    ' way no property keeps a value from an earlier row when the reader returns
                    ' several rows.
                    If _dr("REFERENCE") IsNot DBNull.Value Then _objMateriel.Reference = _dr.GetString("REFERENCE") Else _objMateriel.Reference = Nothing
                    ' Each column is found by its name string. It is read once through the indexer
                    ' for the DBNull test and again through the typed getter. The order of columns
                    ' in the query does not matter, but a misspelt name only shows up when a row
                    ' is read.
                    If _dr("IMMATRICULATION") IsNot DBNull.Value Then _objMateriel.Immatriculation = _dr.GetString("IMMATRICULATION") Else _objMateriel.Immatriculation = Nothing
                    ' ETAT_LOC is read with GetBoolean, so the stored value must be one the reader
                    ' can return as a Boolean. If EtatLocation is a plain Boolean, the Nothing
                    ' fallback becomes False, so a null and a stored false load the same way. A
                    ' nullable property keeps the two apart.
                    If _dr("ETAT_LOC") IsNot DBNull.Value Then _objMateriel.EtatLocation = _dr.GetBoolean("ETAT_LOC") Else _objMateriel.EtatLocation = Nothing
                    ' ORDRE_AFFICHAGE has no DBNull test, and neither do ID_ITEM,
                    ' STOCK_ALLOW_NEGATIF and ID_PERMIS. The query must return a non-null value
                    ' for each of them, or the call throws.
                    _objMateriel.OrdreAffichage = _dr.GetInt32("ORDRE_AFFICHAGE")
                    ' These three text properties get String.Empty when null. The other text
                    ' columns around them get Nothing.
                    If _dr("PATH_IMG") IsNot DBNull.Value Then _objMateriel.PathImageItem = _dr.GetString("PATH_IMG") Else _objMateriel.PathImageItem = String.Empty
                    ' After this load a caller that tests DescriptionCourte for Nothing never gets
                    ' a match. A null column and an empty string in the database both arrive as
                    ' String.Empty.
                    If _dr("DESCRIPTION_COURTE") IsNot DBNull.Value Then _objMateriel.DescriptionCourte = _dr.GetString("DESCRIPTION_COURTE") Else _objMateriel.DescriptionCourte = String.Empty
                    ' DescriptionLongue uses the same String.Empty fallback. After this method
                    ' runs it can be treated as text without a Nothing check, unlike LIBELLE or
                    ' REFERENCE, which arrive as Nothing when null.
                    If _dr("DESCRIPTION_LONGUE") IsNot DBNull.Value Then _objMateriel.DescriptionLongue = _dr.GetString("DESCRIPTION_LONGUE") Else _objMateriel.DescriptionLongue = String.Empty
                    ' A null stock quantity becomes Decimal.Zero, so an empty column and a stock
                    ' of 0 load the same way.
                    If _dr("STOCK_QTY") IsNot DBNull.Value Then _objMateriel.StockQty = _dr.GetDecimal("STOCK_QTY") Else _objMateriel.StockQty = Decimal.Zero
                    ' The flag is loaded on its own. Nothing here compares it with StockQty, so a
                    ' negative stock quantity is copied as stored even when this flag is False.
                    _objMateriel.StockAllowNegatif = _dr.GetBoolean("STOCK_ALLOW_NEGATIF")
                    ' The serial number is copied as text with no trimming and no uniqueness
                    ' check. Two items carrying the same NUM_SERIE load without complaint.
                    If _dr("NUM_SERIE") IsNot DBNull.Value Then _objMateriel.NumSerie = _dr.GetString("NUM_SERIE") Else _objMateriel.NumSerie = Nothing
                    ' MARQUE and MODELE on the next line are independent columns. Either one can
                    ' come back Nothing while the other holds text.
                    If _dr("MARQUE") IsNot DBNull.Value Then _objMateriel.Marque = _dr.GetString("MARQUE") Else _objMateriel.Marque = Nothing
                    If _dr("MODELE") IsNot DBNull.Value Then _objMateriel.Modele = _dr.GetString("MODELE") Else _objMateriel.Modele = Nothing
                    ' ANNEE is fetched with GetString and kept as text. No numeric range or format
                    ' check happens here, so a value such as 2018 stays the string "2018".
                    If _dr("ANNEE") IsNot DBNull.Value Then _objMateriel.Annee = _dr.GetString("ANNEE") Else _objMateriel.Annee = Nothing
                    ' The bar code is loaded as text with no validation. Nothing in this method
                    ' looks up or rejects a code already used by another item.
                    If _dr("CODE_BARRE") IsNot DBNull.Value Then _objMateriel.CodeBarre = _dr.GetString("CODE_BARRE") Else _objMateriel.CodeBarre = Nothing
                    ' NB_HEURE_KM arrives as text rather than a number. Any arithmetic on it must
                    ' first parse the property, and this method does no parsing.
                    If _dr("NB_HEURE_KM") IsNot DBNull.Value Then _objMateriel.NbHeureKm = _dr.GetString("NB_HEURE_KM") Else _objMateriel.NbHeureKm = Nothing
                    ' DATE_REVISION uses the typed GetDateTime, so no culture-dependent parsing is
                    ' involved. If DateRevision is a non-nullable Date, the Nothing fallback
                    ' becomes the default date, midnight on 1 January of year 1.
                    If _dr("DATE_REVISION") IsNot DBNull.Value Then _objMateriel.DateRevision = _dr.GetDateTime("DATE_REVISION") Else _objMateriel.DateRevision = Nothing
                    ' The column MAT_COMPATIBLE feeds the property MaterielCompatible. The two
                    ' names differ, so searching for one will not turn up the other when mapping
                    ' changes are made.
                    If _dr("MAT_COMPATIBLE") IsNot DBNull.Value Then _objMateriel.MaterielCompatible = _dr.GetString("MAT_COMPATIBLE") Else _objMateriel.MaterielCompatible = Nothing
                    ' REMARQUE_LOC is copied as free text with no length limit applied here. Any
                    ' limit comes from the column itself.
                    If _dr("REMARQUE_LOC") IsNot DBNull.Value Then _objMateriel.RemarqueLoc = _dr.GetString("REMARQUE_LOC") Else _objMateriel.RemarqueLoc = Nothing
                    ' Unlike ID_ACTIVITE and ID_GROUP, the permit id has no greater-than-zero
                    ' test. A 0 or a negative value is copied unchanged into IdPermisNecessaire.
                    _objMateriel.IdPermisNecessaire = _dr.GetInt16("ID_PERMIS")
                    'Stock affectation
                    If _dr("STOCK_AGENCE") IsNot DBNull.Value Then _objMateriel.StockAgence = _dr.GetString("STOCK_AGENCE") Else _objMateriel.StockAgence = Nothing
                    ' The column STOCK_BAT feeds the property StockBatiment. Keep both names in
                    ' mind when renaming either side.
                    If _dr("STOCK_BAT") IsNot DBNull.Value Then _objMateriel.StockBatiment = _dr.GetString("STOCK_BAT") Else _objMateriel.StockBatiment = Nothing
                    If _dr("STOCK_EMPLACEMENT") IsNot DBNull.Value Then _objMateriel.StockEmplacement = _dr.GetString("STOCK_EMPLACEMENT") Else _objMateriel.StockEmplacement = Nothing
                    If _dr("STOCK_PARKING") IsNot DBNull.Value Then _objMateriel.StockParking = _dr.GetString("STOCK_PARKING") Else _objMateriel.StockParking = Nothing
                    If _dr("STOCK_ALLEE") IsNot DBNull.Value Then _objMateriel.StockAllee = _dr.GetString("STOCK_ALLEE") Else _objMateriel.StockAllee = Nothing
                    ' STOCK_ETAGE is the last location part. Each part is assigned separately, so
                    ' the order of these six lines has no effect on the result.
                    If _dr("STOCK_ETAGE") IsNot DBNull.Value Then _objMateriel.StockEtage = _dr.GetString("STOCK_ETAGE") Else _objMateriel.StockEtage = Nothing

                    'Spécifique Transport Lourd
                    If _dr("LARGEUR_TRANSPORT") IsNot DBNull.Value Then _objMateriel.LargeurTransport = _dr.GetString("LARGEUR_TRANSPORT") Else _objMateriel.LargeurTransport = Nothing
                    ' The property is spelt LongeurTransport while the column is
                    ' LONGUEUR_TRANSPORT. Keep each spelling exactly as it stands when editing
                    ' this line.
                    If _dr("LONGUEUR_TRANSPORT") IsNot DBNull.Value Then _objMateriel.LongeurTransport = _dr.GetString("LONGUEUR_TRANSPORT") Else _objMateriel.LongeurTransport = Nothing
                    If _dr("HAUTEUR_TRANSPORT") IsNot DBNull.Value Then _objMateriel.HauteurTransport = _dr.GetString("HAUTEUR_TRANSPORT") Else _objMateriel.HauteurTransport = Nothing
                    ' The column POIDS_TRANSPORT feeds the property PoidsTotalTransport, which is
                    ' a different name from both POIDS and POIDS_PTAC read further down.
                    If _dr("POIDS_TRANSPORT") IsNot DBNull.Value Then _objMateriel.PoidsTotalTransport = _dr.GetString("POIDS_TRANSPORT") Else _objMateriel.PoidsTotalTransport = Nothing
                    ' CONVOI_EXCEPTIONNEL is read with GetString, not with GetBoolean like the
                    ' option columns further down. Whatever text the column holds is what gets
                    ' assigned.
                    If _dr("CONVOI_EXCEPTIONNEL") IsNot DBNull.Value Then _objMateriel.NecessiteConvoiExceptionnel = _dr.GetString("CONVOI_EXCEPTIONNEL") Else _objMateriel.NecessiteConvoiExceptionnel = Nothing


                    'Données techniques

                    '--- DIMENSION
                    If _dr("LONGUEUR") IsNot DBNull.Value Then _objMateriel.Longueur = _dr.GetString("LONGUEUR") Else _objMateriel.Longueur = Nothing
                    ' LONGUEUR, LARGEUR, HAUTEUR and DIAMETRE are all read as text. Units and
                    ' number format come straight from the stored strings, and no unit conversion
                    ' or parsing happens in this method.
                    If _dr("LARGEUR") IsNot DBNull.Value Then _objMateriel.Largeur = _dr.GetString("LARGEUR") Else _objMateriel.Largeur = Nothing
                    If _dr("HAUTEUR") IsNot DBNull.Value Then _objMateriel.Hauteur = _dr.GetString("HAUTEUR") Else _objMateriel.Hauteur = Nothing
                    If _dr("DIAMETRE") IsNot DBNull.Value Then _objMateriel.Diametre = _dr.GetString("DIAMETRE") Else _objMateriel.Diametre = Nothing

                    '--- CONSOMMATION
                    If _dr("CAPACITE_RESERVOIR") IsNot DBNull.Value Then _objMateriel.CapaciteReservoir = _dr.GetString("CAPACITE_RESERVOIR") Else _objMateriel.CapaciteReservoir = Nothing
                    ' POIDS, POIDS_PTAC and POIDS_PTRA are three separate text columns. Nothing
                    ' here checks how one weight relates to another, so any combination stored in
                    ' the database is loaded as is.
                    If _dr("POIDS") IsNot DBNull.Value Then _objMateriel.Poids = _dr.GetString("POIDS") Else _objMateriel.Poids = Nothing
                    If _dr("POIDS_PTAC") IsNot DBNull.Value Then _objMateriel.PoidsPTAC = _dr.GetString("POIDS_PTAC") Else _objMateriel.PoidsPTAC = Nothing
                    If _dr("POIDS_PTRA") IsNot DBNull.Value Then _objMateriel.PoidsPTRA = _dr.GetString("POIDS_PTRA") Else _objMateriel.PoidsPTRA = Nothing
                    If _dr("AUTONOMIE") IsNot DBNull.Value Then _objMateriel.Autonomie = _dr.GetString("AUTONOMIE") Else _objMateriel.Autonomie = Nothing
                    ' CONSOMMATION is kept as text, so a value with a unit suffix loads unchanged.
                    ' It is never turned into a number here.
                    If _dr("CONSOMMATION") IsNot DBNull.Value Then _objMateriel.Consommation = _dr.GetString("CONSOMMATION") Else _objMateriel.Consommation = Nothing

                    '--- BENNE 
                    If _dr("DIMENSION_BENNE") IsNot DBNull.Value Then _objMateriel.DimensionBenne = _dr.GetString("DIMENSION_BENNE") Else _objMateriel.DimensionBenne = Nothing
                    ' CAPACITE_BENNE sits beside DIMENSION_BENNE, but each has its own null test.
                    ' One can be filled while the other is Nothing.
                    If _dr("CAPACITE_BENNE") IsNot DBNull.Value Then _objMateriel.CapaciteBenne = _dr.GetString("CAPACITE_BENNE") Else _objMateriel.CapaciteBenne = Nothing

                    '--- ELEVATEUR & MINI PELLE
                    If _dr("DIMENSION_PLATEAU") IsNot DBNull.Value Then _objMateriel.DimensionPlateau = _dr.GetString("DIMENSION_PLATEAU") Else _objMateriel.DimensionPlateau = Nothing
                    If _dr("HAUTEUR_LEVAGE") IsNot DBNull.Value Then _objMateriel.HauteurLevage = _dr.GetString("HAUTEUR_LEVAGE") Else _objMateriel.HauteurLevage = Nothing
                    ' CAPACITE_LEVAGE1 and CAPACITE_LEVAGE2 fill two separate properties. A null
                    ' in the first does not move the second into its place: CapaciteLevage1
                    ' becomes Nothing and CapaciteLevage2 keeps its own value.
                    If _dr("CAPACITE_LEVAGE1") IsNot DBNull.Value Then _objMateriel.CapaciteLevage1 = _dr.GetString("CAPACITE_LEVAGE1") Else _objMateriel.CapaciteLevage1 = Nothing
                    If _dr("CAPACITE_LEVAGE2") IsNot DBNull.Value Then _objMateriel.CapaciteLevage2 = _dr.GetString("CAPACITE_LEVAGE2") Else _objMateriel.CapaciteLevage2 = Nothing
                    If _dr("PORTEE_PLAT") IsNot DBNull.Value Then _objMateriel.PorteeAPlat = _dr.GetString("PORTEE_PLAT") Else _objMateriel.PorteeAPlat = Nothing
                    If _dr("SORTIE_TELESCOP") IsNot DBNull.Value Then _objMateriel.SortieTelescopique = _dr.GetString("SORTIE_TELESCOP") Else _objMateriel.SortieTelescopique = Nothing
                    If _dr("HAUTEUR_DEVERSEMENT") IsNot DBNull.Value Then _objMateriel.HauteurDeversement = _dr.GetString("HAUTEUR_DEVERSEMENT") Else _objMateriel.HauteurDeversement = Nothing
                    ' FOURCHE is read as text like the other lifting columns above it. Only the
                    ' block that starts at MARCHE_AVANT switches to Boolean reads.
                    If _dr("FOURCHE") IsNot DBNull.Value Then _objMateriel.Fourche = _dr.GetString("FOURCHE") Else _objMateriel.Fourche = Nothing

                    '--- MINI PELLE 
                    If _dr("PROFONDEUR") IsNot DBNull.Value Then _objMateriel.Profondeur = _dr.GetString("PROFONDEUR") Else _objMateriel.Profondeur = Nothing
                    ' PROFONDEUR_FOUILLE feeds Prof_Fouille, whose underscore breaks the naming
                    ' pattern of the properties around it. It is a separate property from
                    ' Profondeur and ProfondeurCoupe.
                    If _dr("PROFONDEUR_FOUILLE") IsNot DBNull.Value Then _objMateriel.Prof_Fouille = _dr.GetString("PROFONDEUR_FOUILLE") Else _objMateriel.Prof_Fouille = Nothing
                    If _dr("PROFONDEUR_COUPE") IsNot DBNull.Value Then _objMateriel.ProfondeurCoupe = _dr.GetString("PROFONDEUR_COUPE") Else _objMateriel.ProfondeurCoupe = Nothing
                    If _dr("FREQUENCE_VIBRATION") IsNot DBNull.Value Then _objMateriel.FrequenceVibration = _dr.GetString("FREQUENCE_VIBRATION") Else _objMateriel.FrequenceVibration = Nothing
                    If _dr("RAYON_BRAQUAGE") IsNot DBNull.Value Then _objMateriel.RayonBraquage = _dr.GetString("RAYON_BRAQUAGE") Else _objMateriel.RayonBraquage = Nothing
                    If _dr("RAYON_ACTION") IsNot DBNull.Value Then _objMateriel.RayonAction = _dr.GetString("RAYON_ACTION") Else _objMateriel.RayonAction = Nothing
                    If _dr("FORCE_CENTRIFUGE") IsNot DBNull.Value Then _objMateriel.ForceCentrifuge = _dr.GetString("FORCE_CENTRIFUGE") Else _objMateriel.ForceCentrifuge = Nothing
                    ' The column FORCE_FRAPPE feeds ForceDeFrappe, and FORCE_CENTRIFUGE on the
                    ' line above feeds ForceCentrifuge. Both are plain text copies.
                    If _dr("FORCE_FRAPPE") IsNot DBNull.Value Then _objMateriel.ForceDeFrappe = _dr.GetString("FORCE_FRAPPE") Else _objMateriel.ForceDeFrappe = Nothing

                    '--- DISQUEUSE 
                    If _dr("NB_VITESSE") IsNot DBNull.Value Then _objMateriel.NombreVitesse = _dr.GetString("NB_VITESSE") Else _objMateriel.NombreVitesse = Nothing
                    ' CADENCE is read as text beside NB_VITESSE. Neither value is checked against
                    ' the other.
                    If _dr("CADENCE") IsNot DBNull.Value Then _objMateriel.Cadence = _dr.GetString("CADENCE") Else _objMateriel.Cadence = Nothing

                    '--- LASER
                    If _dr("PORTEE") IsNot DBNull.Value Then _objMateriel.Portee = _dr.GetString("PORTEE") Else _objMateriel.Portee = Nothing

                    '--- GROUPE 
                    If _dr("BRUIT") IsNot DBNull.Value Then _objMateriel.Bruit = _dr.GetString("BRUIT") Else _objMateriel.Bruit = Nothing

                    '--- MOTO POMPE 
                    If _dr("DEBIT") IsNot DBNull.Value Then _objMateriel.Debit = _dr.GetString("DEBIT") Else _objMateriel.Debit = Nothing

                    '--- BARRIERE DEROULANTE
                    If _dr("VITESSE_MAX") IsNot DBNull.Value Then _objMateriel.VitesseMaxi = _dr.GetString("VITESSE_MAX") Else _objMateriel.VitesseMaxi = Nothing
                    ' PUISSANCE is one of several power columns. PUISSANCE_REQUIS,
                    ' PUISSANCE_FOURNI and MOTEUR_PUISSANCE_CV are loaded further down into their
                    ' own properties, and none of them derives from this one.
                    If _dr("PUISSANCE") IsNot DBNull.Value Then _objMateriel.Puissance = _dr.GetString("PUISSANCE") Else _objMateriel.Puissance = Nothing

                    'Options techniques

                    '--- ELEVATEUR & MINI PELLE
                    If _dr("MARCHE_AVANT") IsNot DBNull.Value Then _objMateriel.MarcheAvant = _dr.GetBoolean("MARCHE_AVANT") Else _objMateriel.MarcheAvant = Nothing
                    ' From MARCHE_AVANT on, these option columns are read with GetBoolean and fall
                    ' back to Nothing. If the properties are plain Booleans, a null option and a
                    ' False option load the same way. If they are nullable, all three states stay
                    ' distinct.
                    If _dr("MARCHE_ARRIERE") IsNot DBNull.Value Then _objMateriel.MarcheArriere = _dr.GetBoolean("MARCHE_ARRIERE") Else _objMateriel.MarcheArriere = Nothing
                    If _dr("TELECOMMANDE") IsNot DBNull.Value Then _objMateriel.Telecommande = _dr.GetBoolean("TELECOMMANDE") Else _objMateriel.Telecommande = Nothing
                    ' ROUE and CHENILLE on the next line are separate flags. Both can be True at
                    ' once, because nothing here treats them as exclusive.
                    If _dr("ROUE") IsNot DBNull.Value Then _objMateriel.Roue = _dr.GetBoolean("ROUE") Else _objMateriel.Roue = Nothing
                    If _dr("CHENILLE") IsNot DBNull.Value Then _objMateriel.Chenille = _dr.GetBoolean("CHENILLE") Else _objMateriel.Chenille = Nothing
                    If _dr("LUMIERE") IsNot DBNull.Value Then _objMateriel.Lumiere = _dr.GetBoolean("LUMIERE") Else _objMateriel.Lumiere = Nothing
                    If _dr("HOMOLOGUER") IsNot DBNull.Value Then _objMateriel.Homologuer = _dr.GetBoolean("HOMOLOGUER") Else _objMateriel.Homologuer = Nothing
                    If _dr("TRACTER") IsNot DBNull.Value Then _objMateriel.Tracter = _dr.GetBoolean("TRACTER") Else _objMateriel.Tracter = Nothing
                    If _dr("AUTOPORTER") IsNot DBNull.Value Then _objMateriel.Autoporter = _dr.GetBoolean("AUTOPORTER") Else _objMateriel.Autoporter = Nothing
                    ' CAMERA, TRACEUR_GPS and PUCE_RFID are independent flags, each with its own
                    ' null test. A null in one does not affect the others.
                    If _dr("CAMERA") IsNot DBNull.Value Then _objMateriel.Camera = _dr.GetBoolean("CAMERA") Else _objMateriel.Camera = Nothing
                    If _dr("TRACEUR_GPS") IsNot DBNull.Value Then _objMateriel.TraceurGPS = _dr.GetBoolean("TRACEUR_GPS") Else _objMateriel.TraceurGPS = Nothing
                    If _dr("PUCE_RFID") IsNot DBNull.Value Then _objMateriel.PuceRFID = _dr.GetBoolean("PUCE_RFID") Else _objMateriel.PuceRFID = Nothing
                    If _dr("AVERTISSEUR_SONOR") IsNot DBNull.Value Then _objMateriel.AvertisseurSonor = _dr.GetBoolean("AVERTISSEUR_SONOR") Else _objMateriel.AvertisseurSonor = Nothing
                    If _dr("LASER") IsNot DBNull.Value Then _objMateriel.Laser = _dr.GetBoolean("LASER") Else _objMateriel.Laser = Nothing
                    ' PRISE_FORCE_AV and PRISE_FORCE_AR fill PriseForceAvant and PriseForceArriere
                    ' separately. Any combination of the two is loaded as stored.
                    If _dr("PRISE_FORCE_AV") IsNot DBNull.Value Then _objMateriel.PriseForceAvant = _dr.GetBoolean("PRISE_FORCE_AV") Else _objMateriel.PriseForceAvant = Nothing
                    If _dr("PRISE_FORCE_AR") IsNot DBNull.Value Then _objMateriel.PriseForceArriere = _dr.GetBoolean("PRISE_FORCE_AR") Else _objMateriel.PriseForceArriere = Nothing


                    '--- TRACTEUR ET ROUTIER 
                    If _dr("CABINE") IsNot DBNull.Value Then _objMateriel.Cabine = _dr.GetBoolean("CABINE") Else _objMateriel.Cabine = Nothing
                    If _dr("FRIGORIFIQUE") IsNot DBNull.Value Then _objMateriel.Frigorifique = _dr.GetBoolean("FRIGORIFIQUE") Else _objMateriel.Frigorifique = Nothing
                    ' CLIMATISATION and CHAUFFAGE on the next line are read as two unrelated
                    ' flags. No rule links them here.
                    If _dr("CLIMATISATION") IsNot DBNull.Value Then _objMateriel.Climatisation = _dr.GetBoolean("CLIMATISATION") Else _objMateriel.Climatisation = Nothing
                    If _dr("CHAUFFAGE") IsNot DBNull.Value Then _objMateriel.Chauffage = _dr.GetBoolean("CHAUFFAGE") Else _objMateriel.Chauffage = Nothing

                    '--- CAMION A BENNE 
                    If _dr("ARCEAU_SECU") IsNot DBNull.Value Then _objMateriel.ArceauSecurite = _dr.GetBoolean("ARCEAU_SECU") Else _objMateriel.ArceauSecurite = Nothing

                    ' TREUIL, ISOLATION and ETANCHE are still Boolean reads. The getter changes to
                    ' GetString two lines further down.
                    If _dr("TREUIL") IsNot DBNull.Value Then _objMateriel.Treuil = _dr.GetBoolean("TREUIL") Else _objMateriel.Treuil = Nothing
                    If _dr("ISOLATION") IsNot DBNull.Value Then _objMateriel.Isolation = _dr.GetBoolean("ISOLATION") Else _objMateriel.Isolation = Nothing
                    If _dr("ETANCHE") IsNot DBNull.Value Then _objMateriel.Etanche = _dr.GetBoolean("ETANCHE") Else _objMateriel.Etanche = Nothing
                    ' ROUE_MOTRICE returns to GetString after the run of Boolean options. Moving a
                    ' line between these groups means changing its getter too, or the read no
                    ' longer matches the column's data.
                    If _dr("ROUE_MOTRICE") IsNot DBNull.Value Then _objMateriel.RoueMotrice = _dr.GetString("ROUE_MOTRICE") Else _objMateriel.RoueMotrice = Nothing
                    If _dr("ROUE_DIRECTRICE") IsNot DBNull.Value Then _objMateriel.RoueDirectrice = _dr.GetString("ROUE_DIRECTRICE") Else _objMateriel.RoueDirectrice = Nothing
                    If _dr("ESSIEU") IsNot DBNull.Value Then _objMateriel.Essieu = _dr.GetString("ESSIEU") Else _objMateriel.Essieu = Nothing
                    If _dr("EMPATTEMENT") IsNot DBNull.Value Then _objMateriel.Empattement = _dr.GetString("EMPATTEMENT") Else _objMateriel.Empattement = Nothing
                    If _dr("CHASSIS") IsNot DBNull.Value Then _objMateriel.Chassis = _dr.GetString("CHASSIS") Else _objMateriel.Chassis = Nothing
                    ' The column FREIN feeds the property Freins, with a trailing s that the
                    ' column lacks.
                    If _dr("FREIN") IsNot DBNull.Value Then _objMateriel.Freins = _dr.GetString("FREIN") Else _objMateriel.Freins = Nothing
                    If _dr("LARGEUR_TRAVAIL") IsNot DBNull.Value Then _objMateriel.LargeurTravail = _dr.GetString("LARGEUR_TRAVAIL") Else _objMateriel.LargeurTravail = Nothing
                    If _dr("HAUTEUR_TRAVAIL") IsNot DBNull.Value Then _objMateriel.HauteurTravail = _dr.GetString("HAUTEUR_TRAVAIL") Else _objMateriel.HauteurTravail = Nothing
                    If _dr("DIAMETRE_TRAVAIL") IsNot DBNull.Value Then _objMateriel.DiametreTravail = _dr.GetString("DIAMETRE_TRAVAIL") Else _objMateriel.DiametreTravail = Nothing
                    If _dr("DIMENSION_REPLIER") IsNot DBNull.Value Then _objMateriel.DimensionReplier = _dr.GetString("DIMENSION_REPLIER") Else _objMateriel.DimensionReplier = Nothing
                    If _dr("TRANSMISSION") IsNot DBNull.Value Then _objMateriel.Transmission = _dr.GetString("TRANSMISSION") Else _objMateriel.Transmission = Nothing
                    If _dr("GARDE_SOL") IsNot DBNull.Value Then _objMateriel.GardeAuSol = _dr.GetString("GARDE_SOL") Else _objMateriel.GardeAuSol = Nothing
                    If _dr("SUSPENSION") IsNot DBNull.Value Then _objMateriel.Suspension = _dr.GetString("SUSPENSION") Else _objMateriel.Suspension = Nothing
                    ' The column DENT_COUTEAU feeds DentCouteaux. Keep the plural on the property
                    ' side when editing.
                    If _dr("DENT_COUTEAU") IsNot DBNull.Value Then _objMateriel.DentCouteaux = _dr.GetString("DENT_COUTEAU") Else _objMateriel.DentCouteaux = Nothing
                    If _dr("PORTE") IsNot DBNull.Value Then _objMateriel.Porte = _dr.GetString("PORTE") Else _objMateriel.Porte = Nothing
                    If _dr("ATTELAGE") IsNot DBNull.Value Then _objMateriel.Attelage = _dr.GetString("ATTELAGE") Else _objMateriel.Attelage = Nothing
                    If _dr("CONTENANCE") IsNot DBNull.Value Then _objMateriel.Contenance = _dr.GetString("CONTENANCE") Else _objMateriel.Contenance = Nothing
                    If _dr("CYLINDREE") IsNot DBNull.Value Then _objMateriel.Cylindree = _dr.GetString("CYLINDREE") Else _objMateriel.Cylindree = Nothing
                    If _dr("MOTEUR") IsNot DBNull.Value Then _objMateriel.Moteur = _dr.GetString("MOTEUR") Else _objMateriel.Moteur = Nothing
                    If _dr("CARBURANT") IsNot DBNull.Value Then _objMateriel.Carburant = _dr.GetString("CARBURANT") Else _objMateriel.Carburant = Nothing
                    If _dr("DEPORT") IsNot DBNull.Value Then _objMateriel.Deport = _dr.GetString("DEPORT") Else _objMateriel.Deport = Nothing
                    If _dr("INCLINAISON") IsNot DBNull.Value Then _objMateriel.Inclinaison = _dr.GetString("INCLINAISON") Else _objMateriel.Inclinaison = Nothing
                    If _dr("PRECISION") IsNot DBNull.Value Then _objMateriel.Precision = _dr.GetString("PRECISION") Else _objMateriel.Precision = Nothing
                    If _dr("BENNAGE") IsNot DBNull.Value Then _objMateriel.Bennage = _dr.GetString("BENNAGE") Else _objMateriel.Bennage = Nothing
                    If _dr("PRESSION") IsNot DBNull.Value Then _objMateriel.Pression = _dr.GetString("PRESSION") Else _objMateriel.Pression = Nothing
                    If _dr("EFFORT_RELEVAGE") IsNot DBNull.Value Then _objMateriel.EffortRelevage = _dr.GetString("EFFORT_RELEVAGE") Else _objMateriel.EffortRelevage = Nothing
                    If _dr("SURFACE") IsNot DBNull.Value Then _objMateriel.Surface = _dr.GetString("SURFACE") Else _objMateriel.Surface = Nothing
                    If _dr("NACELLE") IsNot DBNull.Value Then _objMateriel.Nacelle = _dr.GetString("NACELLE") Else _objMateriel.Nacelle = Nothing
                    If _dr("VITESSE_ROTATION") IsNot DBNull.Value Then _objMateriel.VitesseRotation = _dr.GetString("VITESSE_ROTATION") Else _objMateriel.VitesseRotation = Nothing
                    If _dr("POSITION") IsNot DBNull.Value Then _objMateriel.Position = _dr.GetString("POSITION") Else _objMateriel.Position = Nothing
                    ' The column STRUCTURE feeds StructureItem, not a property named Structure.
                    ' Use the property name as it stands.
                    If _dr("STRUCTURE") IsNot DBNull.Value Then _objMateriel.StructureItem = _dr.GetString("STRUCTURE") Else _objMateriel.StructureItem = Nothing
                    If _dr("VOLTAGE") IsNot DBNull.Value Then _objMateriel.Voltage = _dr.GetString("VOLTAGE") Else _objMateriel.Voltage = Nothing
                    If _dr("AMPERAGE") IsNot DBNull.Value Then _objMateriel.Amperage = _dr.GetString("AMPERAGE") Else _objMateriel.Amperage = Nothing
                    If _dr("COUPLE") IsNot DBNull.Value Then _objMateriel.Couple = _dr.GetString("COUPLE") Else _objMateriel.Couple = Nothing
                    If _dr("TEMPERATURE") IsNot DBNull.Value Then _objMateriel.Temperature = _dr.GetString("TEMPERATURE") Else _objMateriel.Temperature = Nothing
                    ' PUISSANCE_REQUIS feeds PuissanceRequise and PUISSANCE_FOURNI on the next
                    ' line feeds PuissanceFournie. Both are text copies with no comparison between
                    ' them.
                    If _dr("PUISSANCE_REQUIS") IsNot DBNull.Value Then _objMateriel.PuissanceRequise = _dr.GetString("PUISSANCE_REQUIS") Else _objMateriel.PuissanceRequise = Nothing
                    If _dr("PUISSANCE_FOURNI") IsNot DBNull.Value Then _objMateriel.PuissanceFournie = _dr.GetString("PUISSANCE_FOURNI") Else _objMateriel.PuissanceFournie = Nothing
                    If _dr("PALIER") IsNot DBNull.Value Then _objMateriel.Palier = _dr.GetString("PALIER") Else _objMateriel.Palier = Nothing
                    If _dr("MATIERE") IsNot DBNull.Value Then _objMateriel.Matiere = _dr.GetString("MATIERE") Else _objMateriel.Matiere = Nothing
                    ' Boolean reads resume here among the text columns. DECAPOTABLE through RADIO
                    ' use GetBoolean with a Nothing fallback, and text reads start again at
                    ' VOLUME.
                    If _dr("DECAPOTABLE") IsNot DBNull.Value Then _objMateriel.Decapotable = _dr.GetBoolean("DECAPOTABLE") Else _objMateriel.Decapotable = Nothing
                    If _dr("POSSIBILITE_CHAUFFEUR") IsNot DBNull.Value Then _objMateriel.PossibiliteChauffeur = _dr.GetBoolean("POSSIBILITE_CHAUFFEUR") Else _objMateriel.PossibiliteChauffeur = Nothing
                    If _dr("SANITAIRE") IsNot DBNull.Value Then _objMateriel.Sanitaire = _dr.GetBoolean("SANITAIRE") Else _objMateriel.Sanitaire = Nothing
                    If _dr("DOUCHE") IsNot DBNull.Value Then _objMateriel.Douche = _dr.GetBoolean("DOUCHE") Else _objMateriel.Douche = Nothing
                    ' The column DOUCHE_PONT feeds DouchedePont, which is separate from Douche on
                    ' the line above. Both flags are loaded independently.
                    If _dr("DOUCHE_PONT") IsNot DBNull.Value Then _objMateriel.DouchedePont = _dr.GetBoolean("DOUCHE_PONT") Else _objMateriel.DouchedePont = Nothing
                    If _dr("SALLE_EAU") IsNot DBNull.Value Then _objMateriel.SalleEau = _dr.GetBoolean("SALLE_EAU") Else _objMateriel.SalleEau = Nothing
                    If _dr("EAU_FROIDE") IsNot DBNull.Value Then _objMateriel.EauFroide = _dr.GetBoolean("EAU_FROIDE") Else _objMateriel.EauFroide = Nothing
                    If _dr("EAU_CHAUDE") IsNot DBNull.Value Then _objMateriel.EauChaude = _dr.GetBoolean("EAU_CHAUDE") Else _objMateriel.EauChaude = Nothing
                    If _dr("BAIN_SOLEIL_AV") IsNot DBNull.Value Then _objMateriel.BainSoleilAvant = _dr.GetBoolean("BAIN_SOLEIL_AV") Else _objMateriel.BainSoleilAvant = Nothing
                    If _dr("BAIN_SOLEIL_AR") IsNot DBNull.Value Then _objMateriel.BainSoleilArriere = _dr.GetBoolean("BAIN_SOLEIL_AR") Else _objMateriel.BainSoleilArriere = Nothing
                    If _dr("ASSISTANCE_ELEC") IsNot DBNull.Value Then _objMateriel.AssistanceElectrique = _dr.GetBoolean("ASSISTANCE_ELEC") Else _objMateriel.AssistanceElectrique = Nothing
                    If _dr("SONDEUR") IsNot DBNull.Value Then _objMateriel.Sondeur = _dr.GetBoolean("SONDEUR") Else _objMateriel.Sondeur = Nothing
                    If _dr("ECHELLE_BAIN") IsNot DBNull.Value Then _objMateriel.EchelleBain = _dr.GetBoolean("ECHELLE_BAIN") Else _objMateriel.EchelleBain = Nothing
                    If _dr("PILOTE_AUTO") IsNot DBNull.Value Then _objMateriel.PiloteAutomatique = _dr.GetBoolean("PILOTE_AUTO") Else _objMateriel.PiloteAutomatique = Nothing
                    If _dr("TAUD_SOLEIL") IsNot DBNull.Value Then _objMateriel.TaudDeSoleil = _dr.GetBoolean("TAUD_SOLEIL") Else _objMateriel.TaudDeSoleil = Nothing
                    ' VHF is the last flag in this run. PRISE_220V and RADIO below are Boolean
                    ' too, in their own group.
                    If _dr("VHF") IsNot DBNull.Value Then _objMateriel.VHF = _dr.GetBoolean("VHF") Else _objMateriel.VHF = Nothing

                    '--- BATEAU A VOILE ET MOTEUR 
                    If _dr("PRISE_220V") IsNot DBNull.Value Then _objMateriel.Prise220V = _dr.GetBoolean("PRISE_220V") Else _objMateriel.Prise220V = Nothing
                    ' RADIO is the final Boolean before the group of text columns that begins with
                    ' VOLUME.
                    If _dr("RADIO") IsNot DBNull.Value Then _objMateriel.Radio = _dr.GetBoolean("RADIO") Else _objMateriel.Radio = Nothing

                    'Données complementaires

                    '--- TRACTEU 
                    If _dr("VOLUME") IsNot DBNull.Value Then _objMateriel.Volume = _dr.GetString("VOLUME") Else _objMateriel.Volume = Nothing
                    ' GROUPE is a text column, distinct from ID_GROUP read at the top of the loop.
                    ' Setting Groupe here never touches IdItemGroup.
                    If _dr("GROUPE") IsNot DBNull.Value Then _objMateriel.Groupe = _dr.GetString("GROUPE") Else _objMateriel.Groupe = Nothing
                    If _dr("BOITE_VITESSE") IsNot DBNull.Value Then _objMateriel.BoiteVitesse = _dr.GetString("BOITE_VITESSE") Else _objMateriel.BoiteVitesse = Nothing
                    If _dr("PNEU_AV") IsNot DBNull.Value Then _objMateriel.PneuAvant = _dr.GetString("PNEU_AV") Else _objMateriel.PneuAvant = Nothing
                    If _dr("PNEU_AR") IsNot DBNull.Value Then _objMateriel.PneuArriere = _dr.GetString("PNEU_AR") Else _objMateriel.PneuArriere = Nothing
                    ' NB_PLACE and NB_PLACE_ASSISE on the next line are stored as text. Nothing
                    ' checks that one is at most the other.
                    If _dr("NB_PLACE") IsNot DBNull.Value Then _objMateriel.NbPlace = _dr.GetString("NB_PLACE") Else _objMateriel.NbPlace = Nothing
                    If _dr("NB_PLACE_ASSISE") IsNot DBNull.Value Then _objMateriel.NbPlaceAssise = _dr.GetString("NB_PLACE_ASSISE") Else _objMateriel.NbPlaceAssise = Nothing

                    '--- MOTO 
                    If _dr("TPS_0_100KMH") IsNot DBNull.Value Then _objMateriel.Temps0a100kmh = _dr.GetString("TPS_0_100KMH") Else _objMateriel.Temps0a100kmh = Nothing
                    ' The column TPS_KM_DA feeds Temps1000mDA. The names differ, so both must be
                    ' known to trace this value.
                    If _dr("TPS_KM_DA") IsNot DBNull.Value Then _objMateriel.Temps1000mDA = _dr.GetString("TPS_KM_DA") Else _objMateriel.Temps1000mDA = Nothing

                    '--- BATEAU 
                    If _dr("UTILISATION") IsNot DBNull.Value Then _objMateriel.Utilisation = _dr.GetString("UTILISATION") Else _objMateriel.Utilisation = Nothing
                    If _dr("CATEGORIE") IsNot DBNull.Value Then _objMateriel.Categorie = _dr.GetString("CATEGORIE") Else _objMateriel.Categorie = Nothing
                    If _dr("DISCIPLINE") IsNot DBNull.Value Then _objMateriel.Discipline = _dr.GetString("DISCIPLINE") Else _objMateriel.Discipline = Nothing
                    ' DIMENSION is its own column, separate from DIMENSION_BENNE,
                    ' DIMENSION_PLATEAU and the other DIMENSION_ columns, and each fills a
                    ' different property.
                    If _dr("DIMENSION") IsNot DBNull.Value Then _objMateriel.Dimension = _dr.GetString("DIMENSION") Else _objMateriel.Dimension = Nothing
                    If _dr("TAILLE") IsNot DBNull.Value Then _objMateriel.Taille = _dr.GetString("TAILLE") Else _objMateriel.Taille = Nothing
                    If _dr("AGE") IsNot DBNull.Value Then _objMateriel.Age = _dr.GetString("AGE") Else _objMateriel.Age = Nothing
                    If _dr("CAPACITE") IsNot DBNull.Value Then _objMateriel.Capacite = _dr.GetString("CAPACITE") Else _objMateriel.Capacite = Nothing
                    If _dr("NB_COUCHAGE") IsNot DBNull.Value Then _objMateriel.NbCouchage = _dr.GetString("NB_COUCHAGE") Else _objMateriel.NbCouchage = Nothing
                    ' MOTEUR_MARQUE feeds MarqueMoteur. It is separate from MARQUE, which holds
                    ' the item's own brand, and from MOTEUR.
                    If _dr("MOTEUR_MARQUE") IsNot DBNull.Value Then _objMateriel.MarqueMoteur = _dr.GetString("MOTEUR_MARQUE") Else _objMateriel.MarqueMoteur = Nothing
                    If _dr("MOTEUR_PUISSANCE_CV") IsNot DBNull.Value Then _objMateriel.PuissanceMoteurCV = _dr.GetString("MOTEUR_PUISSANCE_CV") Else _objMateriel.PuissanceMoteurCV = Nothing
                    If _dr("PALMARES") IsNot DBNull.Value Then _objMateriel.Palmares = _dr.GetString("PALMARES") Else _objMateriel.Palmares = Nothing
                    If _dr("TIRANT_EAU") IsNot DBNull.Value Then _objMateriel.TirantEau = _dr.GetString("TIRANT_EAU") Else _objMateriel.TirantEau = Nothing
                    If _dr("COULEUR") IsNot DBNull.Value Then _objMateriel.Couleur = _dr.GetString("COULEUR") Else _objMateriel.Couleur = Nothing
                    If _dr("COFFRE") IsNot DBNull.Value Then _objMateriel.Coffre = _dr.GetString("COFFRE") Else _objMateriel.Coffre = Nothing
                    ' EQUIPEMENT_COMPLEMENT closes this text group. Like the others, a null
                    ' becomes Nothing, not String.Empty.
                    If _dr("EQUIPEMENT_COMPLEMENT") IsNot DBNull.Value Then _objMateriel.EquipementComplement = _dr.GetString("EQUIPEMENT_COMPLEMENT") Else _objMateriel.EquipementComplement = Nothing

                    '--- SONORISATION 
                    If _dr("FINITION") IsNot DBNull.Value Then _objMateriel.Finition = _dr.GetString("FINITION") Else _objMateriel.Finition = Nothing
                    ' The column CONNECTIQUE feeds ConnectiqueProtocole. Its name is longer than
                    ' the column's.
                    If _dr("CONNECTIQUE") IsNot DBNull.Value Then _objMateriel.ConnectiqueProtocole = _dr.GetString("CONNECTIQUE") Else _objMateriel.ConnectiqueProtocole = Nothing
                    If _dr("AMPLIFICATION") IsNot DBNull.Value Then _objMateriel.Amplification = _dr.GetString("AMPLIFICATION") Else _objMateriel.Amplification = Nothing
                    ' The column EFFET feeds Effets, with the plural on the property side only.
                    If _dr("EFFET") IsNot DBNull.Value Then _objMateriel.Effets = _dr.GetString("EFFET") Else _objMateriel.Effets = Nothing
                    If _dr("ALIMENTATION") IsNot DBNull.Value Then _objMateriel.Alimentation = _dr.GetString("ALIMENTATION") Else _objMateriel.Alimentation = Nothing

                    '--- BOUTEILLE PLONGEE 
                    If _dr("COMPOSITION_PACK") IsNot DBNull.Value Then _objMateriel.CompositionPack = _dr.GetString("COMPOSITION_PACK") Else _objMateriel.CompositionPack = Nothing

                    '--- EXTINCTEUR 
                    If _dr("CLASSEMENT_FEU") IsNot DBNull.Value Then _objMateriel.ClassementFeu = _dr.GetString("CLASSEMENT_FEU") Else _objMateriel.ClassementFeu = Nothing

                    ' Commercial
                    If _dr("TARIF_ACHAT") IsNot DBNull.Value Then _objMateriel.TarifAchat = _dr.GetDecimal("TARIF_ACHAT") Else _objMateriel.TarifAchat = Nothing
                    ' Purchase and sale prices become Nothing when null, while every tier price
                    ' below becomes Decimal.Zero. The two groups use different fallbacks for an
                    ' empty price.
                    If _dr("TARIF_VENTE_CONSEIL") IsNot DBNull.Value Then _objMateriel.TarifVenteConseille = _dr.GetDecimal("TARIF_VENTE_CONSEIL") Else _objMateriel.TarifVenteConseille = Nothing
                    ' No check here that TarifVenteMini stays at or below TarifVenteConseille.
                    ' Both are copied as stored, so a minimum above the advised price loads
                    ' without error.
                    If _dr("TARIF_VENTE_MINI") IsNot DBNull.Value Then _objMateriel.TarifVenteMini = _dr.GetDecimal("TARIF_VENTE_MINI") Else _objMateriel.TarifVenteMini = Nothing
                    ' Unlike DATE_REVISION, which is read as a date, this column is fetched as
                    ' text and converted with CDate, which parses using the current culture. For
                    ' example, 01/02/2020 becomes 1 February under a day-first culture and 2
                    ' January under a month-first one. Text that CDate cannot parse throws, and
                    ' the call throws.
                    If _dr("DATE_DISPO_VENTE") IsNot DBNull.Value Then _objMateriel.DateDisponibiliteVente = CDate(_dr.GetString("DATE_DISPO_VENTE")) Else _objMateriel.DateDisponibiliteVente = Nothing
                    ' ACC_VENTE_FOURNI is copied as text into AccessoireFourniVente. A null
                    ' becomes Nothing.
                    If _dr("ACC_VENTE_FOURNI") IsNot DBNull.Value Then _objMateriel.AccessoireFourniVente = _dr.GetString("ACC_VENTE_FOURNI") Else _objMateriel.AccessoireFourniVente = Nothing

                    ' REMARQUE_VENTE is free text kept apart from REMARQUE_LOC. The two remarks
                    ' fill different properties.
                    If _dr("REMARQUE_VENTE") IsNot DBNull.Value Then _objMateriel.RemarqueVente = _dr.GetString("REMARQUE_VENTE") Else _objMateriel.RemarqueVente = Nothing

                    ' The plain-text, RTF and HTML descriptions on this line and the next two are
                    ' loaded independently. Nothing keeps them in step, so one can be Nothing
                    ' while the others hold text.
                    If _dr("DESCRIPTIF_TEXT_BRUT") IsNot DBNull.Value Then _objMateriel.DescriptifEnTextBrut = _dr.GetString("DESCRIPTIF_TEXT_BRUT") Else _objMateriel.DescriptifEnTextBrut = Nothing
                    If _dr("DESCRIPTIF_TEXT_RTF") IsNot DBNull.Value Then _objMateriel.DescriptifEnTextRtf = _dr.GetString("DESCRIPTIF_TEXT_RTF") Else _objMateriel.DescriptifEnTextRtf = Nothing
                    If _dr("DESCRIPTIF_TEXT_HTML") IsNot DBNull.Value Then _objMateriel.DescriptifEnTextHtml = _dr.GetString("DESCRIPTIF_TEXT_HTML") Else _objMateriel.DescriptifEnTextHtml = Nothing

                    ' PUBLIER_INTERNET falls back to Nothing. If PublierSurInternet is a plain
                    ' Boolean, a null column loads the same as not published.
                    If _dr("PUBLIER_INTERNET") IsNot DBNull.Value Then _objMateriel.PublierSurInternet = _dr.GetBoolean("PUBLIER_INTERNET") Else _objMateriel.PublierSurInternet = Nothing

                    If _dr("EQUIPEMENT_SECOURS") IsNot DBNull.Value Then _objMateriel.EquipementDeSecours = _dr.GetBoolean("EQUIPEMENT_SECOURS") Else _objMateriel.EquipementDeSecours = Nothing
                    If _dr("EQUIPEMENT_INCENDIE") IsNot DBNull.Value Then _objMateriel.EquipementIncendie = _dr.GetBoolean("EQUIPEMENT_INCENDIE") Else _objMateriel.EquipementIncendie = Nothing
                    ' The column EQUIPEMENT_RANGEMENT feeds EquiperDeRangement. The property's
                    ' spelling differs from the EquipementDe pattern of the line above, so keep it
                    ' exactly.
                    If _dr("EQUIPEMENT_RANGEMENT") IsNot DBNull.Value Then _objMateriel.EquiperDeRangement = _dr.GetBoolean("EQUIPEMENT_RANGEMENT") Else _objMateriel.EquiperDeRangement = Nothing
                    If _dr("BLINDAGE") IsNot DBNull.Value Then _objMateriel.Blindage = _dr.GetBoolean("BLINDAGE") Else _objMateriel.Blindage = Nothing
                    If _dr("ISOTHERME") IsNot DBNull.Value Then _objMateriel.Isotherme = _dr.GetBoolean("ISOTHERME") Else _objMateriel.Isotherme = Nothing
                    If _dr("ALIMENTAIRE") IsNot DBNull.Value Then _objMateriel.Alimentaire = _dr.GetBoolean("ALIMENTAIRE") Else _objMateriel.Alimentaire = Nothing

                    '--- CAMION
                    If _dr("DEMARREUR") IsNot DBNull.Value Then _objMateriel.Demarreur = _dr.GetBoolean("DEMARREUR") Else _objMateriel.Demarreur = Nothing

                    '--- COMPRESSEUR
                    If _dr("TURBO") IsNot DBNull.Value Then _objMateriel.Turbo = _dr.GetString("TURBO") Else _objMateriel.Turbo = Nothing

                    '--- NACELLE
                    If _dr("ENVERGURE") IsNot DBNull.Value Then _objMateriel.Envergure = _dr.GetString("ENVERGURE") Else _objMateriel.Envergure = Nothing
                    ' CHARGE_UTILE and CHARGE_MAXI on the next line are separate text values.
                    ' Nothing compares the two loads here.
                    If _dr("CHARGE_UTILE") IsNot DBNull.Value Then _objMateriel.ChargeUtile = _dr.GetString("CHARGE_UTILE") Else _objMateriel.ChargeUtile = Nothing
                    If _dr("CHARGE_MAXI") IsNot DBNull.Value Then _objMateriel.ChargeMaxi = _dr.GetString("CHARGE_MAXI") Else _objMateriel.ChargeMaxi = Nothing
                    If _dr("FORCE_ARRACHEMENT") IsNot DBNull.Value Then _objMateriel.ForceArrachement = _dr.GetString("FORCE_ARRACHEMENT") Else _objMateriel.ForceArrachement = Nothing
                    If _dr("RAYON_FOUILLE") IsNot DBNull.Value Then _objMateriel.RayonFouille = _dr.GetString("RAYON_FOUILLE") Else _objMateriel.RayonFouille = Nothing

                    '--- TRONCONNEUSE
                    If _dr("REGIME_MOTEUR") IsNot DBNull.Value Then _objMateriel.RegimeMoteur = _dr.GetString("REGIME_MOTEUR") Else _objMateriel.RegimeMoteur = Nothing

                    '--- TOURNEUSE
                    If _dr("BATTERIE") IsNot DBNull.Value Then _objMateriel.Batterie = _dr.GetString("BATTERIE") Else _objMateriel.Batterie = Nothing

                    '--- PLONGEUSE
                    If _dr("DIMENSION_CHENILLE") IsNot DBNull.Value Then _objMateriel.DimensionChenille = _dr.GetString("DIMENSION_CHENILLE") Else _objMateriel.DimensionChenille = Nothing
                    ' DIMENSION_CABINE sits with DIMENSION_CHENILLE. Each has its own null test,
                    ' and both are plain text.
                    If _dr("DIMENSION_CABINE") IsNot DBNull.Value Then _objMateriel.DimensionCabine = _dr.GetString("DIMENSION_CABINE") Else _objMateriel.DimensionCabine = Nothing


                    '--- BROYEUR ET MELANGEUR ET DECOMPACTEUR
                    If _dr("RENDEMENT") IsNot DBNull.Value Then _objMateriel.Rendement = _dr.GetString("RENDEMENT") Else _objMateriel.Rendement = Nothing

                    ' *************************************************
                    ' T A R I F
                    ' *************************************************
                    _objMateriel.TarifBaseItem.IdTarifsBaseItem = _dr.GetInt32("ID_TARIF_BASE")
                    ' ID_TARIF_BASE just above and ID_ITEM here have no DBNull test, so a null in
                    ' either makes the call throw. The price record takes its IdItem from
                    ' the same ID_ITEM column as the item itself, so the two always match after
                    ' loading. TarifBaseItem is used as already present. If it is Nothing, the
                    ' first assignment to it throws and so does the call.
                    _objMateriel.TarifBaseItem.IdItem = _dr.GetInt32("ID_ITEM")

                    ' Tiers A, B and C each carry the same thirteen durations, from DEMI_H to
                    ' ANNEE. A null price becomes Decimal.Zero, so once loaded a missing price
                    ' cannot be told apart from a stored price of 0.
                    If _dr("TARIF_DEMI_H_A") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_DemiH_A = _dr.GetDecimal("TARIF_DEMI_H_A") Else _objMateriel.TarifBaseItem.Tarif_DemiH_A = Decimal.Zero
                    ' Each tier price comes only from its own column and is never computed from
                    ' another. For example, TARIF_DEMI_H_A = 15 with TARIF_1H_A null gives 15 and
                    ' 0, not 15 and 30.
                    If _dr("TARIF_1H_A") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_1H_A = _dr.GetDecimal("TARIF_1H_A") Else _objMateriel.TarifBaseItem.Tarif_1H_A = Decimal.Zero

                    ' The half-day and full-day prices below follow the same pattern. Every
                    ' duration is an independent column with the Decimal.Zero fallback.
                    If _dr("TARIF_DEMI_J_A") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_DemiJ_A = _dr.GetDecimal("TARIF_DEMI_J_A") Else _objMateriel.TarifBaseItem.Tarif_DemiJ_A = Decimal.Zero
                    If _dr("TARIF_1J_A") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_1J_A = _dr.GetDecimal("TARIF_1J_A") Else _objMateriel.TarifBaseItem.Tarif_1J_A = Decimal.Zero
                    If _dr("TARIF_2J_A") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_2J_A = _dr.GetDecimal("TARIF_2J_A") Else _objMateriel.TarifBaseItem.Tarif_2J_A = Decimal.Zero
                    If _dr("TARIF_3J_A") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_3J_A = _dr.GetDecimal("TARIF_3J_A") Else _objMateriel.TarifBaseItem.Tarif_3J_A = Decimal.Zero
                    If _dr("TARIF_4J_A") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_4J_A = _dr.GetDecimal("TARIF_4J_A") Else _objMateriel.TarifBaseItem.Tarif_4J_A = Decimal.Zero
                    ' The five-day price is its own column and is not derived from the one-day
                    ' price. For example, TARIF_1J_A = 40 with TARIF_5J_A null gives Tarif_5J_A =
                    ' 0, not 200.
                    If _dr("TARIF_5J_A") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_5J_A = _dr.GetDecimal("TARIF_5J_A") Else _objMateriel.TarifBaseItem.Tarif_5J_A = Decimal.Zero

                    ' The column TARIF_WE_A feeds Tarif_Weekend_A. The column uses a short code
                    ' where the property spells the word out.
                    If _dr("TARIF_WE_A") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_Weekend_A = _dr.GetDecimal("TARIF_WE_A") Else _objMateriel.TarifBaseItem.Tarif_Weekend_A = Decimal.Zero
                    If _dr("TARIF_SEMAINE_A") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_Semaine_A = _dr.GetDecimal("TARIF_SEMAINE_A") Else _objMateriel.TarifBaseItem.Tarif_Semaine_A = Decimal.Zero
                    If _dr("TARIF_MOIS_A") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_Mois_A = _dr.GetDecimal("TARIF_MOIS_A") Else _objMateriel.TarifBaseItem.Tarif_Mois_A = Decimal.Zero
                    If _dr("TARIF_TRIMESTRE_A") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_Trimestre_A = _dr.GetDecimal("TARIF_TRIMESTRE_A") Else _objMateriel.TarifBaseItem.Tarif_Trimestre_A = Decimal.Zero
                    ' The annual price closes tier A. Tiers B and C below fill a second and a
                    ' third set of the same thirteen properties on the same TarifBaseItem.
                    If _dr("TARIF_ANNEE_A") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_Annee_A = _dr.GetDecimal("TARIF_ANNEE_A") Else _objMateriel.TarifBaseItem.Tarif_Annee_A = Decimal.Zero

                    ' Tier B repeats tier A column for column, with the _B suffix and the same
                    ' Decimal.Zero fallback.
                    If _dr("TARIF_DEMI_H_B") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_DemiH_B = _dr.GetDecimal("TARIF_DEMI_H_B") Else _objMateriel.TarifBaseItem.Tarif_DemiH_B = Decimal.Zero
                    ' Tier B is read from its own _B columns. A price present in tier A is never
                    ' copied across when the matching B column is null, and that B price becomes
                    ' 0.
                    If _dr("TARIF_1H_B") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_1H_B = _dr.GetDecimal("TARIF_1H_B") Else _objMateriel.TarifBaseItem.Tarif_1H_B = Decimal.Zero

                    If _dr("TARIF_DEMI_J_B") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_DemiJ_B = _dr.GetDecimal("TARIF_DEMI_J_B") Else _objMateriel.TarifBaseItem.Tarif_DemiJ_B = Decimal.Zero
                    If _dr("TARIF_1J_B") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_1J_B = _dr.GetDecimal("TARIF_1J_B") Else _objMateriel.TarifBaseItem.Tarif_1J_B = Decimal.Zero
                    If _dr("TARIF_2J_B") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_2J_B = _dr.GetDecimal("TARIF_2J_B") Else _objMateriel.TarifBaseItem.Tarif_2J_B = Decimal.Zero
                    If _dr("TARIF_3J_B") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_3J_B = _dr.GetDecimal("TARIF_3J_B") Else _objMateriel.TarifBaseItem.Tarif_3J_B = Decimal.Zero
                    If _dr("TARIF_4J_B") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_4J_B = _dr.GetDecimal("TARIF_4J_B") Else _objMateriel.TarifBaseItem.Tarif_4J_B = Decimal.Zero
                    ' TARIF_5J_B is read directly, like TARIF_5J_A, with no link to the one-day B
                    ' price.
                    If _dr("TARIF_5J_B") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_5J_B = _dr.GetDecimal("TARIF_5J_B") Else _objMateriel.TarifBaseItem.Tarif_5J_B = Decimal.Zero

                    If _dr("TARIF_WE_B") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_Weekend_B = _dr.GetDecimal("TARIF_WE_B") Else _objMateriel.TarifBaseItem.Tarif_Weekend_B = Decimal.Zero
                    If _dr("TARIF_SEMAINE_B") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_Semaine_B = _dr.GetDecimal("TARIF_SEMAINE_B") Else _objMateriel.TarifBaseItem.Tarif_Semaine_B = Decimal.Zero
                    If _dr("TARIF_MOIS_B") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_Mois_B = _dr.GetDecimal("TARIF_MOIS_B") Else _objMateriel.TarifBaseItem.Tarif_Mois_B = Decimal.Zero
                    If _dr("TARIF_TRIMESTRE_B") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_Trimestre_B = _dr.GetDecimal("TARIF_TRIMESTRE_B") Else _objMateriel.TarifBaseItem.Tarif_Trimestre_B = Decimal.Zero
                    ' The annual B price closes tier B. Each of its thirteen properties has now
                    ' been written on this row.
                    If _dr("TARIF_ANNEE_B") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_Annee_B = _dr.GetDecimal("TARIF_ANNEE_B") Else _objMateriel.TarifBaseItem.Tarif_Annee_B = Decimal.Zero


                    ' Tier C repeats tier A column for column, with the _C suffix and the same
                    ' Decimal.Zero fallback.
                    If _dr("TARIF_DEMI_H_C") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_DemiH_C = _dr.GetDecimal("TARIF_DEMI_H_C") Else _objMateriel.TarifBaseItem.Tarif_DemiH_C = Decimal.Zero
                    ' Tier C follows the same independence as tiers A and B. A null here gives 0
                    ' even when the A and B prices for the same duration are set.
                    If _dr("TARIF_1H_C") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_1H_C = _dr.GetDecimal("TARIF_1H_C") Else _objMateriel.TarifBaseItem.Tarif_1H_C = Decimal.Zero

                    If _dr("TARIF_DEMI_J_C") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_DemiJ_C = _dr.GetDecimal("TARIF_DEMI_J_C") Else _objMateriel.TarifBaseItem.Tarif_DemiJ_C = Decimal.Zero
                    If _dr("TARIF_1J_C") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_1J_C = _dr.GetDecimal("TARIF_1J_C") Else _objMateriel.TarifBaseItem.Tarif_1J_C = Decimal.Zero
                    If _dr("TARIF_2J_C") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_2J_C = _dr.GetDecimal("TARIF_2J_C") Else _objMateriel.TarifBaseItem.Tarif_2J_C = Decimal.Zero
                    If _dr("TARIF_3J_C") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_3J_C = _dr.GetDecimal("TARIF_3J_C") Else _objMateriel.TarifBaseItem.Tarif_3J_C = Decimal.Zero
                    If _dr("TARIF_4J_C") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_4J_C = _dr.GetDecimal("TARIF_4J_C") Else _objMateriel.TarifBaseItem.Tarif_4J_C = Decimal.Zero
                    ' TARIF_5J_C, like the other five-day prices, is taken as stored and never
                    ' computed from shorter durations.
                    If _dr("TARIF_5J_C") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_5J_C = _dr.GetDecimal("TARIF_5J_C") Else _objMateriel.TarifBaseItem.Tarif_5J_C = Decimal.Zero

                    If _dr("TARIF_WE_C") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_Weekend_C = _dr.GetDecimal("TARIF_WE_C") Else _objMateriel.TarifBaseItem.Tarif_Weekend_C = Decimal.Zero
                    If _dr("TARIF_SEMAINE_C") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_Semaine_C = _dr.GetDecimal("TARIF_SEMAINE_C") Else _objMateriel.TarifBaseItem.Tarif_Semaine_C = Decimal.Zero
                    If _dr("TARIF_MOIS_C") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_Mois_C = _dr.GetDecimal("TARIF_MOIS_C") Else _objMateriel.TarifBaseItem.Tarif_Mois_C = Decimal.Zero
                    If _dr("TARIF_TRIMESTRE_C") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_Trimestre_C = _dr.GetDecimal("TARIF_TRIMESTRE_C") Else _objMateriel.TarifBaseItem.Tarif_Trimestre_C = Decimal.Zero
                    ' This is the last of the tier C prices. The three tiers have now assigned all
                    ' 39 tier properties on each row read, so none keeps a price from an earlier
                    ' row.
                    If _dr("TARIF_ANNEE_C") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.Tarif_Annee_C = _dr.GetDecimal("TARIF_ANNEE_C") Else _objMateriel.TarifBaseItem.Tarif_Annee_C = Decimal.Zero

                    ' The first rent and the following rents fall back to Decimal.Zero when null,
                    ' like the tier prices.
                    If _dr("LLD_LOYER_1") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.LLD_1erLoyer = _dr.GetDecimal("LLD_LOYER_1") Else _objMateriel.TarifBaseItem.LLD_1erLoyer = Decimal.Zero
                    ' LLD_LOYER_SUIVANT is stored as given. This method computes no total over
                    ' LLD_NB_LOYER, so a sum such as the first rent plus the following rent times
                    ' the count is not worked out here.
                    If _dr("LLD_LOYER_SUIVANT") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.LLD_LoyerSuivant = _dr.GetDecimal("LLD_LOYER_SUIVANT") Else _objMateriel.TarifBaseItem.LLD_LoyerSuivant = Decimal.Zero
                    ' The count is read as a decimal and narrowed with CShort. CShort rounds to
                    ' the nearest whole number and sends halves to the even neighbour: 12.4 gives
                    ' 12, 12.5 gives 12, 13.5 gives 14. A value outside -32768 to 32767 overflows
                    ' and throws, and so does the whole call. A null count assigns Nothing
                    ' rather than going through CShort.
                    If _dr("LLD_NB_LOYER") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.LLD_NbLoyer = CShort(_dr.GetDecimal("LLD_NB_LOYER")) Else _objMateriel.TarifBaseItem.LLD_NbLoyer = Nothing
                    ' The purchase option falls back to Nothing, unlike the two rents above, which
                    ' fall back to Decimal.Zero.
                    If _dr("LLD_OPTION_ACHAT") IsNot DBNull.Value Then _objMateriel.TarifBaseItem.LLD_OptionAchat = _dr.GetDecimal("LLD_OPTION_ACHAT") Else _objMateriel.TarifBaseItem.LLD_OptionAchat = Nothing
                Loop
            End If
            ' The object built from the last row is returned here. If no row was read, the object
            ' is returned untouched.
            Return _objMateriel
        Catch ex As Exception
            ' The object and any fields already copied from the failing row are dropped, and the
            ' exception is passed on to the caller.
            Throw
        End Try
    End Function


End Class
