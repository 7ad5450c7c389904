' Reads and writes rows of the MySQL table `www_souscat_annonce` and maps them to
' SousCategorieAnnonce objects, all through shared methods.
' DefinitConnectionStringWWW_Annonce_Principal must be called first with non-empty values, because
' every data method connects only with the stored primary connection string. Each data method
' builds its SQL, gets a connection from InitialiseConnection, builds a command with
' CreateCommande, executes it, and reads rows through one of the two Create*Obj helpers. The
' connection is handed to FermeConnection in every Finally block. MySqlException is rethrown as a
' plain Exception carrying only text.
Imports galrarix.soltetia.Data
Imports MySql.Data.MySqlClient

Public Class SousCategorieAnnonceData

    ''' <summary>
    ''' Both strings must be non-empty, otherwise nothing is stored and False is returned. On
    ''' success the string and host replace any earlier primary values, and the string is also
    ''' appended to the writable or read-only list. A second call with the same string adds it to a
    ''' list a second time.
    ''' </summary>
    Public Shared Function DefinitConnectionStringWWW_Annonce_Principal(_connectionStringWWW As String, _hostBddWWW As String, _estWritable As Boolean) As Boolean
        If _connectionStringWWW <> "" AndAlso _hostBddWWW <> "" Then
            m_ConnectionStringWWWAnnonce_Principal = _connectionStringWWW
            m_HostBddWWWAnnonce_Principal = _hostBddWWW
            If _estWritable = True Then
                m_lstConnectionStringWWWAnnonce_Writable.Add(_connectionStringWWW)
            Else
                m_lstConnectionStringWWWAnnonce_ReadOnly.Add(_connectionStringWWW)
            End If
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Follows the same rules as the primary setter, and its string goes into the same writable and
    ''' read-only lists. The data methods in this class never read the secondary string or host.
    ''' </summary>
    Public Shared Function DefinitConnectionStringWWW_Annonce_Secondaire(_connectionStringWWW As String, _hostBddWWW As String, _estWritable As Boolean) As Boolean
        If _connectionStringWWW <> "" AndAlso _hostBddWWW <> "" Then
            m_ConnectionStringWWWAnnonce_Secondaire = _connectionStringWWW
            m_HostBddWWWAnnonce_Secondaire = _hostBddWWW
            If _estWritable = True Then
                m_lstConnectionStringWWWAnnonce_Writable.Add(_connectionStringWWW)
            Else
                m_lstConnectionStringWWWAnnonce_ReadOnly.Add(_connectionStringWWW)
            End If
            Return True
        Else
            Return False
        End If
    End Function

    Private Const m_NomTable As String = "`www_souscat_annonce`"

    ''' <summary>
    ''' These stay Nothing until a Definit method succeeds.
    ''' </summary>
    Private Shared m_ConnectionStringWWWAnnonce_Principal As String
    Private Shared m_ConnectionStringWWWAnnonce_Secondaire As String
    Private Shared m_HostBddWWWAnnonce_Principal As String
    Private Shared m_HostBddWWWAnnonce_Secondaire As String
    ''' <summary>
    ''' These fields are shared by every method of the class on one thread, and each call
    ''' overwrites them.
    ''' </summary>
    <System.ThreadStatic> Private Shared Sql As String
    ''' <summary>
    ''' These lists only grow; nothing in this class removes entries, and duplicates are kept.
    ''' </summary>
    Private Shared m_lstConnectionStringWWWAnnonce_Writable As New List(Of String)
    Private Shared m_lstConnectionStringWWWAnnonce_ReadOnly As New List(Of String)
    Private Shared InfoConn As New InfoConnection
    ''' <summary>
    ''' ThreadStatic gives each thread its own conn, cmd and dr. Calls on different threads
    ''' therefore do not overwrite each other's connection, unlike the plain shared fields below.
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

    ''' <summary>
    ''' A zero or negative id returns every row, and a positive one filters on id_cat. Example:
    ''' _idCategorie = 3 gives "SELECT * FROM `www_souscat_annonce` WHERE `id_cat` = 3 ORDER BY
    ''' `ordre_affichage` ASC ;".
    ''' </summary>
    Public Shared Function GetSousCategorieAnnonceList(Optional ByVal _idCategorie As Short = 0) As SousCategorieAnnonceList
        Sql = "SELECT * FROM `www_souscat_annonce`"
        If _idCategorie > 0 Then
            Sql = Sql & " WHERE `id_cat` = " & _idCategorie
        End If
        Sql = Sql & " ORDER BY `ordre_affichage` ASC "
        Sql = Sql & ";"
        Try
            ' The list holds only the primary connection string. If the primary setter was never
            ' called, that single item is Nothing.
            conn = InitialiseConnection(New List(Of String) From {m_ConnectionStringWWWAnnonce_Principal}, False)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            ' Any error while reading rows is passed on to the caller.
            Dim lstSousCategorieAnnonce As SousCategorieAnnonceList = CreateListObjSousCategorieAnnonce(dr)
            ' The reader is closed only on the success path. If mapping throws, only the
            ' connection is handed to FermeConnection in Finally.
            CloseDataReader(dr)
            Return lstSousCategorieAnnonce
        Catch ex As MySqlException
            ' Only MySqlException is converted, and the new Exception keeps its Message text but
            ' has no inner exception. Any other exception type passes through unchanged.
            Throw New Exception("Error getSousCategorieAnnonceList to Database: " & ex.Message)
        Finally
            If Not conn Is Nothing Then FermeConnection(conn)
        End Try
    End Function

    Public Shared Function GetSousCategorieAnnonceById(_idSousCategorieAnnonce As Integer) As SousCategorieAnnonce
        Sql = "SELECT * FROM `www_souscat_annonce`" & "WHERE `id_souscat` = @id_souscat "

        Try
            conn = InitialiseConnection(New List(Of String) From {m_ConnectionStringWWWAnnonce_Principal}, False)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@id_souscat", _idSousCategorieAnnonce)
            cmd.Parameters("@id_souscat").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)
            ' When no row matches, this is a new SousCategorieAnnonce with default field values,
            ' not Nothing. An error while reading a row reaches the caller.
            Dim SelectedSousCategorieAnnonce As SousCategorieAnnonce = CreateSingleObjSousCategorieAnnonce(dr)
            CloseDataReader(dr)
            Return SelectedSousCategorieAnnonce
        Catch ex As MySqlException
            Throw New Exception("Error getSousCategorieAnnonceList to Database: " & ex.Message)
        Finally
            If Not conn Is Nothing Then FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Each row read produces a new object. A NULL libelle becomes Nothing, and the other three
    ''' columns are read with GetInt16. A Nothing reader yields an empty list.
    ''' </summary>
    Private Shared Function CreateListObjSousCategorieAnnonce(_dr As MySqlDataReader) As SousCategorieAnnonceList
        Try
            Dim lstCat_Annonce As New SousCategorieAnnonceList
            If Not _dr Is Nothing Then
                While _dr.Read
                    Dim InfosCat_Annonce As New SousCategorieAnnonce
                    InfosCat_Annonce.IdSousCat = _dr.GetInt16("id_souscat")
                    InfosCat_Annonce.IdCat = _dr.GetInt16("id_cat")
                    If _dr.Item("libelle") IsNot DBNull.Value Then
                        InfosCat_Annonce.Libelle = _dr.GetString("libelle")
                    Else
                        InfosCat_Annonce.Libelle = Nothing
                    End If
                    InfosCat_Annonce.OrdreAffichage = _dr.GetInt16("ordre_affichage")
                    lstCat_Annonce.Add(InfosCat_Annonce)
                End While
            End If
            Return lstCat_Annonce
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Every row read overwrites the same object, so with several rows the last one wins. With no
    ''' rows the object keeps its default values.
    ''' </summary>
    Private Shared Function CreateSingleObjSousCategorieAnnonce(_dr As MySqlDataReader) As SousCategorieAnnonce
        Try

            Dim InfosCat_Annonce As New SousCategorieAnnonce
            If Not _dr Is Nothing Then
                While _dr.Read
                    InfosCat_Annonce.IdSousCat = _dr.GetInt16("id_souscat")
                    InfosCat_Annonce.IdCat = _dr.GetInt16("id_cat")
                    If _dr.Item("libelle") IsNot DBNull.Value Then
                        InfosCat_Annonce.Libelle = _dr.GetString("libelle")
                    Else
                        InfosCat_Annonce.Libelle = Nothing
                    End If
                    InfosCat_Annonce.OrdreAffichage = _dr.GetInt16("ordre_affichage")
                End While
            End If
            Return InfosCat_Annonce
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Shared Function Insert(ByVal value As SousCategorieAnnonce) As Integer
        ' VALUES has no column list, so the four parameters must match the table's column order:
        ' id_souscat, id_cat, libelle, ordre_affichage.
        Sql = "INSERT INTO `www_souscat_annonce` VALUES (@id_souscat,@id_cat,@libelle,@ordre_affichage)"
        Try
            conn = InitialiseConnection(New List(Of String) From {m_ConnectionStringWWWAnnonce_Principal}, False)
            cmd = CreateCommande(conn, Sql)

            ' The id is sent with no value. The inserted row's id is then read back from
            ' LastInsertedId after execution.
            cmd.Parameters.AddWithValue("@id_souscat", Nothing)
            cmd.Parameters("@id_souscat").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@id_cat", value.IdCat)
            cmd.Parameters("@id_cat").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@libelle", value.Libelle)
            cmd.Parameters("@libelle").Direction = ParameterDirection.Input


            cmd.Parameters.AddWithValue("@ordre_affichage", value.OrdreAffichage)

            cmd.Parameters("@ordre_affichage").Direction = ParameterDirection.Input

            cmd.ExecuteNonQuery()

            ' The returned id is the one the database assigned to this command's insert.
            value.IdSousCat = CShort(cmd.LastInsertedId)

            ' CShort narrows the id. A value above 32767 raises OverflowException, which is not a
            ' MySqlException and so reaches the caller unwrapped.
            Return value.IdSousCat

        Catch ex As MySqlException
            Throw New Exception("Error request inserting to Database: " & ex.Message)
        Finally
            If Not conn Is Nothing Then FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Matches the row on IdSousCat and rewrites the other three columns. The method returns the
    ''' count reported by ExecuteNonQuery, which is 0 when no row has that id.
    ''' </summary>
    Public Shared Function Update(ByVal value As SousCategorieAnnonce) As Integer
        Sql = "UPDATE `www_souscat_annonce` SET `id_cat` = @id_cat,`libelle` = @libelle,`ordre_affichage` = @ordre_affichage" & " WHERE `id_souscat` = @id_souscat"
        Try
            conn = InitialiseConnection(New List(Of String) From {m_ConnectionStringWWWAnnonce_Principal}, False)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@id_souscat", value.IdSousCat)
            cmd.Parameters("@id_souscat").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@id_cat", value.IdCat)
            cmd.Parameters("@id_cat").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@libelle", value.Libelle)
            cmd.Parameters("@libelle").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ordre_affichage", value.OrdreAffichage)
            cmd.Parameters("@ordre_affichage").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            ' Unlike the read methods, this uses ex.ToString, so the text includes the type and
            ' stack trace of the MySqlException.
            Throw New Exception("Error request update to Database: " & ex.ToString)
        Finally
            If Not conn Is Nothing Then FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Only value.IdSousCat is used. The result is returned by assigning to the function name, and
    ''' it is 0 when no row matched.
    ''' </summary>
    Public Shared Function Delete(ByVal value As SousCategorieAnnonce) As Integer
        Dim sql_req As String = "DELETE FROM `www_souscat_annonce` WHERE `id_souscat` = @id_souscat "

        Try
            conn = InitialiseConnection(New List(Of String) From {m_ConnectionStringWWWAnnonce_Principal}, False)
            cmd = CreateCommande(conn, sql_req)
            cmd.Parameters.AddWithValue("@id_souscat", value.IdSousCat)
            cmd.Parameters("@id_souscat").Direction = ParameterDirection.Input
            Delete = cmd.ExecuteNonQuery
        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " & ex.ToString)
        Finally
            If Not conn Is Nothing Then FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' On an empty table MAX gives NULL, and the result stays 0.
    ''' </summary>
    Public Shared Function GetMaxId() As Integer
        Dim sql_req As String = "SELECT MAX(`id_souscat`) AS MAX_ID FROM `www_souscat_annonce`"
        Dim maxID As Integer
        Try
            conn = InitialiseConnection(New List(Of String) From {m_ConnectionStringWWWAnnonce_Principal}, False)
            cmd = CreateCommande(conn, sql_req)
            ' This reader is not closed here. Only the connection is handed to FermeConnection in
            ' Finally.
            dr = ExecuteSelectRequete(cmd)
            ' An aggregate without GROUP BY returns exactly one row, so this loop body runs once.
            While dr.Read
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
                    maxID = dr.GetInt32("MAX_ID")
                End If
            End While
            Return maxID
        Catch ex As MySqlException
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString)
        Finally
            If Not conn Is Nothing Then FermeConnection(conn)
        End Try
    End Function

End Class
