Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd
Imports System.Windows.Forms
Imports System.Text

''' <summary>
''' Data access for invoice headers (`fact_entete`) and, when deleting, their lines (`fact_ligne`).
''' It uses the same per-thread shared-field pattern as AccessoireData.
''' </summary>
Public Class FactEnteteData
    ''' <summary>
    ''' Backtick-quoted names of the header table and its line table, in MySQL identifier quoting.
    ''' </summary>
    Const m_NomTable As String = "`fact_entete`"
    Const m_NomTable1 As String = "`fact_ligne`"
    ''' <summary>
    ''' The ThreadStatic attribute gives each thread its own copy of the SQL text, connection,
    ''' command and reader. Every public method reassigns these before use, so calls on one thread
    ''' never read another thread's command.
    ''' </summary>
    <System.ThreadStatic> Private Shared Sql As String
    <System.ThreadStatic> Shared conn As MySqlConnection
    <System.ThreadStatic> Shared cmd As MySqlCommand
    ''' <summary>
    ''' These shared fields have no ThreadStatic attribute, so a single copy of each is shared by
    ''' all threads.
    ''' </summary>
    Private Shared sql2 As String
    Shared conn2 As MySqlConnection
    Shared cmd2 As MySqlCommand
    Shared ad As MySqlDataAdapter
    Shared ds As DataSet
    <System.ThreadStatic> Shared dr As MySqlDataReader
    Shared dr2 As MySqlDataReader
    ''' <summary>
    ''' Created once when the class is first used, and shared by every call and thread.
    ''' </summary>
    Private Shared InfoConn As InfoConnection = New InfoConnection

    ''' <summary>
    ''' Returns every header row as a list, in the order the server sends them. An empty table gives
    ''' an empty list, not Nothing.
    ''' </summary>
    Public Shared Function GetFactEnteteList() As FactEnteteList

        Sql = "SELECT * FROM `fact_entete`"

        Dim factEntetelist = New FactEnteteList

        Try
            ' The Finally block closes this connection whether the read succeeds or throws, so
            ' each call opens and closes its own connection.
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)

            factEntetelist = CreateListObjFactEntete(dr)

            Call CloseDataReader(dr)

            GetFactEnteteList = factEntetelist

        Catch ex As MySqlException

            ' Only MySqlException is wrapped, keeping just its message. Any other exception passes
            ' through unchanged.
            Throw New System.Exception("Error getLocationList to Database: " & ex.Message)

        Finally
            FermeConnection(conn)

        End Try

    End Function
    '---------------------------------------------------------
    Public Shared Function GetFactEnteteByNumFacture(_numFacture As Integer) As FactEntete

        Sql = "SELECT * FROM `fact_entete`" _
            & "WHERE `NUM_FACT` = @NUM_FACT "
        Dim factEntete = New FactEntete

        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            ' The number is sent as a bound parameter and is never pasted into the SQL text.
            cmd.Parameters.AddWithValue("@NUM_FACT", _numFacture)
            cmd.Parameters("@NUM_FACT").Direction = ParameterDirection.Input
            dr = ExecuteSelectRequete(cmd)

            factEntete = CreateSingleObjFactEntete(dr)

            Call CloseDataReader(dr)

            GetFactEnteteByNumFacture = factEntete

        Catch ex As MySqlException

            Throw New System.Exception("Error getFActEnteteList to Database: " & ex.Message)

        Finally
            FermeConnection(conn)
        End Try

    End Function
    '---------------------------------------------------------
    Public Shared Function GetFactEnteteByFiltre(_filtre As FactEnteteFiltre) As FactEntete

        Sql = "SELECT * FROM `fact_entete`"
        ' For example, a filter restricting only the client and the year appends " WHERE
        ' `ID_CLIENT` = @ID_CLIENT AND  `ANNEE` = @ANNEE".
        Sql += GetSqlConditions(_filtre)

        Dim factEntete = New FactEntete

        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            ' All four parameters are bound whatever the filter says. Only those whose placeholder
            ' appears in the generated conditions take effect.
            cmd.Parameters.AddWithValue("@NUM_FACT", _filtre.NumFacture)
            cmd.Parameters("@NUM_FACT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_CLIENT", _filtre.IdClient)
            cmd.Parameters("@ID_CLIENT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MOIS", _filtre.Mois)
            cmd.Parameters("@MOIS").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ANNEE", _filtre.Annee)
            cmd.Parameters("@ANNEE").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)

            factEntete = CreateSingleObjFactEntete(dr)

            Call CloseDataReader(dr)

            GetFactEnteteByFiltre = factEntete

        Catch ex As MySqlException

            Throw New System.Exception("Error getFActEnteteList to Database: " & ex.Message)

        Finally
            FermeConnection(conn)
        End Try

    End Function

    '------------------
    Private Shared Function CreateListObjFactEntete(_dr As MySqlDataReader) As FactEnteteList

        Try
            Dim factEnteteList As New FactEnteteList
            If Not _dr Is Nothing Then

                Do While _dr.Read

                    Dim factEntete As New FactEntete

                    factEntete.NumFacture = _dr.GetInt32("NUM_FACT")
                    factEntete.IdClient = _dr.GetInt32("ID_CLIENT")
                    ' ANNEE and MOIS are read as 16-bit integers, while NUM_FACT and ID_CLIENT are
                    ' 32-bit. None of these columns are checked for NULL.
                    factEntete.Annee = _dr.GetInt16("ANNEE")
                    factEntete.Mois = _dr.GetInt16("MOIS")

                    factEnteteList.Add(factEntete)
                Loop
            End If
            CreateListObjFactEntete = factEnteteList
        Catch ex As System.Exception
            ' Rethrowing with a bare Throw keeps the original stack trace. The caller's Finally
            ' then closes the connection.
            Throw
        End Try

    End Function
    '------------------
    Private Shared Function CreateSingleObjFactEntete(_dr As MySqlDataReader) As FactEntete

        Try
            Dim factEntete As New FactEntete
            If Not _dr Is Nothing Then

                ' The last row wins if several are returned; with zero rows the defaults are kept.
                Do While _dr.Read

                    factEntete.NumFacture = _dr.GetInt32("NUM_FACT")
                    factEntete.IdClient = _dr.GetInt32("ID_CLIENT")
                    factEntete.Annee = _dr.GetInt16("ANNEE")
                    factEntete.Mois = _dr.GetInt16("MOIS")

                Loop
            End If
            CreateSingleObjFactEntete = factEntete
        Catch ex As System.Exception
            Throw
        End Try

    End Function

    '-----------------------
    Public Shared Function Insert(value As FactEntete) As Integer

        ' Parameter order must match the table's column order: NUM_FACT, ID_CLIENT, MOIS, ANNEE.
        Sql = "INSERT INTO `fact_entete` VALUES (@NUM_FACT,@ID_CLIENT,@MOIS,@ANNEE)"

        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            ' Nothing is bound for the number, so the number is not taken from value. It is read
            ' back from LastInsertedId once the insert has run.
            cmd.Parameters.AddWithValue("@NUM_FACT", Nothing)
            cmd.Parameters("@NUM_FACT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_CLIENT", value.IdClient)
            cmd.Parameters("@ID_CLIENT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MOIS", value.Mois)
            cmd.Parameters("@MOIS").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ANNEE", value.Annee)
            cmd.Parameters("@ANNEE").Direction = ParameterDirection.Input

            cmd.ExecuteNonQuery()

            ' The invoice number is the id generated by this insert on this connection.
            value.NumFacture = CInt(cmd.LastInsertedId)

            Insert = value.NumFacture

        Catch ex As MySqlException

            Throw New System.Exception("Error request inserting to Database: " & ex.Message)

        Finally
            FermeConnection(conn)
        End Try

    End Function
    '------------------------
    Public Shared Function Update(value As FactEntete) As Integer

        Sql = "UPDATE `fact_entete` SET `ID_CLIENT` = @ID_CLIENT,`MOIS` = @MOIS, `ANNEE` = @ANNEE " _
            & " WHERE `NUM_FACT` = @NUM_FACT"
        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@NUM_FACT", value.NumFacture)
            cmd.Parameters("@NUM_FACT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_CLIENT", value.IdClient)
            cmd.Parameters("@ID_CLIENT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MOIS", value.Mois)
            cmd.Parameters("@MOIS").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ANNEE", value.Annee)
            cmd.Parameters("@ANNEE").Direction = ParameterDirection.Input

            Update = cmd.ExecuteNonQuery()

        Catch ex As MySqlException

            ' Unlike the read methods, this message carries the whole exception text, stack trace
            ' included, through ToString.
            Throw New System.Exception("Error request update to Database: " & ex.ToString)

        Finally
            FermeConnection(conn)

        End Try

    End Function
    '--------------------------
    Public Shared Function Delete(value As FactEntete) As Integer

        ' This local Sql hides the ThreadStatic field of the same name. The text therefore stays
        ' local to this call, while conn and cmd are still the shared per-thread fields.
        Dim Sql As String = "DELETE FROM `fact_entete` WHERE `NUM_FACT` = @NUM_FACT "
        Dim deleteLig As Integer
        Dim deleteEntete As Integer

        Try
            ' Lines go first, so no line is left referring to a removed header. Each delete uses
            ' its own connection, so lines that were already removed stay removed if the header
            ' delete then fails.
            deleteLig = DeleteLigne(value.NumFacture)

            ' DeleteLigne has already closed its own connection through the shared conn field, so
            ' conn is simply replaced here.
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@NUM_FACT", value.NumFacture)
            cmd.Parameters("@NUM_FACT").Direction = ParameterDirection.Input

            deleteEntete = cmd.ExecuteNonQuery()

            Delete = deleteLig + deleteEntete

        Catch ex As MySqlException

            Throw New System.Exception("Error request delete to Database: " & ex.ToString)

        Finally
            FermeConnection(conn)

        End Try

    End Function
    '--------------------------------
    Private Shared Function DeleteLigne(_NumFacture As Integer) As Integer

        Dim Sql As String = "DELETE FROM `fact_ligne` WHERE `NUM_FACT` = @NUM_FACT "

        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@NUM_FACT", _NumFacture)
            cmd.Parameters("@NUM_FACT").Direction = ParameterDirection.Input

            DeleteLigne = cmd.ExecuteNonQuery()

        Catch ex As MySqlException

            Throw New System.Exception("Error request deleteLigne to Database: " & ex.ToString)

        Finally
            FermeConnection(conn)

        End Try

    End Function
    '---------------------------
    Public Shared Function GetMaxId() As Integer

        Dim sql As String = "SELECT MAX(`NUM_FACT`) AS MAX_ID FROM `fact_entete`"

        Dim newId As Integer

        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, sql)
            ' The aggregate always yields exactly one row, so the loop body runs once.
            dr = ExecuteSelectRequete(cmd)

            'Retrieve the record
            While dr.Read()
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
                    newId = dr.GetInt32("MAX_ID")
                End If
            End While

            GetMaxId = newId

        Catch ex As MySqlException

            Throw New System.Exception("Error request getmaxid to Database: " & ex.ToString)

        Finally
            FermeConnection(conn)

        End Try

    End Function

    ' ===================================================
    Public Shared Function GetSqlConditions(_filtre As FactEnteteFiltre) As String

        If _filtre.HasRestriction() = True Then
            Dim sql As New StringBuilder
            If _filtre.HasRestrictionByNumFacture() = True Then
                ' Each condition begins with a space, so it can follow the table name directly.
                AddCondition(sql, " `NUM_FACT` = @NUM_FACT ")
            End If
            If _filtre.HasRestrictionByIdClient() = True Then
                AddCondition(sql, " `ID_CLIENT` = @ID_CLIENT")
            End If
            If _filtre.HasRestrictionByAnnee() = True Then
                AddCondition(sql, " `ANNEE` = @ANNEE")
            End If
            If _filtre.HasRestrictionByMois() = True Then
                AddCondition(sql, " `MOIS` = @MOIS")
            End If

            Return sql.ToString()
        Else
            Return String.Empty
        End If
    End Function

    ' ===================================================
    Private Shared Function AddCondition(sql As StringBuilder, condition As String) As StringBuilder

        If sql.Length > 0 Then
            sql.Append(" AND " + condition)
        Else
            sql.Append(" WHERE " + condition)
        End If
        Return sql
    End Function

End Class
