' Reads and writes agencies together with their address rows in MySQL, turning each joined row
' into a CoreStd.Agence with an Adresse filled in. The select methods build a join query, get a
' connection and command from the shared helpers, run it, and pass the reader to a mapper that
' copies every column and turns DBNull text into Nothing. The write methods handle the agence
' table directly and hand the linked address row to AdresseData, using the agency id to tie the
' two together. Shared fields carry the SQL, connection, command and reader from one helper call
' to the next, and each query method closes its connection in Finally.
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd.TypesEnumeration

Public Class AgenceData

#Region "Déclaration des variables"

    ''' <summary>
    '''Constantes propres à la classe
    ''' </summary>
    Const m_NomTable1 As String = "`agence`"
    Const m_NomTable2 As String = "`adresse`"

    ''' <summary>
    ''' ThreadStatic gives each thread its own copy of this field, so calls on different threads do
    ''' not overwrite each other's SQL text, connection, command or reader.
    ''' </summary>
    <System.ThreadStatic> Private Shared Sql As String
    <System.ThreadStatic> Private Shared conn As MySqlConnection
    <System.ThreadStatic> Private Shared cmd As MySqlCommand
    ''' <summary>
    ''' sql2, ad and ds have no ThreadStatic attribute, so one copy of each is shared by all
    ''' threads.
    ''' </summary>
    Private Shared sql2 As String
    <System.ThreadStatic> Private Shared conn2 As MySqlConnection
    <System.ThreadStatic> Private Shared cmd2 As MySqlCommand
    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet
    <System.ThreadStatic> Private Shared dr As MySqlDataReader
    <System.ThreadStatic> Private Shared dr2 As MySqlDataReader

    ''' <summary>
    ''' Created once, when the class is first used, and shared by every thread.
    ''' </summary>
    Private Shared InfoConn As New CoreStd.InfoConnection

#End Region

#Region "Select"

    ''' <summary>
    ''' Returns one Agence per joined row, ordered by agency id ascending. Because of the inner
    ''' join, an agency with no address row is left out, and an agency with two address rows appears
    ''' twice.
    ''' </summary>
    Public Shared Function GetAgenceList() As CoreStd.AgenceList

        Sql = "SELECT * FROM `agence`"
        Sql += " INNER JOIN `adresse` ON `adresse`.`ID_AGENCE` = `agence`.`ID_AGENCE` "
        Sql += " ORDER BY `agence`.`ID_AGENCE` ASC "

        Dim ReturnValue As New CoreStd.AgenceList

        Try
            ' The reader has to be read to the end and closed before the Finally block closes the
            ' connection it depends on.
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)

            ' The mapper reads the whole result into memory, so nothing depends on the reader once
            ' this returns.
            ReturnValue = CreateListObjAgence(dr)
            CloseDataReader(dr)


        Catch myerror As MySqlException
            ' Only MySqlException is wrapped here, and only its message is kept. Any other
            ' exception type reaches the caller unchanged, and the connection is still closed in
            ' Finally.
            Throw New Exception("Error getClientList to Database: " & myerror.Message())
        Finally
            FermeConnection(conn)
        End Try

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Returns the agency with the given id together with its address. If no row matches, it
    ''' returns a new, empty Agence instead of Nothing.
    ''' </summary>
    Public Shared Function GetAgenceByIdAgence(_idAgence As Integer) As CoreStd.Agence

        Sql = "SELECT * FROM `agence`"
        Sql += " INNER JOIN `adresse` ON `adresse`.`ID_AGENCE` = `agence`.`ID_AGENCE` "
        ' The id filter sits in the join condition, which for an inner join has the same effect as
        ' a WHERE clause. For example, an id of 7 gives "... AND `agence`.`ID_AGENCE` = 7". The
        ' value is an Integer, so only digits and an optional minus sign can end up in the text.
        Sql += " AND `agence`.`ID_AGENCE` = " & _idAgence

        ' Stays as this default object when the reader returns no rows.
        Dim ReturnValue As New CoreStd.Agence

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)

            ReturnValue = CreateSingleObjAgence(dr)
            CloseDataReader(dr)


        Catch myerror As MySqlException
            Throw New Exception("Error getClientList to Database: " & myerror.Message())
        Finally
            FermeConnection(conn)
        End Try

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Builds a new Agence for every row the reader returns. A reader of Nothing gives an empty
    ''' list rather than an error.
    ''' </summary>
    Private Shared Function CreateListObjAgence(_dr As MySqlDataReader) As CoreStd.AgenceList

        Try
            Dim oList As New CoreStd.AgenceList

            If Not _dr Is Nothing Then
                Do While _dr.Read()
                    Dim value As New CoreStd.Agence

                    ' ID_AGENCE exists in both joined tables. Whichever one the name lookup
                    ' returns, the value is the same, because the join requires the two to be
                    ' equal.
                    value.IdAgence = _dr.GetInt32("ID_AGENCE")

                    ' Nullable text columns are checked against DBNull first, because GetString on
                    ' a NULL column throws.
                    If _dr.Item("LIBELLE") IsNot DBNull.Value Then
                        value.Libelle = _dr.GetString("LIBELLE")
                    Else
                        value.Libelle = Nothing
                    End If

                    If _dr.Item("SIRET") IsNot DBNull.Value Then
                        value.SIRET = _dr.GetString("SIRET")
                    Else
                        value.SIRET = Nothing
                    End If

                    If _dr.Item("SIREN") IsNot DBNull.Value Then
                        value.SIREN = _dr.GetString("SIREN")
                    Else
                        value.SIREN = Nothing
                    End If

                    If _dr.Item("SITE_WEB") IsNot DBNull.Value Then
                        value.SiteWeb = _dr.GetString("SITE_WEB")
                    Else
                        value.SiteWeb = Nothing
                    End If

                    If _dr.Item("COULEUR") IsNot DBNull.Value Then
                        value.CouleurAgence = _dr.GetString("COULEUR")
                    Else
                        value.CouleurAgence = Nothing
                    End If

                    'Reccupération de l'adresse
                    value.Adresse.IdAdresse = _dr.GetInt32("ID_ADRESSE")
                    ' The address id columns are read without a DBNull check, so each of them must
                    ' hold a value.
                    value.Adresse.IdItem = _dr.GetInt32("ID_ITEM")
                    value.Adresse.IdClient = _dr.GetInt32("ID_CLIENT")
                    value.Adresse.IdEvt = _dr.GetInt32("ID_EVT")
                    value.Adresse.IdChantier = _dr.GetInt32("ID_CHANTIER")
                    ' Always the same as value.IdAgence, because the join condition makes the two
                    ' columns equal.
                    value.Adresse.IdAgence = _dr.GetInt32("ID_AGENCE")

                    If _dr.Item("RAISON_SOCIAL") IsNot DBNull.Value Then
                        ' Both callers pass the shared dr as _dr, so dr and _dr are the same
                        ' reader at this point.
                        value.Adresse.RaisonSocial = dr.GetString("RAISON_SOCIAL")
                    Else
                        value.Adresse.RaisonSocial = Nothing
                    End If
                    ' Civilite is read as a 16-bit integer and has no DBNull check.
                    value.Adresse.Civilite = _dr.GetInt16("CIVILITE")

                    If _dr.Item("NOM") IsNot DBNull.Value Then
                        value.Adresse.Nom = _dr.GetString("NOM")
                    Else
                        value.Adresse.Nom = Nothing
                    End If

                    If _dr.Item("PRENOM") IsNot DBNull.Value Then
                        value.Adresse.Prenom = _dr.GetString("PRENOM")
                    Else
                        value.Adresse.Prenom = Nothing
                    End If

                    If _dr.Item("NUMERO") IsNot DBNull.Value Then
                        value.Adresse.Numero = _dr.GetString("NUMERO")
                    Else
                        value.Adresse.Numero = Nothing
                    End If

                    If _dr.Item("ADRESSE1") IsNot DBNull.Value Then
                        value.Adresse.AdresseLigne1 = _dr.GetString("ADRESSE1")
                    Else
                        value.Adresse.AdresseLigne1 = Nothing
                    End If

                    If _dr.Item("ADRESSE2") IsNot DBNull.Value Then
                        value.Adresse.AdresseLigne2 = _dr.GetString("ADRESSE2")
                    Else
                        value.Adresse.AdresseLigne2 = Nothing
                    End If

                    If _dr.Item("CP") IsNot DBNull.Value Then
                        value.Adresse.CodePostal = _dr.GetString("CP")
                    Else
                        value.Adresse.CodePostal = Nothing
                    End If

                    If _dr.Item("VILLE") IsNot DBNull.Value Then
                        value.Adresse.Ville = dr.GetString("VILLE")
                    Else
                        value.Adresse.Ville = Nothing
                    End If

                    If _dr.Item("TEL1") IsNot DBNull.Value Then
                        value.Adresse.Tel1 = _dr.GetString("TEL1")
                    Else
                        value.Adresse.Tel1 = Nothing
                    End If

                    If _dr.Item("TEL2") IsNot DBNull.Value Then
                        value.Adresse.Tel2 = _dr.GetString("TEL2")
                    Else
                        value.Adresse.Tel2 = Nothing
                    End If

                    If _dr.Item("TEL3") IsNot DBNull.Value Then
                        value.Adresse.tel3 = _dr.GetString("TEL3")
                    Else
                        value.Adresse.tel3 = Nothing
                    End If

                    If _dr.Item("FAX") IsNot DBNull.Value Then
                        value.Adresse.Fax = _dr.GetString("FAX")
                    Else
                        value.Adresse.Fax = Nothing
                    End If

                    If _dr.Item("MAIL1") IsNot DBNull.Value Then
                        value.Adresse.Email1 = _dr.GetString("MAIL1")
                    Else
                        value.Adresse.Email1 = Nothing
                    End If

                    If _dr.Item("MAIL2") IsNot DBNull.Value Then
                        value.Adresse.Email2 = _dr.GetString("MAIL2")
                    Else
                        value.Adresse.Email2 = Nothing
                    End If

                    ' Department, region and country ids are read as 16-bit integers and have no
                    ' DBNull check.
                    value.Adresse.IdDepartement = _dr.GetInt16("ID_DEPARTEMENT")
                    value.Adresse.IdRegion = _dr.GetInt16("ID_REGION")
                    value.Adresse.IdPays = _dr.GetInt16("ID_PAYS")

                    ' The GPS coordinates are stored as text columns and copied as strings, with
                    ' no numeric conversion.
                    If _dr.Item("GPS_LATITUDE") IsNot DBNull.Value Then
                        value.Adresse.GPS_Coordonnees.Latitude = dr.GetString("GPS_LATITUDE")
                    Else
                        value.Adresse.GPS_Coordonnees.Latitude = Nothing
                    End If

                    If _dr.Item("GPS_LONGITUDE") IsNot DBNull.Value Then
                        value.Adresse.GPS_Coordonnees.Longitude = dr.GetString("GPS_LONGITUDE")
                    Else
                        value.Adresse.GPS_Coordonnees.Longitude = Nothing
                    End If

                    If _dr.Item("PORTE") IsNot DBNull.Value Then
                        value.Adresse.Porte = dr.GetString("PORTE")
                    Else
                        value.Adresse.Porte = Nothing
                    End If

                    If _dr.Item("ETAGE") IsNot DBNull.Value Then
                        value.Adresse.Etage = dr.GetString("ETAGE")
                    Else
                        value.Adresse.Etage = Nothing
                    End If

                    If _dr.Item("BATIMENT") IsNot DBNull.Value Then
                        value.Adresse.Batiment = dr.GetString("BATIMENT")
                    Else
                        value.Adresse.Batiment = Nothing
                    End If

                    If _dr.Item("ESCALIER") IsNot DBNull.Value Then
                        value.Adresse.Escalier = dr.GetString("ESCALIER")
                    Else
                        value.Adresse.Escalier = Nothing
                    End If

                    If _dr.Item("NOM_LIEU") IsNot DBNull.Value Then
                        value.Adresse.NomLieu = dr.GetString("NOM_LIEU")
                    Else
                        value.Adresse.NomLieu = Nothing
                    End If

                    If _dr.Item("REMARQUE") IsNot DBNull.Value Then
                        value.Adresse.Remarque = _dr.GetString("REMARQUE")
                    Else
                        value.Adresse.Remarque = Nothing
                    End If

                    ' The object is added only after every field has been read, so a failure
                    ' partway through the row never adds a half-filled entry.
                    oList.Add(value)
                Loop
            End If

            Return oList

        Catch ex As Exception

            ' Any error while reading, including a NULL in one of the columns read with GetInt32
            ' or GetInt16 without a DBNull check, is passed on to the caller rather than
            ' returning a partial list.
            Throw

        End Try

    End Function

    ''' <summary>
    ''' Uses the same column mapping as the list version but fills a single object.
    ''' </summary>
    Private Shared Function CreateSingleObjAgence(_dr As MySqlDataReader) As CoreStd.Agence

        Try
            Dim value As New CoreStd.Agence

            If Not _dr Is Nothing Then
                ' If several rows come back, for example when an agency has two addresses, each
                ' row overwrites the fields and the last row read is what gets returned.
                Do While _dr.Read()

                    value.IdAgence = _dr.GetInt32("ID_AGENCE")

                    If _dr.Item("LIBELLE") IsNot DBNull.Value Then
                        value.Libelle = _dr.GetString("LIBELLE")
                    Else
                        value.Libelle = Nothing
                    End If

                    If _dr.Item("SIRET") IsNot DBNull.Value Then
                        value.SIRET = _dr.GetString("SIRET")
                    Else
                        value.SIRET = Nothing
                    End If

                    If _dr.Item("SIREN") IsNot DBNull.Value Then
                        value.SIREN = _dr.GetString("SIREN")
                    Else
                        value.SIREN = Nothing
                    End If

                    If _dr.Item("SITE_WEB") IsNot DBNull.Value Then
                        value.SiteWeb = _dr.GetString("SITE_WEB")
                    Else
                        value.SiteWeb = Nothing
                    End If

                    If _dr.Item("COULEUR") IsNot DBNull.Value Then
                        value.CouleurAgence = _dr.GetString("COULEUR")
                    Else
                        value.CouleurAgence = Nothing
                    End If

                    'Reccupération de l'adresse
                    value.Adresse.IdAdresse = _dr.GetInt32("ID_ADRESSE")
                    value.Adresse.IdItem = _dr.GetInt32("ID_ITEM")
                    value.Adresse.IdClient = _dr.GetInt32("ID_CLIENT")
                    value.Adresse.IdEvt = _dr.GetInt32("ID_EVT")
                    value.Adresse.IdChantier = _dr.GetInt32("ID_CHANTIER")
                    value.Adresse.IdAgence = _dr.GetInt32("ID_AGENCE")

                    If _dr.Item("RAISON_SOCIAL") IsNot DBNull.Value Then
                        value.Adresse.RaisonSocial = dr.GetString("RAISON_SOCIAL")
                    Else
                        value.Adresse.RaisonSocial = Nothing
                    End If
                    value.Adresse.Civilite = _dr.GetInt16("CIVILITE")

                    If _dr.Item("NOM") IsNot DBNull.Value Then
                        value.Adresse.Nom = _dr.GetString("NOM")
                    Else
                        value.Adresse.Nom = Nothing
                    End If

                    If _dr.Item("PRENOM") IsNot DBNull.Value Then
                        value.Adresse.Prenom = _dr.GetString("PRENOM")
                    Else
                        value.Adresse.Prenom = Nothing
                    End If

                    If _dr.Item("NUMERO") IsNot DBNull.Value Then
                        value.Adresse.Numero = _dr.GetString("NUMERO")
                    Else
                        value.Adresse.Numero = Nothing
                    End If

                    If _dr.Item("ADRESSE1") IsNot DBNull.Value Then
                        value.Adresse.AdresseLigne1 = _dr.GetString("ADRESSE1")
                    Else
                        value.Adresse.AdresseLigne1 = Nothing
                    End If

                    If _dr.Item("ADRESSE2") IsNot DBNull.Value Then
                        value.Adresse.AdresseLigne2 = _dr.GetString("ADRESSE2")
                    Else
                        value.Adresse.AdresseLigne2 = Nothing
                    End If

                    If _dr.Item("CP") IsNot DBNull.Value Then
                        value.Adresse.CodePostal = _dr.GetString("CP")
                    Else
                        value.Adresse.CodePostal = Nothing
                    End If

                    If _dr.Item("VILLE") IsNot DBNull.Value Then
                        value.Adresse.Ville = dr.GetString("VILLE")
                    Else
                        value.Adresse.Ville = Nothing
                    End If

                    If _dr.Item("TEL1") IsNot DBNull.Value Then
                        value.Adresse.Tel1 = _dr.GetString("TEL1")
                    Else
                        value.Adresse.Tel1 = Nothing
                    End If

                    If _dr.Item("TEL2") IsNot DBNull.Value Then
                        value.Adresse.Tel2 = _dr.GetString("TEL2")
                    Else
                        value.Adresse.Tel2 = Nothing
                    End If

                    If _dr.Item("TEL3") IsNot DBNull.Value Then
                        value.Adresse.tel3 = _dr.GetString("TEL3")
                    Else
                        value.Adresse.tel3 = Nothing
                    End If

                    If _dr.Item("FAX") IsNot DBNull.Value Then
                        value.Adresse.Fax = _dr.GetString("FAX")
                    Else
                        value.Adresse.Fax = Nothing
                    End If

                    If _dr.Item("MAIL1") IsNot DBNull.Value Then
                        value.Adresse.Email1 = _dr.GetString("MAIL1")
                    Else
                        value.Adresse.Email1 = Nothing
                    End If

                    If _dr.Item("MAIL2") IsNot DBNull.Value Then
                        value.Adresse.Email2 = _dr.GetString("MAIL2")
                    Else
                        value.Adresse.Email2 = Nothing
                    End If

                    value.Adresse.IdDepartement = _dr.GetInt16("ID_DEPARTEMENT")
                    value.Adresse.IdRegion = _dr.GetInt16("ID_REGION")
                    value.Adresse.IdPays = _dr.GetInt16("ID_PAYS")

                    If _dr.Item("GPS_LATITUDE") IsNot DBNull.Value Then
                        value.Adresse.GPS_Coordonnees.Latitude = dr.GetString("GPS_LATITUDE")
                    Else
                        value.Adresse.GPS_Coordonnees.Latitude = Nothing
                    End If

                    If _dr.Item("GPS_LONGITUDE") IsNot DBNull.Value Then
                        value.Adresse.GPS_Coordonnees.Longitude = dr.GetString("GPS_LONGITUDE")
                    Else
                        value.Adresse.GPS_Coordonnees.Longitude = Nothing
                    End If

                    If _dr.Item("PORTE") IsNot DBNull.Value Then
                        value.Adresse.Porte = dr.GetString("PORTE")
                    Else
                        value.Adresse.Porte = Nothing
                    End If

                    If _dr.Item("ETAGE") IsNot DBNull.Value Then
                        value.Adresse.Etage = dr.GetString("ETAGE")
                    Else
                        value.Adresse.Etage = Nothing
                    End If

                    If _dr.Item("BATIMENT") IsNot DBNull.Value Then
                        value.Adresse.Batiment = dr.GetString("BATIMENT")
                    Else
                        value.Adresse.Batiment = Nothing
                    End If

                    If _dr.Item("ESCALIER") IsNot DBNull.Value Then
                        value.Adresse.Escalier = dr.GetString("ESCALIER")
                    Else
                        value.Adresse.Escalier = Nothing
                    End If

                    If _dr.Item("NOM_LIEU") IsNot DBNull.Value Then
                        value.Adresse.NomLieu = dr.GetString("NOM_LIEU")
                    Else
                        value.Adresse.NomLieu = Nothing
                    End If

                    If _dr.Item("REMARQUE") IsNot DBNull.Value Then
                        value.Adresse.Remarque = _dr.GetString("REMARQUE")
                    Else
                        value.Adresse.Remarque = Nothing
                    End If

                Loop
            End If

            ' If no row matched, this is still the new Agence created at the start, with nothing
            ' filled in.
            Return value

        Catch ex As Exception

            ' As in the list version, any read error is passed on to the caller, while no matching
            ' row gives an empty Agence.
            Throw

        End Try

    End Function

#End Region

#Region "Modification"

    ''' <summary>
    ''' Inserts the agency row, then its address. It returns the new agency id and also writes that
    ''' id into value.IdAgence.
    ''' </summary>
    Public Shared Function Insert(value As CoreStd.Agence) As Int32

        ' VALUES is positional, so the six parameters must follow the column order of the agence
        ' table: id, label, SIRET, SIREN, website, colour.
        Sql = "INSERT INTO `agence` VALUES (@ID_AGENCE,@LIBELLE,@SIRET,@SIREN,@SITE_WEB,@COULEUR)"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' No key value is given here; the number the new row receives is read back afterwards
            ' from the command instead of being known up front.
            cmd.Parameters.AddWithValue("@ID_AGENCE", Nothing)
            ' Input is the default direction for a parameter, so setting it here and below only
            ' states that explicitly.
            cmd.Parameters("@ID_AGENCE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SIRET", value.SIRET)
            cmd.Parameters("@SIRET").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SIREN", value.SIREN)
            cmd.Parameters("@SIREN").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SITE_WEB", value.SiteWeb)
            cmd.Parameters("@SITE_WEB").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@COULEUR", value.CouleurAgence)
            cmd.Parameters("@COULEUR").Direction = ParameterDirection.Input

            ' The agency row has to exist first, so that its generated id can be given to the
            ' address.
            cmd.ExecuteNonQuery()

            ' The key generated for the row just inserted is read from the command, and
            ' InsertAdresse uses it to link the address, so this must run after ExecuteNonQuery
            ' and before InsertAdresse.
            value.IdAgence = CInt(cmd.LastInsertedId)

            ' The address insert runs while Insert still has its connection open.
            InsertAdresse(value)

            ' The returned id is the same value that was just written into value.IdAgence.
            Return value.IdAgence
        Catch myerror As MySqlException
            ' Only the message of the MySqlException is kept in the new exception.
            Throw New Exception("Error request inserting Item to Database: " & myerror.Message())
        Finally
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Links the address to the agency and inserts it. The returned id is also written into
    ''' value.Adresse.IdAdresse.
    ''' </summary>
    Private Shared Function InsertAdresse(value As CoreStd.Agence) As Int32

        Try

            ' When IdAgence is 0 or negative, nothing is inserted and whatever IdAdresse value is
            ' already present is returned.
            If value.IdAgence > 0 Then
                ' IdAdresse is set to 0 before the insert, so any id left over from earlier is not
                ' carried into the new address.
                value.Adresse.IdAdresse = 0

                ' This sets the foreign key that the select queries later join on.
                value.Adresse.IdAgence = value.IdAgence

                ' AdresseData.Insert gives back the id the database assigned to this address.
                value.Adresse.IdAdresse = AdresseData.Insert(value.Adresse)
            End If

            Return value.Adresse.IdAdresse

        Catch mysqlError As MySqlException
            Throw New Exception("Error request inserting to Database: " & mysqlError.Message())
        Finally
            ' This closes the shared conn. When Insert is the caller, that is the connection
            ' Insert opened, and Insert's own Finally runs afterwards.
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Updates the agency row that matches IdAgence and then its address, and returns the total
    ''' number of affected rows. For example, one agency row plus one address row gives 2, and an
    ''' address with IdAdresse 0 adds 0.
    ''' </summary>
    Public Shared Function Update(value As CoreStd.Agence) As Int32

        ' The key is used only in the WHERE clause, so the agency id itself never changes.
        Sql = "UPDATE `agence` SET `LIBELLE` = @LIBELLE,`SIRET` = @SIRET,`SIREN` = @SIREN,`SITE_WEB` = @SITE_WEB,`COULEUR` = @COULEUR WHERE `ID_AGENCE` = @ID_AGENCE"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_AGENCE", value.IdAgence)
            cmd.Parameters("@ID_AGENCE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SIRET", value.SIRET)
            cmd.Parameters("@SIRET").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SIREN", value.SIREN)
            cmd.Parameters("@SIREN").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SITE_WEB", value.SiteWeb)
            cmd.Parameters("@SITE_WEB").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@COULEUR", value.CouleurAgence)
            cmd.Parameters("@COULEUR").Direction = ParameterDirection.Input

            ' An unknown IdAgence gives 0 here without raising an error, and the address is still
            ' updated afterwards.
            Dim nbLignesAgence As Integer = cmd.ExecuteNonQuery()

            'modification de l'adresse de l'agence
            Dim nbLignesAdresse As Integer = UpdateAdresse(value)

            ' The sum does not show which of the two tables was changed.
            Return nbLignesAgence + nbLignesAdresse
        Catch myerror As MySqlException
            ' ToString is used here rather than Message, so the exception text also includes the
            ' type and the stack trace.
            Throw New Exception("Error request update to Database: " & myerror.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Updates the address only when it already has a positive id, and returns the number of
    ''' address rows affected, or 0 when it is skipped.
    ''' </summary>
    Public Shared Function UpdateAdresse(value As CoreStd.Agence) As Int32

        Try

            Dim nbLignes As Integer = 0
            'on fait la modification de l'adresse courante de l'agence
            If value.Adresse.IdAdresse > 0 Then
                nbLignes = AdresseData.Update(value.Adresse)
            End If
            Return nbLignes

        Catch myerror As MySqlException
            Throw New Exception("Error request update to Database: " & myerror.ToString)
        Finally
            ' This closes the shared conn. When Update is the caller, that is Update's connection.
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Deletes the agency row first and then its address, and returns the total number of rows
    ''' removed. For example, one agency row plus one address row gives 2.
    ''' </summary>
    Public Shared Function Delete(value As CoreStd.Agence) As Int32

        Dim nbLignesAgence As Integer

        ' This local Sql hides the shared field of the same name, so the shared SQL text stays
        ' untouched.
        Dim Sql As String = "DELETE FROM `agence` WHERE `ID_AGENCE` = @ID_AGENCE "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_AGENCE", value.IdAgence)
            cmd.Parameters("@ID_AGENCE").Direction = ParameterDirection.Input

            ' An id that matches nothing gives 0 here, and the address delete still runs
            ' afterwards.
            nbLignesAgence = cmd.ExecuteNonQuery()
            'suppression de l'adresse de l'agence

            Dim nbLignesAdresse As Integer = DeleteAdresse(value)

            ' When the address has no positive id, the total only counts agency rows.
            Return nbLignesAgence + nbLignesAdresse

        Catch myerror As MySqlException
            Throw New Exception("Error request delete to Database: " & myerror.ToString)
        Finally
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Deletes the address only when it has a positive id, and returns the number of rows removed,
    ''' or 0 when it is skipped.
    ''' </summary>
    Public Shared Function DeleteAdresse(value As CoreStd.Agence) As Int32

        Try

            Dim nbLignes As Integer = 0
            'on fait la suppression de l'adresse courante de l'agence
            If value.Adresse.IdAdresse > 0 Then
                nbLignes = AdresseData.Delete(value.Adresse)
            End If
            Return nbLignes

        Catch myerror As MySqlException
            Throw New Exception("Error request delete adresse bien immo to Database: " & myerror.ToString)
        Finally
            ' This closes the shared conn, which is Delete's connection when Delete is the caller.
            FermeConnection(conn)
        End Try

    End Function

#End Region

#Region "Autres fonctions"

    ''' <summary>
    ''' Returns the highest agency id in the table, or 0 when the table is empty. On an empty table
    ''' MAX gives NULL, the DBNull check skips the read, and listIdMax keeps its default of 0.
    ''' </summary>
    Public Shared Function GetMaxId() As Integer
        Dim Sql As String = "SELECT MAX(`ID_AGENCE`) AS MAX_ID FROM `agence`"
        Dim listIdMax As Integer

        Try
            ' This uses conn2, cmd2 and dr2, so conn, cmd and dr are left as they were.
            conn2 = InitialiseConnectionInXmlFile(True)
            cmd2 = CreateCommande(conn2, Sql)
            dr2 = ExecuteSelectRequete(cmd2)

            ' This aggregate query returns exactly one row, so the loop body runs once.
            While dr2.Read()
                If dr2("MAX_ID") IsNot DBNull.Value Then
                    listIdMax = dr2.GetInt32("MAX_ID")
                End If
            End While

            Return listIdMax

        Catch myerror As MySqlException
            Throw New Exception("Error request getmaxid to Database: " & myerror.ToString)
        Finally
            ' Only conn2 is closed here; the main conn is not touched.
            FermeConnection(conn2)
        End Try
    End Function

    ''' <summary>
    ''' Returns the highest address id in the table, or 0 when the table is empty, in the same way
    ''' as GetMaxId.
    ''' </summary>
    Public Shared Function GetMaxIdAdresse() As Integer
        Dim Sql As String = "SELECT MAX(`ID_ADRESSE`) AS MAX_ID FROM `adresse`"
        Dim listIdMax As Integer

        Try
            ' This method uses the shared conn, cmd and dr, so it replaces whatever another method
            ' on the same thread had stored in them.
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)

            While dr.Read()
                If dr("MAX_ID") IsNot DBNull.Value Then
                    ' GetInt32 applies here, so the highest id has to fit in 32 bits.
                    listIdMax = dr.GetInt32("MAX_ID")
                End If
            End While

            Return listIdMax

        Catch myerror As MySqlException
            Throw New Exception("Error request getmaxid to Database: " & myerror.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

#End Region

End Class
