' Reads and writes rows of the message table in MySQL and maps them to Message objects and
' MessageList collections. Each public method builds its SQL text, opens a connection through
' ModuleConnectManager, binds its values as named parameters, and then runs either a reader or a
' non-query. Readers go through CreateListObjMessage or CreateSingleObjMessage, which share one
' column-to-property mapping. Each method closes its connection in a Finally block. MySqlException
' is rewrapped as a plain Exception with a method-specific message, and other exceptions reach the
' caller unchanged.
Imports galrarix.soltetia.CoreStd
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.Data.ModuleConnectManager

''' <summary>
''' All members are Shared, so the class is used without an instance, and every statement targets
''' the single table named in m_NomTable.
''' </summary>
Public Class MessageData
    'definition de la connexion
    Private Shared InfoConn As New galrarix.soltetia.CoreStd.InfoConnection
    ''' <summary>
    ''' The name is backtick-quoted so it can be pasted straight into SQL text. Every statement in
    ''' the class is built from this one constant.
    ''' </summary>
    Private Const m_NomTable As String = "`message`"
    'definition des variables de requete
    <System.ThreadStatic> Private Shared Sql As String
    <System.ThreadStatic> Private Shared conn As MySqlConnection
    <System.ThreadStatic> Private Shared cmd As MySqlCommand
    ''' <summary>
    ''' Unlike the fields marked ThreadStatic, these have one copy shared by every thread.
    ''' </summary>
    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand
    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet
    <System.ThreadStatic> Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader

    Public Shared Function GetMessageList() As MessageList
        ' Reads the whole table with the newest DATE_EVT first. An empty table yields an empty
        ' MessageList, not Nothing.
        Sql = "SELECT * FROM " & m_NomTable
        Sql &= " ORDER BY `DATE_EVT` DESC"
        Dim list As MessageList = New MessageList
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            list = CreateListObjMessage(dr)
            ' The reader is closed before the Finally block closes the connection it reads from.
            ModuleConnectManager.CloseDataReader(dr)

            Return list
        Catch ex As MySqlException
            ' Only MySqlException is rewrapped here, and only its Message text is kept. A cast
            ' error thrown while mapping columns is not a MySqlException, so it passes through as
            ' is.
            Throw New System.Exception("Error getMessageList to Database: " & ex.Message)
        Finally
            ' Finally runs on return and on throw alike, so the connection opened above is
            ' released on every path out of the method.
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    Public Shared Function GetMessagesByTypeMessage(_IdTypeMessage As Int16) As MessageList
        Sql = "SELECT * FROM " & m_NomTable & " WHERE `ID_TYPE_MESSAGE` = @ID_TYPE_MESSAGE"
        Sql &= " ORDER BY `DATE_EVT` DESC"
        Dim list As MessageList = New MessageList
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            ' The Int16 argument matches the GetInt16 read of ID_TYPE_MESSAGE in the mappers. A
            ' type id with no rows gives an empty list.
            cmd.Parameters.AddWithValue("@ID_TYPE_MESSAGE", _IdTypeMessage)
            cmd.Parameters("@ID_TYPE_MESSAGE").Direction = ParameterDirection.Input

            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            list = CreateListObjMessage(dr)
            ModuleConnectManager.CloseDataReader(dr)

            Return list
        Catch ex As MySqlException
            Throw New System.Exception("Error getMessagesByTypeMessage to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    Public Shared Function GetMessagesByStatutAffichage(_statut As Boolean) As MessageList
        Sql = "SELECT * FROM " & m_NomTable & " WHERE `STATUT_AFFICHAGE` = @STATUT_AFFICHAGE"
        Sql &= " ORDER BY `DATE_EVT` DESC"
        Dim list As MessageList = New MessageList
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            ' The Boolean is bound as a parameter value, so the query returns either the rows with
            ' the status on or the rows with it off, never both.
            cmd.Parameters.AddWithValue("@STATUT_AFFICHAGE", _statut)
            cmd.Parameters("@STATUT_AFFICHAGE").Direction = ParameterDirection.Input

            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            list = CreateListObjMessage(dr)
            ModuleConnectManager.CloseDataReader(dr)

            Return list
        Catch ex As MySqlException
            Throw New System.Exception("Error getMessagesByStatutAffichage to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    Public Shared Function GetMessagesByPeriodeAffichage(_dateDebut As Date, _dateFin As Date) As MessageList
        ' With no parentheses, MySQL binds AND tighter than OR, so this WHERE is three inclusive
        ' ranges joined by OR. Example, querying day 10 to day 20: a message shown from day 15 to
        ' 30 matches the first range, 5 to 12 the second, 5 to 25 the third, and 1 to 8 none.
        Sql = "SELECT * FROM " & m_NomTable & " WHERE `DEBUT_AFFICHAGE` >= @DATE_DEBUT AND `DEBUT_AFFICHAGE` <= @DATE_FIN "
        Sql &= " OR `FIN_AFFICHAGE` >= @DATE_DEBUT AND `FIN_AFFICHAGE` <= @DATE_FIN"
        Sql &= " OR `DEBUT_AFFICHAGE` <= @DATE_DEBUT AND `FIN_AFFICHAGE` >= @DATE_FIN"
        Sql &= " ORDER BY `DATE_EVT` DESC"
        Dim list As MessageList = New MessageList
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            ' Each named parameter is bound once, but @DATE_DEBUT and @DATE_FIN are each used
            ' three times in the statement text.
            cmd.Parameters.AddWithValue("@DATE_DEBUT", _dateDebut)
            cmd.Parameters("@DATE_DEBUT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_FIN", _dateFin)
            cmd.Parameters("@DATE_FIN").Direction = ParameterDirection.Input

            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            list = CreateListObjMessage(dr)
            ModuleConnectManager.CloseDataReader(dr)

            Return list
        Catch ex As MySqlException
            Throw New System.Exception("Error getMessagesByStatutAffichage to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    Public Shared Function GetMessagesByStatutAndPeriodeAffichage(_statut As Boolean, _dateDebut As Date, _dateFin As Date) As MessageList
        Sql = "SELECT * FROM " & m_NomTable
        ' Here the three overlap ranges are grouped in one set of parentheses, so the status test
        ' applies to all of them. In the earlier example, the day 5 to 25 message matches only if
        ' its STATUT_AFFICHAGE also equals _statut.
        Sql &= " WHERE ((`DEBUT_AFFICHAGE` >= @DATE_DEBUT AND `DEBUT_AFFICHAGE` <= @DATE_FIN) "
        Sql &= " OR (`FIN_AFFICHAGE` >= @DATE_DEBUT AND `FIN_AFFICHAGE` <= @DATE_FIN)"
        Sql &= " OR (`DEBUT_AFFICHAGE` <= @DATE_DEBUT AND `FIN_AFFICHAGE` >= @DATE_FIN)) "
        Sql &= " AND `STATUT_AFFICHAGE` = @STATUT_AFFICHAGE "
        Sql &= " ORDER BY `DATE_EVT` DESC"
        Dim list As MessageList = New MessageList
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@DATE_DEBUT", _dateDebut)
            cmd.Parameters("@DATE_DEBUT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_FIN", _dateFin)
            cmd.Parameters("@DATE_FIN").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@STATUT_AFFICHAGE", _statut)
            cmd.Parameters("@STATUT_AFFICHAGE").Direction = ParameterDirection.Input

            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            list = CreateListObjMessage(dr)
            ModuleConnectManager.CloseDataReader(dr)

            Return list
        Catch ex As MySqlException
            Throw New System.Exception("Error getMessagesByStatutAffichage to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' The result comes from CreateSingleObjMessage, so it is an empty New Message when no row
    ''' matches. A read error reaches the caller.
    ''' </summary>
    Public Shared Function GetMessageById(_id As Integer) As Message
        Sql = "SELECT * FROM " & m_NomTable
        Sql &= " WHERE `ID_MESSAGE` = @ID_MESSAGE "

        Dim unMessage As Message = New Message
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_MESSAGE", _id)
            cmd.Parameters("@ID_MESSAGE").Direction = ParameterDirection.Input

            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            ' If several rows came back, CreateSingleObjMessage keeps the values of the last row
            ' read.
            unMessage = CreateSingleObjMessage(dr)
            ModuleConnectManager.CloseDataReader(dr)

            Return unMessage
        Catch ex As MySqlException
            Throw New System.Exception("Error getMessageById to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Maps every row to a Message. If any row fails to read or convert, the error is passed on
    ''' to the caller rather than a partial list.
    ''' </summary>
    Private Shared Function CreateListObjMessage(ByVal _dr As MySqlDataReader) As MessageList
        Try
            Dim list As MessageList = New MessageList
            ' A Nothing reader gives an empty list rather than an exception.
            If _dr IsNot Nothing Then
                While _dr.Read()
                    Dim unMessage As Message = New Message
                    If _dr("ID_MESSAGE") IsNot Nothing Then
                        unMessage.IdMessage = _dr.GetInt32("ID_MESSAGE")
                        ' LIBELLE and DESCRIPTIF are the only columns checked for NULL here.
                        ' DBNull becomes Nothing in Titre or Descriptif instead of causing a read
                        ' error.
                        If _dr("LIBELLE") IsNot DBNull.Value Then
                            unMessage.Titre = _dr.GetString("LIBELLE")
                        Else
                            unMessage.Titre = Nothing
                        End If
                        If _dr("DESCRIPTIF") IsNot DBNull.Value Then
                            unMessage.Descriptif = _dr.GetString("DESCRIPTIF")
                        Else
                            unMessage.Descriptif = Nothing
                        End If
                        ' These columns are read without a NULL check. A NULL in any of them
                        ' throws, and the catch below passes the exception on.
                        unMessage.TypeMessage = _dr.GetInt16("ID_TYPE_MESSAGE")
                        unMessage.DateEvt = _dr.GetDateTime("DATE_EVT")
                        unMessage.StatutAffichage = _dr.GetBoolean("STATUT_AFFICHAGE")
                        unMessage.DebutAffichage = _dr.GetDateTime("DEBUT_AFFICHAGE")
                        unMessage.FinAffichage = _dr.GetDateTime("FIN_AFFICHAGE")
                        ' Rows are added in reader order, so the ORDER BY of the calling query is
                        ' kept in the list.
                        list.Add(unMessage)
                    End If
                End While
            End If
            Return list
        Catch ex As Exception
            ' A bare Throw rethrows the original exception with its stack trace intact. Because of
            ' that, the caller's MySqlException catch sees the real exception type.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Uses the same column mapping as CreateListObjMessage, but every row overwrites the one
    ''' Message, so the last row read wins. With no rows, or a Nothing reader, the freshly
    ''' constructed Message is returned. A change to column handling has to be made in both mappers.
    ''' </summary>
    Private Shared Function CreateSingleObjMessage(ByVal _dr As MySqlDataReader) As Message
        Try
            Dim unMessage As Message = New Message
            If _dr IsNot Nothing Then
                While _dr.Read()
                    If _dr("ID_MESSAGE") IsNot Nothing Then
                        unMessage.IdMessage = _dr.GetInt32("ID_MESSAGE")
                        If _dr("LIBELLE") IsNot DBNull.Value Then
                            unMessage.Titre = _dr.GetString("LIBELLE")
                        Else
                            unMessage.Titre = Nothing
                        End If
                        If _dr("DESCRIPTIF") IsNot DBNull.Value Then
                            unMessage.Descriptif = _dr.GetString("DESCRIPTIF")
                        Else
                            unMessage.Descriptif = Nothing
                        End If
                        unMessage.TypeMessage = _dr.GetInt16("ID_TYPE_MESSAGE")
                        unMessage.DateEvt = _dr.GetDateTime("DATE_EVT")
                        unMessage.StatutAffichage = _dr.GetBoolean("STATUT_AFFICHAGE")
                        unMessage.DebutAffichage = _dr.GetDateTime("DEBUT_AFFICHAGE")
                        unMessage.FinAffichage = _dr.GetDateTime("FIN_AFFICHAGE")
                    End If
                End While
            End If
            Return unMessage
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Shared Function Insert(ByVal value As galrarix.soltetia.CoreStd.Message) As Integer
        ' VALUES without a column list fills columns by position. The eight parameters must
        ' therefore stay in the table's column order: id, label, description, type, event date,
        ' status, display start, display end.
        Sql = "INSERT INTO " & m_NomTable & " VALUES " & _
        "(@ID_MESSAGE,@LIBELLE,@DESCRIPTIF,@ID_TYPE_MESSAGE,@DATE_EVT,@STATUT_AFFICHAGE,@DEBUT_AFFICHAGE,@FIN_AFFICHAGE)"
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            ' No id value is supplied here. The database assigns it.
            cmd.Parameters.AddWithValue("@ID_MESSAGE", Nothing)
            cmd.Parameters("@ID_MESSAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE", value.Titre)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DESCRIPTIF", value.Descriptif)
            cmd.Parameters("@DESCRIPTIF").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_TYPE_MESSAGE", value.TypeMessage)
            cmd.Parameters("@ID_TYPE_MESSAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_EVT", value.DateEvt)
            cmd.Parameters("@DATE_EVT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@STATUT_AFFICHAGE", value.StatutAffichage)
            cmd.Parameters("@STATUT_AFFICHAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DEBUT_AFFICHAGE", value.DebutAffichage)
            cmd.Parameters("@DEBUT_AFFICHAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FIN_AFFICHAGE", value.FinAffichage)
            cmd.Parameters("@FIN_AFFICHAGE").Direction = ParameterDirection.Input

            cmd.ExecuteNonQuery()
            ' The new id is the one the database assigned to this command's insert. That
            ' value is both written into value and returned.
            value.IdMessage = CInt(cmd.LastInsertedId)
            ' LastInsertedId is a Long, and CInt throws OverflowException above the Int32 range.
            ' That exception is not a MySqlException, so it reaches the caller without the wrapper
            ' message.
            Return value.IdMessage
        Catch ex As MySqlException
            Throw New System.Exception("Error request inserting Message to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    Public Shared Function Update(ByVal value As galrarix.soltetia.CoreStd.Message) As Integer
        ' Every column except ID_MESSAGE is overwritten from value, so a caller must pass a fully
        ' populated Message, not just the changed fields. ID_MESSAGE only selects the row.
        Sql = "UPDATE " & m_NomTable & " SET `LIBELLE` = @LIBELLE,`DESCRIPTIF` = @DESCRIPTIF,`ID_TYPE_MESSAGE` = @ID_TYPE_MESSAGE,`DATE_EVT` = @DATE_EVT,`STATUT_AFFICHAGE` = @STATUT_AFFICHAGE,`DEBUT_AFFICHAGE` = @DEBUT_AFFICHAGE,`FIN_AFFICHAGE` = @FIN_AFFICHAGE WHERE `ID_MESSAGE` = @ID_MESSAGE"
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_MESSAGE", value.IdMessage)
            cmd.Parameters("@ID_MESSAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE", value.Titre)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DESCRIPTIF", value.Descriptif)
            cmd.Parameters("@DESCRIPTIF").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_TYPE_MESSAGE", value.TypeMessage)
            cmd.Parameters("@ID_TYPE_MESSAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_EVT", value.DateEvt)
            cmd.Parameters("@DATE_EVT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@STATUT_AFFICHAGE", value.StatutAffichage)
            cmd.Parameters("@STATUT_AFFICHAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DEBUT_AFFICHAGE", value.DebutAffichage)
            cmd.Parameters("@DEBUT_AFFICHAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FIN_AFFICHAGE", value.FinAffichage)
            cmd.Parameters("@FIN_AFFICHAGE").Direction = ParameterDirection.Input

            ' Returns the affected-row count reported by the server, which is 0 when no row has
            ' that id.
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            ' Unlike the read methods, this uses ex.ToString, which puts the exception type and
            ' stack trace into the new message text.
            Throw New System.Exception("Error request update Message to Database: " & ex.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Only value.IdMessage is used, and the other properties of value are ignored.
    ''' </summary>
    Public Shared Function Delete(ByVal value As galrarix.soltetia.CoreStd.Message) As Integer
        Dim Requete As String
        ' This statement is held in a local string rather than the shared Sql field.
        Requete = "DELETE FROM " & m_NomTable & " WHERE `ID_MESSAGE` = @ID_MESSAGE "
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Requete)
            'parameters
            cmd.Parameters.AddWithValue("@ID_MESSAGE", value.IdMessage)
            cmd.Parameters("@ID_MESSAGE").Direction = ParameterDirection.Input
            ' Returns how many rows were deleted, which is 0 when no row has that id.
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New System.Exception("Error request delete Message to Database: " & ex.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    Public Shared Function GetMaxId() As Integer
        Dim Requete As String
        ' An aggregate with no GROUP BY always returns exactly one row, so the loop below runs its
        ' body once.
        Requete = "SELECT MAX(`ID_MESSAGE`) AS MAX_ID FROM " & m_NomTable
        Dim max_id As Integer
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Requete)
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            While (dr.Read())
                ' On an empty table the maximum is NULL and max_id stays 0.
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
                    max_id = dr.GetInt32("MAX_ID")
                End If
            End While
            ' The result is 0 both for an empty table and for a table whose highest id is 0.
            Return max_id
        Catch ex As MySqlException
            Throw New System.Exception("Error request getmaxid Message to Database: " & ex.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

End Class
