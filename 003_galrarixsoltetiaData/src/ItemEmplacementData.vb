' Reads and writes rows of the item_emplacement table, each of which links an item to an agency
' and an event with a type, an assignment date and a remark. Every public method follows the same
' path: it builds SQL text, opens its own connection through ModuleConnectManager, binds the
' inputs as parameters, runs the command, turns any reader rows into ItemEmplacement objects
' through the two private mapping helpers, and closes the connection in a Finally block. The
' shared fields carry the SQL text, connection, command and reader between these steps within a
' single call and are overwritten by the next call. Two queries, on or around a reference date,
' join to the item table to find each item's previous or next emplacement, using
' ConstruitRequeteOptionIn to build the item filter. A MySqlException is rethrown as a plain
' System.Exception that carries its message or full text.
Imports galrarix.soltetia.CoreStd
Imports MySql.Data.MySqlClient

Public Class ItemEmplacementData

    Private Shared InfoConn As New galrarix.soltetia.CoreStd.InfoConnection

    ''' <summary>
    ''' Table names are kept with their MySQL backtick quoting because they are pasted straight into
    ''' the SQL strings.
    ''' </summary>
    Private Const m_NomTable1 As String = "`item_emplacement`"
    Private Const m_NomTable2 As String = "`item`"

    ''' <summary>
    ''' ThreadStatic gives each thread its own copy, so two threads building and running queries at
    ''' the same moment do not overwrite each other's SQL text, connection, command or reader.
    ''' </summary>
    <System.ThreadStatic> Private Shared Sql As String

    <System.ThreadStatic> Private Shared conn As MySqlConnection
    <System.ThreadStatic> Private Shared cmd As MySqlCommand

    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand

    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet

    <System.ThreadStatic> Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader

    ''' <summary>
    ''' With the default True, only rows of the manual-return type are returned; pass False to get
    ''' every row. Results come newest first by DATE_AFFECTATION.
    ''' </summary>
    Public Shared Function GetItemEmplacementList(Optional ByVal _uniquementRetourCreerManuellement As Boolean = True) As ItemEmplacementList

        Sql = "SELECT * FROM " & m_NomTable1
        If _uniquementRetourCreerManuellement Then
            ' Concatenating an enum with & in VB inlines its underlying number, not its name, so
            ' TYPE is compared to a numeric literal rather than a bound parameter.
            Sql &= " WHERE `TYPE` = " & ItemEmplacementTypeEnum.Retour_manuel
        End If
        ' Descending order puts the most recent assignment first; rows with a NULL date sort last
        ' in MySQL's descending order.
        Sql &= " ORDER BY `DATE_AFFECTATION` DESC "

        Dim lstEmplacement As New ItemEmplacementList

        Try

            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            dr = ExecuteSelectRequete(cmd)
            lstEmplacement = CreateListObjItemRetour(dr)

            ModuleConnectManager.CloseDataReader(dr)
            Return lstEmplacement

        Catch myException As MySqlException
            ' Only MySqlException is caught here; any other exception, including one raised while
            ' mapping rows, reaches the caller unchanged.
            Throw New System.Exception("Error getEmplacementList to Database: " & myException.Message)
        Finally
            ' Runs on both the success and the error path, so the connection opened above is
            ' closed even when the query or the mapping throws.
            FermeConnection(conn)
        End Try

    End Function
    ''' <summary>
    ''' Returns the full history of one item, newest first; an unknown id gives an empty list, not
    ''' Nothing.
    ''' </summary>
    Public Shared Function GetItemEmplacementListByIdItem(ByVal _IdItem As Integer) As ItemEmplacementList

        Sql = "SELECT * FROM " & m_NomTable1
        Sql &= " WHERE `ID_ITEM` = @ID_ITEM"
        Sql &= " ORDER BY `DATE_AFFECTATION` DESC "

        Dim lstEmplacement As New ItemEmplacementList

        Try

            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_ITEM", _IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)
            lstEmplacement = CreateListObjItemRetour(dr)

            ModuleConnectManager.CloseDataReader(dr)
            Return lstEmplacement

        Catch myException As MySqlException
            Throw New System.Exception("Error getEmplacementList to Database: " & myException.Message)
        Finally
            FermeConnection(conn)
        End Try

    End Function
    ''' <summary>
    ''' Filters on the agency, and by default also on the manual-return type, in the same way as
    ''' GetItemEmplacementList.
    ''' </summary>
    Public Shared Function GetItemEmplacementListByIdAgence(ByVal _IdAgence As Integer, Optional ByVal _uniquementRetourCreerManuellement As Boolean = True) As ItemEmplacementList

        Sql = "SELECT * FROM " & m_NomTable1
        Sql &= " WHERE `ID_AGENCE` = @ID_AGENCE"
        ' The type filter is appended with AND because the WHERE clause on ID_AGENCE is already in
        ' place.
        If _uniquementRetourCreerManuellement Then Sql &= " AND `TYPE` = " & ItemEmplacementTypeEnum.Retour_manuel
        Sql &= " ORDER BY `DATE_AFFECTATION` DESC "

        Dim lstEmplacement As New ItemEmplacementList

        Try

            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_AGENCE", _IdAgence)
            cmd.Parameters("@ID_AGENCE").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)
            lstEmplacement = CreateListObjItemRetour(dr)

            ModuleConnectManager.CloseDataReader(dr)
            Return lstEmplacement

        Catch myException As MySqlException
            Throw New System.Exception("Error getEmplacementList to Database: " & myException.Message)
        Finally
            FermeConnection(conn)
        End Try

    End Function
    ''' <summary>
    ''' Returns every row tied to one event, newest first; no match gives an empty list.
    ''' </summary>
    Public Shared Function GetItemEmplacementListByIdEvt(ByVal _IdEvt As Integer) As ItemEmplacementList

        Sql = "SELECT * FROM " & m_NomTable1
        Sql &= " WHERE `ID_EVT` = @ID_EVT"
        Sql &= " ORDER BY `DATE_AFFECTATION` DESC "

        Dim lstEmplacement As New ItemEmplacementList

        Try

            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_EVT", _IdEvt)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)
            lstEmplacement = CreateListObjItemRetour(dr)

            ModuleConnectManager.CloseDataReader(dr)
            Return lstEmplacement

        Catch myException As MySqlException
            Throw New System.Exception("Error getEmplacementList to Database: " & myException.Message)
        Finally
            FermeConnection(conn)
        End Try

    End Function
    ''' <summary>
    ''' Looks up a single row by its primary column ID. Because of how the single-row mapper works,
    ''' a missing id returns a default ItemEmplacement, so callers must check its fields rather than
    ''' test for Nothing.
    ''' </summary>
    Public Shared Function GetItemEmplacementById(ByVal _idEmplacement As Integer) As ItemEmplacement

        Sql = "SELECT * FROM " & m_NomTable1
        Sql &= " WHERE `ID` = @ID"

        Dim objEmplacement As New ItemEmplacement
        Try

            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID", _idEmplacement)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)
            ' Uses the single-object mapper, which keeps the last row read, instead of the list
            ' mapper used by the other queries.
            objEmplacement = CreateSingleObjItemRetour(dr)

            ModuleConnectManager.CloseDataReader(dr)
            Return objEmplacement

        Catch myException As MySqlException
            Throw New System.Exception("Error getClientList to Database: " & myException.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' For each item, finds the emplacement whose date is the latest one on or before the reference
    ''' date, joined to the item table so the result follows ORDRE_AFFICHAGE. A date equal to
    ''' Nothing (the Date default) means no date limit, and an empty or Nothing list means no item
    ''' limit.
    ''' </summary>
    Public Shared Function GetDernierEmplacementItem(ByVal _lstIdItem As List(Of Integer), ByVal _dateDeReference As Date) As ItemEmplacementList
        ' Built before the branch test; it is an empty string when the list is Nothing or empty,
        ' and then only the date branch or no filter is used.
        Dim _stringIdItem As String = ConstruitRequeteOptionIn(_lstIdItem)

        Sql = "SELECT * FROM " & m_NomTable1 & " TAB1 "
        Sql &= " INNER JOIN " & m_NomTable2 & " TAB3 ON TAB3.`ID_ITEM` = TAB1.`ID_ITEM` "

        ' Example: item 5 has rows dated day 1, day 5 and day 9, and the reference is day 6; the
        ' subquery's MAX over rows up to day 6 gives day 5, so only the day 5 row is returned. Two
        ' rows sharing that maximum date are both returned.
        If Not _lstIdItem Is Nothing AndAlso _lstIdItem.Count > 0 AndAlso _dateDeReference <> Nothing Then
            Sql &= " WHERE TAB1.`ID_ITEM` " & _stringIdItem
            Sql &= " AND `DATE_AFFECTATION`  <= @DATE_AFFECTATION "
            Sql &= " AND `DATE_AFFECTATION`  = "
            Sql &= "("
            Sql &= " SELECT MAX(`DATE_AFFECTATION`) AS MAXDATE FROM " & m_NomTable1 & " TAB2  "
            Sql &= " WHERE TAB1.`ID_ITEM` = TAB2.`ID_ITEM` "
            Sql &= " AND TAB2.`DATE_AFFECTATION`  <=  @DATE_AFFECTATION "
            Sql &= ")"
        ElseIf Not _lstIdItem Is Nothing AndAlso _lstIdItem.Count > 0 Then
            Sql &= " WHERE TAB1.`ID_ITEM` " & _stringIdItem
            Sql &= " AND `DATE_AFFECTATION`  = "
            Sql &= "("
            Sql &= " SELECT MAX(`DATE_AFFECTATION`) AS MAXDATE FROM " & m_NomTable1 & " TAB2  "
            Sql &= " WHERE TAB1.`ID_ITEM` = TAB2.`ID_ITEM` "
            Sql &= " ) "
        ElseIf _dateDeReference <> Nothing Then
            Sql &= " WHERE `DATE_AFFECTATION`  <= @DATE_AFFECTATION "
            Sql &= " AND `DATE_AFFECTATION`  = "
            Sql &= "("
            Sql &= " SELECT MAX(`DATE_AFFECTATION`) AS MAXDATE FROM " & m_NomTable1 & " TAB2  "
            Sql &= " WHERE TAB1.`ID_ITEM` = TAB2.`ID_ITEM` "
            Sql &= " AND TAB2.`DATE_AFFECTATION`  <= @DATE_AFFECTATION "
            Sql &= ")"
        End If

        ' With neither a list nor a date, no WHERE is added and every row of the table is
        ' returned, joined to its item.
        Sql &= " ORDER BY TAB3.`ORDRE_AFFICHAGE` ASC "

        Dim lstEmplacement As New ItemEmplacementList

        Try

            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            ' Bound in every case, even when the branch taken has no @DATE_AFFECTATION placeholder
            ' in the SQL.
            cmd.Parameters.AddWithValue("@DATE_AFFECTATION", _dateDeReference)
            cmd.Parameters("@DATE_AFFECTATION").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)
            lstEmplacement = CreateListObjItemRetour(dr)

            ModuleConnectManager.CloseDataReader(dr)
            Return lstEmplacement

        Catch myException As MySqlException
            Throw New System.Exception("Error getEmplacementList to Database: " & myException.Message)
        Finally
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Mirror of GetDernierEmplacementItem: for each item, finds the emplacement with the earliest
    ''' date on or after the reference date, using MIN and &gt;= instead of MAX and &lt;=.
    ''' </summary>
    Public Shared Function GetProchainEmplacementItem(ByVal _lstIdItem As List(Of Integer), ByVal _dateDeReference As Date) As ItemEmplacementList
        Dim _stringIdItem As String = ConstruitRequeteOptionIn(_lstIdItem)

        Sql = "SELECT * FROM " & m_NomTable1 & " TAB1 "
        Sql &= " INNER JOIN " & m_NomTable2 & " TAB3 ON TAB3.`ID_ITEM` = TAB1.`ID_ITEM` "

        ' Example: rows dated day 1, day 5 and day 9 with reference day 6 give MIN over rows from
        ' day 6 onward, which is day 9, so the day 9 row is returned; a row dated exactly day 6
        ' would be picked because the bound is inclusive.
        If Not _lstIdItem Is Nothing AndAlso _lstIdItem.Count > 0 AndAlso _dateDeReference <> Nothing Then
            Sql &= " WHERE TAB1.`ID_ITEM` " & _stringIdItem
            Sql &= " AND `DATE_AFFECTATION`  >= @DATE_AFFECTATION "
            Sql &= " AND `DATE_AFFECTATION`  = "
            Sql &= "("
            Sql &= " SELECT MIN(`DATE_AFFECTATION`) AS MINDATE FROM " & m_NomTable1 & " TAB2  "
            Sql &= " WHERE TAB1.`ID_ITEM` = TAB2.`ID_ITEM` "
            Sql &= " AND TAB2.`DATE_AFFECTATION`  >=  @DATE_AFFECTATION "
            Sql &= ")"
        ElseIf Not _lstIdItem Is Nothing AndAlso _lstIdItem.Count > 0 Then
            Sql &= " WHERE TAB1.`ID_ITEM` " & _stringIdItem
            Sql &= " AND `DATE_AFFECTATION`  = "
            Sql &= "("
            Sql &= " SELECT MIN(`DATE_AFFECTATION`) AS MINDATE FROM " & m_NomTable1 & " TAB2  "
            Sql &= " WHERE TAB1.`ID_ITEM` = TAB2.`ID_ITEM` "
            Sql &= " ) "
        ElseIf _dateDeReference <> Nothing Then
            Sql &= " WHERE `DATE_AFFECTATION`  >= @DATE_AFFECTATION "
            Sql &= " AND `DATE_AFFECTATION`  = "
            Sql &= "("
            Sql &= " SELECT MIN(`DATE_AFFECTATION`) AS MINDATE FROM " & m_NomTable1 & " TAB2  "
            Sql &= " WHERE TAB1.`ID_ITEM` = TAB2.`ID_ITEM` "
            Sql &= " AND TAB2.`DATE_AFFECTATION`  >= @DATE_AFFECTATION "
            Sql &= ")"
        End If

        Sql &= " ORDER BY TAB3.`ORDRE_AFFICHAGE` ASC "

        Dim lstEmplacement As New ItemEmplacementList

        Try

            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@DATE_AFFECTATION", _dateDeReference)
            cmd.Parameters("@DATE_AFFECTATION").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)
            lstEmplacement = CreateListObjItemRetour(dr)

            ModuleConnectManager.CloseDataReader(dr)
            Return lstEmplacement

        Catch myException As MySqlException
            Throw New System.Exception("Error getEmplacementList to Database: " & myException.Message)
        Finally
            FermeConnection(conn)
        End Try

    End Function
    ''' <summary>
    ''' Builds the IN clause text for an integer id list, with a leading space so it can follow a
    ''' column name. Example: [4, 7] gives " IN (  4,7 )". Because the values are Integers, only
    ''' digits and minus signs enter the SQL.
    ''' </summary>
    Public Shared Function ConstruitRequeteOptionIn(ByVal _ListId As List(Of Integer)) As String
        Dim _requete As String = ""
        Dim _compteur As Integer = 0

        ' Nothing or an empty list returns an empty string, so callers must check the list
        ' themselves before appending the result after a column name; the two date queries do this
        ' in their branch tests.
        If Not _ListId Is Nothing AndAlso _ListId.Count > 0 Then

            For Each _id As Integer In _ListId
                ' The counter only tells the first id, which opens the parenthesis, apart from the
                ' later ones, which are preceded by a comma.
                If _compteur = 0 Then
                    _requete &= " IN (  "
                Else
                    _requete &= ","
                End If
                _requete &= _id.ToString
                _compteur += 1
            Next
            _requete &= " )"
        End If

        Return _requete
    End Function

#Region "Procedures Private"
    ''' <summary>
    ''' Maps every row of the reader to an ItemEmplacement. Any failure while reading, such as a
    ''' NULL in ID, ID_ITEM, ID_AGENCE, ID_EVT or TYPE, is passed on to the caller rather than giving a
    ''' partial or empty list. No rows give an empty list.
    ''' </summary>
    Private Shared Function CreateListObjItemRetour(ByVal _dr As MySqlDataReader) As ItemEmplacementList
        Try

            Dim objList As New ItemEmplacementList

            If Not _dr Is Nothing Then
                While _dr.Read()
                    Dim Obj As New ItemEmplacement
                    Obj.Id = _dr.GetInt32("ID")
                    Obj.IdItem = _dr.GetInt32("ID_ITEM")
                    Obj.IdAgence = _dr.GetInt32("ID_AGENCE")
                    Obj.IdEvt = _dr.GetInt32("ID_EVT")
                    Obj.TypeCreation = _dr.GetInt16("TYPE")
                    ' A NULL date is stored as Nothing, the default of the property's type, rather
                    ' than raising an error the way the integer columns above do.
                    If _dr.Item("DATE_AFFECTATION") IsNot DBNull.Value Then
                        Obj.DateAffectation = _dr.GetDateTime("DATE_AFFECTATION")
                    Else
                        Obj.DateAffectation = Nothing
                    End If
                    If _dr.Item("REMARQUE") IsNot DBNull.Value Then
                        Obj.Remarque = _dr.GetString("REMARQUE")
                    Else
                        Obj.Remarque = Nothing
                    End If
                    objList.Add(Obj)
                End While
            End If

            Return objList

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads every row and keeps the last one. When nothing matches, this returns a new
    ''' ItemEmplacement with default fields, not Nothing; a read failure is passed on to the caller.
    ''' </summary>
    Private Shared Function CreateSingleObjItemRetour(ByVal _dr As MySqlDataReader) As ItemEmplacement
        Try

            Dim Obj As New ItemEmplacement
            If Not _dr Is Nothing Then
                ' Fields are overwritten in place on each row, so if several rows were read, the
                ' values of the last one remain.
                While _dr.Read()
                    Obj.Id = _dr.GetInt32("ID")
                    Obj.IdItem = _dr.GetInt32("ID_ITEM")
                    Obj.IdAgence = _dr.GetInt32("ID_AGENCE")
                    Obj.IdEvt = _dr.GetInt32("ID_EVT")
                    Obj.TypeCreation = _dr.GetInt16("TYPE")
                    If _dr.Item("DATE_AFFECTATION") IsNot DBNull.Value Then
                        Obj.DateAffectation = _dr.GetDateTime("DATE_AFFECTATION")
                    Else
                        Obj.DateAffectation = Nothing
                    End If
                    If _dr.Item("REMARQUE") IsNot DBNull.Value Then
                        Obj.Remarque = _dr.GetString("REMARQUE")
                    Else
                        Obj.Remarque = Nothing
                    End If
                End While
            End If

            Return Obj

        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

#Region "Interro-Maj"

    ''' <summary>
    ''' Inserts one row and returns the ID the database assigned to it, read back on the same
    ''' connection before that connection is closed.
    ''' </summary>
    Public Shared Function Insert(ByVal value As ItemEmplacement) As Integer
        ' There is no column list, so the seven placeholders must stay in the table's own column
        ' order: ID, ID_ITEM, ID_AGENCE, ID_EVT, TYPE, DATE_AFFECTATION, REMARQUE. Adding a column
        ' to the table requires changing this statement.
        Sql = "INSERT INTO " & m_NomTable1 & " VALUES (@ID,@ID_ITEM,@ID_AGENCE,@ID_EVT,@TYPE,@DATE_AFFECTATION,@REMARQUE)"
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            ' ID is bound with no value, and whatever Id the passed object holds is ignored; the
            ' key the row receives is the one that GetLastInsertId returns below.
            cmd.Parameters.AddWithValue("@ID", Nothing)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_AGENCE", value.IdAgence)
            cmd.Parameters("@ID_AGENCE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_EVT", value.IdEvt)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TYPE", value.TypeCreation)
            cmd.Parameters("@TYPE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_AFFECTATION", value.DateAffectation)
            cmd.Parameters("@DATE_AFFECTATION").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input

            cmd.ExecuteNonQuery()

            ' LAST_INSERT_ID is kept per connection, so the new ID is read on the insert's own one.
            Return InstallerData.GetLastInsertId(conn, m_NomTable1)

        Catch myException As MySqlException
            Throw New System.Exception("Error request inserting emplacement to Database: " & myException.Message)
        Finally
            ' The Return expression above is evaluated before Finally runs, so GetLastInsertId
            ' still sees the open connection.
            ModuleConnectManager.FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Overwrites every column of the row whose ID equals value.Id with the object's fields and
    ''' returns the affected-row count from ExecuteNonQuery; an Id that matches no row gives 0 and
    ''' raises no error.
    ''' </summary>
    Public Shared Function Update(ByVal value As ItemEmplacement) As Integer
        Sql = "UPDATE " & m_NomTable1 &
               " SET " &
                "`ID_ITEM` = @ID_ITEM" &
                ",`ID_AGENCE` = @ID_AGENCE" &
                ",`ID_EVT` = @ID_EVT" &
                ",`TYPE` = @TYPE" &
                ", `DATE_AFFECTATION` = @DATE_AFFECTATION" &
                ",`REMARQUE` = @REMARQUE" &
               " WHERE `ID` = @ID"
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID", value.Id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_AGENCE", value.IdAgence)
            cmd.Parameters("@ID_AGENCE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_EVT", value.IdEvt)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TYPE", value.TypeCreation)
            cmd.Parameters("@TYPE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_AFFECTATION", value.DateAffectation)
            cmd.Parameters("@DATE_AFFECTATION").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery

        Catch myException As MySqlException
            ' Uses ToString rather than Message, so the rethrown text also holds the MySQL
            ' exception's type and stack trace.
            Throw New System.Exception("Error request update to Database: " & myException.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Moves every emplacement of the given agency to the agency id written as a literal in the
    ''' SQL, and returns how many rows were changed. If no row has that agency id, the result is 0.
    ''' </summary>
    Public Shared Function UpdateEmplacementItemSuiteSuppressionAgence(ByVal _numAgencquiVientDetreSupprimee As Integer) As Integer
        Sql = "UPDATE " & m_NomTable1 &
               " SET " &
                "`ID_AGENCE` = 1" &
               " WHERE `ID_AGENCE` = @ID_AGENCE_SUPPRMER"
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_AGENCE_SUPPRMER", _numAgencquiVientDetreSupprimee)
            cmd.Parameters("@ID_AGENCE_SUPPRMER").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery

        Catch myException As MySqlException
            Throw New System.Exception("Error request update to Database: " & myException.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Deletes by value.Id only; the object's other fields are not used. Returns the number of rows
    ''' removed.
    ''' </summary>
    Public Shared Function Delete(ByVal value As ItemEmplacement) As Integer
        ' This local Sql hides the shared ThreadStatic field, so the delete methods leave the
        ' shared SQL text untouched.
        Dim Sql As String = "DELETE FROM " & m_NomTable1 & " WHERE `ID` = @ID "
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID", value.Id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input
            Return cmd.ExecuteNonQuery
        Catch myException As MySqlException
            Throw New System.Exception("Error request delete to Database: " & myException.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Removes every emplacement of one agency and returns the count; unlike
    ''' UpdateEmplacementItemSuiteSuppressionAgence, the rows are removed rather than moved to
    ''' another agency.
    ''' </summary>
    Public Shared Function DeleteByIdAgence(ByVal _idAgence As Integer) As Integer
        Dim Sql As String = "DELETE FROM " & m_NomTable1 & " WHERE `ID_AGENCE` = @ID_AGENCE "
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_AGENCE", _idAgence)
            cmd.Parameters("@ID_AGENCE").Direction = ParameterDirection.Input
            Return cmd.ExecuteNonQuery
        Catch myException As MySqlException
            Throw New System.Exception("Error request delete to Database: " & myException.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Removes an item's whole emplacement history in one statement and returns how many rows were
    ''' deleted.
    ''' </summary>
    Public Shared Function DeleteByIdItem(ByVal _idItem As Integer) As Integer
        Dim Sql As String = "DELETE FROM " & m_NomTable1 & " WHERE `ID_ITEM` = @ID_ITEM "
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_ITEM", _idItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input
            Return cmd.ExecuteNonQuery
        Catch myException As MySqlException
            Throw New System.Exception("Error request delete to Database: " & myException.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Removes every emplacement tied to one event and returns the count; 0 means none existed.
    ''' </summary>
    Public Shared Function DeleteByIdEvt(ByVal _idEvt As Integer) As Integer
        Dim Sql As String = "DELETE FROM " & m_NomTable1 & " WHERE `ID_EVT` = @ID_EVT "
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_EVT", _idEvt)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input
            Return cmd.ExecuteNonQuery
        Catch myException As MySqlException
            Throw New System.Exception("Error request delete to Database: " & myException.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

#End Region


End Class
