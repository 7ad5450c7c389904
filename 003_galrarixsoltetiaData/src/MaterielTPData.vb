Imports galrarix.soltetia.CoreStd
Imports MySql.Data.MySqlClient

Partial Public Class MaterielTPData


#Region "METHODES STATIQUE PRIVEE DE MODIFICATION DES DONNEES DE LA BASE BACKEND"

   ''' <summary>
   ''' Builds one MaterielTP per row of _dr, filling the item fields and its TarifBaseItem from the
   ''' same row, and returns them in reader order. A Nothing reader gives an empty list. An
   ''' exception on any row is passed on to the caller instead of a partial list. The reader is
   ''' only read here, never closed, so closing it stays with the caller.
   ''' </summary>
   Private Shared Function CreateListObjMaterielTP(ByVal _dr As MySqlDataReader) As MaterielTPList

      ' Every column is looked up by name, so the query behind _dr must return each name used
      ' below. A missing column, or a NULL in a column read without a DBNull check, raises an
      ' exception. That exception lands in the Catch, which rethrows it to the caller.
      Try
         ' The list is created before the Nothing test, so a Nothing reader returns an empty list
         ' rather than Nothing. Callers can therefore tell "no rows" from "failed".
         Dim fListMaterielTP As New MaterielTPList
         ' A reader whose rows were already read elsewhere passes this test, but its first Read
         ' returns False, so it yields the same empty list as a Nothing reader. The caller cannot
         ' tell those two cases apart from the result.
         If Not _dr Is Nothing Then
            ' Read only moves forward, and each row becomes exactly one object. Nothing is merged
            ' or de-duplicated, so a query that repeats an ID_ITEM gives repeated entries.
            While _dr.Read
               ' A fresh object per row keeps the list entries independent of each other.
               Dim objMatT = New MaterielTP()


               '----- HERITAGE VERS OBJET "MATERIELTYPE" ------
               objMatT.IdItem = _dr.GetInt32("ID_ITEM")

               ' And evaluates both reads even when the first one fails the test. Both ids must be
               ' positive for either to be kept; otherwise both are reset together, so ID_ACTIVITE
               ' 3 with ID_GROUP 0 stores 0 and 0. Neither column is checked for DBNull, so a NULL
               ' in either one fails the whole load.
               If _dr.GetInt16("ID_ACTIVITE") > 0 And _dr.GetInt16("ID_GROUP") > 0 Then
                  ' The column is fetched again after the test instead of being held in a
                  ' variable. Both fetches return the current row's value, so the stored id is the
                  ' one just found positive: ID_ACTIVITE 3 with ID_GROUP 7 stores 3 and 7.
                  objMatT.IdActiviteType = _dr.GetInt16("ID_ACTIVITE")
                  ' The group id is kept only when the activity id is positive too. Code reading
                  ' IdItemGroup can therefore treat a non-zero group as always paired with a
                  ' non-zero IdActiviteType.
                  objMatT.IdItemGroup = _dr.GetInt16("ID_GROUP")
               Else
                  ' Zero is what both ids take when the pair is rejected, and negative input
                  ' counts as rejected: ID_ACTIVITE -2 with ID_GROUP 5 stores 0 and 0, not -2 and
                  ' 5.
                  objMatT.IdActiviteType = 0
                  ' Resetting the group together with the activity means that after loading, the
                  ' two ids are either both positive or both zero, never one of each.
                  objMatT.IdItemGroup = 0
               End If

               ' Nullable text in this block defaults to Nothing, so code reading Libelle,
               ' Reference or Immatriculation must allow for a null reference.
               If _dr("LIBELLE") IsNot DBNull.Value Then
                  ' Each text column is tested through the untyped indexer and then read through
                  ' GetString under the same name. The two names must stay identical, or the NULL
                  ' test guards one column while a different one is read.
                  objMatT.Libelle = _dr.GetString("LIBELLE")
               Else
                  ' An empty string stored in LIBELLE is not NULL, so it loads as an empty string.
                  ' Only a database NULL becomes Nothing, and later code can tell the two apart.
                  objMatT.Libelle = Nothing
               End If

               ' From here on, each optional column follows the same three steps: test for DBNull,
               ' read with the typed getter, or assign the block's default.
               If _dr("REFERENCE") IsNot DBNull.Value Then
                  ' REFERENCE is copied as stored, with no trimming or case change, so " AB1" and
                  ' "AB1" load as two different references.
                  objMatT.Reference = _dr.GetString("REFERENCE")
               Else
                  ' As with the label, a NULL reference becomes Nothing rather than an empty
                  ' string.
                  objMatT.Reference = Nothing
               End If

               If _dr("IMMATRICULATION") IsNot DBNull.Value Then
                  ' IMMATRICULATION is copied unchanged. No format or uniqueness is checked while
                  ' loading.
                  objMatT.Immatriculation = _dr.GetString("IMMATRICULATION")
               Else
                  ' The default here is Nothing, unlike PathImageItem a few fields on, which uses
                  ' String.Empty for the same NULL case.
                  objMatT.Immatriculation = Nothing
               End If

               ' A NULL is taken as False, which the object cannot tell apart from a stored false.
               If _dr("ETAT_LOC") IsNot DBNull.Value Then
                  ' GetBoolean runs only after the NULL test, so it never receives DBNull from
                  ' this column.
                  objMatT.EtatLocation = _dr.GetBoolean("ETAT_LOC")
               Else
                  objMatT.EtatLocation = False
               End If

               ' ORDRE_AFFICHAGE is read without a DBNull check, so every row must carry a value.
               objMatT.OrdreAffichage = _dr.GetInt32("ORDRE_AFFICHAGE")

               ' The image path and both descriptions default to String.Empty rather than Nothing.
               ' These three can be used as strings without a null test, unlike the text fields
               ' around them.
               If _dr("PATH_IMG") IsNot DBNull.Value Then
                  ' PATH_IMG is copied as text. The path is neither checked for existence nor
                  ' normalised.
                  objMatT.PathImageItem = _dr.GetString("PATH_IMG")
               Else
                  ' With String.Empty, a missing image path gives a zero-length string, so Length
                  ' or concatenation on PathImageItem works without first testing for Nothing.
                  objMatT.PathImageItem = String.Empty
               End If

               If _dr("DESCRIPTION_COURTE") IsNot DBNull.Value Then
                  ' The short description is copied whatever its length. No truncation happens
                  ' while loading.
                  objMatT.DescriptionCourte = _dr.GetString("DESCRIPTION_COURTE")
               Else
                  ' This uses the same empty-string default as the image path, so
                  ' DescriptionCourte is never Nothing after loading.
                  objMatT.DescriptionCourte = String.Empty
               End If

               If _dr("DESCRIPTION_LONGUE") IsNot DBNull.Value Then
                  ' The long description is read independently of the short one. A row may carry
                  ' either, both or neither.
                  objMatT.DescriptionLongue = _dr.GetString("DESCRIPTION_LONGUE")
               Else
                  ' This completes the three String.Empty fields. The text fields that follow
                  ' return to the Nothing default.
                  objMatT.DescriptionLongue = String.Empty
               End If

               ' A NULL stock reads as 0, the same as a counted zero.
               If _dr("STOCK_QTY") IsNot DBNull.Value Then
                  ' GetDecimal keeps fractional stock, so a STOCK_QTY of 2.5 loads as 2.5 with no
                  ' rounding.
                  objMatT.StockQty = _dr.GetDecimal("STOCK_QTY")
               Else
                  ' This 0 is set without looking at StockAllowNegatif. Nothing here compares
                  ' quantity and flag, so a stored -3 loads as -3 whatever the flag says.
                  objMatT.StockQty = 0
               End If
               ' STOCK_ALLOW_NEGATIF has no DBNull check, so it must be set on every row.
               objMatT.StockAllowNegatif = _dr.GetBoolean("STOCK_ALLOW_NEGATIF")

               If _dr("NUM_SERIE") IsNot DBNull.Value Then
                  ' The serial number is copied as text, so leading zeros and separators stay as
                  ' stored.
                  objMatT.NumSerie = _dr.GetString("NUM_SERIE")
               Else
                  objMatT.NumSerie = Nothing
               End If

               If _dr("MARQUE") IsNot DBNull.Value Then
                  ' MARQUE holds the item brand. It is read separately from MOTEUR_MARQUE further
                  ' down, so the two can differ.
                  objMatT.Marque = _dr.GetString("MARQUE")
               Else
                  objMatT.Marque = Nothing
               End If

               If _dr("MODELE") IsNot DBNull.Value Then
                  ' MODELE is free text and is not checked against MARQUE.
                  objMatT.Modele = _dr.GetString("MODELE")
               Else
                  objMatT.Modele = Nothing
               End If

               ' The year is kept as text, so no range or format is checked here.
               If _dr("ANNEE") IsNot DBNull.Value Then
                  ' Because ANNEE is read with GetString and never parsed, a stored "2015" and a
                  ' stored "15" both load exactly as written.
                  objMatT.Annee = _dr.GetString("ANNEE")
               Else
                  objMatT.Annee = Nothing
               End If

               If _dr("CODE_BARRE") IsNot DBNull.Value Then
                  ' CODE_BARRE is kept as text, so leading zeros such as "0012" survive the load;
                  ' a numeric read would drop them.
                  objMatT.CodeBarre = _dr.GetString("CODE_BARRE")
               Else
                  objMatT.CodeBarre = Nothing
               End If

               ' The hour or kilometre count is also kept as text and is not parsed.
               If _dr("NB_HEURE_KM") IsNot DBNull.Value Then
                  ' The count stays text, so "1 200" with a space or "1200 h" with a unit both
                  ' load as written.
                  objMatT.NbHeureKm = _dr.GetString("NB_HEURE_KM")
               Else
                  objMatT.NbHeureKm = Nothing
               End If

               ' A NULL revision date assigns Nothing, which is the default value of the
               ' property's type and not necessarily a null reference.
               If _dr("DATE_REVISION") IsNot DBNull.Value Then
                  ' This date is read with GetDateTime rather than through text, so neither text
                  ' parsing nor the current culture affects the value, unlike DATE_DISPO_VENTE
                  ' further down.
                  objMatT.DateRevision = _dr.GetDateTime("DATE_REVISION")
               Else
                  objMatT.DateRevision = Nothing
               End If

               If _dr("MAT_COMPATIBLE") IsNot DBNull.Value Then
                  ' MAT_COMPATIBLE is loaded as a single text value. Any list it contains is not
                  ' split here.
                  objMatT.MaterielCompatible = _dr.GetString("MAT_COMPATIBLE")
               Else
                  objMatT.MaterielCompatible = Nothing
               End If

               If (_dr("REMARQUE_LOC") IsNot DBNull.Value) Then
                  ' The parentheses around this test change nothing. It is the same NULL check as
                  ' the others.
                  objMatT.RemarqueLoc = _dr.GetString("REMARQUE_LOC")
               Else
                  objMatT.RemarqueLoc = Nothing
               End If

               ' ID_PERMIS is read without a DBNull check, so a NULL fails the load.
               objMatT.IdPermisNecessaire = _dr.GetInt16("ID_PERMIS")

               If _dr("STOCK_AGENCE") IsNot DBNull.Value Then
                  ' The storage location is spread over six text fields, STOCK_AGENCE through
                  ' STOCK_ETAGE. Each one is loaded on its own, with Nothing on NULL.
                  objMatT.StockAgence = _dr.GetString("STOCK_AGENCE")
               Else
                  objMatT.StockAgence = Nothing
               End If

               If _dr("STOCK_BAT") IsNot DBNull.Value Then
                  ' The location parts are not checked against one another, so a row may carry a
                  ' building with no agency, or an aisle with no building.
                  objMatT.StockBatiment = _dr.GetString("STOCK_BAT")
               Else
                  objMatT.StockBatiment = Nothing
               End If

               If _dr("STOCK_EMPLACEMENT") IsNot DBNull.Value Then
                  objMatT.StockEmplacement = _dr.GetString("STOCK_EMPLACEMENT")
               Else
                  objMatT.StockEmplacement = Nothing
               End If

               If _dr("STOCK_PARKING") IsNot DBNull.Value Then
                  ' STOCK_PARKING is read like the other location parts, with no link to
                  ' STOCK_EMPLACEMENT.
                  objMatT.StockParking = _dr.GetString("STOCK_PARKING")
               Else
                  objMatT.StockParking = Nothing
               End If

               If _dr("STOCK_ALLEE") IsNot DBNull.Value Then
                  objMatT.StockAllee = _dr.GetString("STOCK_ALLEE")
               Else
                  objMatT.StockAllee = Nothing
               End If

               If _dr("STOCK_ETAGE") IsNot DBNull.Value Then
                  objMatT.StockEtage = _dr.GetString("STOCK_ETAGE")
               Else
                  objMatT.StockEtage = Nothing
               End If

               ' The transport dimensions and the specifications down to PUISSANCE are stored as
               ' raw text and default to Nothing. No unit or number format is imposed here.
               If _dr("LARGEUR_TRANSPORT") IsNot DBNull.Value Then
                  ' Transport dimensions are text, so "2,50" and "2.50" both load as written; no
                  ' decimal separator is interpreted.
                  objMatT.LargeurTransport = _dr.GetString("LARGEUR_TRANSPORT")
               Else
                  objMatT.LargeurTransport = Nothing
               End If
               If _dr("LONGUEUR_TRANSPORT") IsNot DBNull.Value Then
                  ' LONGUEUR_TRANSPORT is loaded into the property spelled LongeurTransport, so a
                  ' search by the column's spelling will not find the property.
                  objMatT.LongeurTransport = _dr.GetString("LONGUEUR_TRANSPORT")
               Else
                  objMatT.LongeurTransport = Nothing
               End If

               If _dr("HAUTEUR_TRANSPORT") IsNot DBNull.Value Then
                  ' Height, width and length for transport are stored separately. No volume or
                  ' other combined value is computed from them.
                  objMatT.HauteurTransport = _dr.GetString("HAUTEUR_TRANSPORT")
               Else
                  objMatT.HauteurTransport = Nothing
               End If

               If _dr("POIDS_TRANSPORT") IsNot DBNull.Value Then
                  ' POIDS_TRANSPORT feeds PoidsTotalTransport, whose name does not follow the
                  ' column's.
                  objMatT.PoidsTotalTransport = _dr.GetString("POIDS_TRANSPORT")
               Else
                  objMatT.PoidsTotalTransport = Nothing
               End If

               ' The NULL test runs before GetString, so a NULL never reaches CBool. Only a
               ' present value can raise the conversion exception.
               If _dr("CONVOI_EXCEPTIONNEL") IsNot DBNull.Value Then
                  ' This value arrives as text and goes through CBool. CBool accepts "True" and
                  ' "False" in any letter case, and also numeric text, where "0" gives False and
                  ' "1" or any other non-zero number gives True. Any other text raises an
                  ' exception, which is passed on to the caller.
                  objMatT.NecessiteConvoiExceptionnel = CBool(_dr.GetString("CONVOI_EXCEPTIONNEL"))
               Else
                  ' NULL gives False, the same result as a stored "0" or "False".
                  objMatT.NecessiteConvoiExceptionnel = False
               End If

               If _dr("LONGUEUR") IsNot DBNull.Value Then
                  ' These plain dimensions are fields separate from the transport dimensions
                  ' above, so a value in LONGUEUR says nothing about LONGUEUR_TRANSPORT.
                  objMatT.Longueur = _dr.GetString("LONGUEUR")
               Else
                  objMatT.Longueur = Nothing
               End If
               If _dr("LARGEUR") IsNot DBNull.Value Then
                  objMatT.Largeur = _dr.GetString("LARGEUR")
               Else
                  objMatT.Largeur = Nothing
               End If

               If _dr("HAUTEUR") IsNot DBNull.Value Then
                  objMatT.Hauteur = _dr.GetString("HAUTEUR")
               Else
                  objMatT.Hauteur = Nothing
               End If

               ' DIAMETRE is kept as text, so "12 mm" and "12" both load unchanged and compare as
               ' strings, not numbers.
               If _dr("DIAMETRE") IsNot DBNull.Value Then
                  objMatT.Diametre = _dr.GetString("DIAMETRE")
               Else
                  objMatT.Diametre = Nothing
               End If

               If _dr("CAPACITE_RESERVOIR") IsNot DBNull.Value Then
                  ' The tank capacity is text. It is separate from CAPACITE, CAPACITE_BENNE and
                  ' the lifting capacities loaded later.
                  objMatT.CapaciteReservoir = _dr.GetString("CAPACITE_RESERVOIR")
               Else
                  objMatT.CapaciteReservoir = Nothing
               End If

               If _dr("POIDS") IsNot DBNull.Value Then
                  ' POIDS is read independently of POIDS_TRANSPORT above, so the two weights are
                  ' not reconciled.
                  objMatT.Poids = _dr.GetString("POIDS")
               Else
                  objMatT.Poids = Nothing
               End If

               If _dr("POIDS_PTAC") IsNot DBNull.Value Then
                  ' The PTAC and PTRA weights are two independent text fields. No relation between
                  ' them is checked.
                  objMatT.PoidsPTAC = _dr.GetString("POIDS_PTAC")
               Else
                  objMatT.PoidsPTAC = Nothing
               End If

               If _dr("POIDS_PTRA") IsNot DBNull.Value Then
                  objMatT.PoidsPTRA = _dr.GetString("POIDS_PTRA")
               Else
                  objMatT.PoidsPTRA = Nothing
               End If

               If _dr("AUTONOMIE") IsNot DBNull.Value Then
                  ' Range, consumption and tank capacity are all text, so no figure is derived
                  ' from the others.
                  objMatT.Autonomie = _dr.GetString("AUTONOMIE")
               Else
                  objMatT.Autonomie = Nothing
               End If

               If _dr("CONSOMMATION") IsNot DBNull.Value Then
                  objMatT.Consommation = _dr.GetString("CONSOMMATION")
               Else
                  objMatT.Consommation = Nothing
               End If

               If _dr("DIMENSION_BENNE") IsNot DBNull.Value Then
                  ' Body dimension and body capacity are separate fields, each with Nothing on
                  ' NULL.
                  objMatT.DimensionBenne = _dr.GetString("DIMENSION_BENNE")
               Else
                  objMatT.DimensionBenne = Nothing
               End If

               If _dr("CAPACITE_BENNE") IsNot DBNull.Value Then
                  objMatT.CapaciteBenne = _dr.GetString("CAPACITE_BENNE")
               Else
                  objMatT.CapaciteBenne = Nothing
               End If

               If _dr("DIMENSION_PLATEAU") IsNot DBNull.Value Then
                  objMatT.DimensionPlateau = _dr.GetString("DIMENSION_PLATEAU")
               Else
                  objMatT.DimensionPlateau = Nothing
               End If

               If _dr("HAUTEUR_LEVAGE") IsNot DBNull.Value Then
                  objMatT.HauteurLevage = _dr.GetString("HAUTEUR_LEVAGE")
               Else
                  objMatT.HauteurLevage = Nothing
               End If

               If _dr("CAPACITE_LEVAGE1") IsNot DBNull.Value Then
                  ' The two lifting capacities load independently, so CapaciteLevage2 may be set
                  ' while CapaciteLevage1 is Nothing.
                  objMatT.CapaciteLevage1 = _dr.GetString("CAPACITE_LEVAGE1")
               Else
                  objMatT.CapaciteLevage1 = Nothing
               End If

               If _dr("CAPACITE_LEVAGE2") IsNot DBNull.Value Then
                  objMatT.CapaciteLevage2 = _dr.GetString("CAPACITE_LEVAGE2")
               Else
                  objMatT.CapaciteLevage2 = Nothing
               End If

               If _dr("PORTEE_PLAT") IsNot DBNull.Value Then
                  ' PORTEE_PLAT feeds PorteeAPlat. It is not the same value as PORTEE, which is
                  ' read further down.
                  objMatT.PorteeAPlat = _dr.GetString("PORTEE_PLAT")
               Else
                  objMatT.PorteeAPlat = Nothing
               End If

               If _dr("SORTIE_TELESCOP") IsNot DBNull.Value Then
                  ' SORTIE_TELESCOP feeds SortieTelescopique.
                  objMatT.SortieTelescopique = _dr.GetString("SORTIE_TELESCOP")
               Else
                  objMatT.SortieTelescopique = Nothing
               End If

               If _dr("HAUTEUR_DEVERSEMENT") IsNot DBNull.Value Then
                  objMatT.HauteurDeversement = _dr.GetString("HAUTEUR_DEVERSEMENT")
               Else
                  objMatT.HauteurDeversement = Nothing
               End If

               If _dr("FOURCHE") IsNot DBNull.Value Then
                  objMatT.Fourche = _dr.GetString("FOURCHE")
               Else
                  objMatT.Fourche = Nothing
               End If

               If _dr("PROFONDEUR") IsNot DBNull.Value Then
                  objMatT.Profondeur = _dr.GetString("PROFONDEUR")
               Else
                  objMatT.Profondeur = Nothing
               End If

               If _dr("PROFONDEUR_FOUILLE") IsNot DBNull.Value Then
                  ' PROFONDEUR_FOUILLE is loaded into the property named Prof_Fouille, which
                  ' follows a different naming pattern from ProfondeurCoupe below.
                  objMatT.Prof_Fouille = _dr.GetString("PROFONDEUR_FOUILLE")
               Else
                  objMatT.Prof_Fouille = Nothing
               End If

               If _dr("PROFONDEUR_COUPE") IsNot DBNull.Value Then
                  objMatT.ProfondeurCoupe = _dr.GetString("PROFONDEUR_COUPE")
               Else
                  objMatT.ProfondeurCoupe = Nothing
               End If

               If _dr("FREQUENCE_VIBRATION") IsNot DBNull.Value Then
                  objMatT.FrequenceVibration = _dr.GetString("FREQUENCE_VIBRATION")
               Else
                  objMatT.FrequenceVibration = Nothing
               End If

               If _dr("RAYON_BRAQUAGE") IsNot DBNull.Value Then
                  ' The turning radius and the working radius are separate text fields.
                  objMatT.RayonBraquage = _dr.GetString("RAYON_BRAQUAGE")
               Else
                  objMatT.RayonBraquage = Nothing
               End If

               If _dr("RAYON_ACTION") IsNot DBNull.Value Then
                  objMatT.RayonAction = _dr.GetString("RAYON_ACTION")
               Else
                  objMatT.RayonAction = Nothing
               End If

               If _dr("FORCE_CENTRIFUGE") IsNot DBNull.Value Then
                  objMatT.ForceCentrifuge = _dr.GetString("FORCE_CENTRIFUGE")
               Else
                  objMatT.ForceCentrifuge = Nothing
               End If

               If _dr("FORCE_FRAPPE") IsNot DBNull.Value Then
                  ' FORCE_FRAPPE feeds ForceDeFrappe.
                  objMatT.ForceDeFrappe = _dr.GetString("FORCE_FRAPPE")
               Else
                  objMatT.ForceDeFrappe = Nothing
               End If

               If _dr("NB_VITESSE") IsNot DBNull.Value Then
                  ' NB_VITESSE stays text, so if values are compared as loaded, string order puts
                  ' "10" before "6".
                  objMatT.NombreVitesse = _dr.GetString("NB_VITESSE")
               Else
                  objMatT.NombreVitesse = Nothing
               End If

               If _dr("CADENCE") IsNot DBNull.Value Then
                  objMatT.Cadence = _dr.GetString("CADENCE")
               Else
                  objMatT.Cadence = Nothing
               End If

               If _dr("PORTEE") IsNot DBNull.Value Then
                  ' PORTEE is read separately from PORTEE_PLAT earlier in the row.
                  objMatT.Portee = _dr.GetString("PORTEE")
               Else
                  objMatT.Portee = Nothing
               End If

               If _dr("BRUIT") IsNot DBNull.Value Then
                  objMatT.Bruit = _dr.GetString("BRUIT")
               Else
                  objMatT.Bruit = Nothing
               End If

               If _dr("DEBIT") IsNot DBNull.Value Then
                  objMatT.Debit = _dr.GetString("DEBIT")
               Else
                  objMatT.Debit = Nothing
               End If

               If _dr("VITESSE_MAX") IsNot DBNull.Value Then
                  ' VITESSE_MAX feeds VitesseMaxi.
                  objMatT.VitesseMaxi = _dr.GetString("VITESSE_MAX")
               Else
                  objMatT.VitesseMaxi = Nothing
               End If

               If _dr("PUISSANCE") IsNot DBNull.Value Then
                  ' PUISSANCE closes this run of text specifications. The fields that follow are
                  ' read with GetBoolean instead.
                  objMatT.Puissance = _dr.GetString("PUISSANCE")
               Else
                  objMatT.Puissance = Nothing
               End If

               ' From here on, equipment flags default to False on NULL, so "unknown" and "absent"
               ' read the same.
               If _dr("MARCHE_AVANT") IsNot DBNull.Value Then
                  ' Every column from MARCHE_AVANT to ETANCHE is read with GetBoolean, so each
                  ' one's stored type must convert to a boolean, or the load raises an exception
                  ' for the caller.
                  objMatT.MarcheAvant = _dr.GetBoolean("MARCHE_AVANT")
               Else
                  ' MarcheAvant and MarcheArriere are independent flags, so both may load as True
                  ' or both as False.
                  objMatT.MarcheAvant = False
               End If

               If _dr("MARCHE_ARRIERE") IsNot DBNull.Value Then
                  objMatT.MarcheArriere = _dr.GetBoolean("MARCHE_ARRIERE")
               Else
                  objMatT.MarcheArriere = False
               End If

               If _dr("TELECOMMANDE") IsNot DBNull.Value Then
                  objMatT.Telecommande = _dr.GetBoolean("TELECOMMANDE")
               Else
                  objMatT.Telecommande = False
               End If

               If _dr("ROUE") IsNot DBNull.Value Then
                  ' ROUE and CHENILLE are separate flags, and nothing here stops both from being
                  ' True on the same item.
                  objMatT.Roue = _dr.GetBoolean("ROUE")
               Else
                  objMatT.Roue = False
               End If

               If _dr("CHENILLE") IsNot DBNull.Value Then
                  objMatT.Chenille = _dr.GetBoolean("CHENILLE")
               Else
                  objMatT.Chenille = False
               End If

               If _dr("LUMIERE") IsNot DBNull.Value Then
                  objMatT.Lumiere = _dr.GetBoolean("LUMIERE")
               Else
                  objMatT.Lumiere = False
               End If

               If _dr("HOMOLOGUER") IsNot DBNull.Value Then
                  objMatT.Homologuer = _dr.GetBoolean("HOMOLOGUER")
               Else
                  objMatT.Homologuer = False
               End If

               If _dr("TRACTER") IsNot DBNull.Value Then
                  objMatT.Tracter = _dr.GetBoolean("TRACTER")
               Else
                  objMatT.Tracter = False
               End If

               If _dr("AUTOPORTER") IsNot DBNull.Value Then
                  objMatT.Autoporter = _dr.GetBoolean("AUTOPORTER")
               Else
                  objMatT.Autoporter = False
               End If

               If _dr("CAMERA") IsNot DBNull.Value Then
                  ' Camera, GPS tracker and RFID chip are independent flags, each False on NULL.
                  objMatT.Camera = _dr.GetBoolean("CAMERA")
               Else
                  objMatT.Camera = False
               End If

               If _dr("TRACEUR_GPS") IsNot DBNull.Value Then
                  objMatT.TraceurGPS = _dr.GetBoolean("TRACEUR_GPS")
               Else
                  objMatT.TraceurGPS = False
               End If

               If _dr("PUCE_RFID") IsNot DBNull.Value Then
                  objMatT.PuceRFID = _dr.GetBoolean("PUCE_RFID")
               Else
                  objMatT.PuceRFID = False
               End If

               If _dr("AVERTISSEUR_SONOR") IsNot DBNull.Value Then
                  objMatT.AvertisseurSonor = _dr.GetBoolean("AVERTISSEUR_SONOR")
               Else
                  objMatT.AvertisseurSonor = False
               End If

               If _dr("LASER") IsNot DBNull.Value Then
                  objMatT.Laser = _dr.GetBoolean("LASER")
               Else
                  objMatT.Laser = False
               End If

               If _dr("PRISE_FORCE_AV") IsNot DBNull.Value Then
                  ' The front and rear power take-off flags are read separately, so either one can
                  ' be set without the other.
                  objMatT.PriseForceAvant = _dr.GetBoolean("PRISE_FORCE_AV")
               Else
                  objMatT.PriseForceAvant = False
               End If

               If _dr("PRISE_FORCE_AR") IsNot DBNull.Value Then
                  objMatT.PriseForceArriere = _dr.GetBoolean("PRISE_FORCE_AR")
               Else
                  objMatT.PriseForceArriere = False
               End If

               If _dr("CABINE") IsNot DBNull.Value Then
                  objMatT.Cabine = _dr.GetBoolean("CABINE")
               Else
                  objMatT.Cabine = False
               End If

               If _dr("FRIGORIFIQUE") IsNot DBNull.Value Then
                  objMatT.Frigorifique = _dr.GetBoolean("FRIGORIFIQUE")
               Else
                  objMatT.Frigorifique = False
               End If

               If _dr("CLIMATISATION") IsNot DBNull.Value Then
                  ' Air conditioning and heating are independent flags.
                  objMatT.Climatisation = _dr.GetBoolean("CLIMATISATION")
               Else
                  objMatT.Climatisation = False
               End If

               If _dr("CHAUFFAGE") IsNot DBNull.Value Then
                  objMatT.Chauffage = _dr.GetBoolean("CHAUFFAGE")
               Else
                  objMatT.Chauffage = False
               End If

               If _dr("ARCEAU_SECU") IsNot DBNull.Value Then
                  ' ARCEAU_SECU feeds ArceauSecurite.
                  objMatT.ArceauSecurite = _dr.GetBoolean("ARCEAU_SECU")
               Else
                  objMatT.ArceauSecurite = False
               End If

               If _dr("TREUIL") IsNot DBNull.Value Then
                  objMatT.Treuil = _dr.GetBoolean("TREUIL")
               Else
                  objMatT.Treuil = False
               End If

               If _dr("ISOLATION") IsNot DBNull.Value Then
                  objMatT.Isolation = _dr.GetBoolean("ISOLATION")
               Else
                  objMatT.Isolation = False
               End If

               If _dr("ETANCHE") IsNot DBNull.Value Then
                  ' ETANCHE is the last flag of this block.
                  objMatT.Etanche = _dr.GetBoolean("ETANCHE")
               Else
                  objMatT.Etanche = False
               End If


               If _dr("ROUE_MOTRICE") IsNot DBNull.Value Then
                  ' After the flags, the row switches back to text specifications with Nothing on
                  ' NULL.
                  objMatT.RoueMotrice = _dr.GetString("ROUE_MOTRICE")
               Else
                  objMatT.RoueMotrice = Nothing
               End If

               If _dr("ROUE_DIRECTRICE") IsNot DBNull.Value Then
                  objMatT.RoueDirectrice = _dr.GetString("ROUE_DIRECTRICE")
               Else
                  objMatT.RoueDirectrice = Nothing
               End If

               ' ESSIEU and EMPATTEMENT are free text, so axle counts or lengths are not parsed.
               If _dr("ESSIEU") IsNot DBNull.Value Then
                  objMatT.Essieu = _dr.GetString("ESSIEU")
               Else
                  objMatT.Essieu = Nothing
               End If

               If _dr("EMPATTEMENT") IsNot DBNull.Value Then
                  objMatT.Empattement = _dr.GetString("EMPATTEMENT")
               Else
                  objMatT.Empattement = Nothing
               End If

               If _dr("CHASSIS") IsNot DBNull.Value Then
                  objMatT.Chassis = _dr.GetString("CHASSIS")
               Else
                  objMatT.Chassis = Nothing
               End If

               If _dr("FREIN") IsNot DBNull.Value Then
                  ' The column FREIN is singular while the property Freins is plural; the value is
                  ' copied unchanged.
                  objMatT.Freins = _dr.GetString("FREIN")
               Else
                  objMatT.Freins = Nothing
               End If

               If _dr("LARGEUR_TRAVAIL") IsNot DBNull.Value Then
                  objMatT.LargeurTravail = _dr.GetString("LARGEUR_TRAVAIL")
               Else
                  objMatT.LargeurTravail = Nothing
               End If

               If _dr("HAUTEUR_TRAVAIL") IsNot DBNull.Value Then
                  objMatT.HauteurTravail = _dr.GetString("HAUTEUR_TRAVAIL")
               Else
                  objMatT.HauteurTravail = Nothing
               End If

               If _dr("DIAMETRE_TRAVAIL") IsNot DBNull.Value Then
                  objMatT.DiametreTravail = _dr.GetString("DIAMETRE_TRAVAIL")
               Else
                  objMatT.DiametreTravail = Nothing
               End If

               If _dr("DIMENSION_REPLIER") IsNot DBNull.Value Then
                  ' DIMENSION_REPLIER is kept apart from the other dimension fields and is not
                  ' derived from them.
                  objMatT.DimensionReplier = _dr.GetString("DIMENSION_REPLIER")
               Else
                  objMatT.DimensionReplier = Nothing
               End If

               If _dr("TRANSMISSION") IsNot DBNull.Value Then
                  objMatT.Transmission = _dr.GetString("TRANSMISSION")
               Else
                  objMatT.Transmission = Nothing
               End If

               If _dr("GARDE_SOL") IsNot DBNull.Value Then
                  objMatT.GardeAuSol = _dr.GetString("GARDE_SOL")
               Else
                  objMatT.GardeAuSol = Nothing
               End If

               If _dr("SUSPENSION") IsNot DBNull.Value Then
                  objMatT.Suspension = _dr.GetString("SUSPENSION")
               Else
                  objMatT.Suspension = Nothing
               End If

               If _dr("DENT_COUTEAU") IsNot DBNull.Value Then
                  ' DENT_COUTEAU feeds DentCouteaux.
                  objMatT.DentCouteaux = _dr.GetString("DENT_COUTEAU")
               Else
                  objMatT.DentCouteaux = Nothing
               End If

               If _dr("PORTE") IsNot DBNull.Value Then
                  objMatT.Porte = _dr.GetString("PORTE")
               Else
                  objMatT.Porte = Nothing
               End If

               If _dr("ATTELAGE") IsNot DBNull.Value Then
                  objMatT.Attelage = _dr.GetString("ATTELAGE")
               Else
                  objMatT.Attelage = Nothing
               End If

               If _dr("CONTENANCE") IsNot DBNull.Value Then
                  objMatT.Contenance = _dr.GetString("CONTENANCE")
               Else
                  objMatT.Contenance = Nothing
               End If

               If _dr("CYLINDREE") IsNot DBNull.Value Then
                  ' Engine displacement is text, so "1.6 L" and "1600" both load as written.
                  objMatT.Cylindree = _dr.GetString("CYLINDREE")
               Else
                  objMatT.Cylindree = Nothing
               End If

               If _dr("MOTEUR") IsNot DBNull.Value Then
                  objMatT.Moteur = _dr.GetString("MOTEUR")
               Else
                  objMatT.Moteur = Nothing
               End If

               If _dr("CARBURANT") IsNot DBNull.Value Then
                  ' Fuel is stored as text, not as a flag or a code.
                  objMatT.Carburant = _dr.GetString("CARBURANT")
               Else
                  objMatT.Carburant = Nothing
               End If

               If _dr("DEPORT") IsNot DBNull.Value Then
                  objMatT.Deport = _dr.GetString("DEPORT")
               Else
                  objMatT.Deport = Nothing
               End If

               If _dr("INCLINAISON") IsNot DBNull.Value Then
                  objMatT.Inclinaison = _dr.GetString("INCLINAISON")
               Else
                  objMatT.Inclinaison = Nothing
               End If

               If _dr("PRECISION") IsNot DBNull.Value Then
                  ' PRECISION feeds Precision as plain text.
                  objMatT.Precision = _dr.GetString("PRECISION")
               Else
                  objMatT.Precision = Nothing
               End If

               If _dr("BENNAGE") IsNot DBNull.Value Then
                  objMatT.Bennage = _dr.GetString("BENNAGE")
               Else
                  objMatT.Bennage = Nothing
               End If

               If _dr("PRESSION") IsNot DBNull.Value Then
                  objMatT.Pression = _dr.GetString("PRESSION")
               Else
                  objMatT.Pression = Nothing
               End If

               If _dr("EFFORT_RELEVAGE") IsNot DBNull.Value Then
                  ' EFFORT_RELEVAGE is read independently of the lifting capacities above.
                  objMatT.EffortRelevage = _dr.GetString("EFFORT_RELEVAGE")
               Else
                  objMatT.EffortRelevage = Nothing
               End If

               If _dr("SURFACE") IsNot DBNull.Value Then
                  objMatT.Surface = _dr.GetString("SURFACE")
               Else
                  objMatT.Surface = Nothing
               End If

               If _dr("NACELLE") IsNot DBNull.Value Then
                  objMatT.Nacelle = _dr.GetString("NACELLE")
               Else
                  objMatT.Nacelle = Nothing
               End If

               If _dr("VITESSE_ROTATION") IsNot DBNull.Value Then
                  objMatT.VitesseRotation = _dr.GetString("VITESSE_ROTATION")
               Else
                  objMatT.VitesseRotation = Nothing
               End If

               If _dr("POSITION") IsNot DBNull.Value Then
                  objMatT.Position = _dr.GetString("POSITION")
               Else
                  objMatT.Position = Nothing
               End If

               If _dr("STRUCTURE") IsNot DBNull.Value Then
                  ' The column STRUCTURE is loaded into StructureItem.
                  objMatT.StructureItem = _dr.GetString("STRUCTURE")
               Else
                  objMatT.StructureItem = Nothing
               End If

               If _dr("VOLTAGE") IsNot DBNull.Value Then
                  ' Voltage and amperage are separate text fields, so no power figure is computed
                  ' from them.
                  objMatT.Voltage = _dr.GetString("VOLTAGE")
               Else
                  objMatT.Voltage = Nothing
               End If

               If _dr("AMPERAGE") IsNot DBNull.Value Then
                  objMatT.Amperage = _dr.GetString("AMPERAGE")
               Else
                  objMatT.Amperage = Nothing
               End If

               If _dr("COUPLE") IsNot DBNull.Value Then
                  objMatT.Couple = _dr.GetString("COUPLE")
               Else
                  objMatT.Couple = Nothing
               End If

               If _dr("TEMPERATURE") IsNot DBNull.Value Then
                  objMatT.Temperature = _dr.GetString("TEMPERATURE")
               Else
                  objMatT.Temperature = Nothing
               End If

               If _dr("PUISSANCE_REQUIS") IsNot DBNull.Value Then
                  ' Required power and supplied power are loaded independently. Nothing compares
                  ' one against the other.
                  objMatT.PuissanceRequise = _dr.GetString("PUISSANCE_REQUIS")
               Else
                  objMatT.PuissanceRequise = Nothing
               End If

               If _dr("PUISSANCE_FOURNI") IsNot DBNull.Value Then
                  objMatT.PuissanceFournie = _dr.GetString("PUISSANCE_FOURNI")
               Else
                  objMatT.PuissanceFournie = Nothing
               End If

               If _dr("PALIER") IsNot DBNull.Value Then
                  objMatT.Palier = _dr.GetString("PALIER")
               Else
                  objMatT.Palier = Nothing
               End If

               If _dr("MATIERE") IsNot DBNull.Value Then
                  ' MATIERE is the last text field before the second block of flags.
                  objMatT.Matiere = _dr.GetString("MATIERE")
               Else
                  objMatT.Matiere = Nothing
               End If

               ' These flags follow the same rule as the earlier ones: NULL becomes False.
               If _dr("DECAPOTABLE") IsNot DBNull.Value Then
                  ' Decapotable starts a second run of GetBoolean flags, running to RADIO, with
                  ' the same NULL-to-False rule.
                  objMatT.Decapotable = _dr.GetBoolean("DECAPOTABLE")
               Else
                  objMatT.Decapotable = False
               End If

               If _dr("POSSIBILITE_CHAUFFEUR") IsNot DBNull.Value Then
                  ' POSSIBILITE_CHAUFFEUR feeds PossibiliteChauffeur.
                  objMatT.PossibiliteChauffeur = _dr.GetBoolean("POSSIBILITE_CHAUFFEUR")
               Else
                  objMatT.PossibiliteChauffeur = False
               End If

               If _dr("SANITAIRE") IsNot DBNull.Value Then
                  objMatT.Sanitaire = _dr.GetBoolean("SANITAIRE")
               Else
                  objMatT.Sanitaire = False
               End If

               If _dr("DOUCHE") IsNot DBNull.Value Then
                  objMatT.Douche = _dr.GetBoolean("DOUCHE")
               Else
                  objMatT.Douche = False
               End If

               If _dr("DOUCHE_PONT") IsNot DBNull.Value Then
                  ' DOUCHE_PONT feeds DouchedePont. It is separate from Douche above, so a row may
                  ' set one without the other.
                  objMatT.DouchedePont = _dr.GetBoolean("DOUCHE_PONT")
               Else
                  objMatT.DouchedePont = False
               End If

               If _dr("SALLE_EAU") IsNot DBNull.Value Then
                  objMatT.SalleEau = _dr.GetBoolean("SALLE_EAU")
               Else
                  objMatT.SalleEau = False
               End If

               If _dr("EAU_FROIDE") IsNot DBNull.Value Then
                  ' Cold and hot water are independent flags.
                  objMatT.EauFroide = _dr.GetBoolean("EAU_FROIDE")
               Else
                  objMatT.EauFroide = False
               End If

               If _dr("EAU_CHAUDE") IsNot DBNull.Value Then
                  objMatT.EauChaude = _dr.GetBoolean("EAU_CHAUDE")
               Else
                  objMatT.EauChaude = False
               End If

               If _dr("BAIN_SOLEIL_AV") IsNot DBNull.Value Then
                  ' The front and rear sun pads load separately.
                  objMatT.BainSoleilAvant = _dr.GetBoolean("BAIN_SOLEIL_AV")
               Else
                  objMatT.BainSoleilAvant = False
               End If

               If _dr("BAIN_SOLEIL_AR") IsNot DBNull.Value Then
                  objMatT.BainSoleilArriere = _dr.GetBoolean("BAIN_SOLEIL_AR")
               Else
                  objMatT.BainSoleilArriere = False
               End If

               If _dr("ASSISTANCE_ELEC") IsNot DBNull.Value Then
                  objMatT.AssistanceElectrique = _dr.GetBoolean("ASSISTANCE_ELEC")
               Else
                  objMatT.AssistanceElectrique = False
               End If

               If _dr("SONDEUR") IsNot DBNull.Value Then
                  objMatT.Sondeur = _dr.GetBoolean("SONDEUR")
               Else
                  objMatT.Sondeur = False
               End If

               If _dr("ECHELLE_BAIN") IsNot DBNull.Value Then
                  objMatT.EchelleBain = _dr.GetBoolean("ECHELLE_BAIN")
               Else
                  objMatT.EchelleBain = False
               End If

               If _dr("PILOTE_AUTO") IsNot DBNull.Value Then
                  objMatT.PiloteAutomatique = _dr.GetBoolean("PILOTE_AUTO")
               Else
                  objMatT.PiloteAutomatique = False
               End If

               If _dr("TAUD_SOLEIL") IsNot DBNull.Value Then
                  objMatT.TaudDeSoleil = _dr.GetBoolean("TAUD_SOLEIL")
               Else
                  objMatT.TaudDeSoleil = False
               End If

               If _dr("VHF") IsNot DBNull.Value Then
                  ' VHF is a plain flag, False on NULL.
                  objMatT.VHF = _dr.GetBoolean("VHF")
               Else
                  objMatT.VHF = False
               End If

               If _dr("PRISE_220V") IsNot DBNull.Value Then
                  objMatT.Prise220V = _dr.GetBoolean("PRISE_220V")
               Else
                  objMatT.Prise220V = False
               End If

               If _dr("RADIO") IsNot DBNull.Value Then
                  ' RADIO ends the second flag block.
                  objMatT.Radio = _dr.GetBoolean("RADIO")
               Else
                  objMatT.Radio = False
               End If

               If _dr("VOLUME") IsNot DBNull.Value Then
                  ' VOLUME goes back to text with Nothing on NULL.
                  objMatT.Volume = _dr.GetString("VOLUME")
               Else
                  objMatT.Volume = Nothing
               End If

               If _dr("GROUPE") IsNot DBNull.Value Then
                  objMatT.Groupe = _dr.GetString("GROUPE")
               Else
                  objMatT.Groupe = Nothing
               End If

               If _dr("BOITE_VITESSE") IsNot DBNull.Value Then
                  objMatT.BoiteVitesse = _dr.GetString("BOITE_VITESSE")
               Else
                  objMatT.BoiteVitesse = Nothing
               End If

               If _dr("PNEU_AV") IsNot DBNull.Value Then
                  ' The front and rear tyres are separate text fields, so a mixed fitting such as
                  ' two sizes loads as two strings.
                  objMatT.PneuAvant = _dr.GetString("PNEU_AV")
               Else
                  objMatT.PneuAvant = Nothing
               End If

               If _dr("PNEU_AR") IsNot DBNull.Value Then
                  objMatT.PneuArriere = _dr.GetString("PNEU_AR")
               Else
                  objMatT.PneuArriere = Nothing
               End If

               If _dr("NB_PLACE") IsNot DBNull.Value Then
                  ' NB_PLACE and NB_PLACE_ASSISE are separate text fields, and neither is checked
                  ' against the other.
                  objMatT.NbPlace = _dr.GetString("NB_PLACE")
               Else
                  objMatT.NbPlace = Nothing
               End If

               If _dr("NB_PLACE_ASSISE") IsNot DBNull.Value Then
                  objMatT.NbPlaceAssise = _dr.GetString("NB_PLACE_ASSISE")
               Else
                  objMatT.NbPlaceAssise = Nothing
               End If

               If _dr("TPS_0_100KMH") IsNot DBNull.Value Then
                  ' TPS_0_100KMH is kept as text, so "8,5" stays a string and no unit is attached.
                  objMatT.Temps0a100kmh = _dr.GetString("TPS_0_100KMH")
               Else
                  objMatT.Temps0a100kmh = Nothing
               End If

               If _dr("TPS_KM_DA") IsNot DBNull.Value Then
                  ' TPS_KM_DA feeds Temps1000mDA.
                  objMatT.Temps1000mDA = _dr.GetString("TPS_KM_DA")
               Else
                  objMatT.Temps1000mDA = Nothing
               End If

               If _dr("UTILISATION") IsNot DBNull.Value Then
                  objMatT.Utilisation = _dr.GetString("UTILISATION")
               Else
                  objMatT.Utilisation = Nothing
               End If

               If _dr("CATEGORIE") IsNot DBNull.Value Then
                  objMatT.Categorie = _dr.GetString("CATEGORIE")
               Else
                  objMatT.Categorie = Nothing
               End If

               If _dr("DISCIPLINE") IsNot DBNull.Value Then
                  objMatT.Discipline = _dr.GetString("DISCIPLINE")
               Else
                  objMatT.Discipline = Nothing
               End If

               If _dr("DIMENSION") IsNot DBNull.Value Then
                  objMatT.Dimension = _dr.GetString("DIMENSION")
               Else
                  objMatT.Dimension = Nothing
               End If

               If _dr("TAILLE") IsNot DBNull.Value Then
                  objMatT.Taille = _dr.GetString("TAILLE")
               Else
                  objMatT.Taille = Nothing
               End If

               If _dr("AGE") IsNot DBNull.Value Then
                  ' AGE is read as stored text. It is not computed from ANNEE above.
                  objMatT.Age = _dr.GetString("AGE")
               Else
                  objMatT.Age = Nothing
               End If

               If _dr("CAPACITE") IsNot DBNull.Value Then
                  ' CAPACITE is its own field, apart from CAPACITE_RESERVOIR, CAPACITE_BENNE and
                  ' the lifting capacities.
                  objMatT.Capacite = _dr.GetString("CAPACITE")
               Else
                  objMatT.Capacite = Nothing
               End If

               If _dr("NB_COUCHAGE") IsNot DBNull.Value Then
                  objMatT.NbCouchage = _dr.GetString("NB_COUCHAGE")
               Else
                  objMatT.NbCouchage = Nothing
               End If

               If _dr("MOTEUR_MARQUE") IsNot DBNull.Value Then
                  ' MOTEUR_MARQUE feeds MarqueMoteur, which is kept apart from the item brand read
                  ' from MARQUE.
                  objMatT.MarqueMoteur = _dr.GetString("MOTEUR_MARQUE")
               Else
                  objMatT.MarqueMoteur = Nothing
               End If

               If _dr("MOTEUR_PUISSANCE_CV") IsNot DBNull.Value Then
                  ' MOTEUR_PUISSANCE_CV is text, separate from PUISSANCE, so the two powers are
                  ' not reconciled.
                  objMatT.PuissanceMoteurCV = _dr.GetString("MOTEUR_PUISSANCE_CV")
               Else
                  objMatT.PuissanceMoteurCV = Nothing
               End If

               If _dr("PALMARES") IsNot DBNull.Value Then
                  objMatT.Palmares = _dr.GetString("PALMARES")
               Else
                  objMatT.Palmares = Nothing
               End If

               If _dr("TIRANT_EAU") IsNot DBNull.Value Then
                  objMatT.TirantEau = _dr.GetString("TIRANT_EAU")
               Else
                  objMatT.TirantEau = Nothing
               End If

               If _dr("COULEUR") IsNot DBNull.Value Then
                  ' COULEUR is free text.
                  objMatT.Couleur = _dr.GetString("COULEUR")
               Else
                  objMatT.Couleur = Nothing
               End If

               If _dr("COFFRE") IsNot DBNull.Value Then
                  objMatT.Coffre = _dr.GetString("COFFRE")
               Else
                  objMatT.Coffre = Nothing
               End If

               If _dr("EQUIPEMENT_COMPLEMENT") IsNot DBNull.Value Then
                  objMatT.EquipementComplement = _dr.GetString("EQUIPEMENT_COMPLEMENT")
               Else
                  objMatT.EquipementComplement = Nothing
               End If

               If _dr("FINITION") IsNot DBNull.Value Then
                  objMatT.Finition = _dr.GetString("FINITION")
               Else
                  objMatT.Finition = Nothing
               End If

               If _dr("CONNECTIQUE") IsNot DBNull.Value Then
                  ' CONNECTIQUE feeds ConnectiqueProtocole.
                  objMatT.ConnectiqueProtocole = _dr.GetString("CONNECTIQUE")
               Else
                  objMatT.ConnectiqueProtocole = Nothing
               End If

               If _dr("AMPLIFICATION") IsNot DBNull.Value Then
                  objMatT.Amplification = _dr.GetString("AMPLIFICATION")
               Else
                  objMatT.Amplification = Nothing
               End If

               If _dr("EFFET") IsNot DBNull.Value Then
                  ' The column EFFET is loaded into the property Effets.
                  objMatT.Effets = _dr.GetString("EFFET")
               Else
                  objMatT.Effets = Nothing
               End If

               If _dr("ALIMENTATION") IsNot DBNull.Value Then
                  objMatT.Alimentation = _dr.GetString("ALIMENTATION")
               Else
                  objMatT.Alimentation = Nothing
               End If

               If _dr("COMPOSITION_PACK") IsNot DBNull.Value Then
                  objMatT.CompositionPack = _dr.GetString("COMPOSITION_PACK")
               Else
                  objMatT.CompositionPack = Nothing
               End If

               If _dr("CLASSEMENT_FEU") IsNot DBNull.Value Then
                  ' CLASSEMENT_FEU is kept as text, so any rating code is copied unchanged.
                  objMatT.ClassementFeu = _dr.GetString("CLASSEMENT_FEU")
               Else
                  objMatT.ClassementFeu = Nothing
               End If

               ' Prices are Decimal and a NULL reads as 0, so a zero price can mean either unset
               ' or free.
               If _dr("TARIF_ACHAT") IsNot DBNull.Value Then
                  ' GetDecimal keeps prices exact, so a purchase price of 1234.56 loads with both
                  ' decimals and no floating-point rounding.
                  objMatT.TarifAchat = _dr.GetDecimal("TARIF_ACHAT")
               Else
                  objMatT.TarifAchat = 0
               End If

               If _dr("TARIF_VENTE_CONSEIL") IsNot DBNull.Value Then
                  ' The recommended sale price is loaded independently of the purchase price, so
                  ' no margin is computed here.
                  objMatT.TarifVenteConseille = _dr.GetDecimal("TARIF_VENTE_CONSEIL")
               Else
                  objMatT.TarifVenteConseille = 0
               End If

               ' No ordering between TarifVenteMini and TarifVenteConseille is enforced; both are
               ' copied as stored.
               If _dr("TARIF_VENTE_MINI") IsNot DBNull.Value Then
                  ' For example, TARIF_VENTE_MINI 120 with TARIF_VENTE_CONSEIL 100 loads as 120
                  ' and 100, unchanged.
                  objMatT.TarifVenteMini = _dr.GetDecimal("TARIF_VENTE_MINI")
               Else
                  ' A NULL minimum price gives 0, which reads the same as a minimum of zero.
                  objMatT.TarifVenteMini = 0
               End If

               ' The date is read as text and parsed by CDate using the current culture. The same
               ' day-month string can therefore give a different date under a month-first culture.
               ' Text that does not parse raises an exception for the caller. A NULL
               ' assigns Nothing, the default of the property's type.
               If _dr("DATE_DISPO_VENTE") IsNot DBNull.Value Then
                  ' This date arrives through GetString and CDate rather than GetDateTime, so the
                  ' stored text must be in a form CDate accepts under the process culture.
                  objMatT.DateDisponibiliteVente = CDate(_dr.GetString("DATE_DISPO_VENTE"))
               Else
                  objMatT.DateDisponibiliteVente = Nothing
               End If

               If _dr("ACC_VENTE_FOURNI") IsNot DBNull.Value Then
                  ' ACC_VENTE_FOURNI feeds AccessoireFourniVente as a single text value.
                  objMatT.AccessoireFourniVente = _dr.GetString("ACC_VENTE_FOURNI")
               Else
                  objMatT.AccessoireFourniVente = Nothing
               End If

               If _dr("REMARQUE_VENTE") IsNot DBNull.Value Then
                  objMatT.RemarqueVente = _dr.GetString("REMARQUE_VENTE")
               Else
                  objMatT.RemarqueVente = Nothing
               End If

               ' The plain, RTF and HTML descriptions are loaded independently; nothing here keeps
               ' them in step with each other.
               If _dr("DESCRIPTIF_TEXT_BRUT") IsNot DBNull.Value Then
                  ' Unlike DESCRIPTION_COURTE and DESCRIPTION_LONGUE earlier, which default to
                  ' String.Empty, these three descriptive texts default to Nothing.
                  objMatT.DescriptifEnTextBrut = _dr.GetString("DESCRIPTIF_TEXT_BRUT")
               Else
                  objMatT.DescriptifEnTextBrut = Nothing
               End If

               If _dr("DESCRIPTIF_TEXT_RTF") IsNot DBNull.Value Then
                  ' The RTF text is copied as stored. It is not parsed or converted to the plain
                  ' or HTML form.
                  objMatT.DescriptifEnTextRtf = _dr.GetString("DESCRIPTIF_TEXT_RTF")
               Else
                  objMatT.DescriptifEnTextRtf = Nothing
               End If

               If _dr("DESCRIPTIF_TEXT_HTML") IsNot DBNull.Value Then
                  ' The HTML text is copied unchanged, with no markup parsed or rewritten during
                  ' loading.
                  objMatT.DescriptifEnTextHtml = _dr.GetString("DESCRIPTIF_TEXT_HTML")
               Else
                  objMatT.DescriptifEnTextHtml = Nothing
               End If

               ' A NULL here means the item is treated as not published, since it defaults to
               ' False.
               If _dr("PUBLIER_INTERNET") IsNot DBNull.Value Then
                  objMatT.PublierSurInternet = _dr.GetBoolean("PUBLIER_INTERNET")
               Else
                  objMatT.PublierSurInternet = False
               End If

               If _dr("EQUIPEMENT_SECOURS") IsNot DBNull.Value Then
                  ' EQUIPEMENT_SECOURS starts the last run of flags, each False on NULL.
                  objMatT.EquipementDeSecours = _dr.GetBoolean("EQUIPEMENT_SECOURS")
               Else
                  objMatT.EquipementDeSecours = False
               End If

               If _dr("EQUIPEMENT_INCENDIE") IsNot DBNull.Value Then
                  objMatT.EquipementIncendie = _dr.GetBoolean("EQUIPEMENT_INCENDIE")
               Else
                  objMatT.EquipementIncendie = False
               End If

               If _dr("EQUIPEMENT_RANGEMENT") IsNot DBNull.Value Then
                  ' EQUIPEMENT_RANGEMENT feeds EquiperDeRangement.
                  objMatT.EquiperDeRangement = _dr.GetBoolean("EQUIPEMENT_RANGEMENT")
               Else
                  objMatT.EquiperDeRangement = False
               End If

               If _dr("BLINDAGE") IsNot DBNull.Value Then
                  objMatT.Blindage = _dr.GetBoolean("BLINDAGE")
               Else
                  objMatT.Blindage = False
               End If

               If _dr("ISOTHERME") IsNot DBNull.Value Then
                  objMatT.Isotherme = _dr.GetBoolean("ISOTHERME")
               Else
                  objMatT.Isotherme = False
               End If

               If _dr("ALIMENTAIRE") IsNot DBNull.Value Then
                  objMatT.Alimentaire = _dr.GetBoolean("ALIMENTAIRE")
               Else
                  objMatT.Alimentaire = False
               End If

               If _dr("DEMARREUR") IsNot DBNull.Value Then
                  ' DEMARREUR is the last flag before the final text fields.
                  objMatT.Demarreur = _dr.GetBoolean("DEMARREUR")
               Else
                  objMatT.Demarreur = False
               End If

               If _dr("TURBO") IsNot DBNull.Value Then
                  ' TURBO sits among flags but is read as text. A NULL gives Nothing, not False,
                  ' and a stored "1" stays the string "1".
                  objMatT.Turbo = _dr.GetString("TURBO")
               Else
                  objMatT.Turbo = Nothing
               End If

               If _dr("ENVERGURE") IsNot DBNull.Value Then
                  objMatT.Envergure = _dr.GetString("ENVERGURE")
               Else
                  objMatT.Envergure = Nothing
               End If

               If _dr("CHARGE_UTILE") IsNot DBNull.Value Then
                  objMatT.ChargeUtile = _dr.GetString("CHARGE_UTILE")
               Else
                  objMatT.ChargeUtile = Nothing
               End If

               If _dr("CHARGE_MAXI") IsNot DBNull.Value Then
                  ' Payload and maximum load are separate text fields, and neither is compared
                  ' with the other.
                  objMatT.ChargeMaxi = _dr.GetString("CHARGE_MAXI")
               Else
                  objMatT.ChargeMaxi = Nothing
               End If

               If _dr("FORCE_ARRACHEMENT") IsNot DBNull.Value Then
                  objMatT.ForceArrachement = _dr.GetString("FORCE_ARRACHEMENT")
               Else
                  objMatT.ForceArrachement = Nothing
               End If

               If _dr("RAYON_FOUILLE") IsNot DBNull.Value Then
                  objMatT.RayonFouille = _dr.GetString("RAYON_FOUILLE")
               Else
                  objMatT.RayonFouille = Nothing
               End If

               If _dr("REGIME_MOTEUR") IsNot DBNull.Value Then
                  ' REGIME_MOTEUR is text, so a range such as "1800-2200" loads as written.
                  objMatT.RegimeMoteur = _dr.GetString("REGIME_MOTEUR")
               Else
                  objMatT.RegimeMoteur = Nothing
               End If

               If _dr("BATTERIE") IsNot DBNull.Value Then
                  objMatT.Batterie = _dr.GetString("BATTERIE")
               Else
                  objMatT.Batterie = Nothing
               End If

               If _dr("DIMENSION_CHENILLE") IsNot DBNull.Value Then
                  objMatT.DimensionChenille = _dr.GetString("DIMENSION_CHENILLE")
               Else
                  objMatT.DimensionChenille = Nothing
               End If

               If _dr("DIMENSION_CABINE") IsNot DBNull.Value Then
                  objMatT.DimensionCabine = _dr.GetString("DIMENSION_CABINE")
               Else
                  objMatT.DimensionCabine = Nothing
               End If

               If _dr("RENDEMENT") IsNot DBNull.Value Then
                  objMatT.Rendement = _dr.GetString("RENDEMENT")
               Else
                  ' RENDEMENT is the last item column. The reads that follow fill the attached
                  ' TarifBaseItem.
                  objMatT.Rendement = Nothing
               End If

               '---- HERITAGE VERS OBJET "TARIF BASE ITEM" ----
               objMatT.TarifBaseItem.IdTarifsBaseItem = _dr.GetInt32("ID_TARIF_BASE")
               ' The tariff fields come from the same row as the item, so every row must carry the
               ' tariff columns. ID_TARIF_BASE above has no DBNull check, so an item without a
               ' matching tariff row fails the load. TarifBaseItem must already exist on a new
               ' MaterielTP for these assignments to run. The tariff's IdItem is read from the
               ' same ID_ITEM column as objMatT.IdItem, so the two always match.
               objMatT.TarifBaseItem.IdItem = _dr.GetInt32("ID_ITEM")

               ' Tier A rates run from half an hour up to a year. Each NULL becomes 0, so a zero
               ' rate cannot be told apart from a missing one. No ordering between durations is
               ' checked; a weekly rate may be stored below a daily one.
               If _dr("TARIF_DEMI_H_A") IsNot DBNull.Value Then
                  ' For example, TARIF_1J_A 40 with TARIF_2J_A NULL loads as 40 and 0. No missing
                  ' duration is filled in from a neighbouring one.
                  objMatT.TarifBaseItem.Tarif_DemiH_A = _dr.GetDecimal("TARIF_DEMI_H_A")
               Else
                  objMatT.TarifBaseItem.Tarif_DemiH_A = 0
               End If

               If _dr("TARIF_1H_A") IsNot DBNull.Value Then
                  ' The hourly rate is its own column. It is not derived by doubling the half-hour
                  ' rate.
                  objMatT.TarifBaseItem.Tarif_1H_A = _dr.GetDecimal("TARIF_1H_A")
               Else
                  objMatT.TarifBaseItem.Tarif_1H_A = 0
               End If

               If _dr("TARIF_DEMI_J_A") IsNot DBNull.Value Then
                  objMatT.TarifBaseItem.Tarif_DemiJ_A = _dr.GetDecimal("TARIF_DEMI_J_A")
               Else
                  objMatT.TarifBaseItem.Tarif_DemiJ_A = 0
               End If

               If _dr("TARIF_1J_A") IsNot DBNull.Value Then
                  ' The daily tier A rate is stored exactly as Decimal. No multiplication by day
                  ' count happens here.
                  objMatT.TarifBaseItem.Tarif_1J_A = _dr.GetDecimal("TARIF_1J_A")
               Else
                  objMatT.TarifBaseItem.Tarif_1J_A = 0
               End If

               If _dr("TARIF_2J_A") IsNot DBNull.Value Then
                  objMatT.TarifBaseItem.Tarif_2J_A = _dr.GetDecimal("TARIF_2J_A")
               Else
                  objMatT.TarifBaseItem.Tarif_2J_A = 0
               End If

               If _dr("TARIF_3J_A") IsNot DBNull.Value Then
                  objMatT.TarifBaseItem.Tarif_3J_A = _dr.GetDecimal("TARIF_3J_A")
               Else
                  objMatT.TarifBaseItem.Tarif_3J_A = 0
               End If

               If _dr("TARIF_4J_A") IsNot DBNull.Value Then
                  objMatT.TarifBaseItem.Tarif_4J_A = _dr.GetDecimal("TARIF_4J_A")
               Else
                  objMatT.TarifBaseItem.Tarif_4J_A = 0
               End If

               If _dr("TARIF_5J_A") IsNot DBNull.Value Then
                  objMatT.TarifBaseItem.Tarif_5J_A = _dr.GetDecimal("TARIF_5J_A")
               Else
                  objMatT.TarifBaseItem.Tarif_5J_A = 0
               End If

               If _dr("TARIF_WE_A") IsNot DBNull.Value Then
                  ' TARIF_WE_A feeds Tarif_Weekend_A. The weekend rate is read on its own, not
                  ' computed from the daily rates.
                  objMatT.TarifBaseItem.Tarif_Weekend_A = _dr.GetDecimal("TARIF_WE_A")
               Else
                  objMatT.TarifBaseItem.Tarif_Weekend_A = 0
               End If

               If _dr("TARIF_SEMAINE_A") IsNot DBNull.Value Then
                  objMatT.TarifBaseItem.Tarif_Semaine_A = _dr.GetDecimal("TARIF_SEMAINE_A")
               Else
                  objMatT.TarifBaseItem.Tarif_Semaine_A = 0
               End If

               If _dr("TARIF_MOIS_A") IsNot DBNull.Value Then
                  objMatT.TarifBaseItem.Tarif_Mois_A = _dr.GetDecimal("TARIF_MOIS_A")
               Else
                  objMatT.TarifBaseItem.Tarif_Mois_A = 0
               End If

               If _dr("TARIF_TRIMESTRE_A") IsNot DBNull.Value Then
                  objMatT.TarifBaseItem.Tarif_Trimestre_A = _dr.GetDecimal("TARIF_TRIMESTRE_A")
               Else
                  objMatT.TarifBaseItem.Tarif_Trimestre_A = 0
               End If

               If _dr("TARIF_ANNEE_A") IsNot DBNull.Value Then
                  ' The yearly rate is the last tier A field.
                  objMatT.TarifBaseItem.Tarif_Annee_A = _dr.GetDecimal("TARIF_ANNEE_A")
               Else
                  objMatT.TarifBaseItem.Tarif_Annee_A = 0
               End If
               '........Tarifs non contractuels........................


               If _dr("TARIF_DEMI_H_B") IsNot DBNull.Value Then
                  ' Tier B mirrors tier A column for column under the _B suffix, with the same 0
                  ' default on NULL.
                  objMatT.TarifBaseItem.Tarif_DemiH_B = _dr.GetDecimal("TARIF_DEMI_H_B")
               Else
                  ' A NULL tier B half-hour rate gives 0, whatever tier A holds for the same
                  ' duration.
                  objMatT.TarifBaseItem.Tarif_DemiH_B = 0
               End If

               If _dr("TARIF_1H_B") IsNot DBNull.Value Then
                  objMatT.TarifBaseItem.Tarif_1H_B = _dr.GetDecimal("TARIF_1H_B")
               Else
                  objMatT.TarifBaseItem.Tarif_1H_B = 0
               End If

               If _dr("TARIF_DEMI_J_B") IsNot DBNull.Value Then
                  objMatT.TarifBaseItem.Tarif_DemiJ_B = _dr.GetDecimal("TARIF_DEMI_J_B")
               Else
                  objMatT.TarifBaseItem.Tarif_DemiJ_B = 0
               End If

               If _dr("TARIF_1J_B") IsNot DBNull.Value Then
                  ' Tier B day rates do not depend on tier A: TARIF_1J_A 40 and TARIF_1J_B 35 load
                  ' as 40 and 35.
                  objMatT.TarifBaseItem.Tarif_1J_B = _dr.GetDecimal("TARIF_1J_B")
               Else
                  objMatT.TarifBaseItem.Tarif_1J_B = 0
               End If

               If _dr("TARIF_2J_B") IsNot DBNull.Value Then
                  objMatT.TarifBaseItem.Tarif_2J_B = _dr.GetDecimal("TARIF_2J_B")
               Else
                  objMatT.TarifBaseItem.Tarif_2J_B = 0
               End If

               If _dr("TARIF_3J_B") IsNot DBNull.Value Then
                  objMatT.TarifBaseItem.Tarif_3J_B = _dr.GetDecimal("TARIF_3J_B")
               Else
                  objMatT.TarifBaseItem.Tarif_3J_B = 0
               End If

               If _dr("TARIF_4J_B") IsNot DBNull.Value Then
                  objMatT.TarifBaseItem.Tarif_4J_B = _dr.GetDecimal("TARIF_4J_B")
               Else
                  objMatT.TarifBaseItem.Tarif_4J_B = 0
               End If

               If _dr("TARIF_5J_B") IsNot DBNull.Value Then
                  objMatT.TarifBaseItem.Tarif_5J_B = _dr.GetDecimal("TARIF_5J_B")
               Else
                  objMatT.TarifBaseItem.Tarif_5J_B = 0
               End If

               If _dr("TARIF_WE_B") IsNot DBNull.Value Then
                  ' TARIF_WE_B feeds Tarif_Weekend_B.
                  objMatT.TarifBaseItem.Tarif_Weekend_B = _dr.GetDecimal("TARIF_WE_B")
               Else
                  objMatT.TarifBaseItem.Tarif_Weekend_B = 0
               End If

               If _dr("TARIF_SEMAINE_B") IsNot DBNull.Value Then
                  objMatT.TarifBaseItem.Tarif_Semaine_B = _dr.GetDecimal("TARIF_SEMAINE_B")
               Else
                  objMatT.TarifBaseItem.Tarif_Semaine_B = 0
               End If

               If _dr("TARIF_MOIS_B") IsNot DBNull.Value Then
                  objMatT.TarifBaseItem.Tarif_Mois_B = _dr.GetDecimal("TARIF_MOIS_B")
               Else
                  objMatT.TarifBaseItem.Tarif_Mois_B = 0
               End If

               If _dr("TARIF_TRIMESTRE_B") IsNot DBNull.Value Then
                  objMatT.TarifBaseItem.Tarif_Trimestre_B = _dr.GetDecimal("TARIF_TRIMESTRE_B")
               Else
                  objMatT.TarifBaseItem.Tarif_Trimestre_B = 0
               End If

               If _dr("TARIF_ANNEE_B") IsNot DBNull.Value Then
                  objMatT.TarifBaseItem.Tarif_Annee_B = _dr.GetDecimal("TARIF_ANNEE_B")
               Else
                  ' The yearly rate is the last tier B field.
                  objMatT.TarifBaseItem.Tarif_Annee_B = 0
               End If
               '..................................................
               '.............Tarifs contractuels...................

               If _dr("TARIF_DEMI_H_C") IsNot DBNull.Value Then
                  ' Tier C follows the same pattern under the _C suffix. The three tiers are
                  ' loaded independently, and no tier is derived from another.
                  objMatT.TarifBaseItem.Tarif_DemiH_C = _dr.GetDecimal("TARIF_DEMI_H_C")
               Else
                  ' A NULL tier C half-hour rate gives 0, as in the other tiers.
                  objMatT.TarifBaseItem.Tarif_DemiH_C = 0
               End If

               If _dr("TARIF_1H_C") IsNot DBNull.Value Then
                  objMatT.TarifBaseItem.Tarif_1H_C = _dr.GetDecimal("TARIF_1H_C")
               Else
                  objMatT.TarifBaseItem.Tarif_1H_C = 0
               End If

               If _dr("TARIF_DEMI_J_C") IsNot DBNull.Value Then
                  objMatT.TarifBaseItem.Tarif_DemiJ_C = _dr.GetDecimal("TARIF_DEMI_J_C")
               Else
                  objMatT.TarifBaseItem.Tarif_DemiJ_C = 0
               End If

               If _dr("TARIF_1J_C") IsNot DBNull.Value Then
                  ' Tier C daily rate: a stored 30 loads as 30, even when the tier A or tier B
                  ' daily rate for the same item is lower.
                  objMatT.TarifBaseItem.Tarif_1J_C = _dr.GetDecimal("TARIF_1J_C")
               Else
                  objMatT.TarifBaseItem.Tarif_1J_C = 0
               End If

               If _dr("TARIF_2J_C") IsNot DBNull.Value Then
                  objMatT.TarifBaseItem.Tarif_2J_C = _dr.GetDecimal("TARIF_2J_C")
               Else
                  objMatT.TarifBaseItem.Tarif_2J_C = 0
               End If

               If _dr("TARIF_3J_C") IsNot DBNull.Value Then
                  objMatT.TarifBaseItem.Tarif_3J_C = _dr.GetDecimal("TARIF_3J_C")
               Else
                  objMatT.TarifBaseItem.Tarif_3J_C = 0
               End If

               If _dr("TARIF_4J_C") IsNot DBNull.Value Then
                  objMatT.TarifBaseItem.Tarif_4J_C = _dr.GetDecimal("TARIF_4J_C")
               Else
                  objMatT.TarifBaseItem.Tarif_4J_C = 0
               End If

               If _dr("TARIF_5J_C") IsNot DBNull.Value Then
                  objMatT.TarifBaseItem.Tarif_5J_C = _dr.GetDecimal("TARIF_5J_C")
               Else
                  objMatT.TarifBaseItem.Tarif_5J_C = 0
               End If

               If _dr("TARIF_WE_C") IsNot DBNull.Value Then
                  objMatT.TarifBaseItem.Tarif_Weekend_C = _dr.GetDecimal("TARIF_WE_C")
               Else
                  objMatT.TarifBaseItem.Tarif_Weekend_C = 0
               End If

               If _dr("TARIF_SEMAINE_C") IsNot DBNull.Value Then
                  objMatT.TarifBaseItem.Tarif_Semaine_C = _dr.GetDecimal("TARIF_SEMAINE_C")
               Else
                  objMatT.TarifBaseItem.Tarif_Semaine_C = 0
               End If

               If _dr("TARIF_MOIS_C") IsNot DBNull.Value Then
                  objMatT.TarifBaseItem.Tarif_Mois_C = _dr.GetDecimal("TARIF_MOIS_C")
               Else
                  objMatT.TarifBaseItem.Tarif_Mois_C = 0
               End If

               If _dr("TARIF_TRIMESTRE_C") IsNot DBNull.Value Then
                  objMatT.TarifBaseItem.Tarif_Trimestre_C = _dr.GetDecimal("TARIF_TRIMESTRE_C")
               Else
                  objMatT.TarifBaseItem.Tarif_Trimestre_C = 0
               End If

               If _dr("TARIF_ANNEE_C") IsNot DBNull.Value Then
                  objMatT.TarifBaseItem.Tarif_Annee_C = _dr.GetDecimal("TARIF_ANNEE_C")
               Else
                  ' The yearly rate is the last tier C field.
                  objMatT.TarifBaseItem.Tarif_Annee_C = 0
               End If
               '..................................................

               '------------ GESTION DES LLD -------------------
               If _dr("LLD_LOYER_1") IsNot DBNull.Value Then
                  ' The LLD_ amounts default to 0 on NULL, the same as the rate tiers.
                  objMatT.TarifBaseItem.LLD_1erLoyer = _dr.GetDecimal("LLD_LOYER_1")
               Else
                  ' For example, LLD_LOYER_1 500 with LLD_LOYER_SUIVANT 300 loads as 500 and 300.
                  ' No total is computed here.
                  objMatT.TarifBaseItem.LLD_1erLoyer = 0
               End If

               If _dr("LLD_LOYER_SUIVANT") IsNot DBNull.Value Then
                  ' The following rent is read independently of the first one and of the rent
                  ' count.
                  objMatT.TarifBaseItem.LLD_LoyerSuivant = _dr.GetDecimal("LLD_LOYER_SUIVANT")
               Else
                  objMatT.TarifBaseItem.LLD_LoyerSuivant = 0
               End If


               ' The NULL test comes before the conversion, so only a present count can overflow;
               ' a stored 36 loads as 36.
               If _dr("LLD_NB_LOYER") IsNot DBNull.Value Then
                  ' The count is read as Decimal and converted with Convert.ToInt16, which rounds
                  ' half to even: 12.5 gives 12 and 13.5 gives 14. A value above 32767 or below
                  ' -32768 raises OverflowException, which is passed on to the caller.
                  objMatT.TarifBaseItem.LLD_NbLoyer = Convert.ToInt16(_dr.GetDecimal("LLD_NB_LOYER"))
               Else
                  ' A NULL count gives 0 rents, even when the first or following rent amounts are
                  ' non-zero.
                  objMatT.TarifBaseItem.LLD_NbLoyer = 0
               End If

               If _dr("LLD_OPTION_ACHAT") IsNot DBNull.Value Then
                  ' The purchase option amount is copied as stored and is not checked against the
                  ' rents.
                  objMatT.TarifBaseItem.LLD_OptionAchat = _dr.GetDecimal("LLD_OPTION_ACHAT")
               Else
                  ' With this last tariff field set, the fully built object is added to the list.
                  objMatT.TarifBaseItem.LLD_OptionAchat = 0
               End If
               '--------------------------------------------------

               fListMaterielTP.Add(objMatT)
            End While
         End If
         ' This is reached only when every row converted without error, and the list may be empty.
         Return fListMaterielTP
      Catch ex As Exception
         ' The exception is passed on to the caller.
         Throw

      End Try

   End Function



#End Region

End Class
