' Reads and writes the accounting journal, payment mode, VAT rate and family tables of a MySQL
' database for Facture2018Data. Each public method opens a connection with
' InitialiseConnectionInXmlFile, builds a parameterised command with CreateCommande, runs it, and
' closes the connection in a Finally block, so each call stands alone. Select methods pass the
' reader from ExecuteSelectRequete to a private CreateListObj or CreateSingleObj mapper, which
' turns rows into entities and maps database NULL to Nothing or 0. Connection, command, reader and
' most SQL text live in class-level members rather than locals, so each call overwrites what the
' previous one left there. Only MySqlException is rewrapped into a plain Exception; mapping and
' conversion errors reach the caller as they are.
Imports System.Data
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd

Partial Public Class Facture2018Data

    '********************************** SQL request *******************************************
    '******************************************************************************************


    Private Shared Function CreateListObjJournal(ByVal _dr As MySqlDataReader) As JournalComptableList
        ' Maps each row of the reader to a JournalComptable. An empty result gives an empty list.
        ' Any failure while reading is rethrown to the caller, never a partial list.
        Try
            Dim value As New JournalComptableList
            ' A Nothing reader is treated like an empty result: the loop is skipped and an empty
            ' list comes back.
            If _dr IsNot Nothing Then
                While _dr.Read()
                    Dim itemJournal As New JournalComptable
                    ' Journal IDs are read as Int16, so an ID above 32767 makes the read fail.
                    itemJournal.Id = _dr.GetInt16("ID")
                    ' A NULL LIBELLE is stored as Nothing rather than an empty string, so callers
                    ' must check for Nothing before using it.
                    If _dr("LIBELLE") IsNot DBNull.Value Then itemJournal.Libelle = _dr.GetString("LIBELLE") Else itemJournal.Libelle = Nothing
                    If _dr("CODE_JOURNAL") IsNot DBNull.Value Then itemJournal.CodeJournal = _dr.GetString("CODE_JOURNAL") Else itemJournal.CodeJournal = Nothing
                    value.Add(itemJournal)
                End While
            End If
            Return value
        Catch ex As Exception
            ' The bare Throw keeps the original stack trace, so the try block adds no handling of
            ' its own.
            Throw
        End Try
    End Function

    Private Shared Function CreateSingleObjJournal(ByVal _dr As MySqlDataReader) As JournalComptable
        ' Reads every row but keeps only the last row's values. With no matching row the caller
        ' gets a new JournalComptable with default fields. A read error is rethrown.
        Try
            Dim itemJournal As New JournalComptable
            ' A Nothing reader skips the loop and returns the default JournalComptable, the same
            ' as a reader with no rows.
            If _dr IsNot Nothing Then
                While _dr.Read()
                    ' Each row overwrites every field, so with two rows for IDs 4 and 9 the result
                    ' holds only row 9.
                    itemJournal.Id = _dr.GetInt16("ID")
                    If _dr("LIBELLE") IsNot DBNull.Value Then itemJournal.Libelle = _dr.GetString("LIBELLE") Else itemJournal.Libelle = Nothing
                    If _dr("CODE_JOURNAL") IsNot DBNull.Value Then itemJournal.CodeJournal = _dr.GetString("CODE_JOURNAL") Else itemJournal.CodeJournal = Nothing
                End While
            End If
            Return itemJournal
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the new journal ID and also writes it back into the value passed in, so the caller's
    ''' object changes.
    ''' </summary>
    Public Shared Function InsertJournalComptable(value As JournalComptable) As Integer
        ' VALUES has no column list, so the three parameters must match the table's column order:
        ' ID, LIBELLE, CODE_JOURNAL.
        Sql = "INSERT INTO `fact2018_journal` VALUES " & _
                "(@ID,@LIBELLE,@CODE_JOURNAL)"
        Try
            ' The connection is opened for this call alone and released in the Finally below,
            ' whether the insert succeeds or throws.
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' Nothing is sent for ID so the server assigns the key, which is then read back after
            ' the insert.
            cmd.Parameters.AddWithValue("@ID", Nothing)
            ' Input is already the default direction of a new parameter, so these Direction lines
            ' keep that default.
            cmd.Parameters("@ID").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CODE_JOURNAL", value.CodeJournal)
            cmd.Parameters("@CODE_JOURNAL").Direction = ParameterDirection.Input
            ' The affected-row count is ignored; success is judged only by the absence of an
            ' exception.
            cmd.ExecuteNonQuery()
            ' The identifier returned is the one the server generated for this insert on this
            ' command's connection.
            value.Id = CShort(cmd.LastInsertedId)
            Return value.Id
        Catch ex As MySqlException
            ' Only the driver's message text is kept; the MySqlException itself is not attached as
            ' inner exception.
            Throw New Exception("Error request Insertjournal to Database: " & ex.Message)
        Finally
            ' Runs on success and on failure, so the connection opened above is always handed back
            ' to FermeConnection.
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Returns the count from ExecuteNonQuery; an ID that matches no row gives 0 rather than an
    ''' error.
    ''' </summary>
    Public Shared Function UpdateJournalComptable(value As JournalComptable) As Integer
        Sql = "UPDATE `fact2018_journal` SET " & _
              "`LIBELLE` = @LIBELLE," &
              "`CODE_JOURNAL` = @CODE_JOURNAL  " &
              "WHERE `ID` = @ID"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' ID comes from value.Id and only appears in the WHERE clause, so the key itself is
            ' never changed by this update.
            cmd.Parameters.AddWithValue("@ID", value.Id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CODE_JOURNAL", value.CodeJournal)
            cmd.Parameters("@CODE_JOURNAL").Direction = ParameterDirection.Input
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            ' Unlike the insert, ex.ToString is used, so the message carries the driver's stack
            ' trace as well as its text.
            Throw New Exception("Error request UpdateJournal to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' The ID is taken as Int16, matching how journal IDs are read; the return value is the number
    ''' of rows deleted, 0 if none matched.
    ''' </summary>
    Public Shared Function DeleteJournalComptableById(_id As Int16) As Integer
        ' This local Sql shadows the class-level member, so the delete leaves the shared SQL text
        ' untouched.
        Dim Sql As String = "DELETE FROM `fact2018_journal` WHERE `ID` = @ID "
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID", _id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request delete journal Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Returns the highest journal ID, or 0 for an empty table because MAX gives NULL and _id keeps
    ''' its default.
    ''' </summary>
    Public Shared Function GetMaxIdJournalComptable() As Int16
        Dim _id As Integer
        Dim sql As String = "SELECT MAX(`ID`) AS MAX_ID FROM `fact2018_journal`"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sql)
            dr = ExecuteSelectRequete(cmd)
            ' The aggregate query yields one row, so this loop reads once; with IDs 3 and 7 in the
            ' table the result is 7.
            While dr.Read
                If dr("MAX_ID") IsNot DBNull.Value Then
                    ' GetInt16 fails for a maximum above 32767, matching the Int16 read used for
                    ' journal IDs.
                    _id = dr.GetInt16("MAX_ID")
                End If
            End While
            Return _id
        Catch ex As MySqlException
            Throw New Exception("Error request GetMaxIdJournalComptable to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

#Region "MODE_REGLEMENT"

    ''' <summary>
    ''' Loads every payment mode in table order; an empty table gives an empty ModeReglementList.
    ''' </summary>
    Public Shared Function GetModeReglementList() As ModeReglementList
        Sql = "SELECT * FROM `fact2018_mode_reglement`"
        Dim value As New ModeReglementList
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' The reader stays open while the mapper walks it, so it must only be closed after the
            ' mapping call.
            dr = ExecuteSelectRequete(cmd)
            ' The mapper rethrows an error when a row cannot be read, so callers must catch it
            ' as well.
            value = CreateListObjModeReglement(dr)
            Return value
        Catch ex As MySqlException
            Throw New Exception("Error GetModeReglementList() to Database: " & ex.Message)
        Finally
            ' The reader is closed before the connection in every outcome, since it cannot be read
            ' once the connection is gone.
            CloseDataReader(dr)
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Looks up one payment mode by ID through the single-row mapper.
    ''' </summary>
    Public Shared Function GetModeReglementById(_id As Integer) As ModeReglement
        Sql = "SELECT * FROM `fact2018_mode_reglement` WHERE `ID` = @ID "
        Dim value As New ModeReglement
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' The ID is bound as a parameter, never concatenated into the SQL text.
            cmd.Parameters.AddWithValue("@ID", _id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input
            dr = ExecuteSelectRequete(cmd)
            ' An ID with no row yields a new ModeReglement with default fields. A read error is
            ' rethrown.
            value = CreateSingleObjModeReglement(dr)
            ' The reader is closed here on the success path; the Finally only closes the
            ' connection.
            CloseDataReader(dr)
            Return value
        Catch ex As MySqlException
            Throw New Exception("Error GetModeReglementById() to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    Private Shared Function CreateListObjModeReglement(ByVal _dr As MySqlDataReader) As ModeReglementList
        Try
            Dim value As New ModeReglementList
            If _dr IsNot Nothing Then
                While _dr.Read()
                    Dim itemModeReglement As New ModeReglement
                    ' Payment mode IDs are read as Int32, unlike journal and VAT rate IDs, which
                    ' are read as Int16.
                    itemModeReglement.Id = _dr.GetInt32("ID")
                    If _dr("LIBELLE") IsNot DBNull.Value Then itemModeReglement.Libelle = _dr.GetString("LIBELLE") Else itemModeReglement.Libelle = Nothing
                    If _dr("LIBELLE_COURT") IsNot DBNull.Value Then itemModeReglement.LibelleCourt = _dr.GetString("LIBELLE_COURT") Else itemModeReglement.LibelleCourt = Nothing
                    ' A NULL account link becomes 0 rather than Nothing, so 0 stands for no linked
                    ' accounting account.
                    If _dr("ID_COMPTE_COMPTABLE") IsNot DBNull.Value Then itemModeReglement.IdCompteComptable = _dr.GetString("ID_COMPTE_COMPTABLE") Else itemModeReglement.IdCompteComptable = 0
                    ' Same rule for the journal link: a NULL ID_JOURNAL_COMPTABLE is stored as 0.
                    If _dr("ID_JOURNAL_COMPTABLE") IsNot DBNull.Value Then itemModeReglement.IdJournalComptable = _dr.GetString("ID_JOURNAL_COMPTABLE") Else itemModeReglement.IdJournalComptable = 0
                    value.Add(itemModeReglement)
                End While
            End If
            Return value
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same rules as the journal single mapper: the last row wins, no row gives default fields, and
    ''' any read error is rethrown.
    ''' </summary>
    Private Shared Function CreateSingleObjModeReglement(ByVal _dr As MySqlDataReader) As ModeReglement
        Try
            Dim value As New ModeReglement
            If _dr IsNot Nothing Then
                While _dr.Read()
                    ' Each row overwrites all five fields, so only the last row read survives.
                    value.Id = _dr.GetInt32("ID")
                    If _dr("LIBELLE") IsNot DBNull.Value Then value.Libelle = _dr.GetString("LIBELLE") Else value.Libelle = Nothing
                    If _dr("LIBELLE_COURT") IsNot DBNull.Value Then value.LibelleCourt = _dr.GetString("LIBELLE_COURT") Else value.LibelleCourt = Nothing
                    If _dr("ID_COMPTE_COMPTABLE") IsNot DBNull.Value Then value.IdCompteComptable = _dr.GetString("ID_COMPTE_COMPTABLE") Else value.IdCompteComptable = 0
                    If _dr("ID_JOURNAL_COMPTABLE") IsNot DBNull.Value Then value.IdJournalComptable = _dr.GetString("ID_JOURNAL_COMPTABLE") Else value.IdJournalComptable = 0
                End While
            End If
            Return value
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the new payment mode ID and writes it back into value.Id.
    ''' </summary>
    Public Shared Function InsertModeReglement(value As ModeReglement) As Integer
        ' The five placeholders rely on the table's column order: ID, LIBELLE, LIBELLE_COURT,
        ' ID_COMPTE_COMPTABLE, ID_JOURNAL_COMPTABLE.
        Sql = "INSERT INTO `fact2018_mode_reglement` VALUES " & _
                "(@ID,@LIBELLE,@LIBELLE_COURT,@ID_COMPTE_COMPTABLE,@ID_JOURNAL_COMPTABLE)"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' NULL is sent for ID, and the generated value is read back from this command.
            cmd.Parameters.AddWithValue("@ID", Nothing)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE_COURT", value.LibelleCourt)
            cmd.Parameters("@LIBELLE_COURT").Direction = ParameterDirection.Input
            ' Account and journal links are written as they stand, so 0 is stored when the object
            ' holds the default for no link.
            cmd.Parameters.AddWithValue("@ID_COMPTE_COMPTABLE", value.IdCompteComptable)
            cmd.Parameters("@ID_COMPTE_COMPTABLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_JOURNAL_COMPTABLE", value.IdJournalComptable)
            cmd.Parameters("@ID_JOURNAL_COMPTABLE").Direction = ParameterDirection.Input
            cmd.ExecuteNonQuery()
            ' The returned ID is the one the server generated for this insert on this
            ' command's connection.
            value.Id = CShort(cmd.LastInsertedId)
            Return value.Id
        Catch ex As MySqlException
            Throw New Exception("Error request InsertModeReglement to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Rewrites all four data columns of the row with the given ID and returns the affected-row
    ''' count.
    ''' </summary>
    Public Shared Function UpdateModeReglement(value As ModeReglement) As Integer
        Sql = "UPDATE `fact2018_mode_reglement` SET " &
              "`LIBELLE` = @LIBELLE," &
              "`LIBELLE_COURT` = @LIBELLE_COURT, " &
              "`ID_COMPTE_COMPTABLE` = @ID_COMPTE_COMPTABLE," &
              "`ID_JOURNAL_COMPTABLE` = @ID_JOURNAL_COMPTABLE " &
              "WHERE `ID` = @ID"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' value.Id selects the row only; an ID not in the table gives 0 and no exception.
            cmd.Parameters.AddWithValue("@ID", value.Id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE_COURT", value.LibelleCourt)
            cmd.Parameters("@LIBELLE_COURT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_COMPTE_COMPTABLE", value.IdCompteComptable)
            cmd.Parameters("@ID_COMPTE_COMPTABLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_JOURNAL_COMPTABLE", value.IdJournalComptable)
            cmd.Parameters("@ID_JOURNAL_COMPTABLE").Direction = ParameterDirection.Input
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request UpdateModeReglement to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Deletes the payment mode with this ID and returns the number of rows removed.
    ''' </summary>
    Public Shared Function DeleteModeReglementById(_id As Integer) As Integer
        ' Local Sql, so the class-level SQL text is not touched by this call.
        Dim Sql As String = "DELETE FROM `fact2018_mode_reglement` WHERE `ID` = @ID "
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID", _id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request delete Modereglementto Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Returns 0 for an empty table because the NULL maximum leaves _id at its default.
    ''' </summary>
    Public Shared Function GetMaxIdModeReglement() As Int16
        Dim _id As Integer
        Dim sql As String = "SELECT MAX(`ID`) AS MAX_ID FROM `fact2018_mode_reglement`"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sql)
            dr = ExecuteSelectRequete(cmd)
            While dr.Read
                If dr("MAX_ID") IsNot DBNull.Value Then
                    ' The maximum is read with GetInt16 although the mappers read payment mode IDs
                    ' as Int32, so a maximum above 32767 fails here.
                    _id = dr.GetInt16("MAX_ID")
                End If
            End While
            Return _id
        Catch ex As MySqlException
            Throw New Exception("Error request getmaxidLigne to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

#End Region

#Region "TAUX_TVA"

    ''' <summary>
    ''' Only MySqlException is rewrapped here. A read error in the mapper is passed on to the
    ''' caller unchanged.
    ''' </summary>
    Public Shared Function GetTauxTVAList() As TauxTVAList
        ' Loads every VAT rate; an empty table gives an empty TauxTVAList.
        Sql = "SELECT * FROM `fact2018_tva`"
        Dim value As New TauxTVAList
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            ' The mapper throws on a NULL TAUX or ID_COMPTE, and that error reaches the caller
            ' unchanged.
            value = CreateListObjTauxTva(dr)
            ' Closed here only when mapping succeeds; the Finally below closes just the
            ' connection.
            CloseDataReader(dr)
            Return value
        Catch ex As MySqlException
            Throw New Exception("Error GetTauxTvaList() to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' A missing ID yields a TauxTVA with default fields. A read error is rethrown.
    ''' </summary>
    Public Shared Function GetTauxTvaById(_id As Integer) As TauxTVA
        ' One VAT rate by ID, mapped by CreateSingleObjTauxTva.
        Sql = "SELECT * FROM `fact2018_tva` WHERE `ID` = @ID "
        Dim value As New TauxTVA
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' Bound as a parameter; an unknown ID simply returns no row.
            cmd.Parameters.AddWithValue("@ID", _id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input
            dr = ExecuteSelectRequete(cmd)
            value = CreateSingleObjTauxTva(dr)
            CloseDataReader(dr)
            Return value
        Catch ex As MySqlException
            Throw New Exception("Error GetTauxTvaById() to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Maps each row to a TauxTVA; a Nothing reader or no rows gives an empty list.
    ''' </summary>
    Private Shared Function CreateListObjTauxTva(ByVal _dr As MySqlDataReader) As TauxTVAList
        Try
            Dim value As New TauxTVAList
            If _dr IsNot Nothing Then
                While _dr.Read()
                    Dim itemTauxTva As New TauxTVA
                    ' VAT rate IDs are read as Int16, so an ID above 32767 makes the read fail.
                    itemTauxTva.Id = _dr.GetInt16("ID")
                    If _dr("LIBELLE") IsNot DBNull.Value Then itemTauxTva.Libelle = _dr.GetString("LIBELLE") Else itemTauxTva.Libelle = Nothing
                    ' TAUX and ID_COMPTE are read without a DBNull check. A NULL in either column
                    ' makes the read fail.
                    itemTauxTva.Taux = _dr.GetDecimal("TAUX")
                    ' ID_COMPTE is read as Int16, so an account ID above 32767 makes the read
                    ' fail.
                    itemTauxTva.IdCompteComptable = _dr.GetInt16("ID_COMPTE")
                    ' Only CODE_COMPTABLE and LIBELLE tolerate NULL, which becomes Nothing.
                    If _dr("CODE_COMPTABLE") IsNot DBNull.Value Then itemTauxTva.CodeComptable = _dr.GetString("CODE_COMPTABLE") Else itemTauxTva.CodeComptable = Nothing
                    value.Add(itemTauxTva)
                End While
            End If
            Return value
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Keeps the values of the last row read, or returns a default TauxTVA when there is none.
    ''' </summary>
    Private Shared Function CreateSingleObjTauxTva(ByVal _dr As MySqlDataReader) As TauxTVA
        Try
            Dim itemTauxTva As New TauxTVA
            If _dr IsNot Nothing Then
                While _dr.Read()
                    ' Each row read overwrites the fields set by the previous one.
                    itemTauxTva.Id = _dr.GetInt16("ID")
                    If _dr("LIBELLE") IsNot DBNull.Value Then itemTauxTva.Libelle = _dr.GetString("LIBELLE") Else itemTauxTva.Libelle = Nothing
                    ' A NULL in TAUX or ID_COMPTE makes the read fail rather than return a partly
                    ' filled TauxTVA.
                    itemTauxTva.Taux = _dr.GetDecimal("TAUX")
                    itemTauxTva.IdCompteComptable = _dr.GetInt16("ID_COMPTE")
                    If _dr("CODE_COMPTABLE") IsNot DBNull.Value Then itemTauxTva.CodeComptable = _dr.GetString("CODE_COMPTABLE") Else itemTauxTva.CodeComptable = Nothing
                End While
            End If
            Return itemTauxTva
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the new VAT rate ID and writes it back into value.Id.
    ''' </summary>
    Public Shared Function InsertTauxTva(value As TauxTVA) As Integer
        ' Placeholders follow the table's column order: ID, LIBELLE, TAUX, ID_COMPTE,
        ' CODE_COMPTABLE.
        Sql = "INSERT INTO `fact2018_tva` VALUES " & _
                "(@ID,@LIBELLE,@TAUX,@ID_COMPTE,@CODE_COMPTABLE)"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' Nothing for ID lets the server assign the key, read back after the insert.
            cmd.Parameters.AddWithValue("@ID", Nothing)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input
            ' The rate is sent as the Decimal held in the object, the same type the mappers read
            ' back with GetDecimal.
            cmd.Parameters.AddWithValue("@TAUX", value.Taux)
            cmd.Parameters("@TAUX").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_COMPTE", value.IdCompteComptable)
            cmd.Parameters("@ID_COMPTE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CODE_COMPTABLE", value.CodeComptable)
            cmd.Parameters("@CODE_COMPTABLE").Direction = ParameterDirection.Input
            cmd.ExecuteNonQuery()
            ' The returned ID is the one the server generated for this insert on this
            ' command's connection.
            value.Id = CShort(cmd.LastInsertedId)
            Return value.Id
        Catch ex As MySqlException
            Throw New Exception("Error request InsertTauxTva to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Rewrites label, rate, account and accounting code of the row with value.Id; returns 0 when
    ''' no row has that ID.
    ''' </summary>
    Public Shared Function UpdateTauxTva(value As TauxTVA) As Integer
        Sql = "UPDATE `fact2018_tva` SET " & _
              "`LIBELLE` = @LIBELLE," &
              "`TAUX` = @TAUX," &
              "`ID_COMPTE` = @ID_COMPTE," &
              "`CODE_COMPTABLE` = @CODE_COMPTABLE  " &
              "WHERE `ID` = @ID"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID", value.Id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TAUX", value.Taux)
            cmd.Parameters("@TAUX").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_COMPTE", value.IdCompteComptable)
            cmd.Parameters("@ID_COMPTE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CODE_COMPTABLE", value.CodeComptable)
            cmd.Parameters("@CODE_COMPTABLE").Direction = ParameterDirection.Input
            ' The count from ExecuteNonQuery is returned as is; callers can test it for 0 to
            ' detect a missing row.
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request UpdateTauxTva to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Deletes one VAT rate by ID and returns the number of rows removed.
    ''' </summary>
    Public Shared Function DeleteTauxTvaById(_id As Integer) As Integer
        ' Local Sql, leaving the class-level SQL text unchanged.
        Dim Sql As String = "DELETE FROM `fact2018_tva` WHERE `ID` = @ID "
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID", _id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request delete taux tva Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Returns 0 for an empty table because MAX gives NULL and _id keeps its default.
    ''' </summary>
    Public Shared Function GetMaxIdTauxTva() As Int16
        Dim _id As Integer
        Dim sql As String = "SELECT MAX(`ID`) AS MAX_ID FROM `fact2018_tva`"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sql)
            dr = ExecuteSelectRequete(cmd)
            While dr.Read
                If dr("MAX_ID") IsNot DBNull.Value Then
                    ' Read as Int16 like VAT rate IDs in the mappers, so a maximum above 32767
                    ' fails.
                    _id = dr.GetInt16("MAX_ID")
                End If
            End While
            Return _id
        Catch ex As MySqlException
            Throw New Exception("Error request getmaxidTauxTva to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

#End Region

#Region "FAMILLE"

    ''' <summary>
    ''' Loads every accounting family through CreateListObjFamilleComptable, following the same
    ''' pattern as the other list reads.
    ''' </summary>
    Public Shared Function GetFamilleComptableList() As FamilleComptableList
        Sql = "SELECT * FROM `fact2018_famille`"
        Dim value As New FamilleComptableList
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            value = CreateListObjFamilleComptable(dr)
            ' Reader closed only after mapping succeeds; the Finally closes the connection in
            ' every case.
            CloseDataReader(dr)
            Return value
        Catch ex As MySqlException
            Throw New Exception("Error GetFamilleComptableList() to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

#End Region

End Class
