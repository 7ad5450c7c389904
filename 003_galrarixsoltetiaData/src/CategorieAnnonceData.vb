' Reads and writes rows of the www_cat_annonce table as CategorieAnnonce objects. Two shared
' setters record the principal and secondary connection strings and hosts. Every query method then
' opens its own connection from the principal string through ModuleConnectManager, so the
' principal setter has to succeed before any read or write. Read methods pass the data reader to
' one of two private mappers, which turn each row into a CategorieAnnonce, and writes bind the
' object's fields as parameters. Insert calls GetMaxId afterwards to fill in the id. A
' MySqlException becomes a plain Exception carrying its text, and the connection is closed in
' Finally in every case.
Imports galrarix.soltetia.CoreStd
Imports MySql.Data.MySqlClient

''' <summary>
''' All members are Shared, so the connection settings are process-wide and every caller sees the
''' values set last.
''' </summary>
Public Class CategorieAnnonceData

    '-------------------
    ' DECLARATION SQL
    '-------------------
    Private Const m_NomTable As String = "`www_cat_annonce`"
    ''' <summary>
    ''' Set by DefinitConnectionStringWWW_Annonce_Principal. It is the only string the query methods
    ''' pass to InitialiseConnection.
    ''' </summary>
    Private Shared m_ConnectionStringWWWAnnonce_Principal As String
    Private Shared m_ConnectionStringWWWAnnonce_Secondaire As String

    ''' <summary>
    ''' Each successful setter call appends its string either here or to the read-only list below,
    ''' depending on _estWritable. Nothing removes entries, so setting the same string twice stores
    ''' it twice.
    ''' </summary>
    Private Shared m_lstConnectionStringWWWAnnonce_Writable As New List (Of String)
    Private Shared m_lstConnectionStringWWWAnnonce_ReadOnly As New List (Of String)

    'ConnectionString in Cache
    Private Shared InfoConn As New galrarix.soltetia.CoreStd.InfoConnection

    Private Shared m_HostBddWWWAnnonce_Principal As String
    Private Shared m_HostBddWWWAnnonce_Secondaire As String
    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand
    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet
    Private Shared dr2 As MySqlDataReader

    ''' <summary>
    ''' Accepts the pair only when both strings are non-empty; otherwise it returns False and keeps
    ''' the earlier principal settings. A Nothing argument also fails the check, because VB string
    ''' comparison treats Nothing as equal to an empty string.
    ''' </summary>
    Public Shared Function DefinitConnectionStringWWW_Annonce_Principal (_connectionStringWWW As String, _hostBddWWW As String, _estWritable As Boolean) As Boolean
        If _connectionStringWWW <> "" AndAlso _hostBddWWW <> "" Then
            m_ConnectionStringWWWAnnonce_Principal = _connectionStringWWW
            m_HostBddWWWAnnonce_Principal = _hostBddWWW
            If _estWritable Then
                m_lstConnectionStringWWWAnnonce_Writable.Add (_connectionStringWWW)
            Else
                m_lstConnectionStringWWWAnnonce_ReadOnly.Add (_connectionStringWWW)
            End If

            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Follows the same rules as the principal setter but fills the secondary fields. The query
    ''' methods here read only the principal string, so this call does not change where they
    ''' connect.
    ''' </summary>
    Public Shared Function DefinitConnectionStringWWW_Annonce_Secondaire (_connectionStringWWW As String, _hostBddWWW As String, _estWritable As Boolean) As Boolean
        If _connectionStringWWW <> "" AndAlso _hostBddWWW <> "" Then
            m_ConnectionStringWWWAnnonce_Secondaire = _connectionStringWWW
            m_HostBddWWWAnnonce_Secondaire = _hostBddWWW
            If _estWritable Then
                m_lstConnectionStringWWWAnnonce_Writable.Add (_connectionStringWWW)
            Else
                m_lstConnectionStringWWWAnnonce_ReadOnly.Add (_connectionStringWWW)
            End If

            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns every category sorted by ordre_affichage ascending, built by
    ''' CreateListObjCategorieAnnonce; an empty table gives an empty list.
    ''' </summary>
    Public Shared Function GetCategorieAnnonceList () As CategorieAnnonceList
        Dim conn As MySqlConnection = Nothing
        Dim cmd As MySqlCommand
        Dim dr As MySqlDataReader
        ' SELECT * is acceptable here because the mapper reads columns by name, so column order
        ' does not matter, unlike in Insert.
        Dim Sql As String = "SELECT * FROM " & m_NomTable

        Sql += " ORDER BY `ordre_affichage` ASC "

        Try
            ' Create Instance of Connection and Command Object
            conn = ModuleConnectManager.InitialiseConnection (New List (Of String) From {m_ConnectionStringWWWAnnonce_Principal}, False)
            cmd = ModuleConnectManager.CreateCommande (conn, Sql)
            dr = ModuleConnectManager.ExecuteSelectRequete (cmd)
            Dim retour As CategorieAnnonceList = CreateListObjCategorieAnnonce (dr)

            ' The reader is closed only on the success path; when an exception occurs, only the
            ' connection is closed in Finally.
            ModuleConnectManager.CloseDataReader (dr)

            Return retour

        Catch sqlExc As MySqlException
            ' Only MySqlException is wrapped here; exceptions rethrown by the mapper reach the
            ' caller unchanged.
            Throw New Exception ("Error getCategorieAnnonceList to Database: " & sqlExc.Message)
        Finally
            If conn IsNot Nothing Then ModuleConnectManager.FermeConnection (conn)
        End Try
    End Function

    ''' <summary>
    ''' Looks up one category by id_cat through a bound parameter. Because the mapper always returns
    ''' an instance, callers can't detect a missing id by testing the result for Nothing.
    ''' </summary>
    Public Shared Function GetCategorieAnnonceById (_idCategorieAnnonce As Integer) As CategorieAnnonce
        Dim conn As MySqlConnection = Nothing
        Dim cmd As MySqlCommand
        Dim dr As MySqlDataReader
        Dim Sql As String = "SELECT * FROM " & m_NomTable & "WHERE `id_cat` = @id_cat "

        Try
            ' Create Instance of Connection and Command Object
            conn = ModuleConnectManager.InitialiseConnection (New List (Of String) From {m_ConnectionStringWWWAnnonce_Principal}, False)
            cmd = ModuleConnectManager.CreateCommande (conn, Sql)
            '<Parametre>
            cmd.Parameters.AddWithValue ("@id_cat", _idCategorieAnnonce)
            cmd.Parameters("@id_cat").Direction = ParameterDirection.Input
            '</parametre>
            dr = ModuleConnectManager.ExecuteSelectRequete (cmd)
            Dim retour As CategorieAnnonce = CreateSingleObjCategorieAnnonce (dr)

            ModuleConnectManager.CloseDataReader (dr)

            Return retour

        Catch sqlExc As MySqlException
            ' This message reuses the list method's wording, so a failure here appears as a list
            ' failure in logs.
            Throw New Exception ("Error getCategorieAnnonceList to Database: " & sqlExc.Message)
        Finally
            If conn IsNot Nothing Then ModuleConnectManager.FermeConnection (conn)
        End Try
    End Function

    ''' <summary>
    ''' A missing reader or no rows gives an empty list. Any exception while reading, such as an
    ''' ordre_affichage that can't be read as Int16, is raised to the caller instead of a partial list.
    ''' </summary>
    Private Shared Function CreateListObjCategorieAnnonce (ByVal _dr As MySqlDataReader) As CategorieAnnonceList
        Try
            Dim categorieListe As New CategorieAnnonceList
            If Not _dr Is Nothing Then
                Dim annonce As CategorieAnnonce
                Do While _dr.Read ()
                    annonce = New CategorieAnnonce

                    ' id_cat and ordre_affichage are read without a DBNull check. Only libelle may
                    ' be NULL in the table; a NULL in either of the other columns throws during
                    ' mapping.
                    annonce.idCat = _dr.GetInt32 ("id_cat")
                    If _dr ("libelle") IsNot DBNull.Value Then
                        annonce.libelle = _dr.GetString ("libelle")
                    Else
                        annonce.libelle = Nothing
                    End If
                    annonce.ordreAffichage = _dr.GetInt16 ("ordre_affichage")
                    categorieListe.Add (annonce)
                Loop
            End If
            Return categorieListe

        Catch ex As Exception
            ' Throw with no argument rethrows the same exception and keeps its original stack
            ' trace.
            Throw

        End Try
    End Function

    ''' <summary>
    ''' Every row is read and the last one wins. With no row, a new CategorieAnnonce with default
    ''' values is returned, not Nothing. Any read error is raised to the caller.
    ''' </summary>
    Private Shared Function CreateSingleObjCategorieAnnonce (ByVal _dr As MySqlDataReader) As CategorieAnnonce
        Try
            Dim annonce As New CategorieAnnonce
            If Not _dr Is Nothing Then

                Do While _dr.Read ()
                    annonce.idCat = _dr.GetInt32 ("id_cat")
                    If _dr ("libelle") IsNot DBNull.Value Then
                        annonce.libelle = _dr.GetString ("libelle")
                    Else
                        annonce.libelle = Nothing
                    End If
                    annonce.ordreAffichage = _dr.GetInt16 ("ordre_affichage")
                Loop
            End If
            Return annonce

        Catch ex As Exception
            Throw

        End Try
    End Function

    ''' <summary>
    ''' Inserts by column position, so the table must have exactly these three columns in this
    ''' order: id_cat, libelle, ordre_affichage. The id sent is whatever value.idCat holds.
    ''' </summary>
    Public Shared Function Insert (ByVal value As CategorieAnnonce) As Integer
        Dim conn As MySqlConnection = Nothing
        Dim cmd As MySqlCommand
        Dim Sql As String = "INSERT INTO " & m_NomTable & " VALUES (@id_cat,@libelle,@ordre_affichage)"

        Try
            ' Create Instance of Connection and Command Object
            conn = ModuleConnectManager.InitialiseConnection (New List (Of String) From {m_ConnectionStringWWWAnnonce_Principal}, False)
            cmd = ModuleConnectManager.CreateCommande (conn, Sql)
            '<Parametre>
            cmd.Parameters.AddWithValue ("@id_cat", value.idCat)
            cmd.Parameters("@id_cat").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue ("@libelle", value.libelle)
            cmd.Parameters("@libelle").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue ("@ordre_affichage", value.ordreAffichage)
            cmd.Parameters("@ordre_affichage").Direction = ParameterDirection.Input
            '</parametre>
            cmd.ExecuteNonQuery ()
            ' GetMaxId opens a second connection and returns the highest id_cat in the table. That
            ' value is written back into value and also returned. For example, if the table holds
            ' ids 3 and 7 after the insert, value.IdCat becomes 7.
            value.IdCat = GetMaxId ()
            Return value.IdCat

        Catch sqlExc As MySqlException
            Throw New Exception ("Error request inserting to Database: " & sqlExc.Message)
        Finally
            If conn IsNot Nothing Then ModuleConnectManager.FermeConnection (conn)
        End Try
    End Function

    ''' <summary>
    ''' Overwrites libelle and ordre_affichage on the row matching value.idCat and returns the row
    ''' count reported by ExecuteNonQuery, which is 0 when no such id exists.
    ''' </summary>
    Public Shared Function Update (ByVal value As CategorieAnnonce) As Integer
        Dim conn As MySqlConnection = Nothing
        Dim cmd As MySqlCommand
        Dim Sql As String = "UPDATE " & m_NomTable & " SET `libelle` = @libelle,`ordre_affichage` = @ordre_affichage WHERE `id_cat` = @id_cat"

        Try
            ' Create Instance of Connection and Command Object
            conn = ModuleConnectManager.InitialiseConnection (New List (Of String) From {m_ConnectionStringWWWAnnonce_Principal}, False)
            cmd = ModuleConnectManager.CreateCommande (conn, Sql)
            '<Parametre>
            cmd.Parameters.AddWithValue ("@id_cat", value.idCat)
            cmd.Parameters("@id_cat").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue ("@libelle", value.libelle)
            cmd.Parameters("@libelle").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue ("@ordre_affichage", value.ordreAffichage)
            cmd.Parameters("@ordre_affichage").Direction = ParameterDirection.Input
            '</parametre>
            Return cmd.ExecuteNonQuery ()

        Catch sqlExc As MySqlException
            ' Unlike the read methods, this one uses ToString, so the message also carries the
            ' exception type and stack trace.
            Throw New Exception ("Error request update to Database: " & sqlExc.ToString)
        Finally
            If conn IsNot Nothing Then ModuleConnectManager.FermeConnection (conn)
        End Try
    End Function

    ''' <summary>
    ''' Only value.idCat is used. Returns the number of rows deleted, which is 0 when the id is
    ''' absent.
    ''' </summary>
    Public Shared Function Delete (ByVal value As CategorieAnnonce) As Integer
        Dim Sql As String = "DELETE FROM " & m_NomTable & " WHERE `id_cat` = @id_cat "
        Dim conn As MySqlConnection = Nothing
        Dim cmd As MySqlCommand

        Try
            ' Create Instance of Connection and Command Object
            conn = ModuleConnectManager.InitialiseConnection (New List (Of String) From {m_ConnectionStringWWWAnnonce_Principal}, False)
            cmd = ModuleConnectManager.CreateCommande (conn, Sql)
            '<Parametre>
            cmd.Parameters.AddWithValue ("@id_cat", value.idCat)
            cmd.Parameters("@id_cat").Direction = ParameterDirection.Input
            '</parametre>
            Return cmd.ExecuteNonQuery ()

        Catch sqlExc As MySqlException
            Throw New Exception ("Error request delete to Database: " & sqlExc.ToString)
        Finally
            If conn IsNot Nothing Then ModuleConnectManager.FermeConnection (conn)
        End Try
    End Function

    ''' <summary>
    ''' Returns the largest id_cat in the table. Insert relies on this value to learn the id of the
    ''' row it has just written.
    ''' </summary>
    Public Shared Function GetMaxId () As Integer
        Dim Sql As String = "SELECT MAX(`id_cat`) AS MAX_ID FROM " & m_NomTable
        Dim conn As MySqlConnection = Nothing
        Dim cmd As MySqlCommand
        Dim dr As MySqlDataReader
        Dim id As Integer

        Try
            ' Create Instance of Connection and Command Object
            conn = ModuleConnectManager.InitialiseConnection (New List (Of String) From {m_ConnectionStringWWWAnnonce_Principal}, False)
            cmd = ModuleConnectManager.CreateCommande (conn, Sql)
            dr = ModuleConnectManager.ExecuteSelectRequete (cmd)
            ' An aggregate query with no GROUP BY yields a single row, so this loop body runs
            ' once.
            Do While dr.Read ()
                id = dr.GetInt32 ("MAX_ID")
            Loop
            Return id

        Catch sqlExc As MySqlException
            Throw New Exception ("Error request getmaxid to Database: " & sqlExc.ToString)
        Finally
            If conn IsNot Nothing Then ModuleConnectManager.FermeConnection (conn)
        End Try
    End Function
End Class
