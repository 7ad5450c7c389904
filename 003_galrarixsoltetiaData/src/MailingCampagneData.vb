' Reads and writes rows of the mailing_campagne table, mapping each row's ID_CAMPAGNE and LIBELLE
' onto a MailingCampagne. Each public method runs the same steps: set the SQL text, open a
' connection, create the command, bind named parameters, execute, then map the rows or return a
' count, and close the connection in Finally. The two private mapping functions turn an open
' reader into a list or into one object, and only the two selects call them. A MySqlException is
' rethrown as a plain Exception carrying its text, and other exceptions pass through unchanged.
Imports galrarix.soltetia.CoreStd
Imports MySql.Data.MySqlClient
''' <summary>
''' Static data access for `mailing_campagne`. Every call opens its own connection through
''' InitialiseConnectionInXmlFile(True) and keeps it, the command and the reader in thread-static fields,
''' so all methods of this class called on one thread use the same conn, cmd and dr.
''' </summary>
Public Class MailingCampagneData

#Region "Déclarations de variables du module"
    Private Const m_NomTable As String = "`mailing_campagne`"
    <System.ThreadStatic()> Private Shared Sql As String
    Private Shared InfoConn As New InfoConnection
    <System.ThreadStatic()> Private Shared conn As MySqlConnection
    <System.ThreadStatic()> Private Shared cmd As MySqlCommand
    Private Shared sql2 As String ' uniquement dans le cas d'une deuxieme requete SQL
    Private Shared conn2 As MySqlConnection ' uniquement dans le cas d'une deuxieme requete SQL
    Private Shared cmd2 As MySqlCommand ' uniquement dans le cas d'une deuxieme requete SQL
    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet
    <System.ThreadStatic()> Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader ' uniquement dans le cas d'une deuxieme requete SQL
#End Region

#Region "Select des popriétés de la table "
    ''' <summary>
    ''' Returns one MailingCampagne per row of the table, in the order the server sends them, and an
    ''' empty list when the table has no rows.
    ''' </summary>
    Public Shared Function GetMailingCampagneList() As MailingCampagneList
        Sql = "SELECT * " & _
                    " FROM `mailing_campagne`"
        Dim c_MailingCampagneList As New MailingCampagneList
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            c_MailingCampagneList = CreateListObjMailingCampagne(dr)
            ' The reader is closed before Finally closes the connection. If the mapping throws,
            ' this line is skipped and only the connection is closed.
            CloseDataReader(dr)
            Return c_MailingCampagneList
        Catch myerror As MySqlException
            Throw New Exception("Error getMailingCampagneList to Database: " & myerror.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Looks up one campaign by key. When no row matches, the caller gets the freshly constructed
    ''' MailingCampagne with none of its properties set from the database.
    ''' </summary>
    Public Shared Function GetMailingCampagneById(ByVal _idMailingCampagne As Int32) As MailingCampagne
        Sql = "SELECT * FROM `mailing_campagne` " & _
                "WHERE `ID_CAMPAGNE` = @ID_CAMPAGNE"
        Dim c_MailingCampagne As New MailingCampagne
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_CAMPAGNE", _idMailingCampagne)
            cmd.Parameters("@ID_CAMPAGNE").Direction = ParameterDirection.Input
            dr = ExecuteSelectRequete(cmd)
            c_MailingCampagne = CreateSingleObjMailingCampagne(dr)
            CloseDataReader(dr)
            Return c_MailingCampagne
        Catch myerror As MySqlException
            Throw New Exception("Error getMailingCampagneById to Database: " & myerror.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' A null reader gives an empty list. Any exception while mapping rows is passed on to the
    ''' caller instead of a partial list.
    ''' </summary>
    Private Shared Function CreateListObjMailingCampagne(ByVal _dr As MySqlDataReader) As MailingCampagneList
        Try
            Dim c_MailingCampagneList As New MailingCampagneList
            If Not _dr Is Nothing Then
                While _dr.Read()
                    Dim value As New MailingCampagne
                    ' ID_CAMPAGNE is read without a DBNull check. A NULL there makes GetInt32
                    ' throw, and the exception reaches the caller.
                    value.IdCampagne = _dr.GetInt32("ID_CAMPAGNE")
                    If Not _dr("LIBELLE") Is DBNull.Value Then value.Libelle = _dr.GetString("LIBELLE") Else value.Libelle = Nothing
                    c_MailingCampagneList.Add(value)
                End While
            End If
            Return c_MailingCampagneList
        Catch ex As Exception
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Every row read overwrites the same object, so if several rows come back the last one wins.
    ''' With no rows or a null reader, the object is returned as it was constructed.
    ''' </summary>
    Private Shared Function CreateSingleObjMailingCampagne(ByVal _dr As MySqlDataReader) As MailingCampagne
        Try
            Dim c_MailingCampagne As New MailingCampagne
            If Not _dr Is Nothing Then
                While _dr.Read()

                    c_MailingCampagne.IdCampagne = _dr.GetInt32("ID_CAMPAGNE")
                    If Not _dr("LIBELLE") Is DBNull.Value Then c_MailingCampagne.Libelle = _dr.GetString("LIBELLE") Else c_MailingCampagne.Libelle = Nothing

                End While
            End If
            Return c_MailingCampagne
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "INSERT - UPDATE - DELETE "
    Public Shared Function Insert(ByVal value As MailingCampagne) As Int32
        ' VALUES has no column list, so the parameters bind by position to the table's column
        ' order, ID_CAMPAGNE then LIBELLE. A change to the table's columns breaks this statement.
        Sql = "INSERT INTO `mailing_campagne` VALUES (@ID_CAMPAGNE,@LIBELLE)"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' The key is sent as Nothing so that the server supplies it. The insert relies on that
            ' generated value, which is read back below.
            cmd.Parameters.AddWithValue("@ID_CAMPAGNE", Nothing)
            cmd.Parameters("@ID_CAMPAGNE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input
            cmd.ExecuteNonQuery()
            ' The new id is the one generated for this insert on this connection. It is written
            ' back into value, so the caller's object carries it too.
            value.IdCampagne = CInt(cmd.LastInsertedId)
            ' The return value and value.IdCampagne are the same number. A generated id above
            ' Int32.MaxValue makes CInt throw an OverflowException, which is not wrapped by the
            ' catch below.
            Return value.IdCampagne
        Catch myerror As MySqlException
            Throw New Exception("Error request inserting to Database: " & myerror.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Only LIBELLE is written, on the row whose key is value.IdCampagne. The result is the row
    ''' count from ExecuteNonQuery, which is 0 when no row has that key.
    ''' </summary>
    Public Shared Function Update(ByVal value As MailingCampagne) As Int32
        Sql = "UPDATE `mailing_campagne` SET " & _
            "`LIBELLE` = @LIBELLE" & _
            " WHERE `ID_CAMPAGNE` = @ID_CAMPAGNE"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_CAMPAGNE", value.IdCampagne)
            cmd.Parameters("@ID_CAMPAGNE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input
            Return cmd.ExecuteNonQuery()
        Catch myerror As MySqlException
            ' Update, Delete and GetMaxId put myerror.ToString into the message, so it includes
            ' the stack trace, while the selects and Insert keep only Message.
            Throw New Exception("Error request update to Database: " & myerror.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    Public Shared Function Delete(ByVal value As MailingCampagne) As Int32
        ' This local Sql hides the thread-static field, so the shared Sql keeps whatever text the
        ' last other call on this thread stored in it.
        Dim Sql As String = "DELETE FROM `mailing_campagne` WHERE `ID_CAMPAGNE` = @ID_CAMPAGNE "
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_CAMPAGNE", value.IdCampagne)
            cmd.Parameters("@ID_CAMPAGNE").Direction = ParameterDirection.Input
            Return cmd.ExecuteNonQuery()
        Catch myerror As MySqlException
            Throw New Exception("Error request delete to Database: " & myerror.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' The result is the largest ID_CAMPAGNE, for example 12 for the keys 3, 7 and 12. An empty
    ''' table gives NULL, which is skipped, so id stays at its default of 0.
    ''' </summary>
    Public Shared Function GetMaxId() As Int32
        Dim Sql As String = "SELECT MAX(`ID_CAMPAGNE`) AS MAX_ID FROM `mailing_campagne`"
        Dim id As Int32
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            ' MAX with no GROUP BY returns exactly one row, so this loop runs once.
            While dr.Read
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
