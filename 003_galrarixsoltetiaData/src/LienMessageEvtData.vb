' Reads and writes rows of the MySQL table lien_message_evt, each of which pairs an ID_EVT with an
' ID_MESSAGE under its own key, ID_LIEN. Every public method takes the same path. It builds the
' SQL text and gets a connection from InitialiseConnectionInXmlFile, then wraps it in a command
' with CreateCommande and binds any values as named parameters. After executing, it closes the
' connection in Finally through FermeConnection. The select methods pass their reader to
' CreateListObjLienMessageEvt or CreateSingleObjLienMessageEvt, which copy its rows into
' LienMessageEvt objects. A MySqlException is rethrown as a plain Exception that carries its text,
' and other exceptions pass through unchanged.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd

Public Class LienMessageEvtData

#Region " Attributes "

    ''' <summary>
    ''' Table name in MySQL backquotes, the same name that the queries below spell out inline.
    ''' </summary>
    Private Const m_NomTable As String = "`lien_message_evt`"

    ''' <summary>
    ''' Sql is marked ThreadStatic, as are conn, cmd and dr below. Each thread therefore gets its
    ''' own copy, which starts at Nothing, and two threads running these shared methods at once do
    ''' not overwrite each other's query, connection or reader.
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

    Shared InfoConn As New InfoConnection

#End Region

    Public Shared Function GetLienMessageEvtList() As LienMessageEvtList
        Sql = "SELECT * FROM `lien_message_evt`"

        Try
            ' The connection is kept in the thread's conn field so that the Finally block can
            ' close it even when a later step throws.
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            dr = ExecuteSelectRequete(cmd)
            ' The rows are copied into objects before CloseDataReader, because the list is built
            ' straight from the open reader.
            Dim m_Lien = CreateListObjLienMessageEvt(dr)
            CloseDataReader(dr)

            Return m_Lien

        Catch ex As MySqlException
            ' Only MySqlException is wrapped. The new Exception keeps the message text but not the
            ' original exception object, so a caller that catches MySqlException will not catch
            ' this one.
            Throw New Exception("Error getLienMessageEvtList to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try


    End Function

    ''' <summary>
    ''' Returns a new, unfilled LienMessageEvt rather than Nothing when no row has this ID_MESSAGE.
    ''' </summary>
    Public Shared Function GetLienMessageEvtByIdMessage(ByVal _IdMessage As Integer) As LienMessageEvt
        Sql = "SELECT * FROM `lien_message_evt`"
        Sql += " WHERE `ID_MESSAGE` = @ID_MESSAGE"


        Try


            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_MESSAGE", _IdMessage)
            ' Input is already the default direction of an ADO.NET parameter, so this line and the
            ' similar ones below only make it explicit.
            cmd.Parameters("@ID_MESSAGE").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)

            'LIBERATION DES RESSOURCES
            Dim m_evt = CreateSingleObjLienMessageEvt(dr)
            CloseDataReader(dr)


            Return m_evt

        Catch ex As MySqlException
            Throw New Exception("Error getLienEvenementByIdMessage to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try

    End Function


    ''' <summary>
    ''' Returns every link for one event. An event with no links gives an empty list, not Nothing.
    ''' </summary>
    Public Shared Function GetListLienMessageEvtByIdEvt(ByVal _IdEvt As Integer) As LienMessageEvtList
        Sql = "SELECT * FROM `lien_message_evt`"
        Sql += " WHERE `ID_EVT` = @ID_EVT "


        Try


            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_EVT", _IdEvt)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)

            'LIBERATION DES RESSOURCES
            Dim m_listEvt = CreateListObjLienMessageEvt(dr)
            CloseDataReader(dr)

            Return m_listEvt

        Catch ex As MySqlException
            Throw New Exception("Error getListLienMessageEvtByIdEvt to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try

    End Function


    ''' <summary>
    ''' A Nothing reader gives an empty list. Any error while reading, such as a NULL in one of
    ''' the three columns, is passed on to the caller.
    ''' </summary>
    Private Shared Function CreateListObjLienMessageEvt(_dr As MySqlDataReader) As LienMessageEvtList
        Try
            'MODIFIER CETTE MÉTHODE POUR CHANGER LES VALEURS DANS LA DATA GRIDVIEW
            Dim m_treelist As New LienMessageEvtList

            If Not _dr Is Nothing Then
                While _dr.Read

                    Dim m_oneLien As New LienMessageEvt

                    m_oneLien.IdLien = _dr.GetInt32("ID_LIEN")
                    m_oneLien.IdEvt = _dr.GetInt32("ID_EVT")
                    m_oneLien.IdMessage = _dr.GetInt32("ID_MESSAGE")

                    m_treelist.Add(m_oneLien)
                End While
            End If

            Return m_treelist
        Catch ex As Exception
            ' Throw without an argument rethrows the original exception and keeps its stack trace.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads every row and keeps only the last one. Any error while reading is passed on to
    ''' the caller.
    ''' </summary>
    Private Shared Function CreateSingleObjLienMessageEvt(_dr As MySqlDataReader) As LienMessageEvt
        Try
            'MODIFIER CETTE MÉTHODE POUR CHANGER LES VALEURS DANS LA DATA GRIDVIEW

            Dim m_oneLien As New LienMessageEvt

            If Not _dr Is Nothing Then
                While _dr.Read
                    m_oneLien.IdLien = _dr.GetInt32("ID_LIEN")
                    m_oneLien.IdEvt = _dr.GetInt32("ID_EVT")
                    m_oneLien.IdMessage = _dr.GetInt32("ID_MESSAGE")

                End While
            End If

            Return m_oneLien
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the row count from ExecuteNonQuery, which is 1 when the row is added. It is not the
    ''' new ID_LIEN.
    ''' </summary>
    Public Shared Function Insert(_idEvt As Integer, _idMessage As Integer) As Integer
        ' Without a column list, the VALUES are matched to the table's columns by position. This
        ' relies on the table having exactly these three columns, in the order ID_LIEN, ID_EVT,
        ' ID_MESSAGE.
        Sql = "INSERT INTO `lien_message_evt` VALUES (@ID_LIEN,@ID_EVT,@ID_MESSAGE)"

        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)
            ' ID_LIEN gets no value from the caller, and the key that the new row ends up with is
            ' not returned here.
            cmd.Parameters.AddWithValue("@ID_LIEN", Nothing)
            cmd.Parameters("@ID_LIEN").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_EVT", _idEvt)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_MESSAGE", _idMessage)
            cmd.Parameters("@ID_MESSAGE").Direction = ParameterDirection.Input


            Insert = cmd.ExecuteNonQuery

        Catch ex As MySqlException
            Throw New Exception("Error request inserting lien evt message to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Only IdLien selects the row; IdEvt and IdMessage are written as its new values. The result
    ''' is the count from ExecuteNonQuery, so 0 tells the caller that nothing was matched or
    ''' changed.
    ''' </summary>
    Public Shared Function Update(_Lien As LienMessageEvt) As Integer
        Sql = "UPDATE `lien_message_evt` SET `ID_EVT` = @ID_EVT,"
        Sql += "`ID_MESSAGE` = @ID_MESSAGE "
        Sql += " WHERE `ID_LIEN` = @ID_LIEN"

        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_LIEN", _Lien.IdLien)
            cmd.Parameters("@ID_LIEN").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_EVT", _Lien.IdEvt)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_MESSAGE", _Lien.IdMessage)
            cmd.Parameters("@ID_MESSAGE").Direction = ParameterDirection.Input


            Update = cmd.ExecuteNonQuery

        Catch ex As MySqlException
            ' Unlike the select and insert methods, this message uses ex.ToString, so it includes
            ' the exception type and stack trace, not only the message.
            Throw New Exception("Error request update lien to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Deletes by IdLien alone and ignores the other fields of value. A Nothing value raises
    ''' NullReferenceException at value.IdLien. That exception is not wrapped, but it still passes
    ''' through the Finally that closes the connection.
    ''' </summary>
    Public Shared Function Delete(value As LienMessageEvt) As Integer
        Dim strSql As String = "DELETE FROM `lien_message_evt` WHERE `ID_LIEN` = @ID_LIEN "
        Try

            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, strSql)
            cmd.Parameters.AddWithValue("@ID_LIEN", value.IdLien)
            cmd.Parameters("@ID_LIEN").Direction = ParameterDirection.Input

            Delete = cmd.ExecuteNonQuery
        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Removes every link of one event and returns how many rows were deleted, which is 0 when the
    ''' event had none.
    ''' </summary>
    Public Shared Function DeleteByIdEvt(_idEvt As Integer) As Integer
        Dim strSql As String = "DELETE FROM `lien_message_evt` WHERE `ID_EVT` = @ID_EVT"
        Try

            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, strSql)
            cmd.Parameters.AddWithValue("@ID_EVT", _idEvt)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input

            DeleteByIdEvt = cmd.ExecuteNonQuery
        Catch ex As MySqlException
            Throw New Exception("Error request delete by idevt to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' The message-side counterpart of DeleteByIdEvt. It returns how many links of that message
    ''' were deleted.
    ''' </summary>
    Public Shared Function DeleteByIdMessage(_idMessage As Integer) As Integer
        Dim strSql As String = "DELETE FROM `lien_message_evt` WHERE `ID_MESSAGE` = @ID_MESSAGE "
        Try

            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, strSql)
            cmd.Parameters.AddWithValue("@ID_MESSAGE", _idMessage)
            cmd.Parameters("@ID_MESSAGE").Direction = ParameterDirection.Input

            DeleteByIdMessage = cmd.ExecuteNonQuery
        Catch ex As MySqlException
            Throw New Exception("Error request delete by idmessage to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Returns the highest ID_LIEN, for example 12 when the table holds IDs 3, 7 and 12. On an
    ''' empty table, MAX still yields one row, and its value is NULL.
    ''' </summary>
    Public Shared Function GetMaxId() As Integer
        Dim resultat As Integer
        Dim strSql As String = "SELECT MAX(`ID_LIEN`) AS MAX_ID FROM `lien_message_evt`"

        Try

            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, strSql)
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)

            ' An aggregate query with no GROUP BY yields exactly one row, so this loop body runs
            ' once.
            While dr.Read
                ' When MAX_ID is NULL, resultat stays at zero.
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
                    resultat = dr.GetInt32("MAX_ID")
                End If
            End While
            GetMaxId = resultat

        Catch ex As MySqlException
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function


End Class
