Imports galrarix.soltetia.Data
Imports MySql.Data.MySqlClient

''' <summary>
''' Reads and writes the rows of lien_item_accessoire_evt, each tying an item or accessory and its
''' rented quantity to an event, travel stage or work site. Every lookup returns rows ordered by
''' ID_ITEM and then ID_ACCESSOIRE.
''' </summary>
Public Class LienItemAccessoireEventData

    ''' <summary>
    ''' Table name with backquotes, used only by the select methods, which join strings to build
    ''' their SQL. Insert, Update and the three Delete methods write `lien_item_accessoire_evt`
    ''' directly in their text, so renaming the table means changing both places.
    ''' </summary>
    Private Const m_NomTable As String = "`lien_item_accessoire_evt`"

    ''' <summary>
    ''' Every method reassigns these shared fields, so between calls they only reflect the most
    ''' recent one on the same thread.
    ''' </summary>
    <System.ThreadStatic> Private Shared Sql As String
    ''' <summary>
    ''' Because of ThreadStatic, each thread has its own connection, command and reader. Every
    ''' method assigns them before using them, so they never start as Nothing when read.
    ''' </summary>
    <System.ThreadStatic> Private Shared conn As MySqlConnection
    <System.ThreadStatic> Private Shared cmd As MySqlCommand
    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand
    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet
    <System.ThreadStatic> Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader
    Private Shared InfoConn As New InfoConnection

#Region "Select donnees"
    ''' <summary>
    ''' Loads the whole table with no filter, so the size of the list grows with the table.
    ''' </summary>
    Public Shared Function GetLienItemAccessoireEventList() As LienItemAccessoireChantierEventEtapeList

        ' Values from this query and the other select queries reach
        ' CreateListObjLienItemAccessoireEvent in ID_ITEM, ID_ACCESSOIRE order, and the list keeps
        ' that order.
        Sql = "SELECT * FROM " & m_NomTable & " ORDER BY `ID_ITEM`,`ID_ACCESSOIRE`"
        Dim values As New LienItemAccessoireChantierEventEtapeList

        Try

            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            dr = ExecuteSelectRequete(cmd)

            ' The reader must still be open while the rows are mapped, so it is closed only after
            ' the list is built, and the connection is closed after the reader.
            values = CreateListObjLienItemAccessoireEvent(dr)
            CloseDataReader(dr)
            FermeConnection(conn)

        Catch ex As MySqlException

            ' Only the message text of the MySqlException is kept in the new Exception. Any other
            ' exception type passes through to the caller unchanged.
            Throw New Exception("Error getLienItemAccessoireEventList to Database: " & ex.Message)

        Finally
            ' On success FermeConnection runs here a second time, after the call above. If mapping
            ' throws, CloseDataReader is skipped and only this call runs.
            FermeConnection(conn)

        End Try

        Return values

    End Function

    ''' <summary>
    ''' An event with no links gives an empty list, not Nothing, because the reader simply returns
    ''' no rows.
    ''' </summary>
    Public Shared Function GetLienItemAccessoireListByIdEvent(_idEvent As Integer) As LienItemAccessoireChantierEventEtapeList

        Sql = "SELECT * FROM " & m_NomTable & " WHERE `ID_EVT` = @ID_EVT ORDER BY `ID_ITEM`,`ID_ACCESSOIRE` "
        Dim values As New LienItemAccessoireChantierEventEtapeList

        Try

            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            ' AddWithValue takes the Integer type from the value. Setting Direction to Input
            ' repeats the ADO.NET default.
            cmd.Parameters.AddWithValue("@ID_EVT", _idEvent)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)

            values = CreateListObjLienItemAccessoireEvent(dr)
            CloseDataReader(dr)

        Catch ex As MySqlException

            Throw New Exception("Error getLienItemAccessoireEventListByIdEvent to Database: " & ex.Message)

        Finally
            FermeConnection(conn)

        End Try

        Return values

    End Function

    ''' <summary>
    ''' Same steps as the event lookup, but it filters on ID_ETAPE. A stage with no links gives an
    ''' empty list.
    ''' </summary>
    Public Shared Function GetLienItemAccessoireListByIdEtape(_idEtape As Integer) As LienItemAccessoireChantierEventEtapeList

        Sql = "SELECT * FROM " & m_NomTable & " WHERE `ID_ETAPE` = @ID_ETAPE ORDER BY `ID_ITEM`,`ID_ACCESSOIRE` "
        Dim values As New LienItemAccessoireChantierEventEtapeList

        Try

            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_ETAPE", _idEtape)
            cmd.Parameters("@ID_ETAPE").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)

            values = CreateListObjLienItemAccessoireEvent(dr)
            CloseDataReader(dr)

        Catch ex As MySqlException

            Throw New Exception("Error getLienItemAccessoireEventListByIdEvent to Database: " & ex.Message)

        Finally
            FermeConnection(conn)

        End Try

        Return values

    End Function
    ''' <summary>
    ''' Unlike the string-based variants below, a Nothing or empty list gives an empty list, not
    ''' Nothing.
    ''' </summary>
    Public Shared Function GetLienItemAccessoireListByListIdEvent(_ListidEvent As List(Of Integer)) As LienItemAccessoireChantierEventEtapeList

        ' The ids are written straight into the SQL text, so the command gets no parameters.
        Dim sqlStr As String = ConstruitRequeteOptionIn(_ListidEvent)
        ' Returns early without opening a connection. An empty clause would leave "WHERE `ID_EVT`"
        ' with nothing after it, which MySQL rejects.
        If sqlStr = "" Then
            Return New LienItemAccessoireChantierEventEtapeList
        End If

        ' For the list {4, 9} this builds "SELECT * FROM `lien_item_accessoire_evt` WHERE `ID_EVT`
        ' IN (  4,9 ) ORDER BY `ID_ITEM`,`ID_ACCESSOIRE` ".
        Sql = "SELECT * FROM " & m_NomTable & " WHERE `ID_EVT` "
        Sql = Sql & sqlStr
        Sql = Sql & " ORDER BY `ID_ITEM`,`ID_ACCESSOIRE` "

        Dim values As New LienItemAccessoireChantierEventEtapeList

        Try

            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)

            values = CreateListObjLienItemAccessoireEvent(dr)
            CloseDataReader(dr)

            ' The Finally block still closes the connection before this value goes back to the
            ' caller.
            Return values

        Catch ex As MySqlException

            Throw New Exception("Error getLienItemAccessoireEventListByIdEvent to Database: " & ex.Message)

        Finally
            FermeConnection(conn)

        End Try

    End Function
    ''' <summary>
    ''' Same as the event list variant, but it matches ID_ETAPE.
    ''' </summary>
    Public Shared Function GetLienItemAccessoireListByListIdEtape(_ListIdEtape As List(Of Integer)) As LienItemAccessoireChantierEventEtapeList

        ' An empty or Nothing list gives an empty string here, and the method returns an empty
        ' list before any SQL runs.
        Dim sqlStr As String = ConstruitRequeteOptionIn(_ListIdEtape)
        If sqlStr = "" Then
            Return New LienItemAccessoireChantierEventEtapeList
        End If

        Sql = "SELECT * FROM " & m_NomTable & " WHERE `ID_ETAPE` "
        Sql = Sql & sqlStr
        Sql = Sql & " ORDER BY `ID_ITEM`,`ID_ACCESSOIRE` "

        Dim values As New LienItemAccessoireChantierEventEtapeList

        Try

            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)

            values = CreateListObjLienItemAccessoireEvent(dr)
            CloseDataReader(dr)

            Return values


        Catch ex As MySqlException

            Throw New Exception("Error getLienItemAccessoireEventListByIdEtape to Database: " & ex.Message)

        Finally
            FermeConnection(conn)

        End Try

    End Function
    ''' <summary>
    ''' Returns Nothing, not an empty list, when the event id string is empty, so callers must check
    ''' for Nothing.
    ''' </summary>
    Public Shared Function GetLienItemAccessoireBylstEvtAndlstdItemAndLstAcc(_sqlInIdEvt As String,
                                                 _sqlInIdItem As String,
                                                 _sqlInIdAcc As String) As LienItemAccessoireChantierEventEtapeList

        If _sqlInIdEvt = "" Then
            Return Nothing
        End If

        ' Collects one MySqlParameter for each id in all three strings, in the order the SQL text
        ' is built.
        Dim parametres As New List(Of MySqlParameter)
        Sql = "SELECT * FROM " & m_NomTable
        ' For "3, 7" this adds " WHERE ID_EVT IN (@ID_EVT_0,@ID_EVT_1)". An invalid id throws
        ' ArgumentException here, outside the Try, so no connection is opened and the exception is
        ' not wrapped.
        Sql = Sql & " WHERE ID_EVT IN (" & ConstruitParametresIn(_sqlInIdEvt, "@ID_EVT_", parametres) & ")"
        ' With both filters given, a row matches if its item or its accessory is in the lists.
        ' With neither, every link of the listed events is returned.
        If _sqlInIdItem <> "" AndAlso _sqlInIdAcc <> "" Then
            Sql = Sql & " AND (ID_ITEM IN (" & ConstruitParametresIn(_sqlInIdItem, "@ID_ITEM_", parametres) & ") OR ID_ACCESSOIRE IN (" & ConstruitParametresIn(_sqlInIdAcc, "@ID_ACC_", parametres) & "))"
        ElseIf _sqlInIdItem <> "" Then
            Sql = Sql & " AND (ID_ITEM IN (" & ConstruitParametresIn(_sqlInIdItem, "@ID_ITEM_", parametres) & "))"
        ElseIf _sqlInIdAcc <> "" Then
            Sql = Sql & " AND (ID_ACCESSOIRE IN (" & ConstruitParametresIn(_sqlInIdAcc, "@ID_ACC_", parametres) & "))"
        End If
        ' With items "5" and accessories "2", the full filter reads "ID_EVT IN (...) AND (ID_ITEM
        ' IN (@ID_ITEM_0) OR ID_ACCESSOIRE IN (@ID_ACC_0))", followed by this ORDER BY.
        Sql = Sql & " ORDER BY `ID_ITEM`,`ID_ACCESSOIRE` "

        Dim values As New LienItemAccessoireChantierEventEtapeList

        Try

            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' Parameters are attached after the whole SQL text is built, because
            ' ConstruitParametresIn fills the list while the text is assembled.
            For Each p As MySqlParameter In parametres
                cmd.Parameters.Add(p)
            Next

            dr = ExecuteSelectRequete(cmd)

            values = CreateListObjLienItemAccessoireEvent(dr)
            CloseDataReader(dr)

            Return values

        Catch ex As MySqlException

            Throw New Exception("Error getLienItemAccessoireEventListByIdEvent to Database: " & ex.Message)

        Finally
            FermeConnection(conn)

        End Try

    End Function
    ''' <summary>
    ''' Same rules as the event variant: an empty stage id string gives Nothing, and item and
    ''' accessory filters combine with OR.
    ''' </summary>
    Public Shared Function GetLienItemAccessoireBylstEtapeAndlstdItemAndLstAcc(_sqlInIdEtape As String,
                                                 _sqlInIdItem As String,
                                                 _sqlInIdAcc As String) As LienItemAccessoireChantierEventEtapeList

        If _sqlInIdEtape = "" Then
            Return Nothing
        End If

        ' Each call to ConstruitParametresIn for this query adds its own entries to this list.
        Dim parametres As New List(Of MySqlParameter)
        Sql = "SELECT * FROM " & m_NomTable
        ' The stage ids get the prefix "@ID_ETAPE_". The item and accessory prefixes differ from
        ' it and from each other, so names such as "@ID_ITEM_0" and "@ID_ACC_0" never collide.
        Sql = Sql & " WHERE ID_ETAPE IN (" & ConstruitParametresIn(_sqlInIdEtape, "@ID_ETAPE_", parametres) & ")"
        If _sqlInIdItem <> "" AndAlso _sqlInIdAcc <> "" Then
            Sql = Sql & " AND (ID_ITEM IN (" & ConstruitParametresIn(_sqlInIdItem, "@ID_ITEM_", parametres) & ") OR ID_ACCESSOIRE IN (" & ConstruitParametresIn(_sqlInIdAcc, "@ID_ACC_", parametres) & "))"
        ElseIf _sqlInIdItem <> "" Then
            Sql = Sql & " AND (ID_ITEM IN (" & ConstruitParametresIn(_sqlInIdItem, "@ID_ITEM_", parametres) & "))"
        ElseIf _sqlInIdAcc <> "" Then
            Sql = Sql & " AND (ID_ACCESSOIRE IN (" & ConstruitParametresIn(_sqlInIdAcc, "@ID_ACC_", parametres) & "))"
        End If
        Sql = Sql & " ORDER BY `ID_ITEM`,`ID_ACCESSOIRE` "

        Dim values As New LienItemAccessoireChantierEventEtapeList

        Try

            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' Parameters are matched by name, so the order of this list does not need to match the
            ' order of the placeholders.
            For Each p As MySqlParameter In parametres
                cmd.Parameters.Add(p)
            Next

            dr = ExecuteSelectRequete(cmd)

            values = CreateListObjLienItemAccessoireEvent(dr)
            CloseDataReader(dr)

            Return values

        Catch ex As MySqlException

            Throw New Exception("Error getLienItemAccessoireEventListByIdEtape to Database: " & ex.Message)

        Finally
            FermeConnection(conn)

        End Try

    End Function
    Private Shared Function ConstruitParametresIn(_sqlIn As String, _prefixe As String, _parametres As List(Of MySqlParameter)) As String

        ' The count of names so far gives the numeric suffix of the next placeholder.
        Dim noms As New List(Of String)
        ' Each piece is trimmed, then must parse as an Integer. An empty piece (as after a
        ' trailing comma) or any non-numeric text throws ArgumentException before any SQL runs.
        For Each morceau As String In _sqlIn.Split(","c)
            Dim id As Integer
            If Not Integer.TryParse(morceau.Trim(), id) Then
                Throw New ArgumentException("Identifiant invalide dans la liste.")
            End If
            ' Numbering restarts at 0 on every call, so each call for the same query needs its own
            ' prefix to keep parameter names unique.
            Dim nom As String = _prefixe & noms.Count.ToString()
            noms.Add(nom)
            _parametres.Add(New MySqlParameter(nom, id))
        Next

        ' Only the placeholders are returned, with no parentheses. Each caller puts them inside
        ' "IN (" and ")".
        Return String.Join(",", noms)
    End Function
    ''' <summary>
    ''' Builds an IN clause with the ids written straight into the text. For example, {4, 9} gives "
    ''' IN (  4,9 )". Nothing or an empty list gives an empty string.
    ''' </summary>
    Public Shared Function ConstruitRequeteOptionIn(_Listid As List(Of Integer)) As String

        'IN ("utility.js","icon.png","database.db")
        Dim str As String = ""
        ' Counts the ids written so far. The first id opens the clause and each later one is
        ' preceded by a comma: {4, 9} gives " IN (  4", then ",9", then " )".
        Dim i As Integer = 0
        ' Nothing or a list with no elements leaves str empty. The list-based selects test for ""
        ' and skip the query.
        If _Listid IsNot Nothing AndAlso _Listid.Count > 0 Then
            For Each id As Integer In _Listid

                If i = 0 Then
                    str = str & " IN (  "

                Else
                    str = str & ","
                End If

                str = str & id.ToString

                i = i + 1
            Next
            str = str & " )"
        End If

        Return str
    End Function
    ''' <summary>
    ''' Maps each row to a link object. A NULL in any column but ID_LIEN becomes 0, so 0 also means
    ''' "not linked" for ID_ITEM, ID_ACCESSOIRE, ID_EVT, ID_ETAPE and ID_CHANTIER.
    ''' </summary>
    Private Shared Function CreateListObjLienItemAccessoireEvent(_dr As MySqlDataReader) As LienItemAccessoireChantierEventEtapeList

        ' The Try only rethrows, so an error while reading reaches the caller as it is.
        Try

            Dim values As New LienItemAccessoireChantierEventEtapeList

            ' A reader of Nothing gives an empty list.
            If Not _dr Is Nothing Then
                While _dr.Read()

                    Dim value As New LienItemAccessoireChantierEtapeEvent

                    ' ID_LIEN is read with no NULL check, so the column is expected to always hold
                    ' a value.
                    value.IdLien = _dr.GetInt32("ID_LIEN")

                    ' The indexer returns DBNull.Value for a NULL column. GetInt32 would throw on
                    ' a NULL, which is why every optional column is checked first.
                    If _dr("ID_ITEM") IsNot DBNull.Value Then
                        value.IdItem = _dr.GetInt32("ID_ITEM")
                    Else
                        value.IdItem = 0
                    End If

                    If _dr("ID_ACCESSOIRE") IsNot DBNull.Value Then
                        value.IdAccessoire = _dr.GetInt32("ID_ACCESSOIRE")
                    Else
                        value.IdAccessoire = 0
                    End If

                    If _dr("ID_EVT") IsNot DBNull.Value Then
                        value.IdEvenement = _dr.GetInt32("ID_EVT")
                    Else
                        value.IdEvenement = 0
                    End If

                    If _dr("ID_ETAPE") IsNot DBNull.Value Then
                        value.IdTravelEtape = _dr.GetInt32("ID_ETAPE")
                    Else
                        value.IdTravelEtape = 0
                    End If

                    If _dr("ID_CHANTIER") IsNot DBNull.Value Then
                        value.IdChantier = _dr.GetInt32("ID_CHANTIER")
                    Else
                        value.IdChantier = 0
                    End If

                    ' A NULL quantity also becomes 0, so a stored 0 and a missing quantity look
                    ' the same to callers.
                    If _dr("QTY_ITEM_LOUER") IsNot DBNull.Value Then
                        value.QtyItemLouerInEvt = _dr.GetInt32("QTY_ITEM_LOUER")
                    Else
                        value.QtyItemLouerInEvt = 0
                    End If

                    ' Rows are added in reader order, so the list keeps the ORDER BY of the query.
                    values.Add(value)

                End While
            End If
            ' With no matching rows, the list is empty, not Nothing.
            Return values

        Catch ex As Exception

            ' The bare Throw keeps the original exception and its stack trace. A MySqlException
            ' raised while reading is still caught and wrapped by the calling select method.
            Throw

        End Try

    End Function

#End Region

#Region "Insert données"
    ''' <summary>
    ''' Returns the number of rows inserted, not the new ID_LIEN.
    ''' </summary>
    Public Shared Function Insert(ByVal value As LienItemAccessoireChantierEtapeEvent) As Integer

        ' The VALUES list is positional, so the seven parameters must stay in the table's column
        ' order.
        Sql = "INSERT INTO `lien_item_accessoire_evt` VALUES (@ID_LIEN,@ID_ITEM,@ID_ACCESSOIRE,@ID_EVT,@ID_ETAPE,@ID_CHANTIER,@QTY_ITEM_LOUER)"
        ' The count is returned only when the insert succeeds; a failure ends in an exception
        ' instead.
        Dim nbLigneInsert As Integer
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' ID_LIEN is bound to Nothing, so value.IdLien is never sent on insert.
            cmd.Parameters.AddWithValue("@ID_LIEN", Nothing)
            cmd.Parameters("@ID_LIEN").Direction = ParameterDirection.Input

            ' An id of 0 is written as 0, not NULL. Since reading also turns NULL into 0, both
            ' read back the same way.
            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ACCESSOIRE", value.IdAccessoire)
            cmd.Parameters("@ID_ACCESSOIRE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_EVT", value.IdEvenement)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ETAPE", value.IdTravelEtape)
            cmd.Parameters("@ID_ETAPE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_CHANTIER", value.IdChantier)
            cmd.Parameters("@ID_CHANTIER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@QTY_ITEM_LOUER", value.QtyItemLouerInEvt)
            cmd.Parameters("@QTY_ITEM_LOUER").Direction = ParameterDirection.Input
            ' ExecuteNonQuery returns the number of affected rows, which is 1 for this single-row
            ' insert.
            nbLigneInsert = cmd.ExecuteNonQuery()

        Catch ex As MySqlException

            ' As in the selects, only the message of the MySqlException is carried into the new
            ' Exception.
            Throw New Exception("Error request inserting to Database: " & ex.Message)

        Finally
            FermeConnection(conn)
        End Try

        Return nbLigneInsert

    End Function
#End Region

#Region "Update Données"
    ''' <summary>
    ''' Rewrites every column of the row whose ID_LIEN equals value.IdLien. Returns 0 when no row
    ''' has that id.
    ''' </summary>
    Public Shared Function Update(ByVal value As LienItemAccessoireChantierEtapeEvent) As Integer

        ' All six data columns are overwritten. An object whose fields were left at 0 will write 0
        ' over the stored values, so load the full row before changing it.
        Sql = "UPDATE `lien_item_accessoire_evt` SET `ID_ITEM` = @ID_ITEM,`ID_ACCESSOIRE` = @ID_ACCESSOIRE,`ID_EVT` = @ID_EVT, `ID_ETAPE` = @ID_ETAPE,`ID_CHANTIER` = @ID_CHANTIER,`QTY_ITEM_LOUER` = @QTY_ITEM_LOUER  WHERE `ID_LIEN` = @ID_LIEN"
        Dim nbLigneUpdate As Integer
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' @ID_LIEN is added first even though it comes last in the text, because parameters
            ' are bound by name.
            cmd.Parameters.AddWithValue("@ID_LIEN", value.IdLien)
            cmd.Parameters("@ID_LIEN").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ACCESSOIRE", value.IdAccessoire)
            cmd.Parameters("@ID_ACCESSOIRE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_EVT", value.IdEvenement)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ETAPE", value.IdTravelEtape)
            cmd.Parameters("@ID_ETAPE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_CHANTIER", value.IdChantier)
            cmd.Parameters("@ID_CHANTIER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@QTY_ITEM_LOUER", value.QtyItemLouerInEvt)
            cmd.Parameters("@QTY_ITEM_LOUER").Direction = ParameterDirection.Input
            ' The result is 0 when no row has that ID_LIEN. A value of 0 does not mean that an
            ' exception occurred.
            nbLigneUpdate = cmd.ExecuteNonQuery()

        Catch ex As MySqlException

            ' ex.ToString puts the exception type and stack trace into the message, unlike the
            ' select and insert methods, which pass only ex.Message.
            Throw New Exception("Error request updateLienItemAccessoireEvent to Database: " & ex.ToString)

        Finally
            FermeConnection(conn)
        End Try

        Return nbLigneUpdate

    End Function


#End Region

#Region "Delete donnees"
    ''' <summary>
    ''' Deletes only by ID_LIEN. The other fields of value are not used.
    ''' </summary>
    Public Shared Function Delete(ByVal value As LienItemAccessoireChantierEtapeEvent) As Integer

        ' This local Sql hides the shared field, so this method leaves the shared Sql unchanged.
        ' The same holds for the other two Delete methods.
        Dim Sql As String = "DELETE FROM `lien_item_accessoire_evt` WHERE `ID_LIEN` = @ID_LIEN "
        Dim nbLigneDelete As Integer

        Try

            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' Only IdLien is read from value, so an object with just its link id set is enough.
            cmd.Parameters.AddWithValue("@ID_LIEN", value.IdLien)
            cmd.Parameters("@ID_LIEN").Direction = ParameterDirection.Input

            ' Returns how many rows were removed, and 0 when the id matches nothing.
            nbLigneDelete = cmd.ExecuteNonQuery()

        Catch ex As MySqlException

            Throw New Exception("Error request deleteLienItemAccessoireEvent to Database: " & ex.ToString)

        Finally
            FermeConnection(conn)
        End Try

        Return nbLigneDelete

    End Function
    ''' <summary>
    ''' Removes every link of the event, whatever its item, accessory, stage or work site.
    ''' </summary>
    Public Shared Function DeleteByIdEvent(_idEvent As Integer) As Integer

        ' The result is the number of links removed, and 0 when the event has none. The local Sql
        ' again hides the shared field.
        Dim Sql As String = "DELETE FROM `lien_item_accessoire_evt` WHERE `ID_EVT` = @ID_EVT"
        Dim nbLigneDelete As Integer

        Try

            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_EVT", _idEvent)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input

            nbLigneDelete = cmd.ExecuteNonQuery()

        Catch ex As MySqlException

            Throw New Exception("Error request deleteLienItemAccessoireEventByIdEvt to Database: " & ex.ToString)

        Finally
            FermeConnection(conn)
        End Try

        Return nbLigneDelete

    End Function
    ''' <summary>
    ''' Removes every link of the travel stage, whatever its item, accessory, event or work site.
    ''' </summary>
    Public Shared Function DeleteByIdEtape(_idEtape As Integer) As Integer

        ' As with the event delete, the result is 0 when the stage has no links, and the shared
        ' Sql field is left unchanged.
        Dim Sql As String = "DELETE FROM `lien_item_accessoire_evt` WHERE `ID_ETAPE` = @ID_ETAPE"
        Dim nbLigneDelete As Integer

        Try

            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_ETAPE", _idEtape)
            cmd.Parameters("@ID_ETAPE").Direction = ParameterDirection.Input

            nbLigneDelete = cmd.ExecuteNonQuery()

        Catch ex As MySqlException

            Throw New Exception("Error request deleteLienItemAccessoireEventByIdEtape to Database: " & ex.ToString)

        Finally
            FermeConnection(conn)
        End Try

        Return nbLigneDelete

    End Function
#End Region

End Class
