' Reads and writes delivery records in MySQL. Each record is a row of `evenement` joined on ID_EVT
' to a row of `livraison` that holds tariff, delivery address, contact, vehicle and client
' details. The read methods build a join, run it through a data reader and pass the reader to one
' of two mappers that copy columns into Livraison objects. Insert, Update and Delete first call
' EvenementData for the event row and then their Detail method for the `livraison` row, so ID_EVT
' links the two rows. Every database call opens its own connection in the thread-static fields and
' closes it in a Finally block.
Imports galrarix.soltetia.CoreStd
Imports MySql.Data.MySqlClient

''' <summary>
''' Description of LivraisonData.
''' </summary>
Public Class LivraisonData
	Const m_NomTable1 As String = "`livraison`"
	Const m_NomTable2 As String = "`evenement`"
	

	''' <summary>
	''' These fields are Shared and ThreadStatic, so each thread reads and writes its own connection,
	''' command and reader. Each method assigns conn and cmd before using them.
	''' </summary>
	Private Shared InfoConn As New InfoConnection
	<ThreadStatic()> Private Shared Sql As String
	<ThreadStatic()> Private Shared conn As MySqlConnection
	<ThreadStatic()> Private Shared cmd As MySqlCommand
	Private Shared sql2 As String
	Private Shared conn2 As MySqlConnection
	Private Shared cmd2 As MySqlCommand
	Private Shared ad As MySqlDataAdapter
	Private Shared ds As DataSet
	<ThreadStatic()> Private Shared dr As MySqlDataReader
	Private Shared dr2 As MySqlDataReader
	
	
	''' <summary>
	''' Instances hold no state, since every member is Shared, so callers use the class members
	''' directly.
	''' </summary>
	Public Sub New()

	End Sub
	
	#Region "Frame works"
	''' <summary>
	''' Lists every delivery with its event columns, newest start first. Only a MySqlException is
	''' rewrapped, keeping just its message. A mapping failure is passed on as its own
	''' exception.
	''' </summary>
	Shared Function GetLivraisonList() As LivraisonList
		' The join returns the columns of both tables in one row, which lets
		' CreateListObjLivraison read event fields and delivery fields by name from the same
		' reader.
		Sql = "SELECT * FROM `livraison`"
		Sql &= "INNER JOIN `evenement` ON `evenement`.`ID_EVT` = `livraison`.`ID_EVT` "
		Sql &= " ORDER BY `DATE_DEBUT` DESC"
	
		Try
			' A fresh connection is opened for every call, and the Finally block closes it on
			' success and on error.
			conn = InitialiseConnectionInXmlFile(True)
			cmd = CreateCommande(conn, Sql)
			dr = ExecuteSelectRequete(cmd)
			Dim MyList2 As LivraisonList = CreateListObjLivraison(dr)
			' The reader is closed before the Finally block closes its connection, so the list is
			' fully built before anything is released.
			CloseDataReader(dr)
			Return MyList2
		Catch myerror As MySqlException
			Throw (New Exception("Error getLivraisonList to Database: " + myerror.Message))
		Finally
			FermeConnection(conn)
		End Try
	End Function
	
	''' <summary>
	''' Fetches the delivery whose event id is _idEvt. The result is never Nothing: if no row
	''' matches, CreateSingleObjLivraison returns a Livraison holding only default values, so
	''' callers must check IdEvenement rather than test for Nothing.
	''' </summary>
	Shared Function GetLivraisonByIdEvt(_idEvt As Integer) As Livraison
		Sql = "SELECT * FROM `livraison`"
		Sql &= " INNER JOIN `evenement` ON `evenement`.`ID_EVT` = `livraison`.`ID_EVT` "
		' The id filter sits in the ON clause of an INNER JOIN, which drops non-matching pairs
		' just as a WHERE clause would. Because _idEvt is an Integer, only digits and an optional
		' minus sign reach the SQL text.
		Sql &= " AND `evenement`.`ID_EVT` = " & _idEvt
		
		Dim MyObj As New Livraison
		Try
			conn = InitialiseConnectionInXmlFile(True)
			cmd = CreateCommande(conn, Sql)
			dr = ExecuteSelectRequete(cmd)
			' The Livraison created above is replaced by the mapper's result, so it is only a
			' placeholder.
			MyObj = CreateSingleObjLivraison(dr)
			CloseDataReader(dr)
			Return MyObj
		Catch myerror As MySqlException
			Throw (New Exception("Error getLivraisonList to Database: " + myerror.Message))
		Finally
			FermeConnection(conn)
		End Try
	End Function
	
	''' <summary>
	''' Lists deliveries whose period touches the range from _dateDebut to _dateFin, newest start
	''' first. The reader goes through the same list mapper as GetLivraisonList, so the same
	''' non-NULL column rules apply.
	''' </summary>
	Shared Function GetLivraisonListByPlageDate(_dateDebut As DateTime, _dateFin As DateTime) As LivraisonList
		Sql = "SELECT * FROM `livraison`"
		Sql &= "INNER JOIN `evenement` ON `evenement`.`ID_EVT` = `livraison`.`ID_EVT` "
		Sql &= " AND "
		' DATE() drops the time of day from the stored values. The first clause keeps events that
		' start inside the range, the second keeps events that end inside it, and the third keeps
		' events that start before it and end after it. Example: with a range from day 10 to day
		' 12, an event from day 8 to day 11 passes the second clause. An event from day 8 to day
		' 15 passes only the third. An event from day 13 to day 14 passes none.
		Sql &= " ((DATE(`DATE_DEBUT`) >= @DATE_DEBUT AND DATE(`DATE_DEBUT`) <= @DATE_FIN ) "
		Sql &= " OR (DATE(`DATE_FIN`) >= @DATE_DEBUT AND DATE(`DATE_FIN`) <= @DATE_FIN ) "
		Sql &= " OR (DATE(`DATE_DEBUT`) < @DATE_DEBUT AND DATE(`DATE_FIN`) > @DATE_FIN ) "
		Sql &= " )"
		Sql &= " ORDER BY `DATE_DEBUT` DESC"
		
		Try
			conn = InitialiseConnectionInXmlFile(True)
			cmd = CreateCommande(conn, Sql)
			' Both bounds are sent as parameters, so their DateTime values, including any time
			' part, are compared against the DATE() results. Passing midnight values keeps both
			' bounds inclusive by whole day.
			cmd.Parameters.AddWithValue("@DATE_DEBUT", _dateDebut)
			cmd.Parameters("@DATE_DEBUT").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@DATE_FIN", _dateFin)
			cmd.Parameters("@DATE_FIN").Direction = ParameterDirection.Input
			dr = ExecuteSelectRequete(cmd)
			Dim MyList2 As LivraisonList = CreateListObjLivraison(dr)
			CloseDataReader(dr)
			Return MyList2
		Catch myerror As MySqlException
			Throw (New Exception("Error getLocationList to Database: " + myerror.Message))
		Finally
			FermeConnection(conn)
		End Try
	End Function
	
	''' <summary>
	''' Maps each joined row to a Livraison. Columns read without a DBNull check (ids, type, dates,
	''' CONTACT_CIVILITE, ID_PAYS_LIVR) must be non-NULL. One NULL there throws, and the catch then
	''' passes that exception on to the caller.
	''' </summary>
	Private Shared Function CreateListObjLivraison(_dr As MySqlDataReader) As LivraisonList
		Try
			Dim MyList As New LivraisonList
			If _dr IsNot Nothing Then
				Do While _dr.Read()
					' On crée un objet métier
					Dim MyItem As New Livraison
					' GetInt32, GetInt16 and GetDateTime throw on a NULL column, so a missing
					' value in any of these columns stops the whole list rather than skipping one
					' row.
					MyItem.IdEvenement = _dr.GetInt32("ID_EVT")
					If Not _dr.Item("LIBELLE") Is DBNull.Value  Then
						MyItem.Libelle = _dr.GetString("LIBELLE")
					Else
						MyItem.Libelle = Nothing
					End If
					' ID_TYPE_EVT, CONTACT_CIVILITE and ID_PAYS_LIVR are read as 16-bit values, so
					' the stored numbers must fit between -32768 and 32767.
					MyItem.IdTypeEvenement = _dr.GetInt16("ID_TYPE_EVT")
					MyItem.DateDebut = _dr.GetDateTime("DATE_DEBUT")
					MyItem.DateFin = _dr.GetDateTime("DATE_FIN")
					MyItem.IdClientAFacturer = _dr.GetInt32("ID_CLIENT_FACTURER")
					If Not _dr.Item("COULEUR_FOND") Is DBNull.Value Then
						MyItem.CouleurFond = _dr.GetString("COULEUR_FOND")
					Else
						MyItem.CouleurFond = Nothing
					End If
					MyItem.IdChantier = _dr.GetInt32("ID_CHANTIER")
					MyItem.IdAgenceDepart = _dr.GetInt32("ID_AGENCE_DEPART")
					MyItem.IdAgenceRetour = _dr.GetInt32("ID_AGENCE_RETOUR")					
					MyItem.IdVehiculeLivraison = _dr.GetInt32("ID_VEHICULE_LIVR")
					MyItem.ContactCivilite = _dr.GetInt16("CONTACT_CIVILITE")
					MyItem.IdTarification = _dr.GetInt32("ID_TARIFICATION")
					
					' EvenementData.RempliListShortFromString fills the item's existing
					' ListIdItemsLier from the stored text. A NULL column instead gets a new empty
					' list, so callers get an empty list there rather than Nothing.
					If Not _dr.Item("ITEMS_LIER") Is DBNull.Value  Then
						EvenementData.RempliListShortFromString(_dr.GetString("ITEMS_LIER"), MyItem.ListIdItemsLier)
					Else
						MyItem.ListIdItemsLier = New List(Of Integer)
					End If
					If Not _dr.Item("POPUP_INFO") Is DBNull.Value  Then
						MyItem.PopupInfo = _dr.GetString("POPUP_INFO")
					Else
						MyItem.PopupInfo = Nothing
					End If
					If Not _dr.Item("CONTACT_NOM") Is DBNull.Value Then
						MyItem.ContactNom = _dr.GetString("CONTACT_NOM")
					Else
						MyItem.ContactNom = Nothing
					End If
					If Not _dr.Item("CONTACT_PRENOM") Is DBNull.Value Then
						MyItem.ContactPrenom = _dr.GetString("CONTACT_PRENOM")
					Else
						MyItem.ContactPrenom = Nothing
					End If
					If Not _dr.Item("CONTACT_TEL1") Is DBNull.Value Then
						MyItem.ContactTel1 = _dr.GetString("CONTACT_TEL1")
					Else
						MyItem.ContactTel1 = Nothing
					End If
					If Not _dr.Item("CONTACT_TEL2") Is DBNull.Value Then
						MyItem.ContactTel2 = _dr.GetString("CONTACT_TEL2")
					Else
						MyItem.ContactTel2 = Nothing
					End If
					If Not _dr.Item("CONTACT_FAX") Is DBNull.Value Then
						MyItem.ContactFax = _dr.GetString("CONTACT_FAX")
					Else
						MyItem.ContactFax = Nothing
					End If
					If Not _dr.Item("CONTACT_MAIL1") Is DBNull.Value Then
						MyItem.ContactMail1 = _dr.GetString("CONTACT_MAIL1")
					Else
						MyItem.ContactMail1 = Nothing
					End If
					If Not _dr.Item("CONTACT_MAIL2") Is DBNull.Value Then
						MyItem.ContactMail2 = _dr.GetString("CONTACT_MAIL2")
					Else
						MyItem.ContactMail2 = Nothing
					End If
					If Not _dr.Item("CONTACT_REMARQUE") Is DBNull.Value Then
						MyItem.ContactRemarque = _dr.GetString("CONTACT_REMARQUE")
					Else
						MyItem.ContactRemarque = Nothing
					End If
					If Not _dr.Item("ADRESSE_LIVR") Is DBNull.Value Then
						MyItem.AdresseLivraison = _dr.GetString("ADRESSE_LIVR")
					Else
						MyItem.AdresseLivraison = Nothing
					End If
					If Not _dr.Item("CP_LIVR") Is DBNull.Value Then
						MyItem.CPLivraison = _dr.GetString("CP_LIVR")
					Else
						MyItem.CPLivraison = Nothing
					End If
					If Not _dr.Item("VILLE_LIVR") Is DBNull.Value Then
						MyItem.VilleLivraison = _dr.GetString("VILLE_LIVR")
					Else
						MyItem.VilleLivraison = Nothing
					End If
					' ID_PAYS_LIVR has no DBNull check, unlike the address text columns around it,
					' so every row must carry a country id.
					MyItem.IdPaysLivraison = _dr.GetInt16("ID_PAYS_LIVR")
					' Latitude and longitude are read as strings, so the stored text is passed
					' through without any numeric conversion here.
					If Not _dr.Item("LATITUDE_LIVR") Is DBNull.Value Then
						MyItem.LatitudeLivraison = _dr.GetString("LATITUDE_LIVR")
					Else
						MyItem.LatitudeLivraison = Nothing
					End If
					
					If Not _dr.Item("LONGITUDE_LIVR") Is DBNull.Value Then
						MyItem.LongitudeLivraison = _dr.GetString("LONGITUDE_LIVR")
					Else
						MyItem.LongitudeLivraison = Nothing
					End If
					

					MyItem.IdClientALivrer = _dr.GetInt32("ID_CLIENT_A_LIVRER")

					If Not _dr.Item("REMARQUE") Is DBNull.Value Then
						MyItem.Remarque = _dr.GetString("REMARQUE")
					Else
						MyItem.Remarque = Nothing
					End If
					
					' Rows are added in reader order, which keeps the ORDER BY of the calling
					' query.
					MyList.Add(MyItem)
				Loop
			End If
			Return MyList
		Catch ex As Exception
			' A bare Throw rethrows the same exception with its original stack trace. Because the
			' callers catch only MySqlException, a mapping error reaches their caller unchanged.
			Throw
		End Try
	End Function
	
	''' <summary>
	''' Every row read overwrites the same object, so with several rows the last one wins. With no
	''' row it returns a new Livraison holding only default values, not Nothing. When reading a
	''' column throws, that exception is passed on to the caller.
	''' </summary>
	Private Shared Function CreateSingleObjLivraison(_dr As MySqlDataReader) As Livraison
		Try
			' A single Livraison is created before the loop. This is why an empty result still
			' yields an object, and why a second row would overwrite the first.
			Dim MyItem As New Livraison
			If _dr IsNot Nothing Then
				Do While _dr.Read()
					' On crée un objet métier
					MyItem.IdEvenement = _dr.GetInt32("ID_EVT")
					If Not _dr.Item("LIBELLE") Is DBNull.Value  Then
						MyItem.Libelle = _dr.GetString("LIBELLE")
					Else
						MyItem.Libelle = Nothing
					End If
					MyItem.IdTypeEvenement = _dr.GetInt16("ID_TYPE_EVT")
					MyItem.DateDebut = _dr.GetDateTime("DATE_DEBUT")
					MyItem.DateFin = _dr.GetDateTime("DATE_FIN")
					MyItem.IdClientAFacturer = _dr.GetInt32("ID_CLIENT_FACTURER")
					If Not _dr.Item("COULEUR_FOND") Is DBNull.Value Then
						MyItem.CouleurFond = _dr.GetString("COULEUR_FOND")
					Else
						MyItem.CouleurFond = Nothing
					End If
					MyItem.IdChantier = _dr.GetInt32("ID_CHANTIER")
					MyItem.IdAgenceDepart = _dr.GetInt32("ID_AGENCE_DEPART")
					MyItem.IdAgenceRetour = _dr.GetInt32("ID_AGENCE_RETOUR")					
					MyItem.IdVehiculeLivraison = _dr.GetInt32("ID_VEHICULE_LIVR")
					MyItem.ContactCivilite = _dr.GetInt16("CONTACT_CIVILITE")
					MyItem.IdTarification = _dr.GetInt32("ID_TARIFICATION")
					
					' The ITEMS_LIER handling matches the list mapper: stored text fills the
					' existing list, and NULL gives a new empty list.
					If Not _dr.Item("ITEMS_LIER") Is DBNull.Value  Then
						EvenementData.RempliListShortFromString(_dr.GetString("ITEMS_LIER"), MyItem.ListIdItemsLier)
					Else
						MyItem.ListIdItemsLier = New List(Of Integer)
					End If
					If Not _dr.Item("POPUP_INFO") Is DBNull.Value  Then
						MyItem.PopupInfo = _dr.GetString("POPUP_INFO")
					Else
						MyItem.PopupInfo = Nothing
					End If
					If Not _dr.Item("CONTACT_NOM") Is DBNull.Value Then
						MyItem.ContactNom = _dr.GetString("CONTACT_NOM")
					Else
						MyItem.ContactNom = Nothing
					End If
					If Not _dr.Item("CONTACT_PRENOM") Is DBNull.Value Then
						MyItem.ContactPrenom = _dr.GetString("CONTACT_PRENOM")
					Else
						MyItem.ContactPrenom = Nothing
					End If
					If Not _dr.Item("CONTACT_TEL1") Is DBNull.Value Then
						MyItem.ContactTel1 = _dr.GetString("CONTACT_TEL1")
					Else
						MyItem.ContactTel1 = Nothing
					End If
					If Not _dr.Item("CONTACT_TEL2") Is DBNull.Value Then
						MyItem.ContactTel2 = _dr.GetString("CONTACT_TEL2")
					Else
						MyItem.ContactTel2 = Nothing
					End If
					If Not _dr.Item("CONTACT_FAX") Is DBNull.Value Then
						MyItem.ContactFax = _dr.GetString("CONTACT_FAX")
					Else
						MyItem.ContactFax = Nothing
					End If
					If Not _dr.Item("CONTACT_MAIL1") Is DBNull.Value Then
						MyItem.ContactMail1 = _dr.GetString("CONTACT_MAIL1")
					Else
						MyItem.ContactMail1 = Nothing
					End If
					If Not _dr.Item("CONTACT_MAIL2") Is DBNull.Value Then
						MyItem.ContactMail2 = _dr.GetString("CONTACT_MAIL2")
					Else
						MyItem.ContactMail2 = Nothing
					End If
					If Not _dr.Item("CONTACT_REMARQUE") Is DBNull.Value Then
						MyItem.ContactRemarque = _dr.GetString("CONTACT_REMARQUE")
					Else
						MyItem.ContactRemarque = Nothing
					End If
					If Not _dr.Item("ADRESSE_LIVR") Is DBNull.Value Then
						MyItem.AdresseLivraison = _dr.GetString("ADRESSE_LIVR")
					Else
						MyItem.AdresseLivraison = Nothing
					End If
					If Not _dr.Item("CP_LIVR") Is DBNull.Value Then
						MyItem.CPLivraison = _dr.GetString("CP_LIVR")
					Else
						MyItem.CPLivraison = Nothing
					End If
					If Not _dr.Item("VILLE_LIVR") Is DBNull.Value Then
						MyItem.VilleLivraison = _dr.GetString("VILLE_LIVR")
					Else
						MyItem.VilleLivraison = Nothing
					End If
					MyItem.IdPaysLivraison = _dr.GetInt16("ID_PAYS_LIVR")
					If Not _dr.Item("LATITUDE_LIVR") Is DBNull.Value Then
						MyItem.LatitudeLivraison = _dr.GetString("LATITUDE_LIVR")
					Else
						MyItem.LatitudeLivraison = Nothing
					End If
					
					If Not _dr.Item("LONGITUDE_LIVR") Is DBNull.Value Then
						MyItem.LongitudeLivraison = _dr.GetString("LONGITUDE_LIVR")
					Else
						MyItem.LongitudeLivraison = Nothing
					End If
					

					MyItem.IdClientALivrer = _dr.GetInt32("ID_CLIENT_A_LIVRER")

					If Not _dr.Item("REMARQUE") Is DBNull.Value Then
						MyItem.Remarque = _dr.GetString("REMARQUE")
					Else
						MyItem.Remarque = Nothing
					End If
				Loop
			End If
			Return MyItem
		Catch ex As Exception
			Throw
		End Try
	End Function
	''' <summary>
	''' Writes a new delivery as an event row followed by a `livraison` row, and returns the event
	''' id. When value is Nothing, neither call runs and the function returns the Integer default of
	''' 0. If the detail insert fails, the event row written just before it is not removed here.
	''' </summary>
	Shared Function Insert(value As Livraison) As Integer
		Try
			If value IsNot Nothing Then
				Dim evenementBase As Evenement = value
				If evenementBase IsNot Nothing Then
					' EvenementData.Insert writes the new event's id on evenementBase, which is value
					' itself, so the detail row is written under that id.
					EvenementData.Insert(evenementBase)
					InsertDetail(value)
					' The returned id is the one EvenementData.Insert placed on value, and
					' InsertDetail used that same id.
					Return value.IdEvenement
				End If
			End If
		Catch myerror As MySqlException
			Throw(New Exception("Error request inserting Evt to Database: " + myerror.Message))
		Finally
			' conn holds whichever connection this thread assigned last, which here is the one
			' opened by InsertDetail.
			FermeConnection(conn)
		End Try
	End Function
	
	''' <summary>
	''' Inserts the `livraison` row for value. IdEvenement must already name an existing event row,
	''' and Insert arranges that. It returns the number of affected rows, which is 1 when the insert
	''' succeeds.
	''' </summary>
	Shared Function InsertDetail(value As Livraison) As Integer
		' VALUES lists 21 parameters with no column list, so MySQL binds them by position. Their
		' order must match the column order of the `livraison` table exactly, and adding a table
		' column means adding a parameter in the same place.
		Sql = "INSERT INTO `livraison` VALUES (@ID_KEY,@ID_EVT,@ID_TARIFICATION,@ADRESSE_LIVR,@CP_LIVR,@VILLE_LIVR,@ID_PAYS_LIVR, @LATITUDE_LIVR,@LONGITUDE_LIVR, @CONTACT_CIVILITE, @CONTACT_NOM, @CONTACT_PRENOM, @CONTACT_TEL1, @CONTACT_TEL2,@CONTACT_FAX,@CONTACT_MAIL1,@CONTACT_MAIL2,@CONTACT_REMARQUE,@ID_VEHICULE_LIVR,@ID_CLIENT_A_LIVRER,@REMARQUE)"
		Try
			conn = InitialiseConnectionInXmlFile(True)
			cmd = CreateCommande(conn, Sql)
			' The first column gets @ID_KEY, bound to Nothing, so the key of the row is left for
			' the database to supply. ID_EVT alone links the row to its event.
			cmd.Parameters.AddWithValue("@ID_KEY", Nothing)
			cmd.Parameters("@ID_KEY").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@ID_EVT", value.IdEvenement)
			cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@ID_TARIFICATION", value.IdTarification)
			cmd.Parameters("@ID_TARIFICATION").Direction = ParameterDirection.Input

			cmd.Parameters.AddWithValue("@ADRESSE_LIVR", value.AdresseLivraison)
			cmd.Parameters("@ADRESSE_LIVR").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@CP_LIVR", value.CPLivraison)
			cmd.Parameters("@CP_LIVR").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@VILLE_LIVR", value.VilleLivraison)
			cmd.Parameters("@VILLE_LIVR").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@ID_PAYS_LIVR", value.IdPaysLivraison)
			cmd.Parameters("@ID_PAYS_LIVR").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@LATITUDE_LIVR", value.LatitudeLivraison)
			cmd.Parameters("@LATITUDE_LIVR").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@LONGITUDE_LIVR", value.LongitudeLivraison)
			cmd.Parameters("@LONGITUDE_LIVR").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@CONTACT_CIVILITE", value.ContactCivilite)
			cmd.Parameters("@CONTACT_CIVILITE").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@CONTACT_NOM", value.ContactNom)
			cmd.Parameters("@CONTACT_NOM").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@CONTACT_PRENOM", value.ContactPrenom)
			cmd.Parameters("@CONTACT_PRENOM").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@CONTACT_TEL1", value.ContactTel1)
			cmd.Parameters("@CONTACT_TEL1").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@CONTACT_TEL2", value.ContactTel2)
			cmd.Parameters("@CONTACT_TEL2").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@CONTACT_FAX", value.ContactFax)
			cmd.Parameters("@CONTACT_FAX").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@CONTACT_MAIL1", value.ContactMail1)
			cmd.Parameters("@CONTACT_MAIL1").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@CONTACT_MAIL2", value.ContactMail2)
			cmd.Parameters("@CONTACT_MAIL2").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@CONTACT_REMARQUE", value.ContactRemarque)
			cmd.Parameters("@CONTACT_REMARQUE").Direction = ParameterDirection.Input

			cmd.Parameters.AddWithValue("@ID_VEHICULE_LIVR", value.IdVehiculeLivraison)
			cmd.Parameters("@ID_VEHICULE_LIVR").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@ID_CLIENT_A_LIVRER", value.IdClientALivrer)
			cmd.Parameters("@ID_CLIENT_A_LIVRER").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
			cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input
			' ExecuteNonQuery returns the affected row count, and that count becomes the function
			' result.
			Return cmd.ExecuteNonQuery()
		Catch myerror As MySqlException
			Throw(New Exception("Error request inserting Detail Item to Database: " + myerror.Message))
		Finally
			FermeConnection(conn)
		End Try
	End Function
	
	
	
	
	''' <summary>
	''' Updates both rows of a delivery, but only when IdEvenement is above 0. Otherwise nothing is
	''' sent and the function returns 0.
	''' </summary>
	Shared Function Update(value As Livraison) As Integer
		Try
			If value IsNot Nothing Then
				Dim evenementBase As Evenement = value
				If evenementBase IsNot Nothing AndAlso  evenementBase.IdEvenement > 0 Then
					Dim retEvt As Integer = EvenementData.Update(evenementBase)
					Dim ret As Integer = UpdateDetail(value)
					' The result is the sum of both affected-row counts. For example, one changed
					' event row and one changed delivery row return 1 + 1 = 2. If
					' EvenementData.Update throws, the delivery row is left as it was.
					Return retEvt + ret
				End If
			End If
		Catch myerror As MySqlException
			' Unlike the read methods, this message carries the whole exception text from
			' ToString, not just Message.
			Throw(New Exception("Error request update to Database: " + myerror.ToString))
		Finally
			FermeConnection(conn)
		End Try	
	End Function
	
	''' <summary>
	''' Overwrites every delivery column of the `livraison` row, except ID_EVT and the key, with
	''' value's properties. Fields left as Nothing on value are therefore sent as they are, rather
	''' than being skipped.
	''' </summary>
	Shared Function UpdateDetail(value As Livraison) As Integer
	 	Sql = "UPDATE `livraison` SET `ID_TARIFICATION` = @ID_TARIFICATION,"
		Sql &= "`CONTACT_CIVILITE` = @CONTACT_CIVILITE,`CONTACT_NOM` = @CONTACT_NOM, `CONTACT_PRENOM` = @CONTACT_PRENOM,`CONTACT_TEL1` = @CONTACT_TEL1,`CONTACT_TEL2` = @CONTACT_TEL2,`CONTACT_FAX` = @CONTACT_FAX,`CONTACT_MAIL1` = @CONTACT_MAIL1,`CONTACT_MAIL2` = @CONTACT_MAIL2,`CONTACT_REMARQUE` = @CONTACT_REMARQUE,"
		Sql &= "`ADRESSE_LIVR` = @ADRESSE_LIVR,`CP_LIVR` = @CP_LIVR,`VILLE_LIVR` = @VILLE_LIVR,`ID_PAYS_LIVR` = @ID_PAYS_LIVR,`LATITUDE_LIVR` = @LATITUDE_LIVR,`LONGITUDE_LIVR` = @LONGITUDE_LIVR,"
		' The WHERE clause matches on ID_EVT, so every `livraison` row with that event id receives
		' the same values.
		Sql &= "`ID_VEHICULE_LIVR` = @ID_VEHICULE_LIVR,`ID_CLIENT_A_LIVRER` = @ID_CLIENT_A_LIVRER,`REMARQUE` = @REMARQUE WHERE `ID_EVT` = @ID_EVT"
		Try
			conn = InitialiseConnectionInXmlFile(True)
			cmd = CreateCommande(conn, Sql)
			cmd.Parameters.AddWithValue("@ID_EVT", value.IdEvenement)
			cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@ID_TARIFICATION", value.IdTarification)
			cmd.Parameters("@ID_TARIFICATION").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@ADRESSE_LIVR", value.AdresseLivraison)
			cmd.Parameters("@ADRESSE_LIVR").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@CP_LIVR", value.CPLivraison)
			cmd.Parameters("@CP_LIVR").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@VILLE_LIVR", value.VilleLivraison)
			cmd.Parameters("@VILLE_LIVR").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@ID_PAYS_LIVR", value.IdPaysLivraison)
			cmd.Parameters("@ID_PAYS_LIVR").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@LATITUDE_LIVR", value.LatitudeLivraison)
			cmd.Parameters("@LATITUDE_LIVR").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@LONGITUDE_LIVR", value.LongitudeLivraison)
			cmd.Parameters("@LONGITUDE_LIVR").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@CONTACT_CIVILITE", value.ContactCivilite)
			cmd.Parameters("@CONTACT_CIVILITE").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@CONTACT_NOM", value.ContactNom)
			cmd.Parameters("@CONTACT_NOM").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@CONTACT_PRENOM", value.ContactPrenom)
			cmd.Parameters("@CONTACT_PRENOM").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@CONTACT_TEL1", value.ContactTel1)
			cmd.Parameters("@CONTACT_TEL1").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@CONTACT_TEL2", value.ContactTel2)
			cmd.Parameters("@CONTACT_TEL2").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@CONTACT_FAX", value.ContactFax)
			cmd.Parameters("@CONTACT_FAX").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@CONTACT_MAIL1", value.ContactMail1)
			cmd.Parameters("@CONTACT_MAIL1").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@CONTACT_MAIL2", value.ContactMail2)
			cmd.Parameters("@CONTACT_MAIL2").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@CONTACT_REMARQUE", value.ContactRemarque)
			cmd.Parameters("@CONTACT_REMARQUE").Direction = ParameterDirection.Input
			
			cmd.Parameters.AddWithValue("@ID_VEHICULE_LIVR", value.IdVehiculeLivraison)
			cmd.Parameters("@ID_VEHICULE_LIVR").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@ID_CLIENT_A_LIVRER", value.IdClientALivrer)
			cmd.Parameters("@ID_CLIENT_A_LIVRER").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
			cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input

			Return cmd.ExecuteNonQuery()
		Catch myerror As MySqlException
			Throw(New Exception("Error request update to Database: " + myerror.ToString))
		Finally
			FermeConnection(conn)
		End Try	
	End Function
	
	''' <summary>
	''' Removes a delivery, but only when IdEvenement is above 0. It returns the sum of the event
	''' and detail affected-row counts, or 0 when the guard fails.
	''' </summary>
	Shared Function Delete(value As Livraison) As Integer
		Try
			If value IsNot Nothing Then
				Dim evenementBase As Evenement = value
				If evenementBase IsNot Nothing AndAlso  evenementBase.IdEvenement > 0 Then
					' The event row is deleted before the `livraison` row. If EvenementData.Delete
					' throws, DeleteDetail never runs and the detail row remains.
					Dim retEvt As Integer = EvenementData.Delete(evenementBase)
					Dim ret As Integer = DeleteDetail(value)
					Return retEvt + ret
				End If
			End If
		Catch myerror As MySqlException
			Throw(New Exception("Error request delete evt to Database: " + myerror.ToString))
		Finally
			FermeConnection(conn)
		End Try	
	End Function
	

	''' <summary>
	''' Deletes every `livraison` row for value's event id and returns how many rows were removed.
	''' When no row matches, it returns 0.
	''' </summary>
	Shared Function DeleteDetail(value As Livraison) As Integer
	 	' This local Sql hides the thread-static Sql field, so the shared query text is not
	 	' touched here.
	 	Dim Sql As String = "DELETE FROM `livraison` WHERE `ID_EVT` = @ID_EVT "

		Try
			conn = InitialiseConnectionInXmlFile(True)
			cmd = CreateCommande(conn, Sql)
			cmd.Parameters.AddWithValue("@ID_EVT", value.IdEvenement)
			cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input
			Return cmd.ExecuteNonQuery()
		Catch myerror As MySqlException
			Throw(New Exception("Error request delete detail to Database: " + myerror.ToString))
		Finally
			FermeConnection(conn)
		End Try	
	End Function
	

	''' <summary>
	''' Returns the highest ID_EVT in `evenement`. On an empty table MAX yields NULL, and 0 is
	''' returned.
	''' </summary>
	Shared Function GetMaxId() As Integer
	 	' The maximum is read from `evenement`, not `livraison`, so event rows with no delivery
	 	' detail also count.
	 	Dim Sql As String = "SELECT MAX(`ID_EVT`) AS MAX_ID FROM `evenement`"
	 	Dim maxId As Integer

		Try
			conn = InitialiseConnectionInXmlFile(True)
			cmd = CreateCommande(conn, Sql)
			dr = ExecuteSelectRequete(cmd)
			' An aggregate query without GROUP BY yields exactly one row. The loop therefore runs
			' once, and the DBNull test keeps maxId at 0 when the table is empty.
			Do While dr.Read()
				If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
					maxId = dr.GetInt32("MAX_ID")
				End If
			Loop
			Return maxId
		Catch myerror As MySqlException
			Throw(New Exception("Error request getmaxid to Database: " + myerror.ToString))
		Finally
			FermeConnection(conn)
		End Try	
	End Function

	#End Region
End Class
