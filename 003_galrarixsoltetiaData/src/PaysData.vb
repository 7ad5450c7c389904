' Reads and writes rows of the country table through ModuleConnectManager, turning each result row
' into a CoreStd.Pays. Every query method follows the same path: build the SQL text, open a
' connection, create a command, bind parameters, execute, map rows with CreateListObjPays or
' CreateSingleObjPays where it reads, and close the connection in Finally. Most methods connect
' through InitialiseConnectionInXmlFile. GetPaysList with _useBaseGeoInWWW True is the exception:
' it hands over the writable list, which stays empty until a Definit function is called with
' _estWritable True. A MySqlException is rewrapped into a plain Exception carrying its text.
Imports MySql.Data.MySqlClient

''' <summary>
''' Data access for the country table. Every member is Shared, so the connection, command and reader
''' fields are one set used by all callers of the class on one thread.
''' </summary>
Public Class PaysData

#Region "Attributes"
    ''' <summary>
    ''' ThreadStatic gives each thread its own Sql, conn, cmd and dr, so calls running on different
    ''' threads do not overwrite each other's command or reader. The fields without the attribute
    ''' are one copy for the whole process.
    ''' </summary>
    <System.ThreadStatic> Private Shared Sql As String
    <System.ThreadStatic> Private Shared conn As MySqlConnection
    <System.ThreadStatic> Private Shared cmd As MySqlCommand
    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand
    Private Shared ad As MySqlDataAdapter
    Private Shared InfoConn As New CoreStd.InfoConnection
    Private Shared ds As DataSet
    <System.ThreadStatic> Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader
    Private Const m_NomTablePays As String = "`pays2016`"

    Private Shared m_ConnectionStringWWWGeo_Principal As String
    Private Shared m_ConnectionStringWWWGeo_Secondaire As String
    Private Shared m_HostBddWWWGeo_Principal As String
    Private Shared m_HostBddWWWGeo_Secondaire As String
    ''' <summary>
    ''' Both lists start empty and only grow. Each successful Definit call appends its string to one
    ''' of them, and nothing in this class removes entries.
    ''' </summary>
    Private Shared m_lstConnectionStringWWWGeo_Writable As List(Of String) = New List(Of String)
    Private Shared m_lstConnectionStringWWWGeo_ReadOnly As List(Of String) = New List(Of String)
    Private Const m_NomTablePays_www As String = "`www_pays2016`"
#End Region

#Region "Constructeurs"

    ''' <summary>
    ''' Returns False and changes nothing when either argument is empty. In VB a Nothing string
    ''' compares equal to "", so Nothing is rejected too. On success the scalar fields are
    ''' overwritten but the string is appended, so calling twice with the same string leaves it in
    ''' the list twice.
    ''' </summary>
    Public Shared Function DefinitConnectionStringWWW_Geo_Principal(ByVal _connectionStringWWW As String, ByVal _hostBddWWW As String, ByVal _estWritable As Boolean) As Boolean
        If _connectionStringWWW <> "" AndAlso _hostBddWWW <> "" Then
            m_ConnectionStringWWWGeo_Principal = _connectionStringWWW
            m_HostBddWWWGeo_Principal = _hostBddWWW
            If _estWritable = True Then
                m_lstConnectionStringWWWGeo_Writable.Add(_connectionStringWWW)
            Else
                m_lstConnectionStringWWWGeo_ReadOnly.Add(_connectionStringWWW)
            End If
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Follows the same rules as the principal setter and feeds the same two lists. If both setters
    ''' are called as writable, the list holds the principal and secondaire strings in the order of
    ''' the calls.
    ''' </summary>
    Public Shared Function DefinitConnectionStringWWW_Geo_Secondaire(ByVal _connectionStringWWW As String, ByVal _hostBddWWW As String, ByVal _estWritable As Boolean) As Boolean
        If _connectionStringWWW <> "" AndAlso _hostBddWWW <> "" Then
            m_ConnectionStringWWWGeo_Secondaire = _connectionStringWWW
            m_HostBddWWWGeo_Secondaire = _hostBddWWW
            If _estWritable = True Then
                m_lstConnectionStringWWWGeo_Writable.Add(_connectionStringWWW)
            Else
                m_lstConnectionStringWWWGeo_ReadOnly.Add(_connectionStringWWW)
            End If
            Return True
        Else
            Return False
        End If
    End Function

#End Region

#Region "Requetes"

    Public Shared Function GetPaysList(ByVal _useBaseGeoInWWW As Boolean) As CoreStd.PaysList
        Dim m_PaysList As New CoreStd.PaysList

        Try
            ' True reads the www table through the writable list. False reads the other table
            ' through the connection that InitialiseConnectionInXmlFile provides. Both branches
            ' order by the FR column ascending.
            If _useBaseGeoInWWW = True Then
                Sql = "SELECT * FROM " & m_NomTablePays_www
                Sql &= " ORDER BY `FR` ASC"
                conn = ModuleConnectManager.InitialiseConnection(m_lstConnectionStringWWWGeo_Writable, False)
            Else
                Sql = "SELECT * FROM " & m_NomTablePays
                Sql &= " ORDER BY `FR` ASC"
                conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            End If

            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            m_PaysList = CreateListObjPays(dr)
            ' The reader is closed before returning. FermeConnection in Finally still closes the
            ' connection on every path, including when mapping throws.
            ModuleConnectManager.CloseDataReader(dr)

            Return m_PaysList

        Catch ex As MySqlException
            Throw New System.Exception("Error getPaysList to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' When no row matches, this returns a Pays with default field values, because
    ''' CreateSingleObjPays fills fields only while rows are read.
    ''' </summary>
    Public Shared Function GetPaysByIdPays(ByVal _idPays As Integer) As CoreStd.Pays
        Sql = "SELECT * FROM " & m_NomTablePays & "WHERE `ID` = @ID "
        Dim m_Pays As New CoreStd.Pays
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID", _idPays)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)

            m_Pays = CreateSingleObjPays(dr)
            ModuleConnectManager.CloseDataReader(dr)
            Return m_Pays
        Catch ex As MySqlException
            Throw New Exception("Error getPAysList to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function
#End Region

#Region "Fonctions de Creation d'objets métiers"
    ''' <summary>
    ''' Builds one Pays per row; a NULL CODE, FR or EN becomes Nothing. An empty result gives an
    ''' empty list. Any exception raised while reading is passed on to the caller.
    ''' </summary>
    Private Shared Function CreateListObjPays(ByVal _dr As MySqlDataReader) As CoreStd.PaysList
        Try
            Dim lstPaysList As New CoreStd.PaysList
            If _dr IsNot Nothing Then
                While _dr.Read()
                    Dim cPays As New CoreStd.Pays
                    cPays.IdPays = _dr.GetInt16("ID")
                    ' Each nullable column is tested for DBNull before GetString, since GetString
                    ' on a NULL column would throw.
                    If _dr.Item("CODE") IsNot DBNull.Value Then
                        cPays.CodePays = _dr.GetString("CODE")
                    Else
                        cPays.CodePays = Nothing
                    End If
                    If _dr.Item("FR") IsNot DBNull.Value Then
                        cPays.LibelleFR = _dr.GetString("FR")
                    Else
                        cPays.LibelleFR = Nothing
                    End If
                    If _dr.Item("EN") IsNot DBNull.Value Then
                        cPays.LibelleEN = _dr.GetString("EN")
                    Else
                        cPays.LibelleEN = Nothing
                    End If

                    lstPaysList.Add(cPays)
                End While
            End If
            Return lstPaysList
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Copies every row it reads into the same Pays, so with several rows the last one wins. With
    ''' no rows or a Nothing reader, the fields keep their defaults.
    ''' </summary>
    Private Shared Function CreateSingleObjPays(ByVal _dr As MySqlDataReader) As CoreStd.Pays
        Try
            Dim m_Pays As New CoreStd.Pays
            If _dr IsNot Nothing Then
                While _dr.Read()
                    m_Pays.IdPays = _dr.GetInt16("ID")
                    If _dr.Item("CODE") IsNot DBNull.Value Then
                        m_Pays.CodePays = _dr.GetString("CODE")
                    Else
                        m_Pays.CodePays = Nothing
                    End If
                    If _dr.Item("FR") IsNot DBNull.Value Then
                        m_Pays.LibelleFR = _dr.GetString("FR")
                    Else
                        m_Pays.LibelleFR = Nothing
                    End If
                    If _dr.Item("EN") IsNot DBNull.Value Then
                        m_Pays.LibelleEN = _dr.GetString("EN")
                    Else
                        m_Pays.LibelleEN = Nothing
                    End If
                End While
            End If
            Return m_Pays
        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

#Region "Fonctions d'accès à la base"

    Public Shared Function Insert(ByVal value As CoreStd.Pays) As Integer
        Sql = "INSERT INTO " & m_NomTablePays & " VALUES (@ID,@CODE,@FR,@EN)"
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            ' @ID is bound as Nothing, so value.IdPays is not sent and the inserted row takes the
            ' ID the database assigns.
            cmd.Parameters.AddWithValue("@ID", Nothing)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CODE", value.CodePays)
            cmd.Parameters("@CODE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FR", value.LibelleFR)
            cmd.Parameters("@FR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EN", value.LibelleEN)
            cmd.Parameters("@EN").Direction = ParameterDirection.Input

            cmd.ExecuteNonQuery()
            ' The ID reported back is the one the database assigned to this command's insert.
            value.IdPays = CShort(cmd.LastInsertedId)
            ' CShort narrows the Int64 LastInsertedId. An ID above 32767, for example 40000,
            ' raises an OverflowException after the row is already inserted. That exception is not
            ' a MySqlException, so it reaches the caller unwrapped, and the connection is still
            ' closed in Finally.
            Return value.IdPays
        Catch ex As MySqlException
            Throw New Exception("Error request inserting to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    Public Shared Function Update(ByVal value As CoreStd.Pays) As Integer
        Sql = "UPDATE " & m_NomTablePays & " SET `CODE` = @CODE,`FR` = @FR, `EN` = @EN WHERE `ID` = @ID"
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID", value.IdPays)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CODE", value.CodePays)
            cmd.Parameters("@CODE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FR", value.LibelleFR)
            cmd.Parameters("@FR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EN", value.LibelleEN)
            cmd.Parameters("@EN").Direction = ParameterDirection.Input
            ' Returns the row count that ExecuteNonQuery reports, so 0 means no row has an ID
            ' equal to value.IdPays.
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            ' ex.ToString() puts the full exception text, including the stack trace, into the new
            ' message, unlike the query methods, which keep only ex.Message.
            Throw New Exception("Error request update to Database: " & ex.ToString())
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    Public Shared Function Delete(ByVal value As CoreStd.Pays) As Integer
        ' This local Sql shadows the ThreadStatic field, so Delete leaves the field's text
        ' untouched. The count returned is 0 when no row has that ID.
        Dim Sql As String = "DELETE FROM " & m_NomTablePays & " WHERE `ID` = @ID "
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID", value.IdPays)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " & ex.ToString())
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function
#End Region

#Region "Fonctions techniques"
    ''' <summary>
    ''' Returns the highest ID as Int16. For example, IDs 3, 7 and 12 give 12. m_MaxId starts at 0,
    ''' and the single aggregate row overwrites it unless the table is empty.
    ''' </summary>
    Public Shared Function GetMaxId() As Int16
        Dim m_MaxId As Int16
        Dim Sql As String = "SELECT MAX(`ID`) AS MAX_ID FROM " & m_NomTablePays
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            ' MAX over the table yields one row even when the table is empty. In that case the row
            ' holds NULL, the IsDBNull test skips it, and 0 is returned.
            While dr.Read
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
                    m_MaxId = dr.GetInt16("MAX_ID")
                End If
            End While
            Return m_MaxId
        Catch ex As MySqlException
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString())
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function
#End Region
End Class
