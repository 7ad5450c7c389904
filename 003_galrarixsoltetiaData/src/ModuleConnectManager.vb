' Opens MySQL connections by trying one or more connection strings in turn, and adds thin helpers
' for commands, readers, data adapters, datasets and closing connections. A string is accepted
' only when the host named by its server= key answers a ping and a trial connection then opens.
' After that, a fresh connection is opened and handed back open. A shared flag set by
' DefiniModeApi decides how failure is reported where the code reads it: in API mode the
' connection methods throw and DemandeRetryTestConnexionBdd returns False; otherwise a
' Retry/Cancel message box is shown. FermeConnection, CloseDataReader and CloseMysqlCommand
' release the objects the other helpers return.
Imports System.IO
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient

Public Class ModuleConnectManager

    ''' <summary>
    ''' Set once when the class is first used, and read again from InstallerData at the start of
    ''' each InitialiseConnectionInXmlFile call.
    ''' </summary>
    Private Shared m_ConnectionString As String = InstallerData.GetConnectionStringComplete()

    ''' <summary>
    ''' Starts as True, so until DefiniModeApi(False) is called, failed connections throw instead of
    ''' showing a dialog.
    ''' </summary>
    Private Shared m_estApiRequest As Boolean = True

    ''' <summary>
    ''' The flag is read by InitialiseConnectionInXmlFile, the two- and three-string
    ''' InitialiseConnection overloads and DemandeRetryTestConnexionBdd; the single-string and list
    ''' overloads ignore it.
    ''' </summary>
    Public Shared Sub DefiniModeApi(_estApiRequest As Boolean)
        m_estApiRequest = _estApiRequest
    End Sub

    Public Shared Function InitialiseConnectionInXmlFile(Optional _affichMessDemandeRetry As Boolean = True) As MySqlConnection
        m_ConnectionString = InstallerData.GetConnectionStringComplete()
        Try
            ' AndAlso means the trial open is only tried after a successful ping. The ping test
            ' makes up to six attempts of 1500 ms each, so an unreachable host costs about 9
            ' seconds before this returns False.
            If TestHostConnectionByPing(m_ConnectionString) AndAlso TestAccesHostWidthOuvertureBddConnection(m_ConnectionString) Then
                ' The trial connection in TestAccesHostWidthOuvertureBddConnection is closed
                ' again, so a new one is created here and returned already open.
                Dim conn As New MySqlConnection(m_ConnectionString)
                conn.Open()
                Return conn
            Else
                If m_estApiRequest Then
                    ' Only MySqlException is caught below, so this Exception reaches the caller.
                    Throw New Exception("La connexion vers la base de données n'a pas pu être établie")
                Else
                    If _affichMessDemandeRetry Then
                        ' Shown only outside API mode, and only when the caller left
                        ' _affichMessDemandeRetry at True; with False the method quietly returns
                        ' Nothing.
                        Dim rep As DialogResult = System.Windows.Forms.MessageBox.Show("La connexion vers la base de données n'a pas pu être établie, que voulez vous faire ?", "Erreur connexion bdd", MessageBoxButtons.RetryCancel, MessageBoxIcon.Question)
                        If rep = DialogResult.Retry Then
                            InitialiseConnectionInXmlFile()
                            Return Nothing
                        Else
                            Return Nothing
                        End If
                    Else
                        Return Nothing
                    End If
                End If
            End If
        Catch ex As MySqlException
            ' A MySqlException from conn.Open yields Nothing, not an exception; any other
            ' exception type propagates.
            Return Nothing
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' No dialog and no throw in this overload: a failed check, a MySqlException or any other
    ''' exception all end in Nothing, the last one by falling through the empty Catch to the final
    ''' Return.
    ''' </summary>
    Public Shared Function InitialiseConnection(ByVal _str As String, Optional _SaveConnectionStringFonctionnelInXml As Boolean = False, Optional _affichMessDemandeRetry As Boolean = True) As MySqlConnection
        Try
            If TestHostConnectionByPing(_str) AndAlso TestAccesHostWidthOuvertureBddConnection(_str) Then
                Dim conn As New MySqlConnection(_str)
                conn.Open()
                Return conn
            Else
                Return Nothing
            End If
        Catch ex As MySqlException
            Return Nothing
        Catch ex As Exception
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Strings are tried in order, and the first one that passes both checks is used, so _str2 is
    ''' only pinged when _str1 fails. Failure handling matches InitialiseConnectionInXmlFile.
    ''' </summary>
    Public Shared Function InitialiseConnection(ByVal _str1 As String, ByVal _str2 As String, Optional _SaveConnectionStringFonctionnelInXml As Boolean = False, Optional _affichMessDemandeRetry As Boolean = True) As MySqlConnection
        Try
            If TestHostConnectionByPing(_str1) AndAlso TestAccesHostWidthOuvertureBddConnection(_str1) Then
                Dim conn As New MySqlConnection(_str1)
                conn.Open()
                Return conn
            ElseIf TestHostConnectionByPing(_str2) AndAlso TestAccesHostWidthOuvertureBddConnection(_str2) Then
                Dim conn As New MySqlConnection(_str2)
                conn.Open()
                Return conn
            Else
                If m_estApiRequest Then
                    Throw New Exception("La connexion vers la base de données n'a pas pu être établie")
                Else
                    If _affichMessDemandeRetry Then
                        Dim rep As DialogResult = System.Windows.Forms.MessageBox.Show("La connexion vers la base de données n'a pas pu être établie, que voulez vous faire ?", "Erreur connexion bdd", MessageBoxButtons.RetryCancel, MessageBoxIcon.Question)
                        If rep = DialogResult.Retry Then
                            ' Retry goes through InitialiseConnectionInXmlFile, which uses the
                            ' connection string from InstallerData, not _str1 or _str2.
                            InitialiseConnectionInXmlFile()
                            Return Nothing
                        Else
                            Return Nothing
                        End If
                    Else
                        Return Nothing
                    End If
                End If
            End If
        Catch ex As MySqlException
            Return Nothing
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Same as the two-string overload with a third candidate. With every host down, the three ping
    ''' tests alone can take about 27 seconds before the failure branch.
    ''' </summary>
    Public Shared Function InitialiseConnection(ByVal _str1 As String, ByVal _str2 As String, ByVal _str3 As String, Optional _SaveConnectionStringFonctionnelInXml As Boolean = False, Optional _affichMessDemandeRetry As Boolean = True) As MySqlConnection
        Try
            If TestHostConnectionByPing(_str1) AndAlso TestAccesHostWidthOuvertureBddConnection(_str1) Then
                Dim conn As New MySqlConnection(_str1)
                conn.Open()
                Return conn
            ElseIf TestHostConnectionByPing(_str2) AndAlso TestAccesHostWidthOuvertureBddConnection(_str2) Then
                Dim conn As New MySqlConnection(_str2)
                conn.Open()
                Return conn
            ElseIf TestHostConnectionByPing(_str3) AndAlso TestAccesHostWidthOuvertureBddConnection(_str3) Then
                Dim conn As New MySqlConnection(_str3)
                conn.Open()
                Return conn
            Else
                If m_estApiRequest Then
                    Throw New Exception("La connexion vers la base de données n'a pas pu être établie")
                Else
                    If _affichMessDemandeRetry Then
                        Dim rep As DialogResult = System.Windows.Forms.MessageBox.Show("La connexion vers la base de données n'a pas pu être établie, que voulez vous faire ?", "Erreur connexion bdd", MessageBoxButtons.RetryCancel, MessageBoxIcon.Question)
                        If rep = DialogResult.Retry Then
                            InitialiseConnectionInXmlFile()
                            Return Nothing
                        Else
                            Return Nothing
                        End If
                    Else
                        Return Nothing
                    End If
                End If
            End If
        Catch ex As MySqlException
            Return Nothing
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Walks the list in order and returns the first connection that passes both checks. A null or
    ''' empty list, no passing entry, or any exception gives Nothing, whatever the API flag.
    ''' </summary>
    Public Shared Function InitialiseConnection(ByVal _lst As List(Of String), Optional _SaveConnectionStringFonctionnelInXml As Boolean = False) As MySqlConnection
        Try
            If Not IsNothing(_lst) AndAlso _lst.Count > 0 Then
                For Each lgn As String In _lst
                    If TestHostConnectionByPing(lgn) AndAlso TestAccesHostWidthOuvertureBddConnection(lgn) Then
                        Dim conn As New MySqlConnection(lgn)
                        conn.Open()
                        Return conn
                    End If
                Next
                Return Nothing
            Else
                Return Nothing
            End If
        Catch ex As MySqlException
            Return Nothing
        Catch ex As Exception
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' No checks are made here; a null connection gives a command that ExecuteSelectRequete turns
    ''' into Nothing.
    ''' </summary>
    Public Shared Function CreateCommande(_connection As MySqlConnection, _requete As String) As MySqlCommand
        Dim cmd As New MySqlCommand() With {
            .CommandText = _requete,
            .Connection = _connection
        }
        Return cmd
    End Function

    Public Shared Function ExecuteInUpDeRequete(_cmd As MySqlCommand) As Integer
        ' Returns the affected row count. Exceptions are not caught, so a broken connection or a
        ' bad statement reaches the caller.
        Return _cmd.ExecuteNonQuery()
    End Function

    ''' <summary>
    ''' Returns True whenever no exception escapes, including for a null or already closed
    ''' connection. Only the four listed exception types are rewrapped, with their type name in the
    ''' message; others propagate unchanged.
    ''' </summary>
    Public Shared Function FermeConnection(_myconnection As MySqlConnection) As Boolean
        Try
            If Not IsNothing(_myconnection) AndAlso _myconnection.State <> ConnectionState.Closed AndAlso _myconnection.State <> ConnectionState.Broken Then
                _myconnection.Close()
            End If
        Catch MySqlex As MySqlException
            Throw New Exception("Error close connection 'MySqlException' : " & MySqlex.Message)
        Catch ioex As IOException
            Throw New Exception("Error close connection 'IOException' : " & ioex.Message)
        Catch notSupportedEx As NotSupportedException
            Throw New Exception("Error close connection 'NotSupportedException' : " & notSupportedEx.Message)
        Catch odisposeex As ObjectDisposedException
            Throw New Exception("Error close connection 'ObjectDisposedException' : " & odisposeex.Message)
        Finally
            ' Runs after Close, so the state test is made again. A successful Close leaves the
            ' state Closed, so Dispose runs here only when Close did not complete.
            If Not IsNothing(_myconnection) AndAlso _myconnection.State <> ConnectionState.Closed AndAlso _myconnection.State <> ConnectionState.Broken Then
                _myconnection.Dispose()
            End If
        End Try
        Return True
    End Function

    Public Shared Function Get_MySQL_Version(_conn As MySqlConnection) As String
        Dim versionMysql As String = ""
        Dim requete As String = "SELECT VERSION() as VERSION;"
        Try
            ' The loop keeps the last row read; SELECT VERSION() gives a single row, such as
            ' "8.0.36".
            Dim drVersion As MySqlDataReader = ModuleConnectManager.ExecuteSelectRequete(ModuleConnectManager.CreateCommande(_conn, requete))
            While drVersion.Read()
                versionMysql = drVersion.GetString("VERSION")
            End While
            Return versionMysql
        Catch exSQL As MySqlException
            Throw New Exception("Error request getmaxid to Database: " + exSQL.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Takes the part before the first dot. For example "8.0.36" gives 8 and "5.7.44-log" gives 5,
    ''' while Nothing, "" or "abc.1" give 0. Split always returns at least one element, so the
    ''' Length test always holds for a non-empty string.
    ''' </summary>
    Public Shared Function ExtraitMain_MySQLVersion(_versionMysql As String) As Integer
        Dim res As Integer = 0
        If Not _versionMysql Is Nothing AndAlso _versionMysql <> "" Then
            Dim elt As String() = _versionMysql.Split("."c)
            If elt.Length > 0 AndAlso IsNumeric(elt(0)) Then
                res = CInt(elt(0))
            End If
        End If
        Return res
    End Function


    ''' <summary>
    ''' The command goes into the single adapter slot chosen by _type; a value not listed leaves
    ''' every slot empty. A command builder is then attached in CreateCommandBuilder.
    ''' </summary>
    Public Shared Function CreateAdapter(_cmd As MySqlCommand, _type As CoreStd.EnumTypeCommand) As MySqlDataAdapter
        Dim adapter As New MySqlDataAdapter()
        adapter = New MySqlDataAdapter()
        Select Case _type
            Case CoreStd.EnumTypeCommand.insertCommand
                adapter.InsertCommand = _cmd
            Case CoreStd.EnumTypeCommand.selectCommand
                adapter.SelectCommand = _cmd
            Case CoreStd.EnumTypeCommand.updateCommand
                adapter.UpdateCommand = _cmd
            Case CoreStd.EnumTypeCommand.deleteCommand
                adapter.DeleteCommand = _cmd
        End Select
        CreateCommandBuilder(adapter)
        Return adapter
    End Function

    Public Shared Sub CreateCommandBuilder(_adapt As MySqlDataAdapter)
        Dim cmb As New MySqlCommandBuilder()
        ' A MySqlCommandBuilder built with the adapter attaches itself to it, so it need not be
        ' kept. It derives the missing insert, update and delete commands from the adapter's
        ' SelectCommand when Update runs.
        cmb = New MySqlCommandBuilder(_adapt)
    End Sub

    Public Shared Function LoadInDataset(_adapt As MySqlDataAdapter, _nomTable As String) As DataSet
        Dim dts As New DataSet()
        ' FillSchema runs first so the table gets its columns and primary key from the source
        ' before Fill adds rows under the same table name. Both calls need the adapter's
        ' SelectCommand, so the adapter must come from CreateAdapter with selectCommand.
        _adapt.FillSchema(dts, SchemaType.Source, _nomTable)
        _adapt.Fill(dts, _nomTable)
        Return dts
    End Function

    Public Shared Function CreateNewTableInDataset(_ds As DataSet, _NomTable As String) As DataSet
        Dim dt As New DataTable(_NomTable)
        ' DataTableCollection.Add throws DuplicateNameException when the dataset already has a
        ' table with this name.
        _ds.Tables.Add(dt)
        Return _ds
    End Function

    Public Shared Function CreateNewLigneInTable(_ds As DataSet, _Table As String) As DataSet
        Dim drw As DataRow = _ds.Tables.Add().NewRow
        Return _ds
    End Function

    Public Shared Function CreateNewRowInTable(_ds As DataSet, _Table As String, _nomCol As String) As DataSet
        Return _ds
    End Function

    ''' <summary>
    ''' Returns the statement count from MySqlScript.Execute. A null script, a script without a
    ''' connection or any exception all give -1, so a caller cannot tell these cases apart.
    ''' </summary>
    Public Shared Function ExectureRequeteStoredPrecedure(_script As MySqlScript) As Integer
        Try
            If Not IsNothing(_script) AndAlso Not IsNothing(_script.Connection) Then
                Return _script.Execute()
            Else
                Return -1
            End If
        Catch ex As Exception
            Return -1
        End Try
    End Function


    ''' <summary>
    ''' The reader holds the connection until it is closed with CloseDataReader, and MySQL allows
    ''' only one open reader per connection. Callers must test for Nothing, which covers a null
    ''' command, a missing connection and any execution error.
    ''' </summary>
    Public Shared Function ExecuteSelectRequete(_cmd As MySqlCommand) As MySqlDataReader
        Try
            If Not IsNothing(_cmd) AndAlso Not IsNothing(_cmd.Connection) Then
                Return _cmd.ExecuteReader()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Shared Sub CloseDataReader(_dr As MySqlDataReader)
        If Not IsNothing(_dr) Then
            _dr.Close()
        End If
    End Sub

    ''' <summary>
    ''' The ordinal of the last column named _name. With SELECT * over joined tables, that is the
    ''' column of the last joined table that has the name, such as the REMARQUE of `adresse`.
    ''' </summary>
    Public Shared Function GetLastOrdinal(_dr As MySqlDataReader, _name As String) As Integer
        ' Scans from the highest ordinal down, ignoring case, so the first match is the last
        ' column with that name. For example, with columns ID, REMARQUE, ID, REMARQUE, "remarque"
        ' gives 3.
        For idx As Integer = _dr.FieldCount - 1 To 0 Step -1
            If String.Equals(_dr.GetName(idx), _name, StringComparison.OrdinalIgnoreCase) Then Return idx
        Next
        ' Reached only when no column matches, so GetOrdinal throws for the missing name.
        Return _dr.GetOrdinal(_name)
    End Function

    Public Shared Sub CloseMysqlCommand(_cmd As MySqlCommand)
        If Not IsNothing(_cmd) Then
            _cmd.Dispose()
        End If
    End Sub

    Public Shared Function TestHostConnectionByPing(_connectstring As String) As Boolean
        ' An empty host skips every Send, so the loop ends with False. A string without a server=
        ' key therefore fails before any trial open.
        Dim hosturl As String = ExtraitHostUrl(_connectstring)
        hosturl = hosturl.Trim()
        Try
            For i As Integer = 0 To 5
                If Not hosturl = String.Empty Then
                    ' Any exception, such as a host name that cannot be resolved, jumps to the
                    ' Catch and ends the test with False, without using the remaining attempts.
                    If New System.Net.NetworkInformation.Ping().Send(hosturl, 1500).Status = System.Net.NetworkInformation.IPStatus.Success Then
                        Return True
                    End If
                End If
            Next
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Shared Function ExtraitHostUrl(_connectString As String) As String
        If Not _connectString Is Nothing AndAlso _connectString <> "" Then
            ' Only the "server" keyword is searched for, and the first segment with it wins. A
            ' string that names its host with another keyword gives String.Empty.
            Dim tabEltConstring As String() = _connectString.Split(";"c)
            Dim eltCherchehost As String
            For Each elt As String In tabEltConstring
                eltCherchehost = elt.Trim()
                ' The match ignores case and surrounding spaces on the segment. For example,
                ' "server=db01;port=3306;database=soltetia" or " Server=db01" gives "db01".
                If eltCherchehost.StartsWith("server=", StringComparison.OrdinalIgnoreCase) Then
                    eltCherchehost = eltCherchehost.Substring("server=".Length)
                    Return eltCherchehost
                End If
            Next
        End If
        Return String.Empty
    End Function

    Public Shared Function TestAccesHostWidthOuvertureBddConnection(_connstring As String) As Boolean
        Try
            ' Opens and closes a throwaway connection to prove that the credentials and database
            ' work. Any exception, including an invalid string, is reported as False.
            Dim conn As New MySqlConnection(_connstring)
            conn.Open()
            If conn.State = ConnectionState.Open Then
                conn.Close()
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Shared Function VerifyEtatConnexion(_conn As MySqlConnection) As Boolean
        Try
            If RefreshConnexionState(_conn) Then
                Return True
            End If
        Catch axMySql As MySqlException
            Return False
        Catch ex As Exception
            Return False
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Closes and then reopens the given connection, so a True result means it has just been opened
    ''' again. A null connection throws inside the Try and gives False.
    ''' </summary>
    Public Shared Function RefreshConnexionState(_conn As MySqlConnection) As Boolean
        Try
            If _conn.State <> ConnectionState.Closed Then
                _conn.Close()
            End If
            _conn.Open()
            If _conn.State = ConnectionState.Open Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' This method does not test the connection; it only returns the user's choice. The caller must
    ''' re-test on True, and False is returned both on Cancel and always in API mode, without any
    ''' dialog.
    ''' </summary>
    Public Shared Function DemandeRetryTestConnexionBdd() As Boolean
        If m_estApiRequest Then
            Return False
        Else
            Dim strMessage = New Text.StringBuilder
            strMessage.AppendLine("La connexion avec la base de données semble être coupée, que voulez vous faire ?")
            strMessage.AppendLine()
            strMessage.AppendLine("Attention : si vous cliquez sur le bouton ""Annuler"" vous risquez de laisser la base de données dans un état instable !")
            strMessage.AppendLine()
            strMessage.AppendLine("Nous vous conseillons d'attendre que la connexion soit rétablie")
            strMessage.AppendLine("Vous pouvez cliquer sur le bouton ""Réessayer"" à tout moment pour vérifier l'état la connexion.")
            strMessage.AppendLine()
            strMessage.AppendLine("Si la connexion est rétablie, le logiciel reprendra là où il s'est arreté.")
            strMessage.AppendLine()
            Dim rep As DialogResult = System.Windows.Forms.MessageBox.Show(strMessage.ToString(), "Erreur connexion bdd", MessageBoxButtons.RetryCancel, MessageBoxIcon.Question)

            If rep = DialogResult.Retry Then
                Return True
            Else
                Return False
            End If
        End If
    End Function


End Class
