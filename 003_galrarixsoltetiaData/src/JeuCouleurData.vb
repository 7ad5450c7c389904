' Reads and writes rows of the `jeu_couleur` table and maps them to and from JeuCouleur objects.
' Each row holds an id plus eight colour slots, and each slot is a code, a label and a stat flag.
' Every public method gets a connection from InitialiseConnectionInXmlFile, builds a command with
' CreateCommande, runs it, and passes the connection to FermeConnection in a Finally block. The
' two getters hand their reader to CreateListObjJeuCouleur or CreateSingleObjJeuCouleur, which
' copy the columns field by field, and Insert calls GetMaxId after its own statement to produce
' its return value. The SQL text, connection, command and reader sit in shared fields marked
' ThreadStatic, so different threads keep separate copies while a nested call on the same thread
' replaces them.
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd

Public Class JeuCouleurData

#Region "Descriptions"
    Private Const m_NomTable As String = "`jeu_couleur`"
    ''' <summary>
    ''' ThreadStatic gives each thread its own copy of this field, so concurrent calls on different
    ''' threads do not overwrite each other's SQL text; calls on the same thread still share it.
    ''' </summary>
    <System.ThreadStatic> Private Shared Sql As String
    ''' <summary>
    ''' Per-thread connection used by every public method; Insert calls GetMaxId, which assigns this
    ''' field again before Insert's Finally block reads it.
    ''' </summary>
    <System.ThreadStatic> Private Shared conn As MySqlConnection
    ''' <summary>
    ''' Per-thread command, rebuilt by CreateCommande at the start of each public method, so no
    ''' parameters carry over from one call to the next.
    ''' </summary>
    <System.ThreadStatic> Private Shared cmd As MySqlCommand
    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand
    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet
    ''' <summary>
    ''' Per-thread reader filled by ExecuteSelectRequete in the two getters and in GetMaxId.
    ''' </summary>
    <System.ThreadStatic> Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader
#End Region

#Region "Declarations"
    Private Shared InfoConn As New InfoConnection
#End Region

#Region "ModuleConnectManager"
    ''' <summary>
    ''' Get the list of JeuCouleur
    ''' </summary>
    Public Shared Function GetJeuCouleurList() As JeuCouleurList
        ' SELECT * with no ORDER BY, so the order of the returned list is whatever order the
        ' server sends and is not fixed by this query.
        Sql = "SELECT * FROM `jeu_couleur`"
        Dim listJeuCouleur As New JeuCouleurList
        Try
            ' Only MySqlException is caught below. Any other exception, such as one raised while
            ' mapping a row, reaches the caller unwrapped, but the Finally block still runs.
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            ' The mapper reads every row before returning, so the reader is fully consumed by the
            ' time CloseDataReader is called.
            listJeuCouleur = CreateListObjJeuCouleur(dr)
            CloseDataReader(dr)
            Return listJeuCouleur

        Catch ex As MySqlException
            ' The wrapping exception carries only the MySQL message text and sets no inner
            ' exception, so callers see a plain Exception and not the original MySqlException
            ' type.
            Throw New Exception("Error get JeuCouleurList to Database: " & ex.Message)
        Finally
            ' Runs on every exit path, whether the method returns the list or throws.
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Get the JeuCouleur by its key
    ''' </summary>
    ''' <param name="_idJeuCouleur">The key of JeuCouleur object</param>
    Public Shared Function GetJeuCouleurByIdJeuCouleur(ByVal _idJeuCouleur As Integer) As JeuCouleur
        ' The id is bound as a parameter, so its value never becomes part of the SQL text.
        Sql = "SELECT * FROM `jeu_couleur` WHERE `id` = @id "
        ' Replaced by the mapped result below.
        Dim JeuCouleur As New JeuCouleur
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' AddWithValue infers the parameter type from the Integer argument.
            cmd.Parameters.AddWithValue("@id", _idJeuCouleur)
            cmd.Parameters("@id").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)
            ' A missing id yields an unfilled JeuCouleur, while a mapping error is rethrown to
            ' the caller.
            JeuCouleur = CreateSingleObjJeuCouleur(dr)
            CloseDataReader(dr)
            Return JeuCouleur

        Catch ex As MySqlException
            ' Wrapped the same way as in GetJeuCouleurList, with the message text only and no
            ' inner exception.
            Throw New Exception("Error getJeuCouleurList to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Create the list of JeuCouleur objects
    ''' </summary>
    ''' <param name="_dr">The data reader that contains the statement</param>
    Private Shared Function CreateListObjJeuCouleur(ByVal _dr As MySqlDataReader) As JeuCouleurList
        ' Shared by both getters through GetJeuCouleurList; a reader of Nothing yields an empty
        ' list, not an error.
        Try
            Dim listJeuCouleur As New JeuCouleurList
            If _dr Is Nothing = False Then
                ' Read advances one row per pass and returns False after the last row, so an empty
                ' result gives an empty list.
                While _dr.Read()

                    ' A new object is created for each row, so every list entry is a separate
                    ' instance and later rows cannot overwrite earlier ones.
                    Dim JeuCouleur As New JeuCouleur

                    ' The id is read without a DBNull check, so a NULL id would throw and end the
                    ' whole mapping.
                    JeuCouleur.Id = _dr.GetInt32("id")
                    ' Each code and label column is tested against DBNull first because GetString
                    ' throws on NULL; a NULL column becomes Nothing on the object instead.
                    If (_dr.Item("code_coul1") IsNot DBNull.Value) Then
                        JeuCouleur.Couleur1 = _dr.GetString("code_coul1")
                    Else
                        JeuCouleur.Couleur1 = Nothing
                    End If
                    If (_dr.Item("lib_coul1") IsNot DBNull.Value) Then
                        JeuCouleur.LibelleCouleur1 = _dr.GetString("lib_coul1")
                    Else
                        JeuCouleur.LibelleCouleur1 = Nothing
                    End If
                    ' The stat columns are read without a DBNull check, so a NULL there throws.
                    ' The Catch below then rethrows that error to the caller. The same holds
                    ' for the other seven stat columns.
                    JeuCouleur.PrendreCoul1DansStatistic = _dr.GetBoolean("stat_coul1")
                    ' Slots two to eight repeat the slot-one pattern exactly: code and label
                    ' guarded against DBNull, and the stat flag read directly with GetBoolean.
                    If (_dr.Item("code_coul2") IsNot DBNull.Value) Then
                        JeuCouleur.Couleur2 = _dr.GetString("code_coul2")
                    Else
                        JeuCouleur.Couleur2 = Nothing
                    End If
                    If (_dr.Item("lib_coul2") IsNot DBNull.Value) Then
                        JeuCouleur.LibelleCouleur2 = _dr.GetString("lib_coul2")
                    Else
                        JeuCouleur.LibelleCouleur2 = Nothing
                    End If
                    ' GetBoolean converts the stored stat value to a Boolean. For example, a
                    ' stored 1 becomes True and a stored 0 becomes False.
                    JeuCouleur.PrendreCoul2DansStatistic = _dr.GetBoolean("stat_coul2")
                    If (_dr.Item("code_coul3") IsNot DBNull.Value) Then
                        JeuCouleur.Couleur3 = _dr.GetString("code_coul3")
                    Else
                        JeuCouleur.Couleur3 = Nothing
                    End If
                    If (_dr.Item("lib_coul3") IsNot DBNull.Value) Then
                        JeuCouleur.LibelleCouleur3 = _dr.GetString("lib_coul3")
                    Else
                        JeuCouleur.LibelleCouleur3 = Nothing
                    End If
                    JeuCouleur.PrendreCoul3DansStatistic = _dr.GetBoolean("stat_coul3")
                    If (_dr.Item("code_coul4") IsNot DBNull.Value) Then
                        JeuCouleur.Couleur4 = _dr.GetString("code_coul4")
                    Else
                        JeuCouleur.Couleur4 = Nothing
                    End If
                    If (_dr.Item("lib_coul4") IsNot DBNull.Value) Then
                        JeuCouleur.LibelleCouleur4 = _dr.GetString("lib_coul4")
                    Else
                        JeuCouleur.LibelleCouleur4 = Nothing
                    End If
                    JeuCouleur.PrendreCoul4DansStatistic = _dr.GetBoolean("stat_coul4")
                    If (_dr.Item("code_coul5") IsNot DBNull.Value) Then
                        JeuCouleur.Couleur5 = _dr.GetString("code_coul5")
                    Else
                        JeuCouleur.Couleur5 = Nothing
                    End If
                    If (_dr.Item("lib_coul5") IsNot DBNull.Value) Then
                        JeuCouleur.LibelleCouleur5 = _dr.GetString("lib_coul5")
                    Else
                        JeuCouleur.LibelleCouleur5 = Nothing
                    End If
                    ' Slot five follows the same code, label and stat order as the table's column
                    ' layout used by Insert.
                    JeuCouleur.PrendreCoul5DansStatistic = _dr.GetBoolean("stat_coul5")
                    If (_dr.Item("code_coul6") IsNot DBNull.Value) Then
                        JeuCouleur.Couleur6 = _dr.GetString("code_coul6")
                    Else
                        JeuCouleur.Couleur6 = Nothing
                    End If
                    If (_dr.Item("lib_coul6") IsNot DBNull.Value) Then
                        JeuCouleur.LibelleCouleur6 = _dr.GetString("lib_coul6")
                    Else
                        JeuCouleur.LibelleCouleur6 = Nothing
                    End If
                    JeuCouleur.PrendreCoul6DansStatistic = _dr.GetBoolean("stat_coul6")
                    If (_dr.Item("code_coul7") IsNot DBNull.Value) Then
                        JeuCouleur.Couleur7 = _dr.GetString("code_coul7")
                    Else
                        JeuCouleur.Couleur7 = Nothing
                    End If
                    If (_dr.Item("lib_coul7") IsNot DBNull.Value) Then
                        JeuCouleur.LibelleCouleur7 = _dr.GetString("lib_coul7")
                    Else
                        JeuCouleur.LibelleCouleur7 = Nothing
                    End If
                    JeuCouleur.PrendreCoul7DansStatistic = _dr.GetBoolean("stat_coul7")
                    If (_dr.Item("code_coul8") IsNot DBNull.Value) Then
                        JeuCouleur.Couleur8 = _dr.GetString("code_coul8")
                    Else
                        JeuCouleur.Couleur8 = Nothing
                    End If
                    If (_dr.Item("lib_coul8") IsNot DBNull.Value) Then
                        JeuCouleur.LibelleCouleur8 = _dr.GetString("lib_coul8")
                    Else
                        JeuCouleur.LibelleCouleur8 = Nothing
                    End If
                    ' The eighth stat flag is the last column, so after this line the object
                    ' carries all 25 mapped values.
                    JeuCouleur.PrendreCoul8DansStatistic = _dr.GetBoolean("stat_coul8")

                    ' The object is added only after all 25 columns have been read. A throw
                    ' partway through a row leaves that row out, and the exception then ends the
                    ' call.
                    listJeuCouleur.Add(JeuCouleur)
                End While
            End If
            ' Reached both when the reader was Nothing and when every row mapped without error.
            Return listJeuCouleur

        Catch ex As Exception
            ' Throw with no argument rethrows the same exception and keeps its original stack
            ' trace.
            Throw

        End Try
    End Function

    ''' <summary>
    ''' Create the objet JeuCouleur
    ''' </summary>
    ''' <param name="_dr">The data reader that contains the statement</param>
    Private Shared Function CreateSingleObjJeuCouleur(ByVal _dr As MySqlDataReader) As JeuCouleur
        ' Used only by GetJeuCouleurByIdJeuCouleur. Unlike the list mapper, it fills one object
        ' that is reused on every row.
        Try
            ' Created before any row is read, so an empty result returns this object with all
            ' fields at their defaults (Id 0, strings Nothing, flags False).
            Dim JeuCouleur As New JeuCouleur
            If _dr Is Nothing = False Then
                ' Every row read overwrites the same object, so if several rows came back the last
                ' one read would win. With the WHERE on id, at most one row is expected.
                While _dr.Read()
                    ' Reads Id without a DBNull check, the same as the list mapper.
                    JeuCouleur.Id = _dr.GetInt32("id")
                    If (_dr.Item("code_coul1") IsNot DBNull.Value) Then
                        JeuCouleur.Couleur1 = _dr.GetString("code_coul1")
                    Else
                        JeuCouleur.Couleur1 = Nothing
                    End If
                    If (_dr.Item("lib_coul1") IsNot DBNull.Value) Then
                        JeuCouleur.LibelleCouleur1 = _dr.GetString("lib_coul1")
                    Else
                        JeuCouleur.LibelleCouleur1 = Nothing
                    End If
                    ' As in the list mapper, a NULL stat column throws here and the exception goes
                    ' to the caller through the Throw below.
                    JeuCouleur.PrendreCoul1DansStatistic = _dr.GetBoolean("stat_coul1")
                    If (_dr.Item("code_coul2") IsNot DBNull.Value) Then
                        JeuCouleur.Couleur2 = _dr.GetString("code_coul2")
                    Else
                        JeuCouleur.Couleur2 = Nothing
                    End If
                    If (_dr.Item("lib_coul2") IsNot DBNull.Value) Then
                        JeuCouleur.LibelleCouleur2 = _dr.GetString("lib_coul2")
                    Else
                        JeuCouleur.LibelleCouleur2 = Nothing
                    End If
                    JeuCouleur.PrendreCoul2DansStatistic = _dr.GetBoolean("stat_coul2")
                    If (_dr.Item("code_coul3") IsNot DBNull.Value) Then
                        JeuCouleur.Couleur3 = _dr.GetString("code_coul3")
                    Else
                        JeuCouleur.Couleur3 = Nothing
                    End If
                    If (_dr.Item("lib_coul3") IsNot DBNull.Value) Then
                        JeuCouleur.LibelleCouleur3 = _dr.GetString("lib_coul3")
                    Else
                        JeuCouleur.LibelleCouleur3 = Nothing
                    End If
                    JeuCouleur.PrendreCoul3DansStatistic = _dr.GetBoolean("stat_coul3")
                    If (_dr.Item("code_coul4") IsNot DBNull.Value) Then
                        JeuCouleur.Couleur4 = _dr.GetString("code_coul4")
                    Else
                        JeuCouleur.Couleur4 = Nothing
                    End If
                    If (_dr.Item("lib_coul4") IsNot DBNull.Value) Then
                        JeuCouleur.LibelleCouleur4 = _dr.GetString("lib_coul4")
                    Else
                        JeuCouleur.LibelleCouleur4 = Nothing
                    End If
                    JeuCouleur.PrendreCoul4DansStatistic = _dr.GetBoolean("stat_coul4")
                    If (_dr.Item("code_coul5") IsNot DBNull.Value) Then
                        JeuCouleur.Couleur5 = _dr.GetString("code_coul5")
                    Else
                        JeuCouleur.Couleur5 = Nothing
                    End If
                    If (_dr.Item("lib_coul5") IsNot DBNull.Value) Then
                        JeuCouleur.LibelleCouleur5 = _dr.GetString("lib_coul5")
                    Else
                        JeuCouleur.LibelleCouleur5 = Nothing
                    End If
                    JeuCouleur.PrendreCoul5DansStatistic = _dr.GetBoolean("stat_coul5")
                    If (_dr.Item("code_coul6") IsNot DBNull.Value) Then
                        JeuCouleur.Couleur6 = _dr.GetString("code_coul6")
                    Else
                        JeuCouleur.Couleur6 = Nothing
                    End If
                    If (_dr.Item("lib_coul6") IsNot DBNull.Value) Then
                        JeuCouleur.LibelleCouleur6 = _dr.GetString("lib_coul6")
                    Else
                        JeuCouleur.LibelleCouleur6 = Nothing
                    End If
                    JeuCouleur.PrendreCoul6DansStatistic = _dr.GetBoolean("stat_coul6")
                    If (_dr.Item("code_coul7") IsNot DBNull.Value) Then
                        JeuCouleur.Couleur7 = _dr.GetString("code_coul7")
                    Else
                        JeuCouleur.Couleur7 = Nothing
                    End If
                    If (_dr.Item("lib_coul7") IsNot DBNull.Value) Then
                        JeuCouleur.LibelleCouleur7 = _dr.GetString("lib_coul7")
                    Else
                        JeuCouleur.LibelleCouleur7 = Nothing
                    End If
                    JeuCouleur.PrendreCoul7DansStatistic = _dr.GetBoolean("stat_coul7")
                    If (_dr.Item("code_coul8") IsNot DBNull.Value) Then
                        JeuCouleur.Couleur8 = _dr.GetString("code_coul8")
                    Else
                        JeuCouleur.Couleur8 = Nothing
                    End If
                    If (_dr.Item("lib_coul8") IsNot DBNull.Value) Then
                        JeuCouleur.LibelleCouleur8 = _dr.GetString("lib_coul8")
                    Else
                        JeuCouleur.LibelleCouleur8 = Nothing
                    End If
                    ' The last of the 25 columns; the loop then calls Read again, which returns
                    ' False for a single-row result.
                    JeuCouleur.PrendreCoul8DansStatistic = _dr.GetBoolean("stat_coul8")
                End While
            End If
            ' The caller gets the filled object or the default one; it has no flag to tell a
            ' missing id from a stored row. Checking Id is one way, but only when 0 is never a
            ' stored id.
            Return JeuCouleur

        Catch ex As Exception
            Throw

        End Try
    End Function

    ''' <summary>
    ''' In database, insert a new value.
    ''' </summary>
    ''' <param name="value">The object to insert.</param>
    ''' <returns>The max id after insertion.</returns>
    Public Shared Function Insert(ByVal value As JeuCouleur) As Integer
        ' The VALUES list has no column names, so its 25 placeholders must match the table's
        ' column order: id, then code, label and stat for each slot from 1 to 8.
        Sql = "INSERT INTO `jeu_couleur` VALUES (@id,@code_coul1,@lib_coul1,@stat_coul1,@code_coul2,@lib_coul2,@stat_coul2,@code_coul3,@lib_coul3,@stat_coul3,@code_coul4,@lib_coul4,@stat_coul4,@code_coul5,@lib_coul5,@stat_coul5,@code_coul6,@lib_coul6,@stat_coul6,@code_coul7,@lib_coul7,@stat_coul7,@code_coul8,@lib_coul8,@stat_coul8)"
        Try
            ' Shares the thread's conn field with GetMaxId, which is called later in this same Try
            ' block.
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)
            ' value.Id is sent as given and is not changed before the statement runs; what is
            ' stored for it depends on the table definition.
            cmd.Parameters.AddWithValue("@id", value.Id)
            cmd.Parameters("@id").Direction = ParameterDirection.Input
            ' A Couleur or LibelleCouleur left as Nothing is passed to AddWithValue as is. The
            ' read side turns NULL columns into Nothing, so objects read back from the table can
            ' be inserted unchanged.
            cmd.Parameters.AddWithValue("@code_coul1", value.Couleur1)
            cmd.Parameters("@code_coul1").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@lib_coul1", value.LibelleCouleur1)
            cmd.Parameters("@lib_coul1").Direction = ParameterDirection.Input
            ' Each Boolean flag is bound directly, so it goes to the stat column of the same slot.
            cmd.Parameters.AddWithValue("@stat_coul1", value.PrendreCoul1DansStatistic)
            cmd.Parameters("@stat_coul1").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@code_coul2", value.Couleur2)
            cmd.Parameters("@code_coul2").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@lib_coul2", value.LibelleCouleur2)
            cmd.Parameters("@lib_coul2").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@stat_coul2", value.PrendreCoul2DansStatistic)
            cmd.Parameters("@stat_coul2").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@code_coul3", value.Couleur3)
            cmd.Parameters("@code_coul3").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@lib_coul3", value.LibelleCouleur3)
            cmd.Parameters("@lib_coul3").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@stat_coul3", value.PrendreCoul3DansStatistic)
            cmd.Parameters("@stat_coul3").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@code_coul4", value.Couleur4)
            cmd.Parameters("@code_coul4").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@lib_coul4", value.LibelleCouleur4)
            cmd.Parameters("@lib_coul4").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@stat_coul4", value.PrendreCoul4DansStatistic)
            cmd.Parameters("@stat_coul4").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@code_coul5", value.Couleur5)
            cmd.Parameters("@code_coul5").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@lib_coul5", value.LibelleCouleur5)
            cmd.Parameters("@lib_coul5").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@stat_coul5", value.PrendreCoul5DansStatistic)
            cmd.Parameters("@stat_coul5").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@code_coul6", value.Couleur6)
            cmd.Parameters("@code_coul6").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@lib_coul6", value.LibelleCouleur6)
            cmd.Parameters("@lib_coul6").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@stat_coul6", value.PrendreCoul6DansStatistic)
            cmd.Parameters("@stat_coul6").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@code_coul7", value.Couleur7)
            cmd.Parameters("@code_coul7").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@lib_coul7", value.LibelleCouleur7)
            cmd.Parameters("@lib_coul7").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@stat_coul7", value.PrendreCoul7DansStatistic)
            cmd.Parameters("@stat_coul7").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@code_coul8", value.Couleur8)
            cmd.Parameters("@code_coul8").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@lib_coul8", value.LibelleCouleur8)
            cmd.Parameters("@lib_coul8").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@stat_coul8", value.PrendreCoul8DansStatistic)
            cmd.Parameters("@stat_coul8").Direction = ParameterDirection.Input

            ' The number of affected rows is discarded; a failed insert reaches the Catch as a
            ' MySqlException instead.
            cmd.ExecuteNonQuery()
            ' FermeConnection receives this connection before GetMaxId opens its own, so the next
            ' line does not reuse this one.
            FermeConnection(conn)
            ' GetMaxId returns the largest id in the table at that moment, not necessarily this
            ' row's id. For example, with ids 3 and 7 already stored, inserting a row with id 5
            ' sets value.Id to 7. The caller's object is changed in place.
            value.Id = GetMaxId()
            ' The return value equals the Id now stored on the caller's object.
            Return value.Id

        Catch ex As MySqlException
            ' Also covers a MySqlException raised inside GetMaxId, since GetMaxId wraps its own
            ' errors in a plain Exception that is not caught here.
            Throw New Exception("Error request inserting to Database: " & ex.Message)
        Finally
            ' By this point GetMaxId has replaced the shared conn field with its own connection,
            ' so this call receives that connection, not the one opened at the start of Insert.
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' In database, update an existing value by is primary key.
    ''' </summary>
    ''' <param name="value">The object to update.</param>
    ''' <returns>The count of lines that have been updated (normally 1)</returns>
    Public Shared Function Update(ByVal value As JeuCouleur) As Integer
        ' Every one of the 24 non-id columns is rewritten from value, so the object must carry all
        ' its current fields, not just the changed ones; only `id` selects the row.
        Sql = "UPDATE `jeu_couleur` SET `code_coul1` = @code_coul1,`lib_coul1` = @lib_coul1,`stat_coul1` = @stat_coul1, `code_coul2` = @code_coul2,`lib_coul2` = @lib_coul2,`stat_coul2` = @stat_coul2, `code_coul3` = @code_coul3,`lib_coul3` = @lib_coul3,`stat_coul3` = @stat_coul3, `code_coul4` = @code_coul4,`lib_coul4` = @lib_coul4,`stat_coul4` = @stat_coul4, `code_coul5` = @code_coul5,`lib_coul5` = @lib_coul5,`stat_coul5` = @stat_coul5, `code_coul6` = @code_coul6,`lib_coul6` = @lib_coul6,`stat_coul6` = @stat_coul6, `code_coul7` = @code_coul7,`lib_coul7` = @lib_coul7,`stat_coul7` = @stat_coul7, `code_coul8` = @code_coul8,`lib_coul8` = @lib_coul8,`stat_coul8` = @stat_coul8  WHERE `id` = @id"
        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)
            ' @id is added first although it appears last in the SQL. The parameters are matched
            ' by name, so the order of the Add calls does not matter.
            cmd.Parameters.AddWithValue("@id", value.Id)
            cmd.Parameters("@id").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@code_coul1", value.Couleur1)
            cmd.Parameters("@code_coul1").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@lib_coul1", value.LibelleCouleur1)
            cmd.Parameters("@lib_coul1").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@stat_coul1", value.PrendreCoul1DansStatistic)
            cmd.Parameters("@stat_coul1").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@code_coul2", value.Couleur2)
            cmd.Parameters("@code_coul2").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@lib_coul2", value.LibelleCouleur2)
            cmd.Parameters("@lib_coul2").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@stat_coul2", value.PrendreCoul2DansStatistic)
            cmd.Parameters("@stat_coul2").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@code_coul3", value.Couleur3)
            cmd.Parameters("@code_coul3").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@lib_coul3", value.LibelleCouleur3)
            cmd.Parameters("@lib_coul3").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@stat_coul3", value.PrendreCoul3DansStatistic)
            cmd.Parameters("@stat_coul3").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@code_coul4", value.Couleur4)
            cmd.Parameters("@code_coul4").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@lib_coul4", value.LibelleCouleur4)
            cmd.Parameters("@lib_coul4").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@stat_coul4", value.PrendreCoul4DansStatistic)
            cmd.Parameters("@stat_coul4").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@code_coul5", value.Couleur5)
            cmd.Parameters("@code_coul5").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@lib_coul5", value.LibelleCouleur5)
            cmd.Parameters("@lib_coul5").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@stat_coul5", value.PrendreCoul5DansStatistic)
            cmd.Parameters("@stat_coul5").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@code_coul6", value.Couleur6)
            cmd.Parameters("@code_coul6").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@lib_coul6", value.LibelleCouleur6)
            cmd.Parameters("@lib_coul6").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@stat_coul6", value.PrendreCoul6DansStatistic)
            cmd.Parameters("@stat_coul6").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@code_coul7", value.Couleur7)
            cmd.Parameters("@code_coul7").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@lib_coul7", value.LibelleCouleur7)
            cmd.Parameters("@lib_coul7").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@stat_coul7", value.PrendreCoul7DansStatistic)
            cmd.Parameters("@stat_coul7").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@code_coul8", value.Couleur8)
            cmd.Parameters("@code_coul8").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@lib_coul8", value.LibelleCouleur8)
            cmd.Parameters("@lib_coul8").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@stat_coul8", value.PrendreCoul8DansStatistic)
            cmd.Parameters("@stat_coul8").Direction = ParameterDirection.Input

            ' ExecuteNonQuery's count is returned directly. An id with no matching row gives 0 and
            ' raises no error, so callers must check the result to detect that case.
            Return cmd.ExecuteNonQuery()

        Catch ex As MySqlException
            ' Unlike the getters, this uses ex.ToString(), so the message includes the MySQL
            ' exception type and stack trace, not just its text.
            Throw New Exception("Error request update to Database: " & ex.ToString())
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' In database, delete an existing value by is primary key.
    ''' </summary>
    ''' <param name="value">The ovjet to delete.</param>
    ''' <returns>The count of lines that have been deleted (normally 1).</returns>
    Public Shared Function Delete(ByVal value As JeuCouleur) As Integer
        ' Held in a local variable, not the shared Sql field. Only value.Id is used, so the other
        ' fields of the object have no effect on the delete.
        Dim sqlDelete As String = "DELETE FROM `jeu_couleur` WHERE `id` = @id "

        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, sqlDelete)
            ' A value of Nothing throws here when value.Id is read. That exception is not a
            ' MySqlException, so it passes the Catch unwrapped, but the Finally still runs.
            cmd.Parameters.AddWithValue("@id", value.Id)
            cmd.Parameters("@id").Direction = ParameterDirection.Input

            ' Returns 0 when no row has that id, for example when a JeuCouleur is deleted twice.
            Return cmd.ExecuteNonQuery()

        Catch ex As MySqlException
            ' Wrapped with ex.ToString(), the same as Update.
            Throw New Exception("Error request delete to Database: " & ex.ToString())
        Finally
            FermeConnection(conn)
        End Try
    End Function


    ''' <summary>
    ''' Get the max ID of the table object
    ''' </summary>
    Public Shared Function GetMaxId() As Integer
        Dim maxId As Integer
        ' The MAX_ID alias lets the reader look the column up by name below.
        Dim msql As String = "SELECT MAX(`id`) AS MAX_ID FROM `jeu_couleur`"
        Try
            ' Also called from inside Insert, so this assignment replaces the shared conn field
            ' that Insert's own Finally block later reads.
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, msql)
            dr = ExecuteSelectRequete(cmd)
            ' The aggregate returns a single row, so the loop body runs at most once. maxId keeps
            ' its default of 0 if no row is read or the maximum is NULL.
            While (dr.Read())
                ' IsDBNull is checked first because GetInt32 throws on NULL. For example, with ids
                ' 2, 5 and 9 the result is 9, while an empty table yields NULL and leaves maxId at
                ' 0.
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then maxId = dr.GetInt32("MAX_ID")
            End While
            Return maxId

        Catch ex As MySqlException
            ' Wrapped with ex.ToString(). Inside Insert, this plain Exception is not caught by
            ' Insert's MySqlException handler and reaches Insert's caller as is.
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString())
        Finally
            ' Runs whether or not the maximum was read, including when Insert is the caller.
            FermeConnection(conn)
        End Try
    End Function

#End Region

End Class
