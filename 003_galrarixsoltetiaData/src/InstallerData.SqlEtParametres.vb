' Runs SQL against a MySQL server for the installer: scripts with stored procedures, plain
' statements, reads and writes of rows in `parametrage_installer`, and MAX(id) or LAST_INSERT_ID
' lookups. Every public method except GetLastInsertId uses the same loop: open a connection
' through ModuleConnectManager, check it, run the command, and on a failed open or check count one
' more attempt and try again. When the count reaches m_nbTentativeConnectionMax, the user is asked
' whether to retry; yes resets the count, no ends the loop with a neutral result. The methods
' share the class fields conn, cmd, dr, Sql and the attempt counter, so one call's connection and
' command replace the previous call's.
Imports System.Text
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd

Partial Public Class InstallerData

    ''' <summary>
    ''' Returns True only when the script ran and the manager did not report -1. A -1 result ends
    ''' the loop with False and no new attempt, because the loop flag was already cleared at the top
    ''' of the pass.
    ''' </summary>
    Public Shared Function ExectureRequeteStoredPrecedure(_sql As String) As Boolean
        Try
            Dim __recursiveTest As Boolean = True
            Dim __Hasbeenfind As Boolean = False
            ' The flag is cleared at the start of each pass, so a pass that sets nothing ends the
            ' loop. Only the failure branches and a "yes" to the prompt set it again.
            While (__recursiveTest)
                __recursiveTest = False
                ' Each failed open or failed check adds one to the counter and loops again. Once
                ' the counter reaches the maximum, the user is asked instead.
                If (m_nbTentativeConnection < m_nbTentativeConnectionMax) Then
                    ' Opens a fresh connection from the XML configuration on every pass. A
                    ' connection that is Nothing or not Open counts as a failed attempt.
                    conn = ModuleConnectManager.InitialiseConnectionInXmlFile(False)
                    If Not conn Is Nothing AndAlso conn.State = ConnectionState.Open Then
                        If (ModuleConnectManager.VerifyEtatConnexion(conn)) Then
                            ' A verified connection clears the counter, so later failures in this
                            ' or another method start counting from zero.
                            m_nbTentativeConnection = 0
                            ' MySqlScript splits _sql at each "//" and runs the pieces in turn, so
                            ' semicolons inside procedure bodies do not end a statement. Scripts
                            ' passed here must use "//" between statements.
                            Dim __scirpt As New MySqlScript(conn, _sql)
                            __scirpt.Delimiter = "//"

                            ' The success test is anything but -1, so 0 also counts as success.
                            If (Not ModuleConnectManager.ExectureRequeteStoredPrecedure(__scirpt) = -1) Then
                                __recursiveTest = False
                                __Hasbeenfind = True
                            End If
                            ModuleConnectManager.FermeConnection(conn)
                        Else
                            m_nbTentativeConnection += 1
                            __recursiveTest = True
                        End If
                    Else
                        m_nbTentativeConnection += 1
                        __recursiveTest = True
                    End If
                Else
                    ' Reached only after the counter hits the maximum. With a maximum of 3, for
                    ' example, three failed opens or checks in a row lead here; "yes" sets the
                    ' counter to 0 and allows three more attempts.
                    If (ModuleConnectManager.DemandeRetryTestConnexionBdd()) Then
                        __recursiveTest = True
                        m_nbTentativeConnection = 0
                    Else
                        __recursiveTest = False
                    End If
                End If
            End While
            ' False means either the user declined to retry or the script returned -1.
            Return __Hasbeenfind
        Catch ex As Exception
            ' Only the message is carried into the new exception; the original is not attached as
            ' its inner exception.
            Throw New Exception(ex.Message.ToString)
        Finally
            ' Resetting here means every call starts with a full set of attempts, even after a
            ' declined prompt or an exception.
            m_nbTentativeConnection = 0
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Runs _sql through the select-reader path and closes the reader without reading it. The
    ''' result is True as soon as execution returns without an exception, whatever the statement
    ''' affected.
    ''' </summary>
    Public Shared Function ExectuteSimpleSQL(_sql As String) As Boolean
        Try
            Dim __recursiveTest As Boolean = True
            Dim __Hasbeenfind As Boolean = False
            While (__recursiveTest)
                __recursiveTest = False
                If (m_nbTentativeConnection < m_nbTentativeConnectionMax) Then
                    ' Same connection source as the script method: the XML configuration.
                    conn = ModuleConnectManager.InitialiseConnectionInXmlFile(False)
                    If Not conn Is Nothing AndAlso conn.State = ConnectionState.Open Then
                        ' The command is built before the connection check. If the check fails, it
                        ' is discarded and rebuilt on the next pass with a new connection.
                        cmd = ModuleConnectManager.CreateCommande(conn, _sql)
                        If (ModuleConnectManager.VerifyEtatConnexion(conn)) Then
                            m_nbTentativeConnection = 0
                            ' Any row set is thrown away: the reader exists only to make the
                            ' statement run and is closed straight after.
                            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
                            __recursiveTest = False
                            __Hasbeenfind = True
                            ModuleConnectManager.CloseDataReader(dr)
                            ModuleConnectManager.FermeConnection(conn)
                        Else
                            m_nbTentativeConnection += 1
                            __recursiveTest = True
                        End If
                    Else
                        m_nbTentativeConnection += 1
                        __recursiveTest = True
                    End If
                Else
                    If (ModuleConnectManager.DemandeRetryTestConnexionBdd()) Then
                        __recursiveTest = True
                        m_nbTentativeConnection = 0
                    Else
                        __recursiveTest = False
                    End If
                End If
            End While
            ' False only when the user declined to retry.
            Return __Hasbeenfind
        Catch ex As Exception
            Throw New Exception(ex.Message.ToString)
        Finally
            m_nbTentativeConnection = 0
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Identical to the overload above except for the connection source: the given connection
    ''' string instead of the XML configuration.
    ''' </summary>
    Public Shared Function ExectuteSimpleSQL(_sql As String, _connectionString As String) As Boolean
        Try
            Dim __recursiveTest As Boolean = True
            Dim __Hasbeenfind As Boolean = False
            While (__recursiveTest)
                __recursiveTest = False
                If (m_nbTentativeConnection < m_nbTentativeConnectionMax) Then
                    ' The single string is wrapped in a one-item list to fit the list-based
                    ' InitialiseConnection overload.
                    conn = ModuleConnectManager.InitialiseConnection(New List(Of String) From {_connectionString}, False)
                    If Not conn Is Nothing AndAlso conn.State = ConnectionState.Open Then
                        cmd = ModuleConnectManager.CreateCommande(conn, _sql)
                        If (ModuleConnectManager.VerifyEtatConnexion(conn)) Then
                            m_nbTentativeConnection = 0
                            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
                            __recursiveTest = False
                            __Hasbeenfind = True
                            ModuleConnectManager.CloseDataReader(dr)
                            ModuleConnectManager.FermeConnection(conn)
                        Else
                            m_nbTentativeConnection += 1
                            __recursiveTest = True
                        End If
                    Else
                        m_nbTentativeConnection += 1
                        __recursiveTest = True
                    End If
                Else
                    If (ModuleConnectManager.DemandeRetryTestConnexionBdd()) Then
                        __recursiveTest = True
                        m_nbTentativeConnection = 0
                    Else
                        __recursiveTest = False
                    End If
                End If
            End While
            Return __Hasbeenfind
        Catch ex As Exception
            Throw New Exception(ex.Message.ToString)
        Finally
            m_nbTentativeConnection = 0
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Reads the row whose ID_PARAM equals the argument and keeps only its id and SQL version. The
    ''' result is Nothing when the user declines to retry or the mapper fails; it is an empty
    ''' InstallerParam when no row matches.
    ''' </summary>
    Public Shared Function GetVersionSQLCourante(_idInstallerParam As Integer) As InstallerParam
        Dim __objListiteminstallerParam As New InstallerParam
        Try
            Dim __recursiveTest As Boolean = True
            While (__recursiveTest)
                __recursiveTest = False
                If (m_nbTentativeConnection < m_nbTentativeConnectionMax) Then
                    conn = ModuleConnectManager.InitialiseConnectionInXmlFile(False)
                    If Not conn Is Nothing AndAlso conn.State = ConnectionState.Open Then
                        ' No space is needed before WHERE, because the closing backtick already
                        ' ends the table identifier for MySQL.
                        Sql = "SELECT * FROM `parametrage_installer`" & _
                                "WHERE `ID_PARAM` = @ID_PARAM "

                        cmd = ModuleConnectManager.CreateCommande(conn, Sql)
                        ' The id is sent as a bound parameter, not spliced into the text.
                        cmd.Parameters.AddWithValue("@ID_PARAM", _idInstallerParam)
                        cmd.Parameters("@ID_PARAM").Direction = ParameterDirection.Input
                        If (ModuleConnectManager.VerifyEtatConnexion(conn)) Then
                            m_nbTentativeConnection = 0
                            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
                            ' The mapper is handed the open reader and does all the reading before
                            ' the reader is closed below.
                            __objListiteminstallerParam = CreateSingleObjVersionSQLCourante(dr)

                            __recursiveTest = False
                            ModuleConnectManager.CloseDataReader(dr)
                            ModuleConnectManager.FermeConnection(conn)
                            ' Returning from inside the Try still runs the Finally, so the
                            ' connection is closed a second time there.
                            Return __objListiteminstallerParam
                        Else
                            m_nbTentativeConnection += 1
                            __recursiveTest = True
                        End If
                    Else
                        m_nbTentativeConnection += 1
                        __recursiveTest = True
                    End If
                Else
                    If (ModuleConnectManager.DemandeRetryTestConnexionBdd()) Then
                        __recursiveTest = True
                        m_nbTentativeConnection = 0
                    Else
                        __recursiveTest = False
                    End If
                End If
            End While

            ' Reached only after the user declines the prompt. This Finally does not reset the
            ' counter, so the next call of this method goes straight to the prompt again.
            Return Nothing
        Catch ex As MySqlException
            Throw New Exception("Error GetInstallerParamByIdParam to Database: " & ex.Message)
        Finally
            ' Only MySqlException is wrapped above; any other exception passes through unchanged
            ' after the connection is closed.
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Same query and retry flow as GetVersionSQLCourante, but maps all four columns through
    ''' CreateSingleObjInstallerParam. Nothing and empty results follow the same rules.
    ''' </summary>
    Public Shared Function GetInstallerParamByIdParam(_idInstallerParam As Integer) As InstallerParam
        Dim __objListiteminstallerParam As New InstallerParam
        Try
            Dim __recursiveTest As Boolean = True
            While (__recursiveTest)
                __recursiveTest = False
                If (m_nbTentativeConnection < m_nbTentativeConnectionMax) Then
                    conn = ModuleConnectManager.InitialiseConnectionInXmlFile(False)
                    If Not conn Is Nothing AndAlso conn.State = ConnectionState.Open Then
                        Sql = "SELECT * FROM `parametrage_installer`" & _
                                "WHERE `ID_PARAM` = @ID_PARAM "

                        cmd = ModuleConnectManager.CreateCommande(conn, Sql)
                        cmd.Parameters.AddWithValue("@ID_PARAM", _idInstallerParam)
                        cmd.Parameters("@ID_PARAM").Direction = ParameterDirection.Input
                        If (ModuleConnectManager.VerifyEtatConnexion(conn)) Then
                            m_nbTentativeConnection = 0
                            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
                            ' Nothing from the mapper, for a reader error or a bad column, is
                            ' returned as is.
                            __objListiteminstallerParam = CreateSingleObjInstallerParam(dr)

                            __recursiveTest = False
                            ModuleConnectManager.CloseDataReader(dr)
                            ModuleConnectManager.FermeConnection(conn)
                            Return __objListiteminstallerParam
                        Else
                            m_nbTentativeConnection += 1
                            __recursiveTest = True
                        End If
                    Else
                        m_nbTentativeConnection += 1
                        __recursiveTest = True
                    End If
                Else
                    If (ModuleConnectManager.DemandeRetryTestConnexionBdd()) Then
                        __recursiveTest = True
                        m_nbTentativeConnection = 0
                    Else
                        __recursiveTest = False
                    End If
                End If
            End While

            Return Nothing
        Catch ex As MySqlException
            Throw New Exception("Error GetInstallerParamByIdParam to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

#Region "CreateObjVersionSQLCourante"

    ''' <summary>
    ''' Builds one InstallerParam from every row of the reader. Each row overwrites the same object,
    ''' so with several rows the last one wins. With no rows, the new object is returned with its
    ''' defaults, not Nothing.
    ''' </summary>
    Private Shared Function CreateSingleObjVersionSQLCourante(_dr As MySqlDataReader) As InstallerParam
        Dim __objListiteminstallerParam As New InstallerParam
        Dim __objSingleObjVersionSQLCourante As InstallerParam
        Try
            If Not _dr Is Nothing Then
                ' Rows are read in order; with the id filter above, usually zero or one row
                ' arrives.
                While _dr.Read()
                    __objListiteminstallerParam.idParam = _dr.GetInt32("ID_PARAM")
                    If _dr("VERSION_SQL") IsNot DBNull.Value Then
                        __objListiteminstallerParam.VersionSQLCourant = _dr.GetString("VERSION_SQL")
                    Else
                        __objListiteminstallerParam.VersionSQLCourant = Nothing
                    End If
                End While
                ' Extra reference to the same object; no copy is made.
                __objSingleObjVersionSQLCourante = __objListiteminstallerParam
                Return __objSingleObjVersionSQLCourante
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' Any read or cast failure, such as a missing column, becomes Nothing instead of an
            ' exception, so callers cannot tell it from a null reader.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Like the version-only mapper, but also fills the key and the last extension date. The last
    ''' row wins, and a reader with no rows gives a default object.
    ''' </summary>
    Private Shared Function CreateSingleObjInstallerParam(_dr As MySqlDataReader) As InstallerParam
        Dim __objListiteminstallerParam As New InstallerParam
        Dim __objSingleInstallerParam As InstallerParam
        Try
            If Not _dr Is Nothing Then
                While _dr.Read()
                    __objListiteminstallerParam.idParam = _dr.GetInt32("ID_PARAM")
                    If _dr("VERSION_SQL") IsNot DBNull.Value Then
                        __objListiteminstallerParam.VersionSQLCourant = _dr.GetString("VERSION_SQL")
                    Else
                        __objListiteminstallerParam.VersionSQLCourant = Nothing
                    End If

                    ' A NULL key becomes an empty string, while a NULL version above becomes
                    ' Nothing. Callers testing these fields must expect different empty values.
                    If _dr("LI_KEY") IsNot DBNull.Value Then
                        __objListiteminstallerParam.Key = _dr.GetString("LI_KEY")
                    Else
                        __objListiteminstallerParam.Key = String.Empty
                    End If

                    ' GetDateTime runs only for a non-NULL value. A NULL date sets the property to
                    ' Nothing, which is the type's default value.
                    If _dr("LAST_PROLONGATION_LOC") IsNot DBNull.Value Then
                        __objListiteminstallerParam.DateDerniereProlongationLoc = _dr.GetDateTime("LAST_PROLONGATION_LOC")
                    Else
                        __objListiteminstallerParam.DateDerniereProlongationLoc = Nothing
                    End If
                End While
                __objSingleInstallerParam = __objListiteminstallerParam
                Return __objSingleInstallerParam
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Inserts one row and returns ExecuteNonQuery's count, normally 1. The result is -1 when the
    ''' user declines the retry prompt.
    ''' </summary>
    Public Shared Function Insert(value As InstallerParam) As Integer
        Dim nonQueryResult As Integer = -1
        Try
            Dim recursiveTest As Boolean = True
            While recursiveTest
                recursiveTest = False
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then
                    conn = ModuleConnectManager.InitialiseConnectionInXmlFile(False)
                    If conn IsNot Nothing AndAlso conn.State = ConnectionState.Open Then
                        'ID_PARAM,VERSION_SQL,LI_KEY,LAST_PROLONGATION_LOC
                        Sql = "INSERT INTO `parametrage_installer` VALUES " &
                             "(@ID_PARAM," &
                             "@VERSION_SQL," &
                             "@KEY," &
                             "@LAST_PROLONGATION_LOC)"

                        ' The INSERT names no columns, so the four parameters fill the table's
                        ' columns in their declared order. A change in the table's column order or
                        ' count breaks this statement.
                        cmd = ModuleConnectManager.CreateCommande(conn, Sql)

                        ' Parameters are bound by name, so their order in the collection does not
                        ' matter; only their names must match the text.
                        cmd.Parameters.AddWithValue("@ID_PARAM", value.idParam)
                        cmd.Parameters("@ID_PARAM").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@VERSION_SQL", value.VersionSQLCourant)
                        cmd.Parameters("@VERSION_SQL").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@KEY", value.Key)
                        cmd.Parameters("@KEY").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@LAST_PROLONGATION_LOC", value.DateDerniereProlongationLoc)
                        cmd.Parameters("@LAST_PROLONGATION_LOC").Direction = ParameterDirection.Input

                        If ModuleConnectManager.VerifyEtatConnexion(conn) = True Then
                            m_nbTentativeConnection = 0
                            ' The connection stays open after the insert and is closed only by the
                            ' Finally, so GetLastInsertId cannot be called on it afterwards from
                            ' outside.
                            nonQueryResult = cmd.ExecuteNonQuery()
                            recursiveTest = False
                        Else
                            m_nbTentativeConnection += 1
                            recursiveTest = True
                        End If
                    Else
                        m_nbTentativeConnection += 1
                        recursiveTest = True
                    End If
                Else
                    If ModuleConnectManager.DemandeRetryTestConnexionBdd() Then
                        recursiveTest = True
                        m_nbTentativeConnection = 0
                    Else
                        recursiveTest = False
                    End If

                End If
            End While

            ' -1 here means no statement ran. A duplicate ID_PARAM surfaces as a wrapped
            ' MySqlException, not as a return value.
            Return nonQueryResult
        Catch ex As MySqlException
            Throw New Exception("Error request installerParam inserting to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Rewrites all columns of the row with value.idParam and returns the row count from
    ''' ExecuteNonQuery: 0 when no row has that id, -1 when the user declines the prompt.
    ''' </summary>
    Public Shared Function Update(value As InstallerParam) As Integer
        Dim nonQueryResult As Integer = -1
        Try
            Dim recursiveTest As Boolean = True
            While recursiveTest
                recursiveTest = False
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then
                    conn = ModuleConnectManager.InitialiseConnectionInXmlFile(False)
                    If conn IsNot Nothing AndAlso conn.State = ConnectionState.Open Then
                        ' @ID_PARAM appears twice, in SET and in WHERE, with one value. The id
                        ' therefore cannot be changed through this method; it only selects the
                        ' row.
                        Sql = "UPDATE `parametrage_installer` SET " &
                                "`ID_PARAM` = @ID_PARAM," &
                                "`VERSION_SQL` = @VERSION_SQL," &
                                "`LI_KEY` = @KEY," &
                                "`LAST_PROLONGATION_LOC` = @LAST_PROLONGATION_LOC " &
                                "WHERE `ID_PARAM` = @ID_PARAM"

                        cmd = ModuleConnectManager.CreateCommande(conn, Sql)

                        ' One parameter serves both uses of @ID_PARAM in the text.
                        cmd.Parameters.AddWithValue("@ID_PARAM", value.idParam)
                        cmd.Parameters("@ID_PARAM").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@VERSION_SQL", value.VersionSQLCourant)
                        cmd.Parameters("@VERSION_SQL").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@KEY", value.Key)
                        cmd.Parameters("@KEY").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@LAST_PROLONGATION_LOC", value.DateDerniereProlongationLoc)
                        cmd.Parameters("@LAST_PROLONGATION_LOC").Direction = ParameterDirection.Input

                        If ModuleConnectManager.VerifyEtatConnexion(conn) = True Then
                            m_nbTentativeConnection = 0
                            ' A key or version of Nothing is bound as-is; the binding of Nothing
                            ' is left to the provider.
                            nonQueryResult = cmd.ExecuteNonQuery()
                            recursiveTest = False
                        Else
                            m_nbTentativeConnection += 1
                            recursiveTest = True
                        End If
                    Else
                        m_nbTentativeConnection += 1
                        recursiveTest = True
                    End If
                Else
                    If ModuleConnectManager.DemandeRetryTestConnexionBdd() Then
                        recursiveTest = True
                        m_nbTentativeConnection = 0
                    Else
                        recursiveTest = False
                    End If
                End If
            End While


            ' Callers can treat 0 as "no such row" and, for example, fall back to Insert.
            Return nonQueryResult
        Catch ex As MySqlException
            ' Unlike Insert, the whole exception text, with its stack trace, goes into the
            ' message.
            Throw New Exception("Error request update installerParam to Database: " & ex.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Deletes by value.idParam only; the other fields of value are ignored. Returns the number of
    ''' rows removed: 0 when none matched, -1 when the user declines the prompt.
    ''' </summary>
    Public Shared Function Delete(value As InstallerParam) As Integer
        Dim nonQueryResult As Integer = -1
        Try
            Dim recursiveTest As Boolean = True
            While recursiveTest
                recursiveTest = False
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then
                    conn = ModuleConnectManager.InitialiseConnectionInXmlFile(False)
                    If conn IsNot Nothing AndAlso conn.State = ConnectionState.Open Then
                        ' With no other filter, every row with this id is removed.
                        Sql = "DELETE FROM `parametrage_installer` WHERE `ID_PARAM` = @ID_PARAM "

                        cmd = ModuleConnectManager.CreateCommande(conn, Sql)

                        cmd.Parameters.AddWithValue("@ID_PARAM", value.idParam)
                        cmd.Parameters("@ID_PARAM").Direction = ParameterDirection.Input

                        If ModuleConnectManager.VerifyEtatConnexion(conn) = True Then
                            m_nbTentativeConnection = 0
                            ' The count is kept for the caller. The connection is closed only in
                            ' the Finally.
                            nonQueryResult = cmd.ExecuteNonQuery()
                            recursiveTest = False
                        Else
                            m_nbTentativeConnection += 1
                            recursiveTest = True
                        End If
                    Else
                        m_nbTentativeConnection += 1
                        recursiveTest = True
                    End If
                Else
                    If ModuleConnectManager.DemandeRetryTestConnexionBdd() Then
                        recursiveTest = True
                        m_nbTentativeConnection = 0
                    Else
                        recursiveTest = False
                    End If
                End If
            End While

            Return nonQueryResult
        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " & ex.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Returns the highest ID_PARAM, 0 when the table is empty, or -1 if the user declines to
    ''' retry. MAX always yields exactly one row, and that row is NULL when the table is empty.
    ''' </summary>
    Public Shared Function GetMaxId() As Integer
        Dim __maxId As Integer = -1
        Try
            Dim testConnect As Boolean = True
            While testConnect
                testConnect = False
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then
                    conn = ModuleConnectManager.InitialiseConnectionInXmlFile(False)
                    If conn IsNot Nothing AndAlso conn.State = ConnectionState.Open Then
                        ' The alias MAX_ID is what the reader looks up below, so the two names
                        ' must stay the same.
                        Dim __sql As String = "SELECT MAX(`ID_PARAM`) AS MAX_ID FROM `parametrage_installer`"
                        cmd = ModuleConnectManager.CreateCommande(conn, __sql)
                        If ModuleConnectManager.VerifyEtatConnexion(conn) = True Then
                            m_nbTentativeConnection = 0
                            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
                            ' The loop runs once for the single MAX row. If the user declines
                            ' before any query, __maxId keeps its starting -1.
                            While dr.Read()
                                If dr("MAX_ID") IsNot DBNull.Value Then
                                    __maxId = dr.GetInt32("MAX_ID")
                                Else
                                    __maxId = 0
                                End If
                            End While
                            testConnect = False
                            ' The reader is closed here, but the connection stays open until the
                            ' Finally.
                            ModuleConnectManager.CloseDataReader(dr)
                        Else
                            m_nbTentativeConnection += 1
                            testConnect = True
                        End If
                    Else
                        m_nbTentativeConnection += 1
                        testConnect = True
                    End If
                Else
                    If ModuleConnectManager.DemandeRetryTestConnexionBdd() Then
                        testConnect = True
                        m_nbTentativeConnection = 0
                    Else
                        testConnect = False
                    End If
                End If
            End While


            Return __maxId
        Catch ex As MySqlException
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Same MAX lookup as GetMaxId, but on column `id` of any table, over the master writable
    ''' connection strings. It returns -1 if the user declines, 0 for an empty table.
    ''' </summary>
    Public Shared Function GetMaxIdInMasterHostWritable(_TableName As String) As Integer
        Dim __maxId As Integer = -1
        Try
            Dim testConnect As Boolean = True
            While testConnect
                testConnect = False
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then
                    ' InitialiseConnection receives the whole list of writable strings, and the
                    ' connection it returns is used for the query.
                    conn = ModuleConnectManager.InitialiseConnection(m_lstConnectionStringMasterWritable, False)
                    If conn IsNot Nothing AndAlso conn.State = ConnectionState.Open Then
                        ' The table name is quoted but not checked against the database. A table
                        ' without an `id` column raises a MySqlException, which is rewrapped
                        ' below.
                        Dim __sql As String = "SELECT MAX(`id`) AS MAX_ID FROM " & ProtegeNomTable(_TableName)
                        cmd = ModuleConnectManager.CreateCommande(conn, __sql)
                        If ModuleConnectManager.VerifyEtatConnexion(conn) = True Then
                            m_nbTentativeConnection = 0
                            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
                            While dr.Read()
                                If dr("MAX_ID") IsNot DBNull.Value Then
                                    __maxId = dr.GetInt32("MAX_ID")
                                Else
                                    __maxId = 0
                                End If
                            End While
                            testConnect = False
                            ModuleConnectManager.CloseDataReader(dr)
                        Else
                            m_nbTentativeConnection += 1
                            testConnect = True
                        End If
                    Else
                        m_nbTentativeConnection += 1
                        testConnect = True
                    End If
                Else
                    If ModuleConnectManager.DemandeRetryTestConnexionBdd() Then
                        testConnect = True
                        m_nbTentativeConnection = 0
                    Else
                        testConnect = False
                    End If
                End If
            End While


            Return __maxId
        Catch ex As MySqlException
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Same as the master variant, but on the single connection string given by the caller.
    ''' </summary>
    Public Shared Function GetMaxId(_TableName As String, _conString As String) As Integer
        Dim __maxId As Integer = -1
        Try
            Dim testConnect As Boolean = True
            While testConnect
                testConnect = False
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then
                    ' This three-argument overload takes a single string, not a list; the extra
                    ' flags are passed as shown.
                    conn = ModuleConnectManager.InitialiseConnection(_conString, False, True)
                    If conn IsNot Nothing AndAlso conn.State = ConnectionState.Open Then
                        Dim __sql As String = "SELECT MAX(`id`) AS MAX_ID FROM " & ProtegeNomTable(_TableName)
                        cmd = ModuleConnectManager.CreateCommande(conn, __sql)
                        If ModuleConnectManager.VerifyEtatConnexion(conn) = True Then
                            m_nbTentativeConnection = 0
                            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
                            While dr.Read()
                                If dr("MAX_ID") IsNot DBNull.Value Then
                                    __maxId = dr.GetInt32("MAX_ID")
                                Else
                                    __maxId = 0
                                End If
                            End While
                            testConnect = False
                            ModuleConnectManager.CloseDataReader(dr)
                        Else
                            m_nbTentativeConnection += 1
                            testConnect = True
                        End If
                    Else
                        m_nbTentativeConnection += 1
                        testConnect = True
                    End If
                Else
                    If ModuleConnectManager.DemandeRetryTestConnexionBdd() Then
                        testConnect = True
                        m_nbTentativeConnection = 0
                    Else
                        testConnect = False
                    End If
                End If
            End While


            Return __maxId
        Catch ex As MySqlException
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Returns LAST_INSERT_ID on the caller's connection, which MySQL keeps per connection. It must
    ''' be the same open connection that ran the insert, and this method leaves it open.
    ''' </summary>
    Public Shared Function GetLastInsertId(_conn As MySqlConnection, _tableName As String) As Integer
        Dim __LastId As Integer = 0
        Dim __sql As New StringBuilder
        ' With FROM, MySQL returns one row per table row, each with the same value. For a table of
        ' 5 rows the loop reads 5 equal ids; for an empty table no row comes back and the result
        ' stays 0.
        __sql.Append("SELECT LAST_INSERT_ID() AS LAST_ID FROM ").Append(ProtegeNomTable(_tableName))
        Try
            Dim __tempcmd As MySqlCommand

            ' A Nothing connection returns 0 without touching the database.
            If Not _conn Is Nothing Then
                __tempcmd = ModuleConnectManager.CreateCommande(_conn, __sql.ToString())
                Dim __tempdr As MySqlDataReader = ModuleConnectManager.ExecuteSelectRequete(__tempcmd)

                ' Every row carries the same id, so keeping the last one is enough.
                While __tempdr.Read()
                    __LastId = __tempdr.GetInt32("LAST_ID")
                End While
                ModuleConnectManager.CloseDataReader(__tempdr)
            End If

            ' 0 means no connection, an empty table, or no insert yet on this connection.
            Return __LastId
        Catch ex As MySqlException
            Throw New Exception("Error request GetLastInsertEnteteId to Database: " & ex.ToString)
        End Try
    End Function

    ' Quotes each part of a table name (schema.table) as a MySQL identifier.
    Private Shared Function ProtegeNomTable(_tableName As String) As String
        ' Nothing or "" is returned unchanged, and the query built from it then names no table.
        If String.IsNullOrEmpty(_tableName) Then Return _tableName
        ' Backticks already present are removed first so they are not doubled. For example,
        ' "`db`.t" becomes "db.t", then the parts "db" and "t".
        Dim __parties As String() = _tableName.Replace("`", "").Split("."c)
        For __i As Integer = 0 To __parties.Length - 1
            __parties(__i) = "`" & __parties(__i) & "`"
        Next
        ' The parts are rejoined with dots: "db.t" becomes "`db`.`t`", and "a..b" becomes
        ' "`a`.``.`b`". A dot inside a single name cannot be kept.
        Return String.Join(".", __parties)
    End Function

End Class 'InstallerData
