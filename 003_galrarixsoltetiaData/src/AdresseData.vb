' Maps rows of the MySQL `adresse` table to Adresse objects and writes them back. The three read
' methods and GetMaxId open a connection with InitialiseConnectionInXmlFile, build a command with
' CreateCommande and run it through ExecuteSelectRequete; the reads then hand the reader to one of
' two private mapping helpers. Insert, Update and Delete bind Adresse properties as named
' parameters and run ExecuteNonQuery. Each public method reassigns the per-thread conn and cmd
' fields at its start and passes conn to FermeConnection in its Finally. A MySqlException comes
' back wrapped in a plain Exception carrying its text, while other errors, such as a failed column
' mapping, reach the caller unchanged.
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd

Public Class AdresseData
    Private Const m_NomTable As String = "`adresse`"
    ''' <summary>
    ''' ThreadStatic gives each thread its own copy of this field, conn and cmd, so two threads
    ''' running these methods at once do not replace each other's connection or command. On a single
    ''' thread, each public method overwrites them when it starts, so one call must end before the
    ''' next begins. A call started from inside another would leave the outer method's Finally
    ''' closing the inner call's connection.
    ''' </summary>
    <System.ThreadStatic> Private Shared Sql As String
    <System.ThreadStatic> Private Shared conn As MySqlConnection
    <System.ThreadStatic> Private Shared cmd As MySqlCommand
    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand
    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet

    ''' <summary>
    ''' Per-thread reader set by the read methods. Both mapping helpers read several columns through
    ''' this field rather than through their parameter. They therefore only give consistent results
    ''' when the reader passed in is the same one stored here, which is how every caller in this
    ''' class uses them.
    ''' </summary>
    <System.ThreadStatic> Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader
    Private Shared InfoConn As New InfoConnection

    ''' <summary>
    ''' Returns every row of the table. If any row cannot be mapped, the mapping error is passed on
    ''' to the caller.
    ''' </summary>
    Public Shared Function GetAdresseList() As AdresseList

        ' SELECT * is safe for the mapping helpers because they look columns up by name, not by
        ' position. Each column they name must still exist in the table, or the lookup throws
        ' while the row is being mapped.
        Sql = "SELECT * FROM `adresse`"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' Execute query

            dr = ExecuteSelectRequete(cmd)

            ' The helper walks the whole reader. An empty table therefore yields an empty
            ' AdresseList rather than Nothing.
            Dim listeadresse As AdresseList = CreateListObjAdresse(dr)

            ' The reader is closed here on success only. If mapping throws, this line is skipped
            ' and the Finally below deals with the connection alone.
            CloseDataReader(dr)

            Return listeadresse

        Catch myerror As MySqlException
            ' Only driver errors are wrapped here. Mapping errors from the helper are not
            ' MySqlException, so they pass through this Catch untouched.
            Throw New Exception("Error getAdresseList to Database: " + myerror.Message)
        Finally
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Returns the Adresse whose key equals _idAdresse. When no row matches, the helper's loop
    ''' never runs, so the caller gets a new Adresse that no column value has touched rather than
    ''' Nothing.
    ''' </summary>
    Public Shared Function GetAdresseByIdAdresse(ByVal _idAdresse As Integer) As Adresse

        ' The backtick that closes the table name also ends the token, so the SQL still parses
        ' even though there is no space before WHERE.
        Sql = "SELECT * FROM `adresse`WHERE `ID_ADRESSE` = @ID_ADRESSE "

        Dim madresse As New Adresse
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' Adding Parameters
            cmd.Parameters.AddWithValue("@ID_ADRESSE", _idAdresse)
            cmd.Parameters("@ID_ADRESSE").Direction = ParameterDirection.Input

            ' With a key match there is at most one row, so the helper's loop runs once or not at
            ' all.
            dr = ExecuteSelectRequete(cmd)

            madresse = CreateSingleObjAdresse(dr)

            CloseDataReader(dr)

            Return madresse

        Catch myerror As MySqlException
            ' The wrapped message carries the driver's Message text only, not its stack trace.
            Throw New Exception("Error getAdresseList to Database: " + myerror.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' ID_ITEM is not the table key, so several rows may match. The helper reads every one of them
    ''' into a single object and the last row read wins. For example, if rows with ID_ADRESSE 4 and
    ''' 9 both have ID_ITEM 2, the result holds whichever of the two the server returned last. There
    ''' is no ORDER BY, so the server decides that order.
    ''' </summary>
    Public Shared Function GetAdresseByIdItem(ByVal _idItem As Integer) As Adresse

        Sql = "SELECT * FROM `adresse`WHERE `ID_ITEM` = @ID_ITEM "

        Dim madresse As New Adresse
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' Adding Parameters
            cmd.Parameters.AddWithValue("@ID_ITEM", _idItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            ' The reader is positioned before the first row, and the helper calls Read itself.
            dr = ExecuteSelectRequete(cmd)

            madresse = CreateSingleObjAdresse(dr)

            CloseDataReader(dr)

            Return madresse

        Catch myerror As MySqlException
            Throw New Exception("Error getAdresseList to Database: " + myerror.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

#Region "Create object adresse from datareader"
    ''' <summary>
    ''' Builds one new Adresse per row, so list entries never share state. A reader passed as
    ''' Nothing gives an empty list.
    ''' </summary>
    Private Shared Function CreateListObjAdresse(ByVal _dr As MySqlDataReader) As AdresseList

        Try
            Dim listeAdresse As New AdresseList

            If _dr IsNot Nothing Then
                While _dr.Read()
                    Dim madresse As New Adresse()

                    ' The six Int32 key columns are read with no DBNull check. Each must hold a
                    ' value in every row, or GetInt32 throws and the whole list is lost.
                    madresse.IdAdresse = _dr.GetInt32("ID_ADRESSE")
                    madresse.IdItem = _dr.GetInt32("ID_ITEM")
                    madresse.IdClient = _dr.GetInt32("ID_CLIENT")
                    madresse.IdEvt = _dr.GetInt32("ID_EVT")
                    madresse.IdChantier = _dr.GetInt32("ID_CHANTIER")
                    madresse.IdAgence = _dr.GetInt32("ID_AGENCE")

                    ' The text columns all follow this pattern: a database NULL becomes Nothing on
                    ' the property instead of an exception. An empty string stays an empty string.
                    If _dr("RAISON_SOCIAL") IsNot System.DBNull.Value Then
                        madresse.RaisonSocial = dr.GetString("RAISON_SOCIAL")
                    Else
                        madresse.RaisonSocial = Nothing
                    End If

                    ' CIVILITE is read as a 16-bit value with no NULL check. The column must be
                    ' non-NULL and fit in the Int16 range.
                    madresse.Civilite = _dr.GetInt16("CIVILITE")

                    If _dr("NOM") IsNot System.DBNull.Value Then
                        madresse.Nom = _dr.GetString("NOM")
                    Else
                        madresse.Nom = Nothing
                    End If

                    If _dr("PRENOM") IsNot System.DBNull.Value Then
                        madresse.Prenom = _dr.GetString("PRENOM")
                    Else
                        madresse.Prenom = Nothing
                    End If

                    If _dr("NUMERO") IsNot System.DBNull.Value Then
                        madresse.Numero = _dr.GetString("NUMERO")
                    Else
                        madresse.Numero = Nothing
                    End If

                    If _dr("ADRESSE1") IsNot System.DBNull.Value Then
                        madresse.AdresseLigne1 = _dr.GetString("ADRESSE1")
                    Else
                        madresse.AdresseLigne1 = Nothing
                    End If

                    If _dr("ADRESSE2") IsNot System.DBNull.Value Then
                        madresse.AdresseLigne2 = _dr.GetString("ADRESSE2")
                    Else
                        madresse.AdresseLigne2 = Nothing
                    End If

                    If _dr("CP") IsNot System.DBNull.Value Then
                        madresse.CodePostal = _dr.GetString("CP")
                    Else
                        madresse.CodePostal = Nothing
                    End If

                    If _dr("VILLE") IsNot System.DBNull.Value Then
                        madresse.Ville = dr.GetString("VILLE")
                    Else
                        madresse.Ville = Nothing
                    End If

                    If _dr("TEL1") IsNot System.DBNull.Value Then
                        madresse.Tel1 = _dr.GetString("TEL1")
                    Else
                        madresse.Tel1 = Nothing
                    End If

                    If _dr("TEL2") IsNot System.DBNull.Value Then
                        madresse.Tel2 = _dr.GetString("TEL2")
                    Else
                        madresse.Tel2 = Nothing
                    End If

                    If _dr("TEL3") IsNot System.DBNull.Value Then
                        madresse.tel3 = _dr.GetString("TEL3")
                    Else
                        madresse.tel3 = Nothing
                    End If

                    If _dr("FAX") IsNot System.DBNull.Value Then
                        madresse.Fax = _dr.GetString("FAX")
                    Else
                        madresse.Fax = Nothing
                    End If

                    If _dr("MAIL1") IsNot System.DBNull.Value Then
                        madresse.Email1 = _dr.GetString("MAIL1")
                    Else
                        madresse.Email1 = Nothing
                    End If

                    If _dr("MAIL2") IsNot System.DBNull.Value Then
                        madresse.Email2 = _dr.GetString("MAIL2")
                    Else
                        madresse.Email2 = Nothing
                    End If

                    If _dr("SITE_INTERNET") IsNot System.DBNull.Value Then
                        madresse.SiteWeb = _dr.GetString("SITE_INTERNET")
                    Else
                        madresse.SiteWeb = Nothing
                    End If

                    ' These three ids are read as Int16, like CIVILITE, and also have no NULL
                    ' check.
                    madresse.IdDepartement = _dr.GetInt16("ID_DEPARTEMENT")
                    madresse.IdRegion = _dr.GetInt16("ID_REGION")
                    madresse.IdPays = _dr.GetInt16("ID_PAYS")

                    ' Coordinates are read as text. GPS_Coordonnees must already exist on a new
                    ' Adresse; otherwise this assignment throws and the Catch passes it on.
                    If _dr("GPS_LATITUDE") IsNot System.DBNull.Value Then
                        ' This value goes into the existing GPS_Coordonnees object rather than
                        ' into a new one. The coordinate text is stored exactly as the database
                        ' returns it.
                        madresse.GPS_Coordonnees.Latitude = dr.GetString("GPS_LATITUDE")
                    Else
                        madresse.GPS_Coordonnees.Latitude = Nothing
                    End If

                    If _dr("GPS_LONGITUDE") IsNot System.DBNull.Value Then
                        madresse.GPS_Coordonnees.Longitude = dr.GetString("GPS_LONGITUDE")
                    Else
                        madresse.GPS_Coordonnees.Longitude = Nothing
                    End If

                    ' The five fields from PORTE to NOM_LIEU are all plain text, each mapped to
                    ' Nothing when the column is NULL.
                    If _dr("PORTE") IsNot System.DBNull.Value Then
                        madresse.Porte = dr.GetString("PORTE")
                    Else
                        madresse.Porte = Nothing
                    End If

                    If _dr("ETAGE") IsNot System.DBNull.Value Then
                        madresse.Etage = dr.GetString("ETAGE")
                    Else
                        madresse.Etage = Nothing
                    End If

                    If _dr("BATIMENT") IsNot System.DBNull.Value Then
                        madresse.Batiment = dr.GetString("BATIMENT")
                    Else
                        madresse.Batiment = Nothing
                    End If

                    If _dr("ESCALIER") IsNot System.DBNull.Value Then
                        madresse.Escalier = dr.GetString("ESCALIER")
                    Else
                        madresse.Escalier = Nothing
                    End If

                    If _dr("NOM_LIEU") IsNot System.DBNull.Value Then
                        madresse.NomLieu = dr.GetString("NOM_LIEU")
                    Else
                        madresse.NomLieu = Nothing
                    End If

                    If _dr("REMARQUE") IsNot System.DBNull.Value Then
                        madresse.Remarque = _dr.GetString("REMARQUE")
                    Else
                        madresse.Remarque = Nothing
                    End If

                    ' The object is added only after every column has mapped. A row that fails
                    ' part way never reaches the list.
                    listeAdresse.Add(madresse)

                End While
            End If

            ' Returned only when every row mapped; the reader has reached its end at this point.
            Return listeAdresse

        Catch ex As Exception
            ' An error on any row discards the rows already read and is passed on to the caller,
            ' not an empty or partial list.
            Throw
        End Try

    End Function


    ''' <summary>
    ''' Unlike the list helper, this one reuses a single Adresse for all rows. Every row assigns
    ''' every field, so with several rows the result is simply the last row read. With no rows, or a
    ''' reader passed as Nothing, it is the untouched new object.
    ''' </summary>
    Private Shared Function CreateSingleObjAdresse(ByVal _dr As MySqlDataReader) As Adresse

        Try
            Dim madresse As New Adresse()

            If _dr IsNot Nothing Then
                ' The loop reads to the end of the reader instead of stopping after the first row,
                ' so the reader is fully consumed before the caller closes it.
                While _dr.Read()

                    ' Same column rules as the list helper: Int32 and Int16 columns must be
                    ' non-NULL, while text columns may be NULL and become Nothing.
                    madresse.IdAdresse = _dr.GetInt32("ID_ADRESSE")
                    madresse.IdItem = _dr.GetInt32("ID_ITEM")
                    madresse.IdClient = _dr.GetInt32("ID_CLIENT")
                    madresse.IdEvt = _dr.GetInt32("ID_EVT")
                    madresse.IdChantier = _dr.GetInt32("ID_CHANTIER")
                    madresse.IdAgence = _dr.GetInt32("ID_AGENCE")

                    If _dr("RAISON_SOCIAL") IsNot System.DBNull.Value Then
                        madresse.RaisonSocial = dr.GetString("RAISON_SOCIAL")
                    Else
                        madresse.RaisonSocial = Nothing
                    End If

                    madresse.Civilite = _dr.GetInt16("CIVILITE")

                    If _dr("NOM") IsNot System.DBNull.Value Then
                        madresse.Nom = _dr.GetString("NOM")
                    Else
                        madresse.Nom = Nothing
                    End If

                    If _dr("PRENOM") IsNot System.DBNull.Value Then
                        madresse.Prenom = _dr.GetString("PRENOM")
                    Else
                        madresse.Prenom = Nothing
                    End If

                    If _dr("NUMERO") IsNot System.DBNull.Value Then
                        madresse.Numero = _dr.GetString("NUMERO")
                    Else
                        madresse.Numero = Nothing
                    End If

                    If _dr("ADRESSE1") IsNot System.DBNull.Value Then
                        madresse.AdresseLigne1 = _dr.GetString("ADRESSE1")
                    Else
                        madresse.AdresseLigne1 = Nothing
                    End If

                    If _dr("ADRESSE2") IsNot System.DBNull.Value Then
                        madresse.AdresseLigne2 = _dr.GetString("ADRESSE2")
                    Else
                        madresse.AdresseLigne2 = Nothing
                    End If

                    If _dr("CP") IsNot System.DBNull.Value Then
                        madresse.CodePostal = _dr.GetString("CP")
                    Else
                        madresse.CodePostal = Nothing
                    End If

                    If _dr("VILLE") IsNot System.DBNull.Value Then
                        madresse.Ville = dr.GetString("VILLE")
                    Else
                        madresse.Ville = Nothing
                    End If

                    If _dr("TEL1") IsNot System.DBNull.Value Then
                        madresse.Tel1 = _dr.GetString("TEL1")
                    Else
                        madresse.Tel1 = Nothing
                    End If

                    If _dr("TEL2") IsNot System.DBNull.Value Then
                        madresse.Tel2 = _dr.GetString("TEL2")
                    Else
                        madresse.Tel2 = Nothing
                    End If

                    If _dr("TEL3") IsNot System.DBNull.Value Then
                        madresse.tel3 = _dr.GetString("TEL3")
                    Else
                        madresse.tel3 = Nothing
                    End If

                    If _dr("FAX") IsNot System.DBNull.Value Then
                        madresse.Fax = _dr.GetString("FAX")
                    Else
                        madresse.Fax = Nothing
                    End If

                    If _dr("MAIL1") IsNot System.DBNull.Value Then
                        madresse.Email1 = _dr.GetString("MAIL1")
                    Else
                        madresse.Email1 = Nothing
                    End If

                    If _dr("MAIL2") IsNot System.DBNull.Value Then
                        madresse.Email2 = _dr.GetString("MAIL2")
                    Else
                        madresse.Email2 = Nothing
                    End If

                    If _dr("SITE_INTERNET") IsNot System.DBNull.Value Then
                        madresse.SiteWeb = _dr.GetString("SITE_INTERNET")
                    Else
                        madresse.SiteWeb = Nothing
                    End If

                    madresse.IdDepartement = _dr.GetInt16("ID_DEPARTEMENT")
                    madresse.IdRegion = _dr.GetInt16("ID_REGION")
                    madresse.IdPays = _dr.GetInt16("ID_PAYS")

                    ' The coordinates are written into the GPS_Coordonnees object already held by
                    ' the new Adresse, as in the list helper.
                    If _dr("GPS_LATITUDE") IsNot System.DBNull.Value Then
                        madresse.GPS_Coordonnees.Latitude = dr.GetString("GPS_LATITUDE")
                    Else
                        madresse.GPS_Coordonnees.Latitude = Nothing
                    End If

                    If _dr("GPS_LONGITUDE") IsNot System.DBNull.Value Then
                        madresse.GPS_Coordonnees.Longitude = dr.GetString("GPS_LONGITUDE")
                    Else
                        madresse.GPS_Coordonnees.Longitude = Nothing
                    End If

                    If _dr("PORTE") IsNot System.DBNull.Value Then
                        madresse.Porte = dr.GetString("PORTE")
                    Else
                        madresse.Porte = Nothing
                    End If

                    If _dr("ETAGE") IsNot System.DBNull.Value Then
                        madresse.Etage = dr.GetString("ETAGE")
                    Else
                        madresse.Etage = Nothing
                    End If

                    If _dr("BATIMENT") IsNot System.DBNull.Value Then
                        madresse.Batiment = dr.GetString("BATIMENT")
                    Else
                        madresse.Batiment = Nothing
                    End If

                    If _dr("ESCALIER") IsNot System.DBNull.Value Then
                        madresse.Escalier = dr.GetString("ESCALIER")
                    Else
                        madresse.Escalier = Nothing
                    End If

                    If _dr("NOM_LIEU") IsNot System.DBNull.Value Then
                        madresse.NomLieu = dr.GetString("NOM_LIEU")
                    Else
                        madresse.NomLieu = Nothing
                    End If

                    If _dr("REMARQUE") IsNot System.DBNull.Value Then
                        madresse.Remarque = _dr.GetString("REMARQUE")
                    Else
                        madresse.Remarque = Nothing
                    End If

                End While
            End If

            ' The caller cannot tell from this value whether a row was found. It has to inspect
            ' the fields itself.
            Return madresse

        Catch ex As Exception
            ' Any error while mapping, such as a NULL in a column read with GetInt32 or GetInt16,
            ' is passed on to the caller.
            Throw
        End Try

    End Function

#End Region

    ''' <summary>
    ''' Writes a new row from every property of value, then stores the generated key back into
    ''' value.IdAdresse. The caller's object is therefore changed in place, and the same id is also
    ''' returned.
    ''' </summary>
    Public Shared Function Insert(ByVal value As Adresse) As Integer

        ' There is no column list, so the 33 placeholders are matched to the table's columns by
        ' position. Their order must follow the table's column order exactly, and adding or
        ' reordering a column in the table breaks this statement. Parameters below are matched by
        ' name, so the order of the AddWithValue calls does not matter.
        Sql = "INSERT INTO `adresse` VALUES (@ID_ADRESSE,@ID_ITEM,@ID_CLIENT,@ID_EVT,@ID_CHANTIER,@ID_AGENCE,@RAISON_SOCIAL,@CIVILITE,@NOM, @PRENOM,@NUMERO,@ADRESSE1,@ADRESSE2,@CP,@VILLE,@TEL1,@TEL2,@TEL3,@FAX,@MAIL1,@MAIL2,@SITE_INTERNET,@ID_DEPARTEMENT, @ID_REGION,@ID_PAYS,@GPS_LATITUDE,@GPS_LONGITUDE,@PORTE,@ETAGE,@BATIMENT,@ESCALIER,@NOM_LIEU,@REMARQUE )"

        Try
            'Initialise Connection et create command here

            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' Add parameteres in this part
            cmd.Parameters.AddWithValue("@ID_ADRESSE", Nothing)
            cmd.Parameters("@ID_ADRESSE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_CLIENT", value.IdClient)
            cmd.Parameters("@ID_CLIENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_EVT", value.IdEvt)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_CHANTIER", value.IdChantier)
            cmd.Parameters("@ID_CHANTIER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_AGENCE", value.IdAgence)
            cmd.Parameters("@ID_AGENCE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@RAISON_SOCIAL", value.RaisonSocial)
            cmd.Parameters("@RAISON_SOCIAL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CIVILITE", value.Civilite)
            cmd.Parameters("@CIVILITE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NOM", value.Nom)
            cmd.Parameters("@NOM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PRENOM", value.Prenom)
            cmd.Parameters("@PRENOM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NUMERO", value.Numero)
            cmd.Parameters("@NUMERO").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ADRESSE1", value.AdresseLigne1)
            cmd.Parameters("@ADRESSE1").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ADRESSE2", value.AdresseLigne2)
            cmd.Parameters("@ADRESSE2").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CP", value.CodePostal)
            cmd.Parameters("@CP").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@VILLE", value.Ville)
            cmd.Parameters("@VILLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TEL1", value.Tel1)
            cmd.Parameters("@TEL1").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TEL2", value.Tel2)
            cmd.Parameters("@TEL2").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TEL3", value.tel3)
            cmd.Parameters("@TEL3").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FAX", value.Fax)
            cmd.Parameters("@FAX").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@MAIL1", value.Email1)
            cmd.Parameters("@MAIL1").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@MAIL2", value.Email2)
            cmd.Parameters("@MAIL2").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SITE_INTERNET", value.SiteWeb)
            cmd.Parameters("@SITE_INTERNET").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_DEPARTEMENT", value.IdDepartement)
            cmd.Parameters("@ID_DEPARTEMENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_REGION", value.IdRegion)
            cmd.Parameters("@ID_REGION").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_PAYS", value.IdPays)
            cmd.Parameters("@ID_PAYS").Direction = ParameterDirection.Input

            ' GPS_Coordonnees is dereferenced here, so value must carry a coordinates object even
            ' when latitude and longitude are empty.
            cmd.Parameters.AddWithValue("@GPS_LATITUDE", value.GPS_Coordonnees.Latitude)
            cmd.Parameters("@GPS_LATITUDE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@GPS_LONGITUDE", value.GPS_Coordonnees.Longitude)
            cmd.Parameters("@GPS_LONGITUDE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PORTE", value.Porte)
            cmd.Parameters("@PORTE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ETAGE", value.Etage)
            cmd.Parameters("@ETAGE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@BATIMENT", value.Batiment)
            cmd.Parameters("@BATIMENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ESCALIER", value.Escalier)
            cmd.Parameters("@ESCALIER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NOM_LIEU", value.NomLieu)
            cmd.Parameters("@NOM_LIEU").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input

            ' The returned row count is discarded. Success is judged only by the absence of an
            ' exception.
            cmd.ExecuteNonQuery()

            ' The id handed back is the one generated by this insert, read from the same command
            ' and connection once the insert has run.
            value.IdAdresse = CInt(cmd.LastInsertedId)

            ' CInt narrows LastInsertedId from Long and throws OverflowException above
            ' Integer.MaxValue. That error is not a MySqlException, so it reaches the caller
            ' unwrapped, after the row has already been written.
            Return value.IdAdresse

        Catch myerror As MySqlException
            ' The wrapped message uses the driver's Message, as the read methods do.
            Throw New Exception("Error request inserting to Database: " + myerror.Message)
        Finally
            FermeConnection(conn)
        End Try

    End Function

    ' Update Data
    Public Shared Function Update(ByVal value As Adresse) As Integer

        ' Every column except the key is set from value, so this is a full replace, not a partial
        ' update. A property left unset on value overwrites the stored data with whatever that
        ' property holds. Only ID_ADRESSE selects the row.
        Sql = "UPDATE `adresse` SET `ID_ITEM` = @ID_ITEM,`ID_CLIENT` = @ID_CLIENT,`ID_EVT` = @ID_EVT,`ID_CHANTIER` = @ID_CHANTIER, `ID_AGENCE` = @ID_AGENCE,`RAISON_SOCIAL` = @RAISON_SOCIAL,`CIVILITE` = @CIVILITE,`NOM` = @NOM, `PRENOM` = @PRENOM,`NUMERO` = @NUMERO,`ADRESSE1` = @ADRESSE1,`ADRESSE2` = @ADRESSE2,`CP` = @CP, `VILLE` = @VILLE,`TEL1` = @TEL1,`TEL2` = @TEL2,`TEL3` = @TEL3,`FAX` = @FAX,`MAIL1` = @MAIL1, `MAIL2` = @MAIL2,`SITE_INTERNET` = @SITE_INTERNET,`ID_DEPARTEMENT` = @ID_DEPARTEMENT,`ID_REGION` = @ID_REGION,`ID_PAYS` = @ID_PAYS,`GPS_LATITUDE` = @GPS_LATITUDE,`GPS_LONGITUDE` = @GPS_LONGITUDE,`PORTE` = @PORTE,`ETAGE` = @ETAGE,`BATIMENT` = @BATIMENT,`ESCALIER` = @ESCALIER,`NOM_LIEU` = @NOM_LIEU,`REMARQUE` = @REMARQUE WHERE `ID_ADRESSE` = @ID_ADRESSE"

        Try
            ' Initialise Connection et create command here

            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' Add parameteres in this part
            cmd.Parameters.AddWithValue("@ID_ADRESSE", value.IdAdresse)
            cmd.Parameters("@ID_ADRESSE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_CLIENT", value.IdClient)
            cmd.Parameters("@ID_CLIENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_EVT", value.IdEvt)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_CHANTIER", value.IdChantier)
            cmd.Parameters("@ID_CHANTIER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_AGENCE", value.IdAgence)
            cmd.Parameters("@ID_AGENCE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@RAISON_SOCIAL", value.RaisonSocial)
            cmd.Parameters("@RAISON_SOCIAL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CIVILITE", value.Civilite)
            cmd.Parameters("@CIVILITE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NOM", value.Nom)
            cmd.Parameters("@NOM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PRENOM", value.Prenom)
            cmd.Parameters("@PRENOM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NUMERO", value.Numero)
            cmd.Parameters("@NUMERO").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ADRESSE1", value.AdresseLigne1)
            cmd.Parameters("@ADRESSE1").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ADRESSE2", value.AdresseLigne2)
            cmd.Parameters("@ADRESSE2").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CP", value.CodePostal)
            cmd.Parameters("@CP").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@VILLE", value.Ville)
            cmd.Parameters("@VILLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TEL1", value.Tel1)
            cmd.Parameters("@TEL1").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TEL2", value.Tel2)
            cmd.Parameters("@TEL2").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TEL3", value.tel3)
            cmd.Parameters("@TEL3").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FAX", value.Fax)
            cmd.Parameters("@FAX").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@MAIL1", value.Email1)
            cmd.Parameters("@MAIL1").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@MAIL2", value.Email2)
            cmd.Parameters("@MAIL2").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SITE_INTERNET", value.SiteWeb)
            cmd.Parameters("@SITE_INTERNET").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_DEPARTEMENT", value.IdDepartement)
            cmd.Parameters("@ID_DEPARTEMENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_REGION", value.IdRegion)
            cmd.Parameters("@ID_REGION").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_PAYS", value.IdPays)
            cmd.Parameters("@ID_PAYS").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@GPS_LATITUDE", value.GPS_Coordonnees.Latitude)
            cmd.Parameters("@GPS_LATITUDE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@GPS_LONGITUDE", value.GPS_Coordonnees.Longitude)
            cmd.Parameters("@GPS_LONGITUDE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PORTE", value.Porte)
            cmd.Parameters("@PORTE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ETAGE", value.Etage)
            cmd.Parameters("@ETAGE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@BATIMENT", value.Batiment)
            cmd.Parameters("@BATIMENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ESCALIER", value.Escalier)
            cmd.Parameters("@ESCALIER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NOM_LIEU", value.NomLieu)
            cmd.Parameters("@NOM_LIEU").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input
            ' Returns the count of rows the driver reports for this statement. For example, it is
            ' 0 when no row has the given ID_ADRESSE, which callers can use to detect a missing
            ' row.
            Return cmd.ExecuteNonQuery()
        Catch myerror As MySqlException
            ' Unlike the read and insert methods, this wraps ToString(), so the message also
            ' carries the driver's stack trace text.
            Throw New Exception("Error request update to Database: " + myerror.ToString())
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ' Delete Data
    Public Shared Function Delete(ByVal value As Adresse) As Integer

        ' A local Sql variable shadows the shared field, so this method leaves the per-thread Sql
        ' field as the previous call left it.
        Dim Sql As String = "DELETE FROM `adresse` WHERE `ID_ADRESSE` = @ID_ADRESSE "

        Try
            ' Initialise Connection et create command here
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' Only IdAdresse is read from value; every other property is ignored.
            cmd.Parameters.AddWithValue("@ID_ADRESSE", value.IdAdresse)
            cmd.Parameters("@ID_ADRESSE").Direction = ParameterDirection.Input
            ' Returns the count of rows the driver reports as deleted. This is 0 when the id
            ' matches no row, and the call still succeeds.
            Return cmd.ExecuteNonQuery()
        Catch myerror As MySqlException
            Throw New Exception("Error request delete to Database: " + myerror.ToString())
        Finally
            FermeConnection(conn)
        End Try
    End Function


    ''' <summary>
    ''' Returns the highest ID_ADRESSE currently stored. For example, with rows whose ids are 3, 7
    ''' and 12 it returns 12. The value reflects the table at the moment of the query only, so a
    ''' concurrent Insert can change it right after.
    ''' </summary>
    Public Shared Function GetMaxId() As Integer
        '---- valeur de l'id max

        Dim maxid As Integer

        ' Like Delete, this uses a local Sql that shadows the shared field. The alias MAX_ID is
        ' the name the loop below looks up.
        Dim Sql As String = "SELECT MAX(`ID_ADRESSE`) AS MAX_ID FROM `adresse`"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)

            ' MAX over an empty table gives one row holding NULL, and maxid then stays 0.
            While dr.Read()
                ' GetOrdinal turns the alias into a column index because IsDBNull takes an index
                ' here. The NULL test comes first, since calling GetInt32 on a NULL would throw.
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
                    maxid = dr.GetInt32("MAX_ID")
                End If
            End While

            Return maxid
        Catch myerror As MySqlException
            ' As in Update and Delete, the wrapped message carries the driver's full ToString()
            ' text.
            Throw New Exception("Error request getmaxid to Database: " + myerror.ToString())
        Finally
            FermeConnection(conn)
        End Try
    End Function

End Class
