' Reads and writes rows of the region table through ModuleConnectManager, mapping each row to a
' CoreStd.Region. Each public method builds its SQL, opens a connection with
' InitialiseConnectionInXmlFile, binds parameters and executes. Reading methods map rows with
' CreateListObjRegion or CreateSingleObjRegion, and every method closes the connection in Finally.
' Sql, conn, cmd and dr are ThreadStatic, one copy per thread, while the other fields are shared
' by all threads. A MySqlException is rewrapped into a plain Exception, and other exceptions pass
' through unchanged.
Imports MySql.Data.MySqlClient

Public Class RegionData
#Region "Attributes"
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
    Private Const m_NomTable As String = "`region2016`"

#End Region

#Region "Requetes"

    ''' <summary>
    ''' Rows are ordered by NOM_REGION ascending. An empty table gives an empty RegionList rather
    ''' than Nothing.
    ''' </summary>
    Public Shared Function GetRegionList() As CoreStd.RegionList
        Sql = "SELECT * FROM " & m_NomTable
        Sql &= " ORDER BY `NOM_REGION` ASC"
        Dim m_RegionList As New CoreStd.RegionList
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            m_RegionList = CreateListObjRegion(dr)
            ' The reader is closed before the list is returned. The connection is closed in
            ' Finally on every path, including when mapping throws.
            ModuleConnectManager.CloseDataReader(dr)

            Return m_RegionList

        Catch ex As MySqlException
            Throw New System.Exception("Error getLocationList to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    Public Shared Function GetRegionByIdRegion(ByVal _idRegion As Integer) As CoreStd.Region
        Sql = "SELECT * FROM " & m_NomTable & "WHERE `ID_REGION` = @ID_REGION "
        Dim m_Region As New CoreStd.Region
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            ' _idRegion is sent as the parameter @ID_REGION rather than spliced into the SQL text.
            ' What a missing row yields is decided by CreateSingleObjRegion.
            cmd.Parameters.AddWithValue("@ID_REGION", _idRegion)
            cmd.Parameters("@ID_REGION").Direction = ParameterDirection.Input
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)

            m_Region = CreateSingleObjRegion(dr)
            ModuleConnectManager.CloseDataReader(dr)
            Return m_Region
        Catch ex As MySqlException
            Throw New System.Exception("Error getLocationList to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function
#End Region

#Region "Fonctions de Creation d'objets métiers"
    ''' <summary>
    ''' Creates one Region per row; a NULL NOM_REGION or REG_LIMITROPHE becomes Nothing. No rows
    ''' gives an empty list. Any exception during reading is passed on to the caller.
    ''' </summary>
    Private Shared Function CreateListObjRegion(ByVal _dr As MySqlDataReader) As CoreStd.RegionList
        Try
            Dim lstRegionList As New CoreStd.RegionList
            If _dr IsNot Nothing Then
                While _dr.Read()
                    Dim cRegion As New CoreStd.Region
                    ' ID_REGION is read with GetInt16. The NULL checks that follow run before
                    ' GetString, which would throw on a NULL column.
                    cRegion.IdRegion = _dr.GetInt16("ID_REGION")
                    If _dr.Item("NOM_REGION") IsNot DBNull.Value Then
                        cRegion.NomRegion = _dr.GetString("NOM_REGION")
                    Else
                        cRegion.NomRegion = Nothing
                    End If
                    If _dr.Item("REG_LIMITROPHE") IsNot DBNull.Value Then
                        cRegion.RegionLimitrophe = _dr.GetString("REG_LIMITROPHE")
                    Else
                        cRegion.RegionLimitrophe = Nothing
                    End If

                    lstRegionList.Add(cRegion)
                End While
            End If
            Return lstRegionList
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Overwrites the same Region for every row read, so only the last row's values remain. With no
    ''' rows or a Nothing reader, it returns the untouched new Region.
    ''' </summary>
    Private Shared Function CreateSingleObjRegion(ByVal _dr As MySqlDataReader) As CoreStd.Region
        Try
            Dim m_Region As New CoreStd.Region
            If _dr IsNot Nothing Then
                While _dr.Read()
                    m_Region.IdRegion = _dr.GetInt16("ID_REGION")
                    If _dr.Item("NOM_REGION") IsNot DBNull.Value Then
                        m_Region.NomRegion = _dr.GetString("NOM_REGION")
                    Else
                        m_Region.NomRegion = Nothing
                    End If
                    If _dr.Item("REG_LIMITROPHE") IsNot DBNull.Value Then
                        m_Region.RegionLimitrophe = _dr.GetString("REG_LIMITROPHE")
                    Else
                        m_Region.RegionLimitrophe = Nothing
                    End If

                End While
            End If
            Return m_Region
        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

#Region "Fonctions d'accès à la base"

    Public Shared Function Insert(ByVal value As CoreStd.Region) As Integer
        Sql = "INSERT INTO " & m_NomTable & " VALUES (@ID_REGION,@NOM_REGION,@REG_LIMITROPHE)"
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            ' @ID_REGION is bound as Nothing, so value.IdRegion is ignored on insert and the row
            ' takes the ID the database assigns.
            cmd.Parameters.AddWithValue("@ID_REGION", Nothing)
            cmd.Parameters("@ID_REGION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NOM_REGION", value.NomRegion)
            cmd.Parameters("@NOM_REGION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REG_LIMITROPHE", value.RegionLimitrophe)
            cmd.Parameters("@REG_LIMITROPHE").Direction = ParameterDirection.Input

            cmd.ExecuteNonQuery()
            ' The new ID is the one the database assigned to this command's insert.
            value.IdRegion = CShort(cmd.LastInsertedId)
            ' CShort narrows LastInsertedId. A value above 32767, for example 40000, throws an
            ' OverflowException after the row is already inserted, and value.IdRegion keeps its
            ' old value. That exception escapes unwrapped because only MySqlException is caught.
            Return value.IdRegion
        Catch ex As MySqlException
            Throw New System.Exception("Error request inserting to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    Public Shared Function Update(ByVal value As CoreStd.Region) As Integer
        Sql = "UPDATE " & m_NomTable & " SET `NOM_REGION` = @NOM_REGION,`REG_LIMITROPHE` = @REG_LIMITROPHE " _
            & " WHERE `ID_REGION` = @ID_REGION"
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_REGION", value.IdRegion)
            cmd.Parameters("@ID_REGION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NOM_REGION", value.NomRegion)
            cmd.Parameters("@NOM_REGION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REG_LIMITROPHE", value.RegionLimitrophe)
            cmd.Parameters("@REG_LIMITROPHE").Direction = ParameterDirection.Input
            ' Returns the affected-row count that ExecuteNonQuery reports, which is 0 when no row
            ' has the given ID_REGION. Both text columns are written on every call.
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request update to Database: " & ex.ToString())
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    Public Shared Function Delete(ByVal value As CoreStd.Region) As Integer
        ' This local Sql shadows the ThreadStatic field, so Delete does not change the field's
        ' text. The return value is 0 when no row matches value.IdRegion.
        Dim Sql As String = "DELETE FROM " & m_NomTable & " WHERE `ID_REGION` = @ID_REGION "
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_REGION", value.IdRegion)
            cmd.Parameters("@ID_REGION").Direction = ParameterDirection.Input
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
    ''' Returns MAX(ID_REGION) as Int16. For example, IDs 2, 5 and 9 give 9. m_MaxId starts at 0 and
    ''' is set from the single result row unless the table is empty.
    ''' </summary>
    Public Shared Function GetMaxId() As Int16
        Dim m_MaxId As Int16
        Dim Sql As String = "SELECT MAX(`ID_REGION`) AS MAX_ID FROM " & m_NomTable
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            ' The MAX query returns one row even on an empty table, and that row holds NULL. The
            ' IsDBNull test then leaves m_MaxId at 0, so an empty table and a table whose highest
            ' ID is 0 both return 0.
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
