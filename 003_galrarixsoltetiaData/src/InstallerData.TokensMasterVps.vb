' Persists licence-token records and licence deletions in a MySQL database through the writable
' master connection strings, and reads and writes a last-prolongation date in a per-user XML
' config file. Every database method runs the same loop: open a connection from
' m_lstConnectionStringMasterWritable, build a parameterised command, check the connection, run
' the command, and on failure count an attempt and try again. Once the shared attempt limit is
' reached, the decision passes to DemandeRetryTestConnexionBdd. The connection, command, reader
' and attempt counter are shared fields of the class, so each method resets the counter and closes
' the connection in its Finally block. The Definit... methods fill the connection string lists
' that these loops open connections from.
Imports galrarix.soltetia.CoreStd
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Net.Mail
Imports System.Windows.Forms
Imports System.Security.Cryptography
Imports System.Text
Imports System.Xml
Imports System.Data

Partial Public Class InstallerData

#Region "Fields"
#End Region

#Region "Methods"
    ''' <summary>
    ''' Deletes the user_licence row whose ID_LICENCE equals _value.Id and returns the rows
    ''' affected: 1 when the row existed, 0 when none matched. 0 is also returned when the user
    ''' declines to retry, so a caller cannot tell an abandoned delete from a missing row. Any
    ''' exception is rethrown wrapped with its full ToString text.
    ''' </summary>
    Public Shared Function DeleteUserLicence(ByVal _value As UserLicence) As Integer
        Try
            ' flagRecommence is cleared at the top of each pass and set again only by a failed
            ' attempt or an accepted retry prompt. The loop therefore ends either through a Return
            ' on success or when the prompt is declined.
            Dim flagRecommence As Boolean = True
            Do While flagRecommence = True
                flagRecommence = False
                ' If m_nbTentativeConnectionMax is 0, every call goes straight to
                ' DemandeRetryTestConnexionBdd. With a max of 3, three failed attempts lead to the
                ' prompt, and a True answer resets the counter and allows three more.
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then
                    conn = InitialiseConnection(m_lstConnectionStringMasterWritable, False)
                    If conn IsNot Nothing AndAlso conn.State = ConnectionState.Open Then
                        'on sauvegarde l'appel en base 
                        Dim strSqlRequeteRecup As String = "DELETE FROM `user_licence` WHERE `ID_LICENCE` = @ID_LICENCE "

                        cmd = CreateCommande(conn, strSqlRequeteRecup)
                        ' Only Id is taken from _value; no other field of the licence is compared
                        ' with the stored row.
                        cmd.Parameters.AddWithValue("@ID_LICENCE", _value.Id)
                        cmd.Parameters("@ID_LICENCE").Direction = ParameterDirection.Input

                        ' A connection that opened but fails this check is closed and counts as
                        ' an attempt.
                        If VerifyEtatConnexion(conn) = True Then
                            m_nbTentativeConnection = 0 'on réinitialise à 0 pour être plus permissif
                            Dim lRowAffeted As Integer = cmd.ExecuteNonQuery
                            flagRecommence = False
                            Return lRowAffeted
                        Else
                            m_nbTentativeConnection = m_nbTentativeConnection + 1
                            flagRecommence = True
                        End If
                    Else
                        ' InitialiseConnection gave back Nothing or a connection that is not Open.
                        ' This counts as one failed attempt and the loop runs again.
                        m_nbTentativeConnection = m_nbTentativeConnection + 1
                        flagRecommence = True
                    End If
                Else
                    ' The attempt budget is spent, so the user is asked. The counter is reset only
                    ' on a True answer; declining leaves it at the maximum until the Finally block
                    ' clears it.
                    If DemandeRetryTestConnexionBdd() = True Then
                        flagRecommence = True
                        m_nbTentativeConnection = 0
                    Else
                        flagRecommence = False
                    End If
                End If
            Loop

            ' Reached only after the retry prompt is declined.
            Return 0
        Catch ex As Exception
            Throw New Exception("Error request delete to Database: " & ex.ToString)
        Finally
            ' Runs even after a successful Return, so the connection is closed on every exit path
            ' and the shared counter is zero for the next method that uses it.
            m_nbTentativeConnection = 0
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Callers that derive a next id from this value must treat -1 separately, because adding 1 to
    ''' it gives 0, which looks like the result for an empty table plus one.
    ''' </summary>
    Public Shared Function GetMaxIdUserLicence() As Short
        ' -1 survives only when retries are abandoned, since MAX without GROUP BY returns exactly
        ' one row (NULL, read as 0, on an empty table).
        Dim _ret As Short = -1
        Try
            Dim flagRecommence As Boolean = True
            Do While flagRecommence = True
                flagRecommence = False
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then
                    conn = InitialiseConnection(m_lstConnectionStringMasterWritable, False)
                    If conn IsNot Nothing AndAlso conn.State = ConnectionState.Open Then
                        Dim strSqlRequeteRecup As String = "SELECT MAX(`ID_LICENCE`) AS MAX_ID FROM `user_licence`"

                        cmd = CreateCommande(conn, strSqlRequeteRecup)
                        If VerifyEtatConnexion(conn) = True Then
                            m_nbTentativeConnection = 0 'on réinitialise à 0 pour être plus permissif
                            dr = ExecuteSelectRequete(cmd)
                            While dr.Read
                                ' Read as Int16, so the result is limited to the Short range. An
                                ' empty table gives a NULL maximum, returned as 0.
                                If dr("MAX_ID") IsNot DBNull.Value Then
                                    _ret = dr.GetInt16("MAX_ID")
                                Else
                                    _ret = 0
                                End If
                            End While

                            flagRecommence = False

                            ' The reader and connection are closed here before returning, and the
                            ' Finally block then calls FermeConnection a second time on the same
                            ' connection.
                            CloseDataReader(dr)
                            FermeConnection(conn)

                            Return _ret
                        Else
                            m_nbTentativeConnection = m_nbTentativeConnection + 1
                            flagRecommence = True
                        End If
                    Else
                        m_nbTentativeConnection = m_nbTentativeConnection + 1
                        flagRecommence = True
                    End If
                Else
                    If DemandeRetryTestConnexionBdd() = True Then
                        flagRecommence = True
                        m_nbTentativeConnection = 0
                    Else
                        flagRecommence = False
                    End If
                End If
            Loop
            Return _ret
        Catch ex As Exception
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString)
        Finally
            m_nbTentativeConnection = 0
            FermeConnection(conn)
        End Try
    End Function

#Region "UserLicenceToken"
    ''' <summary>
    ''' Returns the user_licence_token rows that match the filter, mapped by
    ''' CreateListObjUserLicenceToken. The result is Nothing when retries are abandoned, and also
    ''' when mapping a row throws, since the mapper swallows its exception and returns Nothing. An
    ''' empty list means the query ran and matched nothing. Errors from the query itself are
    ''' rethrown with only their message.
    ''' </summary>
    Public Shared Function GetUserLicenceTokenList(ByVal _filtre As UserLicenceTokenFiltre) As UserLicenceTokenList
        Try
            Dim flagRecommence As Boolean = True
            Do While flagRecommence = True
                flagRecommence = False
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then
                    conn = InitialiseConnection(m_lstConnectionStringMasterWritable, False)
                    If conn IsNot Nothing AndAlso conn.State = ConnectionState.Open Then
                        Sql = "SELECT * FROM `user_licence_token`"
                        ' The condition text is appended straight after the table name, so
                        ' anything GetSqlConditionsUserLicenceToken returns must carry its own
                        ' WHERE/AND keywords. An empty string selects every row of the table.
                        Sql += GetSqlConditionsUserLicenceToken(_filtre)
                        cmd = CreateCommande(conn, Sql)

                        ' All seven parameters are bound whatever the filter sets, so each
                        ' placeholder the condition builder can emit always has a value.
                        cmd.Parameters.AddWithValue("@ID", _filtre.Id)
                        cmd.Parameters("@ID").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@ID_USER_REGISTER", _filtre.IdUserRegister)
                        cmd.Parameters("@ID_USER_REGISTER").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@GUID_TOKEN", _filtre.GuidToken)
                        cmd.Parameters("@GUID_TOKEN").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@USER_SESSION_NAME", _filtre.UserSessionName)
                        cmd.Parameters("@USER_SESSION_NAME").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@DATE_CREATION_TOKEN", _filtre.DateCreationToken)
                        cmd.Parameters("@DATE_CREATION_TOKEN").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@DATE_DERNIERE_CONNEXION", _filtre.DateDerniereConnexion)
                        cmd.Parameters("@DATE_DERNIERE_CONNEXION").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@DATE_EXPIRATION_TOKEN", _filtre.DateExpirationToken)
                        cmd.Parameters("@DATE_EXPIRATION_TOKEN").Direction = ParameterDirection.Input

                        ' If this check fails, the command built above is discarded, and a new
                        ' connection and command are created on the next pass.
                        If VerifyEtatConnexion(conn) = True Then
                            m_nbTentativeConnection = 0 'on réinitialise à 0 pour être plus permissif
                            Dim liste As New UserLicenceTokenList
                            dr = ExecuteSelectRequete(cmd)
                            liste = CreateListObjUserLicenceToken(dr)
                            flagRecommence = False
                            CloseDataReader(dr)
                            FermeConnection(conn)
                            Return liste
                        Else
                            m_nbTentativeConnection = m_nbTentativeConnection + 1
                            flagRecommence = True
                        End If
                    Else
                        m_nbTentativeConnection = m_nbTentativeConnection + 1
                        flagRecommence = True
                    End If
                Else
                    ' A True answer restores the full attempt budget. A False answer ends the loop
                    ' and falls through to the Nothing return below.
                    If DemandeRetryTestConnexionBdd() = True Then
                        flagRecommence = True
                        m_nbTentativeConnection = 0
                    Else
                        flagRecommence = False
                    End If
                End If
            Loop

            ' Reached only when the retry prompt is declined, so here Nothing means no answer from
            ' the database rather than no rows.
            Return Nothing
        Catch exp As Exception
            Throw New Exception("Error getTokenList to Database: " & exp.Message)
        Finally
            m_nbTentativeConnection = 0
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Builds the filter part of the token query from the filter's HasRestrictionBy... flags,
    ''' adding one equality condition per flag that is set, in a fixed column order from ID to
    ''' DATE_EXPIRATION_TOKEN. Each condition names a parameter that GetUserLicenceTokenList always
    ''' binds. When HasRestriction is False the result is empty and no row is filtered out. When
    ''' HasRestriction is True but no specific flag is set, the builder stays empty as well.
    ''' </summary>
    Public Shared Function GetSqlConditionsUserLicenceToken(ByVal _filtre As UserLicenceTokenFiltre) As String
        If _filtre.HasRestriction = True Then

            Dim strSQL As New System.Text.StringBuilder

            If _filtre.HasRestrictionById = True Then
                AddCondition(strSQL, " `ID` = @ID ")
            End If

            If _filtre.HasRestrictionByIdUserRegister = True Then
                AddCondition(strSQL, " `ID_USER_REGISTER` = @ID_USER_REGISTER ")
            End If

            If _filtre.HasRestrictionByGuidToken = True Then
                AddCondition(strSQL, " `GUID_TOKEN` = @GUID_TOKEN ")
            End If

            If _filtre.HasRestrictionByUserSessionName = True Then
                AddCondition(strSQL, " `USER_SESSION_NAME` = @USER_SESSION_NAME ")
            End If

            ' Date conditions use exact equality, so a DATE_CREATION_TOKEN filter matches only
            ' rows holding that exact stored value, not a whole day or a range.
            If _filtre.HasRestrictionByDateCreationToken = True Then
                AddCondition(strSQL, " `DATE_CREATION_TOKEN` = @DATE_CREATION_TOKEN ")
            End If

            If _filtre.HasRestrictionByDateDerniereConnexion = True Then
                AddCondition(strSQL, " `DATE_DERNIERE_CONNEXION` = @DATE_DERNIERE_CONNEXION ")
            End If

            If _filtre.HasRestrictionByDateExpirationToken = True Then
                AddCondition(strSQL, " `DATE_EXPIRATION_TOKEN` = @DATE_EXPIRATION_TOKEN ")
            End If

            Return strSQL.ToString
        Else
            Return String.Empty
        End If
    End Function
    ''' <summary>
    ''' Reads every remaining row of the reader into its own UserLicenceToken. It returns an empty
    ''' list for a Nothing reader or when there are no rows. ID and ID_USER_REGISTER are read
    ''' without a NULL check, while the five other columns map NULL to Nothing. Any exception while
    ''' reading makes the whole method return Nothing, so rows already read are dropped and the
    ''' caller never gets a partial list.
    ''' </summary>
    Private Shared Function CreateListObjUserLicenceToken(ByVal _dr As MySqlDataReader) As UserLicenceTokenList
        Try
            Dim _ObjUserLicenceToken As UserLicenceToken
            Dim _lstObjUserLicenceToken As New UserLicenceTokenList
            If _dr IsNot Nothing Then
                Do While _dr.Read
                    ' A fresh object is needed for each row; reusing one instance would make every
                    ' entry in the list the same reference.
                    _ObjUserLicenceToken = New UserLicenceToken
                    _ObjUserLicenceToken.Id = _dr.GetInt32("ID")
                    _ObjUserLicenceToken.IdUserRegister = _dr.GetInt32("ID_USER_REGISTER")
                    If _dr.Item("GUID_TOKEN") IsNot DBNull.Value Then
                        _ObjUserLicenceToken.GuidToken = _dr.GetString("GUID_TOKEN")
                    Else
                        _ObjUserLicenceToken.GuidToken = Nothing
                    End If
                    If _dr.Item("USER_SESSION_NAME") IsNot DBNull.Value Then
                        _ObjUserLicenceToken.UserSessionName = _dr.GetString("USER_SESSION_NAME")
                    Else
                        _ObjUserLicenceToken.UserSessionName = Nothing
                    End If
                    If _dr.Item("DATE_CREATION_TOKEN") IsNot DBNull.Value Then
                        _ObjUserLicenceToken.DateCreationToken = _dr.GetDateTime("DATE_CREATION_TOKEN")
                    Else
                        _ObjUserLicenceToken.DateCreationToken = Nothing
                    End If
                    If _dr.Item("DATE_DERNIERE_CONNEXION") IsNot DBNull.Value Then
                        _ObjUserLicenceToken.DateDerniereConnexion = _dr.GetDateTime("DATE_DERNIERE_CONNEXION")
                    Else
                        _ObjUserLicenceToken.DateDerniereConnexion = Nothing
                    End If
                    If _dr.Item("DATE_EXPIRATION_TOKEN") IsNot DBNull.Value Then
                        _ObjUserLicenceToken.DateExpirationToken = _dr.GetDateTime("DATE_EXPIRATION_TOKEN")
                    Else
                        _ObjUserLicenceToken.DateExpirationToken = Nothing
                    End If
                    _lstObjUserLicenceToken.Add(_ObjUserLicenceToken)
                Loop
            End If
            Return _lstObjUserLicenceToken
        Catch exp As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Maps the reader to a single UserLicenceToken. Every row overwrites the same object, so with
    ''' several rows the values of the last row remain. With no rows or a Nothing reader, a
    ''' default-constructed object is returned rather than Nothing. Nothing is returned only when
    ''' reading throws.
    ''' </summary>
    Private Shared Function CreateSingleObjUserLicenceToken(ByVal _dr As MySqlDataReader) As UserLicenceToken
        Try
            Dim _rObjClient As New UserLicenceToken
            If _dr IsNot Nothing Then
                Do While _dr.Read
                    _rObjClient.Id = _dr.GetInt32("ID")
                    _rObjClient.IdUserRegister = _dr.GetInt32("ID_USER_REGISTER")
                    If _dr.Item("GUID_TOKEN") IsNot DBNull.Value Then
                        _rObjClient.GuidToken = _dr.GetString("GUID_TOKEN")
                    Else
                        _rObjClient.GuidToken = Nothing
                    End If
                    If _dr.Item("USER_SESSION_NAME") IsNot DBNull.Value Then
                        _rObjClient.UserSessionName = _dr.GetString("USER_SESSION_NAME")
                    Else
                        _rObjClient.UserSessionName = Nothing
                    End If
                    If _dr.Item("DATE_CREATION_TOKEN") IsNot DBNull.Value Then
                        _rObjClient.DateCreationToken = _dr.GetDateTime("DATE_CREATION_TOKEN")
                    Else
                        _rObjClient.DateCreationToken = Nothing
                    End If
                    If _dr.Item("DATE_DERNIERE_CONNEXION") IsNot DBNull.Value Then
                        _rObjClient.DateDerniereConnexion = _dr.GetDateTime("DATE_DERNIERE_CONNEXION")
                    Else
                        _rObjClient.DateDerniereConnexion = Nothing
                    End If
                    If _dr.Item("DATE_EXPIRATION_TOKEN") IsNot DBNull.Value Then
                        _rObjClient.DateExpirationToken = _dr.GetDateTime("DATE_EXPIRATION_TOKEN")
                    Else
                        _rObjClient.DateExpirationToken = Nothing
                    End If
                Loop
            End If
            Return _rObjClient
        Catch exp As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Inserts value as a new user_licence_token row, writes the database-assigned id back into
    ''' value.Id and returns it. A return of -1 means the retry prompt was declined. Errors are
    ''' rethrown with only their message.
    ''' </summary>
    Public Shared Function InsertUserLicenceToken(ByVal value As UserLicenceToken) As Integer
        Dim _ret As Integer = -1
        Try
            Dim flagRecommence As Boolean = True
            Do While flagRecommence = True
                flagRecommence = False
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then
                    conn = InitialiseConnection(m_lstConnectionStringMasterWritable, False)
                    If conn IsNot Nothing AndAlso conn.State = ConnectionState.Open Then
                        ' VALUES has no column list, so the table's columns must be in the same
                        ' order as these seven placeholders. Adding or reordering a column in the
                        ' table changes where each value lands or makes the statement fail.
                        Sql = "INSERT INTO `user_licence_token` VALUES (@ID,@ID_USER_REGISTER,@GUID_TOKEN,@USER_SESSION_NAME,@DATE_CREATION_TOKEN, @DATE_DERNIERE_CONNEXION, @DATE_EXPIRATION_TOKEN)"
                        cmd = CreateCommande(conn, Sql)

                        ' The id is bound as Nothing instead of value.Id, so any Id the caller set
                        ' is not written. The stored id is read back after the insert.
                        cmd.Parameters.AddWithValue("@ID", Nothing)
                        cmd.Parameters("@ID").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@ID_USER_REGISTER", value.IdUserRegister)
                        cmd.Parameters("@ID_USER_REGISTER").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@GUID_TOKEN", value.GuidToken)
                        cmd.Parameters("@GUID_TOKEN").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@USER_SESSION_NAME", value.UserSessionName)
                        cmd.Parameters("@USER_SESSION_NAME").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@DATE_CREATION_TOKEN", value.DateCreationToken)
                        cmd.Parameters("@DATE_CREATION_TOKEN").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@DATE_DERNIERE_CONNEXION", value.DateDerniereConnexion)
                        cmd.Parameters("@DATE_DERNIERE_CONNEXION").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@DATE_EXPIRATION_TOKEN", value.DateExpirationToken)
                        cmd.Parameters("@DATE_EXPIRATION_TOKEN").Direction = ParameterDirection.Input
                        If VerifyEtatConnexion(conn) = True Then
                            m_nbTentativeConnection = 0 'on réinitialise à 0 pour être plus permissif
                            cmd.ExecuteNonQuery()
                            ' The new id is the one the database assigned to this command's insert.
                            value.Id = CInt(cmd.LastInsertedId)
                            flagRecommence = False
                            ' value.Id has already been set at this point, so the caller's object
                            ' holds the new id even if the return value is ignored. LastInsertedId
                            ' is a Long, and CInt throws once it exceeds Integer.MaxValue; that
                            ' exception reaches the wrapped rethrow.
                            Return value.Id
                        Else
                            m_nbTentativeConnection = m_nbTentativeConnection + 1
                            flagRecommence = True
                        End If
                    Else
                        m_nbTentativeConnection = m_nbTentativeConnection + 1
                        flagRecommence = True
                    End If
                Else
                    If DemandeRetryTestConnexionBdd() = True Then
                        flagRecommence = True
                        m_nbTentativeConnection = 0
                    Else
                        flagRecommence = False
                    End If
                End If
            Loop
            Return _ret
        Catch exp As Exception
            Throw New Exception("Error request inserting serveur to Database: " & exp.Message)
        Finally
            m_nbTentativeConnection = 0
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Overwrites every column except ID in the row whose ID equals value.Id and returns the rows
    ''' affected: 0 when no row has that id, -1 when retries are abandoned. All columns are written
    ''' from value, so a field left unset on the object replaces the stored value.
    ''' </summary>
    Public Shared Function UpdateUserLicenceToken(ByVal value As UserLicenceToken) As Integer
        Dim _ret As Integer = -1
        Try
            Dim flagRecommence As Boolean = True
            Do While flagRecommence = True
                flagRecommence = False
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then
                    conn = InitialiseConnection(m_lstConnectionStringMasterWritable, False)
                    If conn IsNot Nothing AndAlso conn.State = ConnectionState.Open Then

                        Sql = "UPDATE `user_licence_token` SET `ID_USER_REGISTER` = @ID_USER_REGISTER,`GUID_TOKEN` = @GUID_TOKEN, `USER_SESSION_NAME` = @USER_SESSION_NAME, `DATE_CREATION_TOKEN` = @DATE_CREATION_TOKEN,`DATE_DERNIERE_CONNEXION` = @DATE_DERNIERE_CONNEXION,`DATE_EXPIRATION_TOKEN` = @DATE_EXPIRATION_TOKEN  WHERE `ID` = @ID"
                        cmd = CreateCommande(conn, Sql)

                        cmd.Parameters.AddWithValue("@ID", value.Id)
                        cmd.Parameters("@ID").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@ID_USER_REGISTER", value.IdUserRegister)
                        cmd.Parameters("@ID_USER_REGISTER").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@GUID_TOKEN", value.GuidToken)
                        cmd.Parameters("@GUID_TOKEN").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@USER_SESSION_NAME", value.UserSessionName)
                        cmd.Parameters("@USER_SESSION_NAME").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@DATE_CREATION_TOKEN", value.DateCreationToken)
                        cmd.Parameters("@DATE_CREATION_TOKEN").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@DATE_DERNIERE_CONNEXION", value.DateDerniereConnexion)
                        cmd.Parameters("@DATE_DERNIERE_CONNEXION").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@DATE_EXPIRATION_TOKEN", value.DateExpirationToken)
                        cmd.Parameters("@DATE_EXPIRATION_TOKEN").Direction = ParameterDirection.Input

                        If VerifyEtatConnexion(conn) = True Then
                            m_nbTentativeConnection = 0 'on réinitialise à 0 pour être plus permissif
                            _ret = cmd.ExecuteNonQuery
                            flagRecommence = False
                            Return _ret
                        Else
                            m_nbTentativeConnection = m_nbTentativeConnection + 1
                            flagRecommence = True
                        End If

                    Else
                        m_nbTentativeConnection = m_nbTentativeConnection + 1
                        flagRecommence = True
                    End If
                Else
                    If DemandeRetryTestConnexionBdd() = True Then
                        flagRecommence = True
                        m_nbTentativeConnection = 0
                    Else
                        flagRecommence = False
                    End If
                End If
            Loop
            Return _ret
        Catch exp As Exception
            ' The rethrown exception carries only the original message text, not its type or stack
            ' trace.
            Throw New Exception(exp.Message.ToString)
        Finally 'ajouté car si exception surveno alors m_nbTentativeConnection = 1 ensuite si plusieur représentatn alors écrasé par 1 donc connexion en boucle infini si trop d'erreur
            m_nbTentativeConnection = 0
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Deletes the user_licence_token row with ID equal to _value.Id; only Id is read from the
    ''' argument. It returns the rows affected, which is 0 both when no row matched and when the
    ''' retry prompt was declined.
    ''' </summary>
    Public Shared Function DeleteUserLicenceToken(ByVal _value As UserLicenceToken) As Integer
        Try
            Dim flagRecommence As Boolean = True
            Do While flagRecommence = True
                flagRecommence = False
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then
                    conn = InitialiseConnection(m_lstConnectionStringMasterWritable, False)
                    If conn IsNot Nothing AndAlso conn.State = ConnectionState.Open Then
                        'on sauvegarde l'appel en base 
                        Dim strSqlRequeteRecup As String = "DELETE FROM `user_licence_token` WHERE `ID` = @ID "

                        cmd = CreateCommande(conn, strSqlRequeteRecup)
                        cmd.Parameters.AddWithValue("@ID", _value.Id)
                        cmd.Parameters("@ID").Direction = ParameterDirection.Input

                        If VerifyEtatConnexion(conn) = True Then
                            m_nbTentativeConnection = 0 'on réinitialise à 0 pour être plus permissif
                            Dim lRowAffeted As Integer = cmd.ExecuteNonQuery
                            flagRecommence = False
                            Return lRowAffeted
                        Else
                            m_nbTentativeConnection = m_nbTentativeConnection + 1
                            flagRecommence = True
                        End If
                    Else
                        m_nbTentativeConnection = m_nbTentativeConnection + 1
                        flagRecommence = True
                    End If
                Else
                    If DemandeRetryTestConnexionBdd() = True Then
                        flagRecommence = True
                        m_nbTentativeConnection = 0
                    Else
                        flagRecommence = False
                    End If
                End If
            Loop

            Return 0
        Catch ex As Exception
            Throw New Exception("Error request delete to Database: " & ex.ToString)
        Finally
            m_nbTentativeConnection = 0
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Returns the largest ID in user_licence_token, 0 for an empty table, and -1 when the retry
    ''' prompt is declined. Because the value goes through GetInt16, an ID such as 40000, above
    ''' Short.MaxValue of 32767, cannot be read as a Short, and the read fails into the wrapped
    ''' exception.
    ''' </summary>
    Public Shared Function GetMaxIdUserLicenceToken() As Short
        Dim _ret As Short = -1
        Try
            Dim flagRecommence As Boolean = True
            Do While flagRecommence = True
                flagRecommence = False
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then
                    conn = InitialiseConnection(m_lstConnectionStringMasterWritable, False)
                    If conn IsNot Nothing AndAlso conn.State = ConnectionState.Open Then
                        Dim strSqlRequeteRecup As String = "SELECT MAX(`ID`) AS MAX_ID FROM `user_licence_token`"

                        cmd = CreateCommande(conn, strSqlRequeteRecup)
                        If VerifyEtatConnexion(conn) = True Then
                            m_nbTentativeConnection = 0 'on réinitialise à 0 pour être plus permissif
                            dr = ExecuteSelectRequete(cmd)
                            While dr.Read
                                If dr("MAX_ID") IsNot DBNull.Value Then
                                    _ret = dr.GetInt16("MAX_ID")
                                Else
                                    _ret = 0
                                End If
                            End While

                            flagRecommence = False

                            CloseDataReader(dr)
                            FermeConnection(conn)

                            Return _ret
                        Else
                            m_nbTentativeConnection = m_nbTentativeConnection + 1
                            flagRecommence = True
                        End If
                    Else
                        m_nbTentativeConnection = m_nbTentativeConnection + 1
                        flagRecommence = True
                    End If
                Else
                    If DemandeRetryTestConnexionBdd() = True Then
                        flagRecommence = True
                        m_nbTentativeConnection = 0
                    Else
                        flagRecommence = False
                    End If
                End If
            Loop
            Return _ret
        Catch ex As Exception
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString)
        Finally
            m_nbTentativeConnection = 0
            FermeConnection(conn)
        End Try
    End Function

#End Region
    ''' <summary>
    ''' Reads the LastProlongation element from the per-user config XML under LocalApplicationData.
    ''' When that file does not exist, it falls back to the copy in the application's Installer
    ''' folder. Any failure returns Date.Now instead of throwing, including a missing fallback file
    ''' or text that Date.Parse rejects. Callers therefore cannot tell a missing stored date from
    ''' today's date.
    ''' </summary>
    Public Shared Function GetXMLDateLastProlongation() As Date
        Dim xmlReader As XmlTextReader = Nothing
        Try
            Dim crypto = New CryptoTools
            Dim chemin = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "LocaPlanning_v5\LocaPlanning.User.Config.xml")
            Dim currentNodeString As String = ""
            Dim strval As String = String.Empty
            If IO.File.Exists(chemin) = False Then
                xmlReader = New XmlTextReader(My.Application.Info.DirectoryPath & "\Installer\LocaPlanning.User.Config.xml")
            Else
                xmlReader = New XmlTextReader(chemin)
            End If

            ' The whole document is scanned, so if LastProlongation appears more than once, the
            ' last occurrence wins. ReadElementString moves the reader past the element, and
            ' scanning continues from there.
            While xmlReader.Read

                If xmlReader.NodeType = XmlNodeType.Element Then
                    If xmlReader.Name = "LastProlongation" Then

                        currentNodeString = xmlReader.ReadElementString
                    End If

                End If
            End While

            If xmlReader IsNot Nothing Then
                xmlReader.Close()
            End If

            ' currentNodeString starts as an empty string and stays empty when no element is
            ' found, which leads to the Date.Now branch.
            If currentNodeString IsNot Nothing Then
                ' Date.Parse uses the current culture, as does the ToShortDateString that
                ' UpdateXMLDateLastProlongation writes with. A stored 03/04 therefore reads as 3
                ' April under a day-first culture and as 4 March under a month-first one. A parsed
                ' value equal to Date.MinValue, which is Nothing for a Date in VB, is treated like
                ' an empty node.
                If currentNodeString <> "" AndAlso Date.Parse(currentNodeString) <> Nothing Then
                    Return Date.Parse(currentNodeString)
                Else
                    Return Date.Now
                End If
            Else
                Return Date.Now
            End If
        Catch exp As Exception
            ' The reader is closed here as well because an exception can skip the Close in the
            ' main path, which would otherwise leave the file open.
            If Not xmlReader Is Nothing Then
                xmlReader.Close()
            End If
            Return Date.Now
        End Try
    End Function
    ''' <summary>
    ''' Writes the date of _dateProlongationAuto, in the current culture's short date format, into
    ''' every LastProlongation element that is a grandchild of the root, then saves the file. Only
    ''' the user file under LocalApplicationData is touched, with no installer fallback. If that
    ''' file is missing or any step throws, the method returns False and nothing is saved. A
    ''' LastProlongation element at another depth is found by GetXMLDateLastProlongation but is not
    ''' updated here.
    ''' </summary>
    Public Shared Function UpdateXMLDateLastProlongation(ByVal _dateProlongationAuto As Date) As Boolean
        Try
            Dim chemin = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "LocaPlanning_v5\LocaPlanning.User.Config.xml")

            Dim xmlTreeDoc As XmlDocument
            Dim xmlNodes As XmlNode
            Dim xmlMainNode As XmlNode

            xmlTreeDoc = New XmlDocument
            xmlTreeDoc.Load(chemin)

            xmlNodes = xmlTreeDoc.DocumentElement

            'Lecture des différents nœuds
            For Each xmlMainNode In xmlNodes.ChildNodes
                'Any children
                If xmlMainNode.HasChildNodes = True Then

                    'Lecture des attributs du noeud 
                    For Each xmlSubNode As XmlNode In xmlMainNode.ChildNodes

                        If xmlSubNode.Name = "LastProlongation" Then
                            ' The time of day is dropped: a value of 14:30 on a given day is
                            ' stored as just that day and reads back as midnight.
                            xmlSubNode.InnerText = _dateProlongationAuto.ToShortDateString()
                        End If

                    Next

                End If


            Next

            xmlTreeDoc.Save(chemin)

            Return True
        Catch exp As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Ignores _estRequeteAPI and always returns True without changing any state.
    ''' </summary>
    Public Shared Function DefinitFonctionnementModeAPI(ByVal _estRequeteAPI As Boolean) As Boolean

        Return True

    End Function
    ''' <summary>
    ''' Records the primary VPS connection string and host, and adds the string to the writable or
    ''' read-only master list unless it is already there. An empty or Nothing string or host makes
    ''' the method return False and change nothing, since VB string comparison treats Nothing as
    ''' equal to "". Every database method in this class opens connections from the writable list
    ''' only, so only strings registered with _estWritable True are used by them.
    ''' </summary>
    Public Shared Function DefinitMasterConnectionStringPrincipalVPS(ByVal _connectionStringVPS As String, ByVal _hostVPS As String, ByVal _estWritable As Boolean) As Boolean
        If _connectionStringVPS <> "" AndAlso _hostVPS <> "" Then
            m_MasterConnectionStringPrincipalVPS = _connectionStringVPS
            m_MasterHostPrincipalVPS = _hostVPS
            If _estWritable = True Then
                ' Calling again with a different string replaces the primary field but leaves the
                ' earlier string in the list, so both remain there.
                If m_lstConnectionStringMasterWritable.Contains(_connectionStringVPS) = False Then
                    m_lstConnectionStringMasterWritable.Add(_connectionStringVPS)
                End If
            Else
                If m_lstConnectionStringMasterReadOnly.Contains(_connectionStringVPS) = False Then
                    m_lstConnectionStringMasterReadOnly.Add(_connectionStringVPS)
                End If
            End If
            Return True
        Else
            Return False
        End If


    End Function
    ''' <summary>
    ''' Same rules as DefinitMasterConnectionStringPrincipalVPS, for the secondary slot. The shared
    ''' lists do not record which slot a string came from, so registering one string as both primary
    ''' and secondary leaves a single list entry.
    ''' </summary>
    Public Shared Function DefinitMasterConnectionStringSecondaireVPS(ByVal _connectionStringVPS As String, ByVal _hostVPS As String, ByVal _estWritable As Boolean) As Boolean
        If _connectionStringVPS <> "" AndAlso _hostVPS <> "" Then
            m_MasterConnectionStringSecondaireVPS = _connectionStringVPS
            m_MasterHostSecondaireVPS = _hostVPS
            If _estWritable = True Then
                If m_lstConnectionStringMasterWritable.Contains(_connectionStringVPS) = False Then
                    m_lstConnectionStringMasterWritable.Add(_connectionStringVPS)
                End If
            Else
                If m_lstConnectionStringMasterReadOnly.Contains(_connectionStringVPS) = False Then
                    m_lstConnectionStringMasterReadOnly.Add(_connectionStringVPS)
                End If
            End If
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Tertiary slot, with the same behaviour. A string registered once as writable and once as
    ''' read-only ends up in both lists, because each list checks only itself for duplicates.
    ''' </summary>
    Public Shared Function DefinitMasterConnectionStringTertiaireVPS(ByVal _connectionStringVPS As String, ByVal _hostVPS As String, ByVal _estWritable As Boolean) As Boolean
        If _connectionStringVPS <> "" AndAlso _hostVPS <> "" Then
            m_MasterConnectionStringTertiaireVPS = _connectionStringVPS
            m_MasterHostTertiaireVPS = _hostVPS
            If _estWritable = True Then
                If m_lstConnectionStringMasterWritable.Contains(_connectionStringVPS) = False Then
                    m_lstConnectionStringMasterWritable.Add(_connectionStringVPS)
                End If
            Else
                If m_lstConnectionStringMasterReadOnly.Contains(_connectionStringVPS) = False Then
                    m_lstConnectionStringMasterReadOnly.Add(_connectionStringVPS)
                End If
            End If
            Return True
        Else
            Return False
        End If


    End Function
    ''' <summary>
    ''' Backup slot, with the same checks and list handling. It returns True for a duplicate string
    ''' as well, since the Contains test only decides whether to add it.
    ''' </summary>
    Public Shared Function DefinitMasterConnectionStringSecoursVPS(ByVal _connectionStringVPS As String, ByVal _hostVPS As String, ByVal _estWritable As Boolean) As Boolean
        If _connectionStringVPS <> "" AndAlso _hostVPS <> "" Then
            m_MasterConnectionStringSecoursVPS = _connectionStringVPS
            m_MasterHostSecoursVPS = _hostVPS
            If _estWritable = True Then
                If m_lstConnectionStringMasterWritable.Contains(_connectionStringVPS) = False Then
                    m_lstConnectionStringMasterWritable.Add(_connectionStringVPS)
                End If
            Else
                If m_lstConnectionStringMasterReadOnly.Contains(_connectionStringVPS) = False Then
                    m_lstConnectionStringMasterReadOnly.Add(_connectionStringVPS)
                End If
            End If
            Return True
        Else
            Return False
        End If


    End Function
#End Region
End Class
