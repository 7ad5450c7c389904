' Reads, lists, inserts, updates and deletes rows of the fact2018_exercice table, mapping each row
' to an ExerciceComptable. Every public method opens a connection with
' InitialiseConnectionInXmlFile and closes it in its Finally block with FermeConnection. The
' methods reuse the class-level Sql, conn, cmd and dr rather than locals, so calls on the class
' share that state. The list query builds its WHERE clause through
' GetSqlConditionsExerciceComptable and AddCondition, and the insert reads back the new key over
' the still-open connection. Only MySqlException is rewrapped as a plain Exception; other errors
' pass through unchanged.
Imports galrarix.soltetia.Data
Imports System.Data
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports System.Text

Partial Public Class Facture2018Data

#Region "Request Exercice comptable"

    ''' <summary>
    ''' Binds the id, runs the select and maps the reader through CreateSingleObjExerciceComptable;
    ''' a MySqlException is rethrown keeping only its message.
    ''' </summary>
    Public Shared Function GetExerciceComptableById(_id As Integer) As ExerciceComptable
        Sql = "SELECT * FROM `fact2018_exercice` WHERE `ID` = @ID "
        Dim value As New ExerciceComptable
        Try

            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID", _id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)

            ' When no row matches, this is an ExerciceComptable with default fields (Id 0), not
            ' Nothing; a failed row read is passed on.
            value = CreateSingleObjExerciceComptable(dr)
            CloseDataReader(dr)

        Catch ex As MySqlException
            Throw New Exception("Error GetExerciceComptableById() to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try

        Return value
    End Function

    ''' <summary>
    ''' The SQL text comes from the filter, but all five parameters are bound afterwards whatever
    ''' conditions were added, so the text and the bindings never have to be kept in step.
    ''' </summary>
    Public Shared Function GetExerciceComptableListByFiltre(_filtre As ExerciceComptableFiltre) As ExerciceComptableList
        Sql = "SELECT * FROM `fact2018_exercice`"
        Sql &= GetSqlConditionsExerciceComptable(_filtre)
        Dim lstOfExerciceComptable As New ExerciceComptableList

        Try

            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID", _filtre.Id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_SAISIE", _filtre.DateDeSaisie)
            cmd.Parameters("@DATE_SAISIE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_DEBUT", _filtre.DateDebut)
            cmd.Parameters("@DATE_DEBUT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_FIN", _filtre.DateFin)
            cmd.Parameters("@DATE_FIN").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@EST_COURANT", _filtre.EstExerciceCourant)
            cmd.Parameters("@EST_COURANT").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)

            lstOfExerciceComptable = CreateListObjExerciceComptable(dr)
            CloseDataReader(dr)

        Catch ex As MySqlException
            Throw New Exception("Error GetExerciceComptableListByFiltre to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try

        Return lstOfExerciceComptable
    End Function

    ''' <summary>
    ''' Builds one new object per row, so the list keeps the query's row order; a Nothing reader
    ''' gives an empty list. LIBELLE, DATE_DEBUT and DATE_FIN are checked for DBNull, while ID and
    ''' EST_COURANT are read directly.
    ''' </summary>
    Private Shared Function CreateListObjExerciceComptable(_dr As MySqlDataReader) As ExerciceComptableList
        Try

            Dim lst As New ExerciceComptableList
            Dim obj As ExerciceComptable

            If Not _dr Is Nothing Then

                While _dr.Read
                    obj = New ExerciceComptable
                    obj.Id = _dr.GetInt32("ID")
                    If Not _dr("LIBELLE") Is DBNull.Value Then
                        obj.Libelle = _dr.GetString("LIBELLE")
                    Else
                        ' Nothing gives the property type's default value; for a reference type
                        ' that is a null reference.
                        obj.Libelle = Nothing
                    End If
                    If Not _dr("DATE_DEBUT") Is DBNull.Value Then
                        obj.DateDebut = _dr.GetDateTime("DATE_DEBUT")
                    Else
                        obj.DateDebut = Nothing
                    End If
                    If Not _dr("DATE_FIN") Is DBNull.Value Then
                        obj.DateFin = _dr.GetDateTime("DATE_FIN")
                    Else
                        obj.DateFin = Nothing
                    End If

                    obj.EstExerciceCourant = _dr.GetBoolean("EST_COURANT")

                    lst.Add(obj)
                End While

            End If

            Return lst

        Catch ex As Exception
            ' Any read or conversion error, such as a NULL in EST_COURANT reaching GetBoolean,
            ' is passed on to the caller instead of a partial result.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads every row into the same object, so if several rows come back the last one's values
    ''' win.
    ''' </summary>
    Private Shared Function CreateSingleObjExerciceComptable(_dr As MySqlDataReader) As ExerciceComptable
        Try

            Dim obj As New ExerciceComptable

            If Not _dr Is Nothing Then

                While _dr.Read

                    obj.Id = _dr.GetInt32("ID")
                    If Not _dr("LIBELLE") Is DBNull.Value Then
                        obj.Libelle = _dr.GetString("LIBELLE")
                    Else
                        obj.Libelle = Nothing
                    End If
                    If Not _dr("DATE_DEBUT") Is DBNull.Value Then
                        obj.DateDebut = _dr.GetDateTime("DATE_DEBUT")
                    Else
                        obj.DateDebut = Nothing
                    End If
                    If Not _dr("DATE_FIN") Is DBNull.Value Then
                        obj.DateFin = _dr.GetDateTime("DATE_FIN")
                    Else
                        obj.DateFin = Nothing
                    End If

                    obj.EstExerciceCourant = _dr.GetBoolean("EST_COURANT")

                End While

            End If

            Return obj

        Catch ex As Exception
            ' Same rule as the list version: any read error is passed on.
            Throw
        End Try
    End Function

    Public Shared Function GetSqlConditionsExerciceComptable(_filtre As ExerciceComptableFiltre) As String

        If _filtre.HasRestriction() Then

            Dim sqlBuilder As New StringBuilder

            If (_filtre.HasRestrictionById()) Then AddCondition(sqlBuilder, " `ID` = @ID ")

            ' Keeps exercices whose date range contains the entry date, bounds included.
            If (_filtre.HasRestrictionByDateDeSaisie()) Then AddCondition(sqlBuilder, " (`DATE_DEBUT` <= @DATE_SAISIE AND `DATE_FIN` >= @DATE_SAISIE ) ")
            ' Keeps exercices lying wholly inside the requested range, bounds included.
            If (_filtre.HasRestrictionByDateDebutAndDateFin()) Then AddCondition(sqlBuilder, " (`DATE_DEBUT` >= @DATE_DEBUT AND `DATE_FIN` <= @DATE_FIN ) ")
            If (_filtre.HasRestrictionByEstExerciceCourant()) Then AddCondition(sqlBuilder, " `EST_COURANT` = @EST_COURANT ")

            Return sqlBuilder.ToString()

        Else
            Return String.Empty
        End If

    End Function

    ''' <summary>
    ''' The VALUES list has no column names, so it relies on the table's columns being in the order
    ''' ID, LIBELLE, DATE_DEBUT, DATE_FIN, EST_COURANT. The new key is written into value.Id as well
    ''' as returned.
    ''' </summary>
    Public Shared Function InsertExerciceComptable(value As ExerciceComptable) As Integer
        Sql = "INSERT INTO `fact2018_exercice` VALUES (@ID,@LIBELLE,@DATE_DEBUT,@DATE_FIN,@EST_COURANT)"

        Try

            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID", Nothing)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_DEBUT", value.DateDebut)
            cmd.Parameters("@DATE_DEBUT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_FIN", value.DateFin)
            cmd.Parameters("@DATE_FIN").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@EST_COURANT", value.EstExerciceCourant)
            cmd.Parameters("@EST_COURANT").Direction = ParameterDirection.Input

            cmd.ExecuteNonQuery()

            ' Must run before the Finally closes conn, because LAST_INSERT_ID reports the last
            ' insert made on that same connection.
            value.Id = GetLastInsertExerciceComptableId(conn)

            Return value.Id

        Catch ex As MySqlException
            Throw New Exception("Error request Insertjournal to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try


    End Function

    ''' <summary>
    ''' Returns the affected-row count from ExecuteNonQuery, so 0 means no row has value.Id. Its
    ''' error message uses ex.ToString, which carries the full exception text rather than only the
    ''' message.
    ''' </summary>
    Public Shared Function UpdateExerciceComptable(value As ExerciceComptable) As Integer
        Sql = "UPDATE `fact2018_exercice` SET `LIBELLE` = @LIBELLE,`DATE_DEBUT` = @DATE_DEBUT,`DATE_FIN` = @DATE_FIN,`EST_COURANT` = @EST_COURANT WHERE `ID` = @ID"

        Try

            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID", value.Id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_DEBUT", value.DateDebut)
            cmd.Parameters("@DATE_DEBUT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_FIN", value.DateFin)
            cmd.Parameters("@DATE_FIN").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@EST_COURANT", value.EstExerciceCourant)
            cmd.Parameters("@EST_COURANT").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery()

        Catch ex As MySqlException
            Throw New Exception("Error request UpdateExerciceComptable to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Returns the number of rows deleted, 0 when no row has that id.
    ''' </summary>
    Public Shared Function DeleteExerciceComptableById(_id As Integer) As Integer
        Dim deleteSql As String = "DELETE FROM `fact2018_exercice` WHERE `ID` = @ID "

        Try

            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, deleteSql)

            cmd.Parameters.AddWithValue("@ID", _id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery()

        Catch ex As MySqlException
            Throw New Exception("Error request delete Exercice Comptable Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Returns 0 when _conn is Nothing. The FROM clause yields one row per table row, each holding
    ''' the same LAST_INSERT_ID value, so the loop's last assignment gives that value.
    ''' </summary>
    Public Shared Function GetLastInsertExerciceComptableId(_conn As MySqlConnection) As Integer
        Dim lastIdSql As String

        Dim result As Integer

        lastIdSql = "SELECT LAST_INSERT_ID() AS LAST_ID FROM `fact2018_exercice`"


        Try

            If Not _conn Is Nothing Then
                cmd = CreateCommande(_conn, lastIdSql)

                dr = ExecuteSelectRequete(cmd)

                While dr.Read
                    result = dr.GetInt32("LAST_ID")
                End While
            End If

            Return result

        Catch ex As MySqlException
            Throw New Exception("Error request GetLastInsertExerciceComptableId to Database: " & ex.ToString)
        Finally
            ' Closes the class-level conn, not the _conn argument; from InsertExerciceComptable
            ' both are the same connection, which that method's Finally then closes again.
            FermeConnection(conn)
        End Try

    End Function

#End Region

#Region "Function Utils"

    ''' <summary>
    ''' The first condition is prefixed with WHERE and each later one with AND, judged only by
    ''' whether the builder is still empty. The same builder is returned, so calls can be chained.
    ''' Example: adding A and then B gives " WHERE A AND B".
    ''' </summary>
    Private Shared Function AddCondition(ByVal sqlBuilder As StringBuilder, ByVal condition As String) As StringBuilder
        If (sqlBuilder.Length > 0) Then
            sqlBuilder.Append(" AND " & condition)
        Else
            sqlBuilder.Append(" WHERE " & condition)
        End If
        Return sqlBuilder
    End Function

    ''' <summary>
    ''' Joins the numbers with commas and no trailing comma: {3, 7, 12} gives "3,7,12". A Nothing or
    ''' empty list gives "". The result is typed Object but is always a String.
    ''' </summary>
    Private Shared Function ConvertiListShortToString(_readOnlyListOfShort As List(Of Integer)) As Object
        Dim str As String = ""
        If Not _readOnlyListOfShort Is Nothing Then
            If _readOnlyListOfShort.Count > 0 Then
                Dim i As Integer = 1
                For Each id As Integer In _readOnlyListOfShort
                    str &= CStr(id)
                    If i < _readOnlyListOfShort.Count Then str &= ","
                    i += 1
                Next
            End If
        End If
        Return str
    End Function

    ''' <summary>
    ''' Parses a comma-separated string into the given list. The list is appended to, not cleared. A
    ''' Nothing list, a Nothing string or "" leaves the list unchanged.
    ''' </summary>
    Private Shared Sub RempliListShortFromString(_str As String, _readOnlyListOfShort As List(Of Integer))
        If Not _readOnlyListOfShort Is Nothing Then

            If Not _str Is Nothing Then

                If _str <> "" Then
                    Dim tabStr As String() = _str.Split(","c)
                    For Each id As String In tabStr
                        ' Integer.Parse throws on any piece that is not a whole number, for
                        ' example the empty piece in "3,,7", and the numbers added before the
                        ' failure stay in the list.
                        _readOnlyListOfShort.Add(Integer.Parse(id))
                    Next
                End If
            End If
        End If
    End Sub

#End Region


End Class
