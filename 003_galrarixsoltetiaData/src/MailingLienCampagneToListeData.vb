' Reads and writes rows of mailing_lien_Campagne_List, where each row links one campaign id to one
' list id under its own ID_LIEN key, and maps them onto MailingLienCampagneToListe. Rows can be
' looked up by link id, list id or campaign id. The list-id lookup returns a collection, while the
' link-id and campaign-id lookups return a single object. Each public method opens its own
' connection, builds a command with named parameters, executes it and closes the connection in
' Finally, closing the reader first when it succeeds. conn, cmd, dr and Sql are thread-static, so
' each thread works on its own copies, and any MySqlException is rethrown as a plain Exception
' carrying its text.
Imports galrarix.soltetia.CoreStd
Imports MySql.Data.MySqlClient
Public Class MailingLienCampagneToListeData

#Region "Déclarations de variables du module"
    Private Const m_NomTable As String = "`mailing_lien_Campagne_List`"
    <System.ThreadStatic> Private Shared Sql As String
    Private Shared InfoConn As New InfoConnection
    <System.ThreadStatic> Private Shared conn As MySqlConnection
    <System.ThreadStatic> Private Shared cmd As MySqlCommand
    Private Shared sql2 As String ' uniquement dans le cas d'une deuxieme requete SQL
    Private Shared conn2 As MySqlConnection ' uniquement dans le cas d'une deuxieme requete SQL
    Private Shared cmd2 As MySqlCommand ' uniquement dans le cas d'une deuxieme requete SQL
    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet
    <System.ThreadStatic> Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader ' uniquement dans le cas d'une deuxieme requete SQL
#End Region

#Region "Select des popriétés de la table "
    ''' <summary>
    ''' Returns one link object per row, and an empty list when the table is empty.
    ''' </summary>
    Public Shared Function GetMailingLienCampagneToListeList() As MailingLienCampagneToListeList
        Sql = "SELECT * " & _
                    " FROM `mailing_lien_Campagne_List`"
        Dim c_MailingLienCampagneToListeList As New MailingLienCampagneToListeList
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            c_MailingLienCampagneToListeList = CreateListObjMailingLienCampagneToListe(dr)
            CloseDataReader(dr)
            Return c_MailingLienCampagneToListeList
        Catch myerror As MySqlException
            Throw New Exception("Error getMailingLienCampagneToListList to Database: " & myerror.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' When no row has this ID_LIEN, the caller gets the freshly constructed object with no
    ''' property filled from the database. When several rows match, the caller gets the last row
    ''' read.
    ''' </summary>
    Public Shared Function GetMailingLienCampagneToListeByIdLien(ByVal _idLien As Int32) As MailingLienCampagneToListe
        Sql = "SELECT * FROM `mailing_lien_Campagne_List` " & _
                "WHERE `ID_LIEN` = @ID_LIEN"
        Dim c_MailingLienCampagneToListe As New MailingLienCampagneToListe
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_LIEN", _idLien)
            cmd.Parameters("@ID_LIEN").Direction = ParameterDirection.Input
            dr = ExecuteSelectRequete(cmd)
            c_MailingLienCampagneToListe = CreateSingleObjMailingLienCampagneToListe(dr)
            CloseDataReader(dr)
            Return c_MailingLienCampagneToListe
        Catch myerror As MySqlException
            ' GetMailingLienCampagneToListeByIdLien, GetMailingLienCampagneToListeByIdListe and
            ' GetMailingLienCampagneToListeByIdCampagne all raise this same message text, so the
            ' message alone does not show which lookup failed.
            Throw New Exception("Error getMailingLienCampagneToListById to Database: " & myerror.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' A list can have several campaigns linked, so this returns every matching row. The list is
    ''' empty when there are none; an error mapping a row is passed on.
    ''' </summary>
    Public Shared Function GetMailingLienCampagneToListeByIdListe(ByVal _idList As Int32) As MailingLienCampagneToListeList
        Sql = "SELECT * FROM `mailing_lien_Campagne_List` " & _
                "WHERE `ID_LIST` = @ID_LIST"
        Dim c_MailingLienCampagneToListeList As New MailingLienCampagneToListeList
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_LIST", _idList)
            cmd.Parameters("@ID_LIST").Direction = ParameterDirection.Input
            dr = ExecuteSelectRequete(cmd)
            c_MailingLienCampagneToListeList = CreateListObjMailingLienCampagneToListe(dr)
            CloseDataReader(dr)
            Return c_MailingLienCampagneToListeList
        Catch myerror As MySqlException
            Throw New Exception("Error getMailingLienCampagneToListById to Database: " & myerror.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' A campaign linked to several lists yields several rows, but the single-object mapper keeps
    ''' only the last one read. For example, the rows (1,5,10) and (2,5,11) for campaign 5 return
    ''' IdLien 2 and IdList 11. With no ORDER BY, the server decides which row comes last.
    ''' </summary>
    Public Shared Function GetMailingLienCampagneToListeByIdCampagne(ByVal _idCampagne As Int32) As MailingLienCampagneToListe
        Sql = "SELECT * FROM `mailing_lien_Campagne_List` " & _
                "WHERE `ID_CAMPAGNE` = @ID_CAMPAGNE"
        Dim c_MailingLienCampagneToListe As New MailingLienCampagneToListe
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_CAMPAGNE", _idCampagne)
            cmd.Parameters("@ID_CAMPAGNE").Direction = ParameterDirection.Input
            dr = ExecuteSelectRequete(cmd)
            c_MailingLienCampagneToListe = CreateSingleObjMailingLienCampagneToListe(dr)
            CloseDataReader(dr)
            Return c_MailingLienCampagneToListe
        Catch myerror As MySqlException
            Throw New Exception("Error getMailingLienCampagneToListById to Database: " & myerror.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' All three columns are read with GetInt32 and no DBNull check. A NULL in any of them makes
    ''' the mapping throw, and the error is passed on instead of a partial list.
    ''' </summary>
    Private Shared Function CreateListObjMailingLienCampagneToListe(ByVal _dr As MySqlDataReader) As MailingLienCampagneToListeList
        Try
            Dim c_MailingLienCampagneToListeList As New MailingLienCampagneToListeList
            If Not _dr Is Nothing Then
                While _dr.Read()
                    Dim value As New MailingLienCampagneToListe
                    ' The properties are filled by column name, so the column order in SELECT *
                    ' does not matter here, unlike in Insert.
                    value.IdLien = _dr.GetInt32("ID_LIEN")
                    value.IdCampagne = _dr.GetInt32("ID_CAMPAGNE")
                    value.IdList = _dr.GetInt32("ID_LIST")
                    c_MailingLienCampagneToListeList.Add(value)
                End While
            End If
            Return c_MailingLienCampagneToListeList
        Catch ex As Exception
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Each row read overwrites the same three properties, so the last row wins. A null reader or
    ''' an empty result returns the object untouched, so callers cannot tell a missing link from an
    ''' unmapped one by the return type alone.
    ''' </summary>
    Private Shared Function CreateSingleObjMailingLienCampagneToListe(ByVal _dr As MySqlDataReader) As MailingLienCampagneToListe
        Try
            Dim c_MailingLienCampagneToListe As New MailingLienCampagneToListe
            If Not _dr Is Nothing Then
                While _dr.Read()

                    c_MailingLienCampagneToListe.IdLien = _dr.GetInt32("ID_LIEN")
                    c_MailingLienCampagneToListe.IdCampagne = _dr.GetInt32("ID_CAMPAGNE")
                    c_MailingLienCampagneToListe.IdList = _dr.GetInt32("ID_LIST")
                End While
            End If
            Return c_MailingLienCampagneToListe
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "INSERT - UPDATE - DELETE "
    Public Shared Function Insert(ByVal value As MailingLienCampagneToListe) As Int32
        ' VALUES binds by position to the table's own column order, which is assumed to be
        ' ID_LIEN, ID_CAMPAGNE, ID_LIST. Reordering or adding columns breaks the statement.
        Sql = "INSERT INTO `mailing_lien_Campagne_List` VALUES (@ID_LIEN,@ID_CAMPAGNE,@ID_LIST)"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' The link key is sent as Nothing so the server supplies it. The two foreign ids are
            ' taken from value as they stand.
            cmd.Parameters.AddWithValue("@ID_LIEN", Nothing)
            cmd.Parameters("@ID_LIEN").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_CAMPAGNE", value.IdCampagne)
            cmd.Parameters("@ID_CAMPAGNE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_LIST", value.IdList)
            cmd.Parameters("@ID_LIST").Direction = ParameterDirection.Input
            cmd.ExecuteNonQuery()
            ' IdLien becomes the key generated by this insert. value is updated in place.
            value.IdLien = CInt(cmd.LastInsertedId)
            ' A generated id above Int32.MaxValue makes CInt raise an OverflowException, which is
            ' not a MySqlException and so is not wrapped.
            Return value.IdLien
        Catch myerror As MySqlException
            Throw New Exception("Error request inserting to Database: " & myerror.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Rewrites both ID_CAMPAGNE and ID_LIST of the row chosen by IdLien. The result is the count
    ''' from ExecuteNonQuery, which is 0 when no row has that IdLien.
    ''' </summary>
    Public Shared Function Update(ByVal value As MailingLienCampagneToListe) As Int32
        Sql = "UPDATE `mailing_lien_Campagne_List` SET " & _
            "`ID_CAMPAGNE` = @ID_CAMPAGNE," & _
            "`ID_LIST` = @ID_LIST" & _
            " WHERE `ID_LIEN` = @ID_LIEN"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' The parameters are matched by name, so the order they are added in does not have to
            ' follow their order in the SQL.
            cmd.Parameters.AddWithValue("@ID_LIEN", value.IdLien)
            cmd.Parameters("@ID_LIEN").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_CAMPAGNE", value.IdCampagne)
            cmd.Parameters("@ID_CAMPAGNE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_LIST", value.IdList)
            cmd.Parameters("@ID_LIST").Direction = ParameterDirection.Input
            Return cmd.ExecuteNonQuery()
        Catch myerror As MySqlException
            Throw New Exception("Error request update to Database: " & myerror.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    Public Shared Function Delete(ByVal value As MailingLienCampagneToListe) As Int32
        ' Only value.IdLien selects the row, and IdCampagne and IdList are ignored. This local Sql
        ' hides the thread-static field, which keeps its previous text.
        Dim Sql As String = "DELETE FROM `mailing_lien_Campagne_List` WHERE `ID_LIEN` = @ID_LIEN "
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_LIEN", value.IdLien)
            cmd.Parameters("@ID_LIEN").Direction = ParameterDirection.Input
            Return cmd.ExecuteNonQuery()
        Catch myerror As MySqlException
            Throw New Exception("Error request delete to Database: " & myerror.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Public. MAX yields one row, holding NULL when the table is empty.
    ''' </summary>
    Public Shared Function GetMaxId() As Int32
        Dim Sql As String = "SELECT MAX(`ID_LIEN`) AS MAX_ID FROM `mailing_lien_Campagne_List`"
        Dim id As Int32
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            While dr.Read
                ' When the table is empty the NULL is skipped, so id keeps its default of 0. For
                ' the keys 4 and 9 the method returns 9.
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
                    id = dr.GetInt32("MAX_ID")
                End If
            End While
            CloseDataReader(dr)
            Return id
        Catch myerror As MySqlException
            Throw New Exception("Error request getmaxid to Database: " & myerror.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function
#End Region

End Class
