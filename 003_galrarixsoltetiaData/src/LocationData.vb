' Maps rentals between MySQL and Location objects, where each rental is an `evenement` row joined
' to a `location` row through ID_EVT. Read methods build a SELECT over that join, run it on a new
' connection and hand the reader to one of two mappers that fill Location objects column by
' column. Insert, Update and Delete first pass the object, as an Evenement, to EvenementData for
' the event row, then handle the rental row here, so the event id links the two rows. Each method
' that runs SQL opens its connection into the shared conn field and closes it in a Finally block.
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd

''' <summary>
''' Reads and writes rentals stored as an event row plus a rental row joined on ID_EVT. All methods
''' share the static connection, command and reader fields declared below, one set per thread.
''' </summary>
Public Class LocationData
    ''' <summary>
    ''' Both table names keep their backticks, so they can be concatenated straight into SQL both as
    ''' table names and as qualifiers such as `location`.`ID_EVT`.
    ''' </summary>
    Private Const m_NomTable1 = "`location`"
    Private Const m_NomTable2 = "`evenement`"

    Private Shared InfoConn As New InfoConnection
    <System.ThreadStatic> Private Shared Sql As String
    ''' <summary>
    ''' Each method reassigns Sql, conn and cmd before use, so when one method calls another, as
    ''' Insert calls InsertDetail, the inner call replaces conn for the outer one.
    ''' </summary>
    <System.ThreadStatic> Private Shared conn As MySql.Data.MySqlClient.MySqlConnection
    <System.ThreadStatic> Private Shared cmd As MySql.Data.MySqlClient.MySqlCommand

    Private Shared sql2 As String
    Private Shared conn2 As MySql.Data.MySqlClient.MySqlConnection
    Private Shared cmd2 As MySql.Data.MySqlClient.MySqlCommand
    Private Shared ad As MySql.Data.MySqlClient.MySqlDataAdapter
    Private Shared ds As DataSet

    <System.ThreadStatic> Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader

#Region "GET SELECT METHODES"
    Public Shared Function GetLocationList(Optional _idMasterLoc As Integer = 0) As LocationList
        Sql = "SELECT *" & " FROM " & m_NomTable1
        Sql &= "INNER JOIN " & m_NomTable2 & " ON " & m_NomTable2 & ".`ID_EVT` = " & m_NomTable1 & ".`ID_EVT` "

        ' Zero or a negative id leaves out the WHERE, so the default argument returns every
        ' rental. The id is an Integer, so it is concatenated without quotes.
        If _idMasterLoc > 0 Then
            Sql &= " WHERE " & m_NomTable1 & ".`ID_MASTER_LOC` = " & _idMasterLoc
        End If

        ' Newest start date first.
        Sql &= " ORDER BY `DATE_DEBUT` DESC"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            dr = ExecuteSelectRequete(cmd)
            Dim liste As LocationList = CreateListObjLocation(dr)

            ' The reader is closed only on the success path. The Finally below handles the
            ' connection on every path.
            CloseDataReader(dr)
            Return liste

        Catch myerror As MySqlException
            ' Only MySqlException is rewrapped here. Mapping errors from CreateListObjLocation
            ' pass through unchanged.
            Throw New Exception("Error getLocationList to Database: " & myerror.Message)

        Finally
            ' Runs after the Return and after the rethrow alike, so the connection is closed on
            ' every path.
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Returns every rental whose period overlaps the range from _dateDebut to _dateFin. The order
    ''' is by start date, newest first unless _orderByASC is True.
    ''' </summary>
    Public Shared Function GetLocationListByPlageDate(_dateDebut As DateTime, _dateFin As DateTime, Optional _orderByASC As Boolean = False) As LocationList
        Sql = "SELECT *" & " FROM " & m_NomTable1
        Sql &= "INNER JOIN " & m_NomTable2 & " ON " & m_NomTable2 & ".`ID_EVT` = " & m_NomTable1 & ".`ID_EVT` "
        ' The date test is joined to the ON clause with AND. For an inner join this filters the
        ' same rows a WHERE would.
        Sql &= " AND "

        ' The three tests together match every overlap: a rental that starts in the range, one
        ' that ends in it, or one that starts before and ends after it. With a range from the 10th
        ' to the 12th, a rental from the 8th to the 15th passes only the third test, and one from
        ' the 9th to the 10th passes the second. DATE() cuts the column values to their day before
        ' comparing.
        Sql &= " ((DATE(`DATE_DEBUT`) >= @DATE_DEBUT AND DATE(`DATE_DEBUT`) <= @DATE_FIN ) "
        Sql &= " OR (DATE(`DATE_FIN`) >= @DATE_DEBUT AND DATE(`DATE_FIN`) <= @DATE_FIN ) "
        Sql &= " OR (DATE(`DATE_DEBUT`) < @DATE_DEBUT AND DATE(`DATE_FIN`) > @DATE_FIN ) "
        Sql &= " )"

        If _orderByASC = False Then
            Sql &= " ORDER BY `DATE_DEBUT` DESC"
        Else
            Sql &= " ORDER BY `DATE_DEBUT` ASC"
        End If

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@DATE_DEBUT", _dateDebut)
            cmd.Parameters("@DATE_DEBUT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_FIN", _dateFin)
            cmd.Parameters("@DATE_FIN").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)
            Dim liste As LocationList = CreateListObjLocation(dr)

            CloseDataReader(dr)
            Return liste

        Catch myerror As MySqlException
            Throw New Exception("Error getLocationList to Database: " & myerror.Message)

        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Returns the rentals not yet closed whose DATE_FIN lies between _dateDerniereProlongation and
    ''' the last second of yesterday.
    ''' </summary>
    Public Shared Function GetLocationNonClotureeList(_dateDerniereProlongation As DateTime) As LocationList
        Dim dateHier As Date = New Date

        dateHier = Date.Now.Date
        ' Today at midnight minus one second. Called at any time on the 15th, this gives the 14th
        ' at 23:59:59, so a rental ending later than that is left out.
        dateHier = dateHier.AddSeconds(-1)

        Sql = "SELECT *" & " FROM " & m_NomTable1
        Sql &= " INNER JOIN " & m_NomTable2 & " ON " & m_NomTable2 & ".`ID_EVT` = " & m_NomTable1 & ".`ID_EVT` "
        ' The Boolean False is concatenated as the text False, which MySQL reads as its FALSE
        ' literal, that is 0.
        Sql &= " WHERE " & m_NomTable1 & ".`EST_CLOTUREE` = " & False

        Sql &= " AND "

        Sql &= " ("
        Sql &= " `DATE_FIN` >= @DATE_LAST_PROLONGATION AND `DATE_FIN` <= @DATE_HIER  "
        Sql &= " )"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@DATE_LAST_PROLONGATION", _dateDerniereProlongation)
            cmd.Parameters("@DATE_LAST_PROLONGATION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_HIER", dateHier)
            cmd.Parameters("@DATE_HIER").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)
            Dim liste As LocationList = CreateListObjLocation(dr)

            CloseDataReader(dr)
            Return liste

        Catch myerror As MySqlException
            Throw New Exception("Error getLocationNonCloturee to Database: " & myerror.Message)

        Finally
            FermeConnection(conn)
        End Try
    End Function

    Public Shared Function GetLocationByIdEvt(_idEvt As Integer) As Location
        Sql = "SELECT *" & " FROM " & m_NomTable1
        Sql &= " INNER JOIN " & m_NomTable2 & " ON " & m_NomTable2 & ".`ID_EVT` = " & m_NomTable1 & ".`ID_EVT` "
        ' The id filter sits in the ON clause. With an inner join, only the row pair for that
        ' event is returned.
        Sql &= " AND " & m_NomTable2 & ".`ID_EVT` = " & _idEvt

        Dim location As New Location

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            dr = ExecuteSelectRequete(cmd)
            ' When no row matches, the mapper returns a fresh Location with default values, not
            ' Nothing.
            Dim location1 As Location = CreateSingleObjLocation(dr)

            CloseDataReader(dr)
            Return location1

        Catch myerror As MySqlException
            Throw New Exception("Error getLocationList to Database: " & myerror.Message)

        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Builds one Location per row of the join. Nullable text columns become Nothing when they hold
    ''' NULL. The other columns are read with typed getters, so a NULL there raises an exception,
    ''' which the Catch passes on.
    ''' </summary>
    Private Shared Function CreateListObjLocation(_dr As MySqlDataReader) As LocationList
        Try
            Dim listLabels As New LocationList

            ' A Nothing reader gives an empty list, not Nothing.
            If _dr IsNot Nothing Then
                Do While _dr.Read()
                    Dim rec As New Location()

                    rec.IdEvenement = _dr.GetInt32("ID_EVT")
                    rec.IdMasterLocation = _dr.GetInt32("ID_MASTER_LOC")

                    If _dr.Item("LIBELLE") IsNot DBNull.Value Then
                        rec.Libelle = _dr.GetString("LIBELLE")
                    Else
                        rec.Libelle = Nothing
                    End If

                    ' ID_TYPE_EVT is read as a 16-bit value, unlike the other ids, which are
                    ' 32-bit.
                    rec.IdTypeEvenement = _dr.GetInt16("ID_TYPE_EVT")
                    rec.DateDebut = _dr.GetDateTime("DATE_DEBUT")
                    rec.DateFin = _dr.GetDateTime("DATE_FIN")
                    rec.IdClientAFacturer = _dr.GetInt32("ID_CLIENT_FACTURER")
                    rec.IdCaution = _dr.GetInt32("ID_CAUTION")
                    rec.IdArrhes = _dr.GetInt32("ID_ARRHES")
                    rec.IdDepotGarantie = _dr.GetInt32("ID_DEPOT_GARANTIE")
                    rec.IdAcompte = _dr.GetInt32("ID_ACOMPTE")
                    rec.IdTarification = _dr.GetInt32("ID_TARIFICATION")

                    If _dr.Item("COULEUR_FOND") IsNot DBNull.Value Then
                        rec.CouleurFond = _dr.GetString("COULEUR_FOND")
                    Else
                        rec.CouleurFond = Nothing
                    End If

                    ' ID_CHANTIER is fetched as text and converted with CInt. For example, "12"
                    ' gives 12, and text that is not a number raises an InvalidCastException.
                    rec.IdChantier = CInt(_dr.GetString("ID_CHANTIER"))
                    rec.IdAgenceDepart = _dr.GetInt32("ID_AGENCE_DEPART")
                    rec.IdAgenceRetour = _dr.GetInt32("ID_AGENCE_RETOUR")

                    ' Parsing of ITEMS_LIER is left to EvenementData. A NULL gives an empty list,
                    ' so ListIdItemsLier is never left as Nothing by this branch.
                    If _dr.Item("ITEMS_LIER") IsNot DBNull.Value Then
                        EvenementData.RempliListShortFromString(_dr.GetString("ITEMS_LIER"), rec.ListIdItemsLier)
                    Else
                        rec.ListIdItemsLier = New List(Of Integer)
                    End If

                    If _dr.Item("POPUP_INFO") IsNot DBNull.Value Then
                        rec.PopupInfo = _dr.GetString("POPUP_INFO")
                    Else
                        rec.PopupInfo = Nothing
                    End If

                    rec.EstCloturee = _dr.GetBoolean("EST_CLOTUREE")

                    If _dr.Item("REMARQUE") IsNot DBNull.Value Then
                        rec.Remarque = _dr.GetString("REMARQUE")
                    Else
                        rec.Remarque = Nothing
                    End If

                    listLabels.Add(rec)
                Loop
            End If

            Return listLabels

        Catch ex As Exception
            ' Any failure while mapping rows is passed on to the caller instead of a partial list.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Fills a single Location from the reader. The loop writes every row into the same object, so
    ''' with several rows the last row's values remain, and with none the defaults of a new Location
    ''' remain.
    ''' </summary>
    Private Shared Function CreateSingleObjLocation(_dr As MySqlDataReader) As Location
        Try
            Dim rec As New Location()

            If _dr IsNot Nothing Then
                Do While _dr.Read()

                    rec.IdEvenement = _dr.GetInt32("ID_EVT")
                    rec.IdMasterLocation = _dr.GetInt32("ID_MASTER_LOC")

                    If _dr.Item("LIBELLE") IsNot DBNull.Value Then
                        rec.Libelle = _dr.GetString("LIBELLE")
                    Else
                        rec.Libelle = Nothing
                    End If

                    rec.IdTypeEvenement = _dr.GetInt16("ID_TYPE_EVT")
                    rec.DateDebut = _dr.GetDateTime("DATE_DEBUT")
                    rec.DateFin = _dr.GetDateTime("DATE_FIN")
                    rec.IdClientAFacturer = _dr.GetInt32("ID_CLIENT_FACTURER")
                    rec.IdCaution = _dr.GetInt32("ID_CAUTION")
                    rec.IdArrhes = _dr.GetInt32("ID_ARRHES")
                    rec.IdDepotGarantie = _dr.GetInt32("ID_DEPOT_GARANTIE")
                    rec.IdAcompte = _dr.GetInt32("ID_ACOMPTE")
                    rec.IdTarification = _dr.GetInt32("ID_TARIFICATION")

                    If _dr.Item("COULEUR_FOND") IsNot DBNull.Value Then
                        rec.CouleurFond = _dr.GetString("COULEUR_FOND")
                    Else
                        rec.CouleurFond = Nothing
                    End If

                    rec.IdChantier = CInt(_dr.GetString("ID_CHANTIER"))
                    rec.IdAgenceDepart = _dr.GetInt32("ID_AGENCE_DEPART")
                    rec.IdAgenceRetour = _dr.GetInt32("ID_AGENCE_RETOUR")

                    If _dr.Item("ITEMS_LIER") IsNot DBNull.Value Then
                        EvenementData.RempliListShortFromString(_dr.GetString("ITEMS_LIER"), rec.ListIdItemsLier)
                    Else
                        rec.ListIdItemsLier = New List(Of Integer)
                    End If

                    If _dr.Item("POPUP_INFO") IsNot DBNull.Value Then
                        rec.PopupInfo = _dr.GetString("POPUP_INFO")
                    Else
                        rec.PopupInfo = Nothing
                    End If

                    rec.EstCloturee = _dr.GetBoolean("EST_CLOTUREE")

                    If _dr.Item("REMARQUE") IsNot DBNull.Value Then
                        rec.Remarque = _dr.GetString("REMARQUE")
                    Else
                        rec.Remarque = Nothing
                    End If
                Loop
            End If

            Return rec

        Catch ex As Exception
            ' A mapping failure is passed on to the caller, the same as in CreateListObjLocation.
            Throw
        End Try
    End Function
#End Region

#Region "INSERT UPDATE DELETE METHODES"

    ''' <summary>
    ''' Writes the event row, then the rental row, and returns the event id. When value is Nothing,
    ''' no Return is reached, and the function yields 0, the Integer default.
    ''' </summary>
    Public Shared Function Insert(value As Location) As Integer
        Try
            If value IsNot Nothing Then

                Dim dataEvt As Evenement
                dataEvt = value
                ' The order matters because InsertDetail reads value.IdEvenement for @ID_EVT, and
                ' that id is known only after EvenementData.Insert has run.
                If dataEvt IsNot Nothing Then
                    ' EvenementData.Insert writes the new id on dataEvt, which is value itself.
                    EvenementData.Insert(dataEvt)

                    'insertion des données spécifiques dans le Detail souhaiter
                    InsertDetail(value)

                    Return value.IdEvenement
                End If
            End If

        Catch myerror As MySqlException
            Throw New Exception("Error request inserting Evt to Database: " & myerror.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    Private Shared Function InsertDetail(value As Location) As Integer
        ' VALUES is positional, so the ten parameters must follow the column order of the
        ' `location` table.
        Sql = "INSERT INTO " & m_NomTable1 & " VALUES (@ID_KEY,@ID_EVT,@ID_MASTER_LOC,@ID_CAUTION,@ID_ARRHES,@ID_DEPOT_GARANTIE,@ID_ACOMPTE,@ID_TARIFICATION,@EST_CLOTUREE,@REMARQUE)"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_KEY", Nothing)
            cmd.Parameters("@ID_KEY").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_EVT", value.IdEvenement)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_MASTER_LOC", value.IdMasterLocation)
            cmd.Parameters("@ID_MASTER_LOC").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_CAUTION", value.IdCaution)
            cmd.Parameters("@ID_CAUTION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_ARRHES", value.IdArrhes)
            cmd.Parameters("@ID_ARRHES").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_DEPOT_GARANTIE", value.IdDepotGarantie)
            cmd.Parameters("@ID_DEPOT_GARANTIE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_ACOMPTE", value.IdAcompte)
            cmd.Parameters("@ID_ACOMPTE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_TARIFICATION", value.IdTarification)
            cmd.Parameters("@ID_TARIFICATION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EST_CLOTUREE", value.EstCloturee)
            cmd.Parameters("@EST_CLOTUREE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input

            ' ExecuteNonQuery returns the count of rows affected, which is 1 for a single inserted
            ' row.
            Return cmd.ExecuteNonQuery()

        Catch myerror As MySqlException
            Throw New Exception("Error request inserting Detail Item to Database: " & myerror.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Updates the event row, then the rental row, and returns the sum of rows affected. One row in
    ''' each table gives 1 + 1 = 2. When value is Nothing or IdEvenement is not positive, no SQL
    ''' runs and the result is 0.
    ''' </summary>
    Public Shared Function Update(value As Location) As Integer
        Try
            If value IsNot Nothing Then

                Dim dataEvt As Evenement
                dataEvt = value

                If dataEvt IsNot Nothing Then
                    If dataEvt.IdEvenement > 0 Then
                        ' The two updates use separate connections one after the other, so the
                        ' event row is already written when UpdateDetail starts.
                        Dim res As Integer = EvenementData.Update(dataEvt)

                        'MAJ détail demandé
                        Dim res2 As Integer = UpdateDetail(value)

                        Return res + res2
                    End If
                End If
            End If

        Catch myerror As MySqlException
            ' ToString is used here rather than Message, so the rethrown text also carries the
            ' stack trace of the MySqlException.
            Throw New Exception("Error request update to Database: " & myerror.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    Public Shared Function UpdateDetail(value As Location) As Integer
        ' Sets every rental column except ID_KEY and ID_EVT, on each `location` row that has the
        ' given ID_EVT.
        Sql = "UPDATE " & m_NomTable1 & " SET  `ID_MASTER_LOC` = @ID_MASTER_LOC, `ID_CAUTION` = @ID_CAUTION,`ID_TARIFICATION` = @ID_TARIFICATION,`ID_ARRHES` = @ID_ARRHES, `ID_DEPOT_GARANTIE` = @ID_DEPOT_GARANTIE,`ID_ACOMPTE` = @ID_ACOMPTE,`EST_CLOTUREE` = @EST_CLOTUREE,`REMARQUE` = @REMARQUE  WHERE `ID_EVT` = @ID_EVT"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_EVT", value.IdEvenement)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_MASTER_LOC", value.IdMasterLocation)
            cmd.Parameters("@ID_MASTER_LOC").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@COULEUR_FOND", value.CouleurFond)
            cmd.Parameters("@COULEUR_FOND").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_CAUTION", value.IdCaution)
            cmd.Parameters("@ID_CAUTION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_ARRHES", value.IdArrhes)
            cmd.Parameters("@ID_ARRHES").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_DEPOT_GARANTIE", value.IdDepotGarantie)
            cmd.Parameters("@ID_DEPOT_GARANTIE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_ACOMPTE", value.IdAcompte)
            cmd.Parameters("@ID_ACOMPTE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_TARIFICATION", value.IdTarification)
            cmd.Parameters("@ID_TARIFICATION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EST_CLOTUREE", value.EstCloturee)
            cmd.Parameters("@EST_CLOTUREE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery()

        Catch myerror As MySqlException
            Throw New Exception("Error request update to Database: " & myerror.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Writes only DATE_FIN in the event table, once per rental in the list, for example after its
    ''' end dates have been moved forward in memory.
    ''' </summary>
    Public Shared Function UpdateDateFinLocationNonCloturee(_lstLoc As LocationList) As Boolean
        Sql = "UPDATE " & m_NomTable2 & " SET`DATE_FIN` = @DATE_FIN  WHERE `ID_EVT` = @ID_EVT"

        Dim res As Integer

        Try
            ' One connection serves the whole loop. It is opened even when the list is empty, and
            ' the Finally closes it.
            conn = InitialiseConnectionInXmlFile(True)

            If _lstLoc IsNot Nothing AndAlso _lstLoc.Count > 0 Then
                For Each loc As Location In _lstLoc
                    ' A new command is made for each rental, so each execution starts with only
                    ' its own two parameters.
                    cmd = CreateCommande(conn, Sql)

                    cmd.Parameters.AddWithValue("@ID_EVT", loc.IdEvenement)
                    cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input
                    cmd.Parameters.AddWithValue("@DATE_FIN", loc.DateFin)
                    cmd.Parameters("@DATE_FIN").Direction = ParameterDirection.Input

                    res = cmd.ExecuteNonQuery()
                Next
            End If

            ' res holds only the last statement's count. When converted to Boolean, a nonzero
            ' count gives True, while 0, an empty list or Nothing gives False.
            Return res

        Catch myerror As MySqlException
            Throw New Exception("Error request UpdateDateFinLocationNonCloturee to Database: " & myerror.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Deletes the event row, then the rental row, and returns the sum of rows affected, with the
    ''' same guards as Update. When value is Nothing or its id is not positive, nothing is deleted
    ''' and the result is 0.
    ''' </summary>
    Public Shared Function Delete(value As Location) As Integer
        Try
            If value IsNot Nothing Then

                Dim dataEvt As Evenement
                dataEvt = value

                If dataEvt IsNot Nothing Then
                    If dataEvt.IdEvenement > 0 Then
                        Dim res As Integer = EvenementData.Delete(dataEvt)

                        'MAJ détail demandé
                        Dim res2 As Integer = DeleteDetail(value)

                        Return res + res2
                    End If
                End If
            End If
        Catch myerror As MySqlException
            Throw New Exception("Error request delete evt to Database: " & myerror.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    Public Shared Function DeleteDetail(value As Location) As Integer
        ' This local sql hides the shared Sql field, so this method leaves Sql unchanged.
        Dim sql As String = "DELETE FROM " & m_NomTable1 & " WHERE `ID_EVT` = @ID_EVT "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sql)
            cmd.Parameters.AddWithValue("@ID_EVT", value.IdEvenement)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input

            ' Removes every `location` row with that ID_EVT and returns how many rows were
            ' removed.
            Return cmd.ExecuteNonQuery()

        Catch myerror As MySqlException
            Throw New Exception("Error request delete detail to Database: " & myerror.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    Public Shared Function GetMaxId() As Integer
        Dim id As Integer

        ' MAX is taken over all rows of the event table, whether or not a rental row is joined to
        ' them.
        Dim sql As String = "SELECT MAX(`ID_EVT`) AS MAX_ID FROM " & m_NomTable2

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sql)

            dr = ExecuteSelectRequete(cmd)
            ' The loop keeps the last value read. MAX returns a single row, so it runs once. On an
            ' empty table MAX is NULL and id stays 0.
            While dr.Read()
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then id = dr.GetInt32("MAX_ID")
            End While

            Return id

        Catch myerror As MySqlException
            Throw New Exception("Error request getmaxid to Database: " & myerror.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function
#End Region

End Class
