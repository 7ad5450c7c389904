' Reads and writes invoice footer rows in `fact2018_pied` and accounting entry rows in
' `fact2018_ecriture` through MySQL. Each public method follows the same path: it opens a
' connection with InitialiseConnectionInXmlFile, wraps the SQL in a command with CreateCommande,
' binds named parameters, executes, and closes the connection with FermeConnection in a Finally
' block. Readers returned by ExecuteSelectRequete are turned into objects by the private Create*
' helpers. Sql, conn, cmd and dr are not declared in most of these methods, so they are shared
' with the rest of the partial class, and each method assigns them before use. The list of
' advance-invoice ids is stored as one text column: it is written through
' ConvertiListShortToString, read back through RempliListShortFromString, and matched with MySQL
' FIND_IN_SET when filtering.
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd

Partial Public Class Facture2018Data


#Region "Méthodes outils"


    ''' <summary>
    ''' Maps a reader to one FactPied2018. Every row overwrites the same object, so with several
    ''' rows the last one wins. An empty or null reader gives an object with default values. Any
    ''' exception during mapping, such as a NULL in a decimal column, makes the method return
    ''' Nothing rather than throw, so callers must test for Nothing.
    ''' </summary>
    Private Shared Function CreateSingleObjFactPied(ByVal _dr As MySql.Data.MySqlClient.MySqlDataReader) As FactPied2018

        Try
            Dim _value As New FactPied2018

            If _dr IsNot Nothing Then

                While _dr.Read

                    _value.Id = _dr.GetInt32("ID")
                    _value.IdFactEntete = _dr.GetInt32("ID_FACT_ENTETE")
                    _value.TotalHT = _dr.GetDecimal("TOTAL_HT")
                    _value.TotalReduction = _dr.GetDecimal("TOTAL_REDUC")
                    _value.TotalTVA = _dr.GetDecimal("TOTAL_TVA")
                    _value.TotalTTC = _dr.GetDecimal("TOTAL_TTC")

                    ' Nullable text columns are copied only when they are not DBNull and are
                    ' otherwise set to Nothing. GetString on a NULL column would throw and send
                    ' the whole call to the Catch.
                    If _dr.Item("TEXT_AVANT_LIGNE") IsNot DBNull.Value Then
                        _value.TextAvantLigneFacture = _dr.GetString("TEXT_AVANT_LIGNE")
                    Else
                        _value.TextAvantLigneFacture = Nothing
                    End If

                    If _dr.Item("MENTION_LEGALE") IsNot DBNull.Value Then
                        _value.MentionsLegales = _dr.GetString("MENTION_LEGALE")
                    Else
                        _value.MentionsLegales = Nothing
                    End If

                    If _dr.Item("TEXT_PIED") IsNot DBNull.Value Then
                        _value.TextPiedFacture = _dr.GetString("TEXT_PIED")
                    Else
                        _value.TextPiedFacture = Nothing
                    End If

                    If _dr.Item("TEXT_DETAIL_REDUC") IsNot DBNull.Value Then
                        _value.TextDetailsReduction = _dr.GetString("TEXT_DETAIL_REDUC")
                    Else
                        _value.TextDetailsReduction = Nothing
                    End If

                    ' The decimal columns read with GetDecimal carry no DBNull check, so a NULL in
                    ' any of them ends the mapping and makes the method return Nothing.
                    _value.AcompteAhrresDejaVerser = _dr.GetDecimal("ACOMPTE_VERSER")
                    ' When the column is NULL, LstIdFactAcompte keeps whatever the FactPied2018
                    ' constructor gave it. When it is not NULL, RempliListShortFromString fills
                    ' that list from the stored text.
                    If _dr.Item("ID_FACT_ACOMPTE") IsNot DBNull.Value Then
                        RempliListShortFromString(_dr.GetString("ID_FACT_ACOMPTE"), _value.LstIdFactAcompte)
                    End If

                    _value.ReductionSurTTC = _dr.GetDecimal("REDUC_SUR_TTC")
                    _value.FraisExpedition = _dr.GetDecimal("FRAIS_EXPEDITION")
                    _value.NetAPayer = _dr.GetDecimal("NET_A_PAYER")

                End While

            End If

            Return _value

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    Public Shared Function GetSqlConditionsFactPied(ByVal _filtre As FactPied2018Filtre) As String
        If (_filtre.HasRestriction) Then
            Dim _where As New System.Text.StringBuilder

            ' Each condition goes through AddCondition with the same StringBuilder, which is where
            ' the joining of several conditions into one clause takes place.
            If _filtre.HasRestrictionById Then
                AddCondition(_where, " `ID` = @ID")
            End If

            If (_filtre.HasRestrictionByIdFactEntete) Then
                AddCondition(_where, " `ID_FACT_ENTETE` = @ID_FACT_ENTETE ")
            End If

            ' An empty id list is skipped even when its restriction flag is set, because it would
            ' otherwise produce an empty "( )" group.
            If (_filtre.HasRestrictionByListIdFactAcompte AndAlso _filtre.ListIdFactAcompte.Count > 0) Then
                Dim count = 0
                Dim sSqlCondition = " ("
                ' The ids are Short values joined straight into the SQL rather than bound as
                ' parameters. For ids 3 and 7 the loop yields "( (FIND_IN_SET (3,
                ' `ID_FACT_ACOMPTE`) > 0)  OR  (FIND_IN_SET (7, `ID_FACT_ACOMPTE`) > 0) )", so a
                ' footer matches if it lists any of them.
                For Each IdFactAcompte As Short In _filtre.ListIdFactAcompte
                    ' FIND_IN_SET looks for the value in a comma-separated string, so this filter
                    ' only matches if the stored ID_FACT_ACOMPTE text uses that format.
                    sSqlCondition &= " (FIND_IN_SET (" & IdFactAcompte & ", `ID_FACT_ACOMPTE`) > 0) "
                    ' " OR " is added after every id except the last, which count tracks. For a
                    ' list of 3 ids, count takes the values 0, 1 and 2, and only 0 and 1 are
                    ' followed by OR.
                    If count < (_filtre.ListIdFactAcompte.Count - 1) Then
                        sSqlCondition &= " OR "
                    End If
                    count += 1
                Next
                sSqlCondition &= ") "

                AddCondition(_where, sSqlCondition)
            End If

            ' If HasRestriction is true but none of the specific restrictions applied, the builder
            ' stays empty and an empty string is returned here too.
            Return _where.ToString()
        Else
            Return String.Empty
        End If

    End Function

    ''' <summary>
    ''' Inserts one footer and returns its new id, which is also written back into value.Id. A
    ''' MySqlException is rewrapped as a plain Exception carrying only its message, and any other
    ''' exception propagates unchanged.
    ''' </summary>
    Public Shared Function InsertFactPied(value As FactPied2018) As Integer

        ' VALUES is positional with no column list, so the 15 placeholders must follow the table's
        ' column order exactly. In this order FRAIS_EXPEDITION comes before REDUC_SUR_TTC, which
        ' differs from the order the reader uses.
        Sql = "INSERT INTO `fact2018_pied` VALUES " &
            "(@ID,@ID_FACT_ENTETE,@TOTAL_HT,@TOTAL_REDUC,@TOTAL_TVA,@TOTAL_TTC,@TEXT_AVANT_LIGNE,@MENTION_LEGALE,@TEXT_PIED,@TEXT_DETAIL_REDUC,@ACOMPTE_VERSER,@ID_FACT_ACOMPTE,@FRAIS_EXPEDITION,@REDUC_SUR_TTC,@NET_A_PAYER)"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' ID is bound to Nothing so that MySQL assigns the key itself, which LastInsertedId
            ' then reports.
            cmd.Parameters.AddWithValue("@ID", Nothing)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_FACT_ENTETE", value.IdFactEntete)
            cmd.Parameters("@ID_FACT_ENTETE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TOTAL_HT", value.TotalHT)
            cmd.Parameters("@TOTAL_HT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TOTAL_REDUC", value.TotalReduction)
            cmd.Parameters("@TOTAL_REDUC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TOTAL_TVA", value.TotalTVA)
            cmd.Parameters("@TOTAL_TVA").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TOTAL_TTC", value.TotalTTC)
            cmd.Parameters("@TOTAL_TTC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TEXT_AVANT_LIGNE", value.TextAvantLigneFacture)
            cmd.Parameters("@TEXT_AVANT_LIGNE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@MENTION_LEGALE", value.MentionsLegales)
            cmd.Parameters("@MENTION_LEGALE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TEXT_PIED", value.TextPiedFacture)
            cmd.Parameters("@TEXT_PIED").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TEXT_DETAIL_REDUC", value.TextDetailsReduction)
            cmd.Parameters("@TEXT_DETAIL_REDUC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ACOMPTE_VERSER", value.AcompteAhrresDejaVerser)
            cmd.Parameters("@ACOMPTE_VERSER").Direction = ParameterDirection.Input

            ' The id list is turned into its stored text form here, the inverse of the
            ' RempliListShortFromString call used when reading.
            cmd.Parameters.AddWithValue("@ID_FACT_ACOMPTE", ConvertiListShortToString(value.LstIdFactAcompte))
            cmd.Parameters("@ID_FACT_ACOMPTE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FRAIS_EXPEDITION", value.FraisExpedition)
            cmd.Parameters("@FRAIS_EXPEDITION").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@REDUC_SUR_TTC", value.ReductionSurTTC)
            cmd.Parameters("@REDUC_SUR_TTC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NET_A_PAYER", value.NetAPayer)
            cmd.Parameters("@NET_A_PAYER").Direction = ParameterDirection.Input

            cmd.ExecuteNonQuery()

            ' The returned id is the one MySQL generated for this insert, taken from this
            ' command.
            value.Id = CInt(cmd.LastInsertedId)
            Return value.Id

        Catch ex As MySqlException

            Throw New Exception("Error request inserting to Database: " & ex.Message)

        Finally

            ' Finally runs on success and on failure alike, so the connection opened above is
            ' closed even when the insert throws.
            FermeConnection(conn)

        End Try

    End Function

    ''' <summary>
    ''' Overwrites every column of the footer whose ID equals value.Id and returns the affected-row
    ''' count from ExecuteNonQuery. A result of 0 means no row has that id, or, depending on the
    ''' connection's row-count settings, that nothing changed. Unlike the insert, the wrapped error
    ''' text uses ex.ToString, so it also carries the stack trace.
    ''' </summary>
    Public Shared Function UpdateFactPied(value As FactPied2018) As Integer

        Sql = "UPDATE `fact2018_pied` " &
                "SET `ID_FACT_ENTETE` = @ID_FACT_ENTETE," &
                "`TOTAL_HT` = @TOTAL_HT," &
                "`TOTAL_REDUC` = @TOTAL_REDUC, " &
                "`TOTAL_TVA` = @TOTAL_TVA," &
                "`TOTAL_TTC` = @TOTAL_TTC," &
                "`TEXT_AVANT_LIGNE` = @TEXT_AVANT_LIGNE," &
                "`MENTION_LEGALE` = @MENTION_LEGALE, " &
                "`TEXT_PIED` = @TEXT_PIED," &
                "`TEXT_DETAIL_REDUC`= @TEXT_DETAIL_REDUC," &
                "`ACOMPTE_VERSER` = @ACOMPTE_VERSER," &
                "`ID_FACT_ACOMPTE` = @ID_FACT_ACOMPTE," &
                "`FRAIS_EXPEDITION` = @FRAIS_EXPEDITION," &
                "`REDUC_SUR_TTC` = @REDUC_SUR_TTC," &
                "`NET_A_PAYER` = @NET_A_PAYER " &
                "WHERE `ID` = @ID"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' @ID is used only in the WHERE clause, so the key itself is never changed by this
            ' update.
            cmd.Parameters.AddWithValue("@ID", value.Id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_FACT_ENTETE", value.IdFactEntete)
            cmd.Parameters("@ID_FACT_ENTETE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TOTAL_HT", value.TotalHT)
            cmd.Parameters("@TOTAL_HT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TOTAL_REDUC", value.TotalReduction)
            cmd.Parameters("@TOTAL_REDUC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TOTAL_TVA", value.TotalTVA)
            cmd.Parameters("@TOTAL_TVA").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TOTAL_TTC", value.TotalTTC)
            cmd.Parameters("@TOTAL_TTC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TEXT_AVANT_LIGNE", value.TextAvantLigneFacture)
            cmd.Parameters("@TEXT_AVANT_LIGNE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@MENTION_LEGALE", value.MentionsLegales)
            cmd.Parameters("@MENTION_LEGALE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TEXT_PIED", value.TextPiedFacture)
            cmd.Parameters("@TEXT_PIED").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TEXT_DETAIL_REDUC", value.TextDetailsReduction)
            cmd.Parameters("@TEXT_DETAIL_REDUC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ACOMPTE_VERSER", value.AcompteAhrresDejaVerser)
            cmd.Parameters("@ACOMPTE_VERSER").Direction = ParameterDirection.Input

            ' The whole id list is replaced rather than merged, so ids removed from
            ' LstIdFactAcompte disappear from the row as well.
            cmd.Parameters.AddWithValue("@ID_FACT_ACOMPTE", ConvertiListShortToString(value.LstIdFactAcompte))
            cmd.Parameters("@ID_FACT_ACOMPTE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FRAIS_EXPEDITION", value.FraisExpedition)
            cmd.Parameters("@FRAIS_EXPEDITION").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@REDUC_SUR_TTC", value.ReductionSurTTC)
            cmd.Parameters("@REDUC_SUR_TTC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NET_A_PAYER", value.NetAPayer)
            cmd.Parameters("@NET_A_PAYER").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery

        Catch ex As MySqlException

            Throw New Exception("Error request UpdateFactPied to Database: " & ex.ToString)

        Finally

            FermeConnection(conn)

        End Try
    End Function

    ''' <summary>
    ''' Deletes every footer attached to the given invoice header and returns how many rows went.
    ''' That may be 0, or more than 1 if several footers share the header. The local Sql shadows the
    ''' shared one, so the shared Sql is left untouched.
    ''' </summary>
    Public Shared Function DeleteFactPiedByIdFactEntete(_idFactEntete As Integer) As Integer

        Dim Sql = "DELETE FROM `fact2018_pied` WHERE `ID_FACT_ENTETE` = @ID_FACT_ENTETE "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_FACT_ENTETE", _idFactEntete)
            cmd.Parameters("@ID_FACT_ENTETE").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery

        Catch ex As MySqlException

            Throw New Exception("Error request DeleteFactPiedByNumFacture to Database: " & ex.ToString)

        Finally

            FermeConnection(conn)

        End Try

    End Function

    ''' <summary>
    ''' Deletes one footer by key. The id arrives as a String and is bound as text, so MySQL
    ''' converts it when comparing it with the ID column. The result is 0 if no row has that id.
    ''' </summary>
    Public Shared Function DeleteFactPiedById(_id As String) As Integer

        Dim Sql = "DELETE FROM `fact2018_pied` WHERE `ID` = @ID "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID", _id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery

        Catch ex As MySqlException

            Throw New Exception("Error request DeleteFactPiedById to Database: " & ex.ToString)

        Finally

            FermeConnection(conn)

        End Try

    End Function

    ''' <summary>
    ''' Returns the highest footer id, or 0 when the table is empty. In that case MAX yields NULL,
    ''' the DBNull check skips the assignment, and MaxId keeps the Integer default of 0.
    ''' </summary>
    Public Shared Function GetMaxIdPied() As Integer
        Dim Sql = "SELECT MAX(`ID`) AS MAX_ID FROM `fact2018_pied`"

        Dim MaxId As Integer

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            dr = ExecuteSelectRequete(cmd)

            ' MAX with no GROUP BY returns exactly one row, so this loop runs once.
            While dr.Read()
                If dr("MAX_ID") IsNot DBNull.Value Then
                    MaxId = dr.GetInt32("MAX_ID")
                End If
            End While

            Return MaxId

        Catch ex As MySqlException

            Throw New Exception("Error request getmaxidLigne to Database: " & ex.ToString)

        Finally

            FermeConnection(conn)

        End Try
    End Function

    ''' <summary>
    ''' Returns every accounting entry sorted by NUM_ECRITURE ascending, then DATE_ECRITURE
    ''' descending within the same number. Only MySqlException is rewrapped, so a mapping error
    ''' rethrown by CreateListObjEcriture reaches the caller as it is.
    ''' </summary>
    Public Shared Function GetEcritureComptableList() As EcritureComptableList
        Sql = "SELECT * FROM `fact2018_ecriture`"
        Sql &= "ORDER BY `NUM_ECRITURE`,`DATE_ECRITURE` DESC "

        Try

            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            ' CreateListObjEcriture rethrows when a row fails to map.
            Dim ls = CreateListObjEcriture(dr)
            ' The reader is closed before returning. The connection itself is closed by the
            ' Finally block.
            CloseDataReader(dr)
            Return ls

        Catch ex As MySqlException

            Throw New Exception("Error GetEcritureComptableList to Database: " & ex.Message)

        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Returns the accounting entries that match a filter, sorted like the unfiltered list.
    ''' GetSqlConditionsEcriture supplies the WHERE text, and this method binds every parameter it
    ''' might name.
    ''' </summary>
    Public Shared Function GetEcritureComptableListByFiltre(_filtre As EcritureComptableFiltre) As EcritureComptableList
        Sql = "SELECT * FROM `fact2018_ecriture`"
        Sql &= GetSqlConditionsEcriture(_filtre)
        ' The leading space keeps ORDER BY apart from the end of the condition text or the table
        ' name. For example, entries numbered 2 with dates in March and January come back March
        ' first, and all number-1 entries come before them.
        Sql &= " ORDER BY `NUM_ECRITURE`,`DATE_ECRITURE` DESC "

        Try

            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' All twelve filter fields are bound whether or not the condition text uses them, so
            ' GetSqlConditionsEcriture may refer to any of these names without any change here.
            cmd.Parameters.AddWithValue("@ID", _filtre.Id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NUM_ECRITURE", _filtre.NumEcriture)
            cmd.Parameters("@NUM_ECRITURE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@REF_PIECE", _filtre.ReferencePiece)
            cmd.Parameters("@REF_PIECE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_COMPTE", _filtre.IdCompte)
            cmd.Parameters("@ID_COMPTE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CODE_COMPTABLE", _filtre.CodeComptable)
            cmd.Parameters("@CODE_COMPTABLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_JOURNAL", _filtre.IdJournal)
            cmd.Parameters("@ID_JOURNAL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CODE_JOURNAL", _filtre.CodeJournal)
            cmd.Parameters("@CODE_JOURNAL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_ECRITURE", _filtre.DateEcriture)
            cmd.Parameters("@DATE_ECRITURE").Direction = ParameterDirection.Input

            ' @DATE_DEBUT and @DATE_FIN carry the period bounds, separate from the single-day
            ' @DATE_ECRITURE, so a condition can use either form.
            cmd.Parameters.AddWithValue("@DATE_DEBUT", _filtre.DateDebutPeriode)
            cmd.Parameters("@DATE_DEBUT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_FIN", _filtre.DateFinPeriode)
            cmd.Parameters("@DATE_FIN").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_FACT_ENTETE", _filtre.IdFactEntete)
            cmd.Parameters("@ID_FACT_ENTETE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_CLIENT", _filtre.IdClient)
            cmd.Parameters("@ID_CLIENT").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)

            Dim ls = CreateListObjEcriture(dr)
            CloseDataReader(dr)
            Return ls

        Catch ex As MySqlException

            Throw New Exception("Error GetEcritureComptableListByFiltre to Database: " & ex.Message)

        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Builds one EcritureComptable per row, in query order. A null reader gives an empty list. A
    ''' failure on any row, such as a NULL in DEBIT or CREDIT, is rethrown to the caller.
    ''' </summary>
    Private Shared Function CreateListObjEcriture(ByVal _dr As MySql.Data.MySqlClient.MySqlDataReader) As EcritureComptableList

        Try
            Dim _list As New EcritureComptableList

            If _dr IsNot Nothing Then

                While _dr.Read

                    ' Each row gets a new EcritureComptable, unlike the single-object mapper,
                    ' which reuses one instance for every row.
                    Dim _value As New EcritureComptable

                    _value.Id = _dr.GetInt32("ID")

                    If _dr.Item("NUM_ECRITURE") IsNot DBNull.Value Then
                        _value.NumEcriture = _dr.GetString("NUM_ECRITURE")
                    Else
                        _value.NumEcriture = Nothing
                    End If

                    If _dr.Item("REF_PIECE") IsNot DBNull.Value Then
                        _value.ReferencePiece = _dr.GetString("REF_PIECE")
                    Else
                        _value.ReferencePiece = Nothing
                    End If

                    If _dr.Item("LIBELLE") IsNot DBNull.Value Then
                        _value.LibelleOperation = _dr.GetString("LIBELLE")
                    Else
                        _value.LibelleOperation = Nothing
                    End If

                    ' ID_COMPTE and ID_JOURNAL are read as 16-bit values with no DBNull check, so
                    ' a NULL there, or a value outside the Int16 range, fails the row.
                    _value.IdCompte = _dr.GetInt16("ID_COMPTE")

                    If _dr.Item("CODE_COMPTABLE") IsNot DBNull.Value Then
                        _value.CodeComptable = _dr.GetString("CODE_COMPTABLE")
                    Else
                        _value.CodeComptable = Nothing
                    End If

                    _value.IdJournal = _dr.GetInt16("ID_JOURNAL")

                    If _dr.Item("CODE_JOURNAL") IsNot DBNull.Value Then
                        _value.CodeJournal = _dr.GetString("CODE_JOURNAL")
                    Else
                        _value.CodeJournal = Nothing
                    End If

                    _value.Debit = _dr.GetDecimal("DEBIT")
                    _value.Credit = _dr.GetDecimal("CREDIT")

                    ' A NULL date is replaced by 1 January 1901, so DateEcriture is never left at
                    ' DateTime's default. Code that reads it can treat 1901-01-01 as "no date".
                    If _dr.Item("DATE_ECRITURE") IsNot DBNull.Value Then
                        _value.DateEcriture = _dr.GetDateTime("DATE_ECRITURE")
                    Else
                        _value.DateEcriture = New DateTime(1901, 1, 1)
                    End If

                    ' ID_FACT_ENTETE and ID_CLIENT are read without a DBNull check, so these
                    ' columns must be filled for every entry to load.
                    _value.IdFactEntete = _dr.GetInt32("ID_FACT_ENTETE")
                    _value.IdClient = _dr.GetInt32("ID_CLIENT")

                    _list.Add(_value)
                End While

            End If

            Return _list

        Catch ex As Exception
            ' The bare Throw rethrows the original exception and keeps its stack trace, which is
            ' why the list is never partial: either every row maps or the caller gets the error.
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Maps a reader to a single EcritureComptable with the same column rules as the list mapper.
    ''' If several rows come back, the last one read wins. An empty or null reader gives a default
    ''' object, and any mapping error returns Nothing instead of rethrowing.
    ''' </summary>
    Private Shared Function CreateSingleObjEcriture(ByVal _dr As MySql.Data.MySqlClient.MySqlDataReader) As EcritureComptable

        Try
            Dim _value As New EcritureComptable

            If _dr IsNot Nothing Then

                While _dr.Read

                    _value.Id = _dr.GetInt32("ID")

                    If _dr.Item("NUM_ECRITURE") IsNot DBNull.Value Then
                        _value.NumEcriture = _dr.GetString("NUM_ECRITURE")
                    Else
                        _value.NumEcriture = Nothing
                    End If

                    If _dr.Item("REF_PIECE") IsNot DBNull.Value Then
                        _value.ReferencePiece = _dr.GetString("REF_PIECE")
                    Else
                        _value.ReferencePiece = Nothing
                    End If

                    If _dr.Item("LIBELLE") IsNot DBNull.Value Then
                        _value.LibelleOperation = _dr.GetString("LIBELLE")
                    Else
                        _value.LibelleOperation = Nothing
                    End If

                    _value.IdCompte = _dr.GetInt16("ID_COMPTE")

                    If _dr.Item("CODE_COMPTABLE") IsNot DBNull.Value Then
                        _value.CodeComptable = _dr.GetString("CODE_COMPTABLE")
                    Else
                        _value.CodeComptable = Nothing
                    End If

                    _value.IdJournal = _dr.GetInt16("ID_JOURNAL")

                    If _dr.Item("CODE_JOURNAL") IsNot DBNull.Value Then
                        _value.CodeJournal = _dr.GetString("CODE_JOURNAL")
                    Else
                        _value.CodeJournal = Nothing
                    End If

                    _value.Debit = _dr.GetDecimal("DEBIT")
                    _value.Credit = _dr.GetDecimal("CREDIT")

                    If _dr.Item("DATE_ECRITURE") IsNot DBNull.Value Then
                        _value.DateEcriture = _dr.GetDateTime("DATE_ECRITURE")
                    Else
                        _value.DateEcriture = New DateTime(1901, 1, 1)
                    End If

                    _value.IdFactEntete = _dr.GetInt32("ID_FACT_ENTETE")
                    _value.IdClient = _dr.GetInt32("ID_CLIENT")

                End While

            End If

            Return _value

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Inserts one accounting entry and returns the id MySQL generated, which is also stored in
    ''' value.Id. Only MySqlException is rewrapped, with its message alone.
    ''' </summary>
    Public Shared Function InsertEcritureComptable(value As EcritureComptable) As Integer
        ' The 14 placeholders are positional and must match the table's column order. ID_REGLEMENT
        ' sits between ID_FACT_ENTETE and ID_CLIENT, even though the readers above do not load
        ' that column.
        Sql = "INSERT INTO `fact2018_ecriture` VALUES " &
        "(@ID,@NUM_ECRITURE,@REF_PIECE,@LIBELLE,@ID_COMPTE,@CODE_COMPTABLE,@DEBIT,@CREDIT, @ID_JOURNAL,@CODE_JOURNAL,@DATE_ECRITURE,@ID_FACT_ENTETE,@ID_REGLEMENT,@ID_CLIENT)"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' ID is given no value. The id returned is the one MySQL generated for this insert,
            ' taken from this command.
            cmd.Parameters.AddWithValue("@ID", Nothing)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NUM_ECRITURE", value.NumEcriture)
            cmd.Parameters("@NUM_ECRITURE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@REF_PIECE", value.ReferencePiece)
            cmd.Parameters("@REF_PIECE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LIBELLE", value.LibelleOperation)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_COMPTE", value.IdCompte)
            cmd.Parameters("@ID_COMPTE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CODE_COMPTABLE", value.CodeComptable)
            cmd.Parameters("@CODE_COMPTABLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_JOURNAL", value.IdJournal)
            cmd.Parameters("@ID_JOURNAL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CODE_JOURNAL", value.CodeJournal)
            cmd.Parameters("@CODE_JOURNAL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DEBIT", value.Debit)
            cmd.Parameters("@DEBIT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CREDIT", value.Credit)
            cmd.Parameters("@CREDIT").Direction = ParameterDirection.Input

            ' The DateEcriture value is written as it stands, so an entry that was read with a
            ' NULL date and then saved again goes back with 1901-01-01 instead of NULL.
            cmd.Parameters.AddWithValue("@DATE_ECRITURE", value.DateEcriture)
            cmd.Parameters("@DATE_ECRITURE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_FACT_ENTETE", value.IdFactEntete)
            cmd.Parameters("@ID_FACT_ENTETE").Direction = ParameterDirection.Input

            ' IdReglement is written from the object here, but CreateListObjEcriture and
            ' CreateSingleObjEcriture never set it when reading.
            cmd.Parameters.AddWithValue("@ID_REGLEMENT", value.IdReglement)
            cmd.Parameters("@ID_REGLEMENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_CLIENT", value.IdClient)
            cmd.Parameters("@ID_CLIENT").Direction = ParameterDirection.Input

            cmd.ExecuteNonQuery()

            value.Id = CInt(cmd.LastInsertedId)
            Return value.Id

        Catch ex As MySqlException

            Throw New Exception("Error request InsertEcritureComptable to Database: " & ex.Message)

        Finally

            ' The connection is closed whether the insert succeeds or throws, matching the footer
            ' insert.
            FermeConnection(conn)

        End Try
    End Function
#End Region

End Class
