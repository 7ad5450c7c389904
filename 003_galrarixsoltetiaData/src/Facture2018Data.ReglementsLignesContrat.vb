' Reads and writes rows of the payment table fact2018_reglement, the contract-line table
' fact2018_ligne_contrat and the exercise table fact2018_exercice through parameterized MySQL
' commands. Each database method follows the same path: it opens a connection with
' InitialiseConnectionInXmlFile(True), builds the command with CreateCommande, binds named
' parameters, executes, and closes the connection in Finally with FermeConnection, so no
' connection outlives the call. The connection, command and reader are not locals: each method
' assigns the same outer conn, cmd and dr, and most methods also overwrite the outer Sql text. The
' filter helpers only build a condition string, and the query method that uses it binds the
' placeholders. The list mappers turn a reader into LigneContrat objects.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System
Imports System.Text
Imports galrarix.soltetia.CoreStd

Partial Public Class Facture2018Data

#Region "Varibles"

#End Region


#Region "Reglement"

    ''' <summary>
    ''' Overwrites every column of the payment row whose ID_REGLEMENT equals value.IdReglement with
    ''' the object's values, so any field left at its default is written as that default. Returns
    ''' the count ExecuteNonQuery reports, which is 0 when no row has that ID.
    ''' </summary>
    Public Shared Function UpdateReglement(ByVal value As Reglement) As Integer
        ' The text goes into the outer Sql member rather than a local, unlike the delete and max
        ' methods below, which declare their own Sql.
        Sql = "UPDATE `fact2018_reglement` SET `ID_FACT_ENTETE` = @ID_FACT_ENTETE," &
                                              "`ID_MODE_REGLEMENT` = @ID_MODE_REGLEMENT," &
                                              "`LIBELLE_REGLEMENT` = @LIBELLE_REGLEMENT," &
                                              "`MONTANT_REGLEMENT` = @MONTANT_REGLEMENT," &
                                              "`DATE_REGLEMENT` = @DATE_REGLEMENT," &
                                              "`ID_TYPE_REGLEMENT` = @ID_TYPE_REGLEMENT," &
                                              "`EST_POINTER` = @EST_POINTER, " &
                                              "`DATE_POINTAGE` = @DATE_POINTAGE " &
            "WHERE `ID_REGLEMENT` = @ID_REGLEMENT"

        ' The connection is opened for this call only, and the Finally block closes it on both
        ' success and failure.
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' Parameters are matched by name, so the order they are added in need not follow the
            ' SET list. Input is the ADO.NET default direction, and these assignments restate it.
            cmd.Parameters.AddWithValue("@ID_REGLEMENT", value.IdReglement)
            cmd.Parameters("@ID_REGLEMENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_FACT_ENTETE", value.IdFactEntete)
            cmd.Parameters("@ID_FACT_ENTETE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_MODE_REGLEMENT", value.IdModeReglement)
            cmd.Parameters("@ID_MODE_REGLEMENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LIBELLE_REGLEMENT", value.Libelle)
            cmd.Parameters("@LIBELLE_REGLEMENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@MONTANT_REGLEMENT", value.Montant)
            cmd.Parameters("@MONTANT_REGLEMENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_REGLEMENT", value.DateReglement)
            cmd.Parameters("@DATE_REGLEMENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_TYPE_REGLEMENT", value.TypeReglement)
            cmd.Parameters("@ID_TYPE_REGLEMENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@EST_POINTER", value.EstPointer)
            cmd.Parameters("@EST_POINTER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_POINTAGE", value.DatePointage)
            cmd.Parameters("@DATE_POINTAGE").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            ' Only MySqlException is rewrapped here, and any other exception passes through
            ' unchanged. The new text carries ex.ToString(), stack trace included, and the
            ' original is not attached as InnerException.
            Throw New Exception("Error request UpdateReglement to Database: " & ex.ToString())
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Deletes the payment rows whose ID_REGLEMENT matches and returns the affected count, which is
    ''' 0 when none exists. The result is assigned to the function name inside Try, and the Finally
    ''' block then closes the connection before the value is returned.
    ''' </summary>
    Public Shared Function DeleteReglementById(_id As Integer) As Integer
        ' This local Sql shadows the outer member, so this method leaves the shared SQL text
        ' untouched.
        Dim Sql As String

        Sql = "DELETE FROM `fact2018_reglement` WHERE `ID_REGLEMENT` = @ID_REGLEMENT "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_REGLEMENT", _id)
            cmd.Parameters("@ID_REGLEMENT").Direction = ParameterDirection.Input
            DeleteReglementById = cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request delete journal Database: " & ex.ToString())
        Finally
            FermeConnection(conn)
        End Try
    End Function

    Public Shared Function GetSqlConditionReglement(_filtre As ReglementFiltre) As String

        ' With no restriction at all, an empty string comes back so the caller's SELECT stays
        ' unfiltered.
        If _filtre.HasRestriction = True Then
            Dim condition As New System.Text.StringBuilder

            ' Example: a filter restricting by IdFactEntete and EstPointer calls AddCondition
            ' twice, first with the ID_FACT_ENTETE test and then with the EST_POINTER test. How
            ' the two are joined is left to AddCondition.
            If _filtre.HasRestrictionByIdReglement = True Then AddCondition(condition, " `ID_REGLEMENT` = @ID_REGLEMENT ")

            If _filtre.HasRestrictionByIdFactEntete = True Then AddCondition(condition, " `ID_FACT_ENTETE` = @ID_FACT_ENTETE ")

            If _filtre.HasRestrictionByTypeReglement = True Then AddCondition(condition, " `ID_TYPE_REGLEMENT` = @ID_TYPE_REGLEMENT ")

            If _filtre.HasRestrictionByMontant = True Then AddCondition(condition, " `MONTANT_REGLEMENT` = @MONTANT_REGLEMENT")

            If _filtre.HasRestrictionByDateReglement Then AddCondition(condition, " `DATE_REGLEMENT` = @DATE_REGLEMENT ")

            ' Both bounds are inclusive, so a payment dated exactly @DATE_FIN matches. If the
            ' single-date restriction is also set, both tests are added for the same column.
            If _filtre.HasRestrictionByPeriodeReglement Then AddCondition(condition, " `DATE_REGLEMENT` >= @DATE_DEBUT AND `DATE_REGLEMENT` <= @DATE_FIN ")

            If _filtre.HasRestrictionByEstPointer Then AddCondition(condition, " `EST_POINTER` = @EST_POINTER ")

            Return condition.ToString
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Returns the largest ID_REGLEMENT currently stored by asking the database for MAX over the
    ''' whole table. The value does not come from any particular insert.
    ''' </summary>
    Public Shared Function GetMaxIdReglement() As Integer
        Dim MaxIndex As Integer
        Dim Sql As String
        Sql = "SELECT MAX(`ID_REGLEMENT`) AS MAX_ID FROM `fact2018_reglement`"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)

            ' MAX on an empty table still returns one row, holding NULL, and MaxIndex then stays 0.
            While dr.Read()
                If dr("MAX_ID") IsNot DBNull.Value Then
                    ' GetInt32 requires the maximum to fit in Int32.
                    MaxIndex = dr.GetInt32("MAX_ID")
                End If
            End While
            Return MaxIndex
        Catch ex As MySqlException
            Throw New Exception("Error request GetMaxIdReglement to Database: " & ex.ToString())
        Finally
            FermeConnection(conn)
        End Try
    End Function

#End Region


#Region "LigneContrat"

    ''' <summary>
    ''' Returns every contract line, unfiltered. A row that fails to map raises an error.
    ''' </summary>
    Public Shared Function GetLigneContratList() As LigneContratList
        ' Only the table name is in the text, so the reader's columns follow the table's own
        ' column set. CreateListObjLigneContrat looks each column up by name.
        Sql = "SELECT * FROM `fact2018_ligne_contrat`"
        Dim ListLigneContrat As New LigneContratList
        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            dr = ExecuteSelectRequete(cmd)

            ' The mapper reads the reader to its end. CloseDataReader runs only when mapping
            ' succeeds, while FermeConnection in Finally runs either way.
            ListLigneContrat = CreateListObjLigneContrat(dr)
            CloseDataReader(dr)

            Return ListLigneContrat
        Catch ex As MySqlException
            ' Unlike the update and delete methods, this wraps only ex.Message, so the provider's
            ' stack trace is not in the new text.
            Throw New Exception("Error GetLigneContratList() To Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Returns the contract lines that match the active restrictions of _filtre, or every line when
    ''' the filter has none.
    ''' </summary>
    Public Shared Function GetLigneContratListByFiltre(_filtre As LigneContratFiltre) As LigneContratList
        Sql = "SELECT * FROM `fact2018_ligne_contrat`"
        ' The fragment is appended directly after the table name, and nothing is inserted here
        ' between the two. The text that joins them comes entirely from what
        ' GetSqlConditionsFactLigneContrat returns.
        Sql &= GetSqlConditionsFactLigneContrat(_filtre)

        Dim ListLigneContrat As New LigneContratList

        Try

            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            ' All seven placeholders are bound whether or not their condition made it into the
            ' text, so the binding code does not track which restrictions are on. A bound value
            ' whose placeholder is absent is simply not referenced by the statement.
            cmd.Parameters.AddWithValue("@ID", _filtre.Id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_FACT_ENTETE", _filtre.IdFactEntete)
            cmd.Parameters("@ID_FACT_ENTETE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_MASTER_EVT", _filtre.IdMasterEvt)
            cmd.Parameters("@ID_MASTER_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_EVT", _filtre.IdEvt)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ITEM", _filtre.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TYPE_LIGNE", _filtre.TypeLigne)
            cmd.Parameters("@TYPE_LIGNE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_LIGNE_MANUEL", _filtre.IdLigneManuelle)
            cmd.Parameters("@ID_LIGNE_MANUEL").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)
            ListLigneContrat = CreateListObjLigneContrat(dr)

            CloseDataReader(dr)

            Return ListLigneContrat
        Catch ex As MySqlException
            ' As in GetLigneContratList, a failure inside the mapper is not a MySqlException and
            ' reaches the caller unwrapped.
            Throw New Exception("Error GetLigneContratListByFiltre to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Maps every remaining row of the reader to a LigneContrat. A reader that is Nothing gives an
    ''' empty list, and any failure while reading is passed on to the caller.
    ''' </summary>
    Private Shared Function CreateListObjLigneContrat(_dr As MySqlDataReader) As LigneContratList
        ' The Catch rethrows with a bare Throw, which keeps the original stack trace, so the
        ' caller sees the exact mapping failure.
        Try
            Dim list_lignecontrat As New LigneContratList

            If _dr IsNot Nothing Then
                While _dr.Read()
                    Dim obj As New LigneContrat

                    ' Columns are read by name, so the table's column order does not matter here,
                    ' unlike for InsertLigneContrat.
                    obj.Id = _dr.GetInt32("ID")
                    obj.IdFactEntete = _dr.GetInt32("ID_FACT_ENTETE")
                    obj.IdMasterEvt = _dr.GetInt32("ID_MASTER_EVT")
                    obj.IdEvt = _dr.GetInt32("ID_EVT")
                    obj.IdItem = _dr.GetInt32("ID_ITEM")

                    ' LIBELLE_LIGNE is the only column checked for DBNull. A NULL in any other
                    ' column makes its typed getter throw, and the Catch passes the error on
                    ' instead of a partial list.
                    If _dr.Item("LIBELLE_LIGNE") IsNot DBNull.Value Then
                        obj.LibelleLigne = _dr.GetString("LIBELLE_LIGNE")
                    Else
                        obj.LibelleLigne = Nothing
                    End If


                    ' The amounts are read as stored. TotalLigne is not recomputed from
                    ' MontantUnitaire, Quantite, PourcentageReduction and TauxTva, so it keeps
                    ' whatever value was saved.
                    obj.MontantUnitaire = _dr.GetDecimal("MONTANT_UNITAIRE")
                    obj.Quantite = _dr.GetDecimal("QUANTITE")
                    obj.PourcentageReduction = _dr.GetDecimal("POURCENTAGE_REDUC")
                    obj.TauxTva = _dr.GetDecimal("TAUX_TVA")
                    obj.TotalLigne = _dr.GetDecimal("TOTAL_LIGNE")
                    ' TYPE_LIGNE is read as a decimal and converted with Convert.ToInt16, which
                    ' rounds to the nearest even value (2.5 gives 2, 3.5 gives 4). A value outside
                    ' -32768..32767 throws OverflowException, which the Catch below passes on.
                    obj.TypeLigne = Convert.ToInt16(_dr.GetDecimal("TYPE_LIGNE"))
                    obj.IdLigneManuelle = _dr.GetInt32("ID_LIGNE_MANUEL")
                    obj.IdArticleComptable = _dr.GetInt32("ID_ARTICLE_COMPTABLE")


                    ' A new LigneContrat is created for each row, so no two list entries share an
                    ' object.
                    list_lignecontrat.Add(obj)
                End While
            End If
            Return list_lignecontrat
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Maps a reader to one LigneContrat, and every row is read into the same object. With several
    ''' rows the last row's values win, and with no rows, or a reader that is Nothing, a new
    ''' LigneContrat with default values comes back. Any failure, including a NULL in a typed
    ''' column, returns Nothing instead of throwing. So Nothing means a failure, while an empty
    ''' result gives a default object.
    ''' </summary>
    Private Shared Function CreateSingleObjLigneContrat(_dr As MySqlDataReader) As LigneContrat
        Try
            Dim obj As New LigneContrat

            If _dr IsNot Nothing Then
                While _dr.Read()

                    obj.Id = _dr.GetInt32("ID")
                    obj.IdFactEntete = _dr.GetInt32("ID_FACT_ENTETE")
                    obj.IdMasterEvt = _dr.GetInt32("ID_MASTER_EVT")
                    obj.IdEvt = _dr.GetInt32("ID_EVT")
                    obj.IdItem = _dr.GetInt32("ID_ITEM")

                    If _dr.Item("LIBELLE_LIGNE") IsNot DBNull.Value Then
                        obj.LibelleLigne = _dr.GetString("LIBELLE_LIGNE")
                    Else
                        obj.LibelleLigne = Nothing
                    End If

                    obj.MontantUnitaire = _dr.GetDecimal("MONTANT_UNITAIRE")
                    obj.Quantite = _dr.GetDecimal("QUANTITE")
                    obj.PourcentageReduction = _dr.GetDecimal("POURCENTAGE_REDUC")
                    obj.TauxTva = _dr.GetDecimal("TAUX_TVA")
                    obj.TotalLigne = _dr.GetDecimal("TOTAL_LIGNE")
                    ' This uses the same rounding and Int16 range as CreateListObjLigneContrat,
                    ' but here an out-of-range TYPE_LIGNE ends in Nothing rather than an
                    ' exception.
                    obj.TypeLigne = Convert.ToInt16(_dr.GetDecimal("TYPE_LIGNE"))
                    obj.IdLigneManuelle = _dr.GetInt32("ID_LIGNE_MANUEL")
                    obj.IdArticleComptable = _dr.GetInt32("ID_ARTICLE_COMPTABLE")
                End While
            End If
            Return obj
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Inserts one contract line. The incoming value.Id is ignored, because the ID parameter is
    ''' bound to Nothing.
    ''' </summary>
    Public Shared Function InsertLigneContrat(value As LigneContrat) As Integer
        ' The INSERT has no column list, so the fourteen values are taken by position and must
        ' stay in the table's exact column order. Adding, removing or reordering a table column
        ' breaks this statement even though nothing here changes.
        Sql = "INSERT INTO `fact2018_ligne_contrat` VALUES (@ID," &
                                                          "@ID_FACT_ENTETE," &
                                                          "@ID_MASTER_EVT," &
                                                          "@ID_EVT," &
                                                          "@ID_ITEM," &
                                                          "@LIBELLE_LIGNE," &
                                                          "@MONTANT_UNITAIRE, " &
                                                          "@QUANTITE," &
                                                          "@POURCENTAGE_REDUC," &
                                                          "@TAUX_TVA," &
                                                          "@TOTAL_LIGNE, " &
                                                          "@TYPE_LIGNE," &
                                                          "@ID_LIGNE_MANUEL," &
                                                          "@ID_ARTICLE_COMPTABLE)"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' ID is sent as Nothing so the database supplies it. The generated ID is read from
            ' this command after the insert.
            cmd.Parameters.AddWithValue("@ID", Nothing)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_FACT_ENTETE", value.IdFactEntete)
            cmd.Parameters("@ID_FACT_ENTETE").Direction = System.Data.ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_MASTER_EVT", value.IdMasterEvt)
            cmd.Parameters("@ID_MASTER_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_EVT", value.IdEvt)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LIBELLE_LIGNE", value.LibelleLigne)
            cmd.Parameters("@LIBELLE_LIGNE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@MONTANT_UNITAIRE", value.MontantUnitaire)
            cmd.Parameters("@MONTANT_UNITAIRE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@QUANTITE", value.Quantite)
            cmd.Parameters("@QUANTITE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@POURCENTAGE_REDUC", value.PourcentageReduction)
            cmd.Parameters("@POURCENTAGE_REDUC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TAUX_TVA", value.TauxTva)
            cmd.Parameters("@TAUX_TVA").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TOTAL_LIGNE", value.TotalLigne)
            cmd.Parameters("@TOTAL_LIGNE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TYPE_LIGNE", value.TypeLigne)
            cmd.Parameters("@TYPE_LIGNE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_LIGNE_MANUEL", value.IdLigneManuelle)
            cmd.Parameters("@ID_LIGNE_MANUEL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ARTICLE_COMPTABLE", value.IdArticleComptable)
            cmd.Parameters("@ID_ARTICLE_COMPTABLE").Direction = ParameterDirection.Input

            ' The row count from ExecuteNonQuery is discarded, and success is taken from the
            ' absence of an exception. LastInsertedId, a Long, is then narrowed with CInt, which
            ' throws OverflowException above 2147483647. That exception is not a MySqlException,
            ' so it escapes unwrapped.
            cmd.ExecuteNonQuery()
            ' The returned number is the ID generated for this insert. It is
            ' also written back into the caller's object, so the passed LigneContrat is changed as
            ' a side effect.
            value.Id = CInt(cmd.LastInsertedId)
            Return value.Id
        Catch ex As MySqlException
            Throw New Exception("Error request inserting to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Rewrites all thirteen non-key columns of the contract line whose ID equals value.Id and
    ''' returns the affected count, which is 0 when no line has that ID. Every column is
    ''' overwritten, so a field left at its default on the object writes that default,
    ''' ID_FACT_ENTETE included.
    ''' </summary>
    Public Shared Function UpdateLigneContrat(value As LigneContrat) As Integer
        Sql = "UPDATE `fact2018_ligne_contrat` SET `ID_FACT_ENTETE` = @ID_FACT_ENTETE," &
                                                 "`ID_MASTER_EVT` = @ID_MASTER_EVT," &
                                                 "`ID_EVT`= @ID_EVT, " &
                                                 "`ID_ITEM` = @ID_ITEM," &
                                                 "`LIBELLE_LIGNE` = @LIBELLE_LIGNE," &
                                                 "`MONTANT_UNITAIRE` = @MONTANT_UNITAIRE," &
                                                 "`QUANTITE` = @QUANTITE, " &
                                                 "`POURCENTAGE_REDUC` = @POURCENTAGE_REDUC," &
                                                 "`TAUX_TVA` = @TAUX_TVA," &
                                                 "`TOTAL_LIGNE` = @TOTAL_LIGNE," &
                                                 "`TYPE_LIGNE` = @TYPE_LIGNE, " &
                                                 "`ID_LIGNE_MANUEL` = @ID_LIGNE_MANUEL," &
                                                 "`ID_ARTICLE_COMPTABLE` = @ID_ARTICLE_COMPTABLE " &
            "WHERE `ID` = @ID"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' ID appears only in the WHERE clause, so this update can never change a line's key.
            cmd.Parameters.AddWithValue("@ID", value.Id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_FACT_ENTETE", value.IdFactEntete)
            cmd.Parameters("@ID_FACT_ENTETE").Direction = System.Data.ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_MASTER_EVT", value.IdMasterEvt)
            cmd.Parameters("@ID_MASTER_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_EVT", value.IdEvt)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LIBELLE_LIGNE", value.LibelleLigne)
            cmd.Parameters("@LIBELLE_LIGNE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@MONTANT_UNITAIRE", value.MontantUnitaire)
            cmd.Parameters("@MONTANT_UNITAIRE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@QUANTITE", value.Quantite)
            cmd.Parameters("@QUANTITE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@POURCENTAGE_REDUC", value.PourcentageReduction)
            cmd.Parameters("@POURCENTAGE_REDUC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TAUX_TVA", value.TauxTva)
            cmd.Parameters("@TAUX_TVA").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TOTAL_LIGNE", value.TotalLigne)
            cmd.Parameters("@TOTAL_LIGNE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TYPE_LIGNE", value.TypeLigne)
            cmd.Parameters("@TYPE_LIGNE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_LIGNE_MANUEL", value.IdLigneManuelle)
            cmd.Parameters("@ID_LIGNE_MANUEL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ARTICLE_COMPTABLE", value.IdArticleComptable)
            cmd.Parameters("@ID_ARTICLE_COMPTABLE").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request update to Database: " & ex.ToString())
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Attaches every contract line of one master event to a header. Each row whose ID_MASTER_EVT
    ''' equals _idMasterEvt gets ID_FACT_ENTETE = _numEntete. Example: three lines with
    ''' ID_MASTER_EVT 12 and a call with (12, 40) set all three to ID_FACT_ENTETE 40. The master
    ''' event comes first in the argument list, the header value second.
    ''' </summary>
    Public Shared Function UpdateNumEnteteForLigneContrat(_idMasterEvt As Integer, _numEntete As Integer) As Integer
        Sql = "UPDATE `fact2018_ligne_contrat` SET `ID_FACT_ENTETE` = @ID_FACT_ENTETE WHERE `ID_MASTER_EVT` = @ID_MASTER_EVT"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_FACT_ENTETE", _numEntete)
            cmd.Parameters("@ID_FACT_ENTETE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_MASTER_EVT", _idMasterEvt)
            cmd.Parameters("@ID_MASTER_EVT").Direction = ParameterDirection.Input

            ' The count ExecuteNonQuery reports is returned, and 0 means no line carried that
            ' master event.
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request UpdateNumEnteteForLigneContrat to Database: " & ex.ToString())
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Removes every line attached to one header in a single statement and returns how many rows
    ''' were deleted, which is 0 when none matched.
    ''' </summary>
    Public Shared Function DeleteLigneContratByIdFactEntete(_idFactEntete As Integer) As Integer
        Dim Sql As String

        Sql = "DELETE FROM `fact2018_ligne_contrat` WHERE `ID_FACT_ENTETE` = @ID_FACT_ENTETE "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_FACT_ENTETE", _idFactEntete)
            cmd.Parameters("@ID_FACT_ENTETE").Direction = ParameterDirection.Input
            DeleteLigneContratByIdFactEntete = cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " & ex.ToString())
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Works like the header variant but is keyed on ID_MASTER_EVT, the same key
    ''' UpdateNumEnteteForLigneContrat uses.
    ''' </summary>
    Public Shared Function DeleteLigneContratByIdMasterEvt(ByVal _idMasterEvt As Integer) As Integer
        Dim Sql As String

        Sql = "DELETE FROM `fact2018_ligne_contrat` WHERE `ID_MASTER_EVT` = @ID_MASTER_EVT "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_MASTER_EVT", _idMasterEvt)
            cmd.Parameters("@ID_MASTER_EVT").Direction = ParameterDirection.Input
            DeleteLigneContratByIdMasterEvt = cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request DeleteLigneContratByIdMasterEvt to Database: " & ex.ToString())
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Deletes by the ID key, the column that UpdateLigneContrat matches on and that
    ''' InsertLigneContrat fills from LastInsertedId.
    ''' </summary>
    Public Shared Function DeleteLigneContratById(ByVal _id As Integer) As Integer
        Dim Sql As String

        Sql = "DELETE FROM `fact2018_ligne_contrat` WHERE `ID` = @ID "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID", _id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input
            DeleteLigneContratById = cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request deleteLigneContratbyid to Database: " & ex.ToString())
        Finally
            FermeConnection(conn)
        End Try
    End Function

    Public Shared Function GetSqlConditionsFactLigneContrat(_filtre As LigneContratFiltre) As String

        If _filtre.HasRestriction = True Then
            Dim condition As New System.Text.StringBuilder

            ' Example: a filter with only HasRestrictionByIdEvt set makes a single AddCondition
            ' call, with the ID_EVT test. A filter with Id and TypeLigne set passes the ID test
            ' first and the TYPE_LIGNE test second.
            If _filtre.HasRestrictionById = True Then AddCondition(condition, " `ID` = @ID ")

            If _filtre.HasRestrictionByIdFactEntete = True Then AddCondition(condition, " `ID_FACT_ENTETE` = @ID_FACT_ENTETE ")

            If _filtre.HasRestrictionByIdMasterEvt = True Then AddCondition(condition, " `ID_MASTER_EVT` = @ID_MASTER_EVT")

            If _filtre.HasRestrictionByIdEvt = True Then AddCondition(condition, " `ID_EVT` = @ID_EVT")

            If _filtre.HasRestrictionByIdItem = True Then AddCondition(condition, " `ID_ITEM` = @ID_ITEM")

            If _filtre.HasRestrictionByTypeLigne = True Then AddCondition(condition, " `TYPE_LIGNE` = @TYPE_LIGNE")

            If _filtre.HasRestrictionByIdLigneManuelle = True Then AddCondition(condition, " `ID_LIGNE_MANUEL` = @ID_LIGNE_MANUEL")

            Return condition.ToString
        Else
            ' An empty string leaves the SELECT in GetLigneContratListByFiltre without any filter,
            ' so it returns every line.
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Returns the highest contract-line ID in the table by reading the table itself rather than
    ''' LastInsertedId, so the result is tied to no single insert.
    ''' </summary>
    Public Shared Function GetMaxIdLigneContrat() As Integer
        Dim MaxIndex As Integer
        Dim Sql As String
        Sql = "SELECT MAX(`ID`) AS MAX_ID FROM `fact2018_ligne_contrat`"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)

            While dr.Read()
                ' Same rule as GetMaxIdReglement: one row always comes back, and a NULL maximum on
                ' an empty table leaves 0.
                If dr("MAX_ID") IsNot DBNull.Value Then
                    MaxIndex = dr.GetInt32("MAX_ID")
                End If
            End While
            Return MaxIndex
        Catch ex As MySqlException
            Throw New Exception("Error request GetMaxIdLigneContrat to Database: " & ex.ToString())
        Finally
            FermeConnection(conn)
        End Try
    End Function

#End Region


#Region "Defintion des années comptables CSV_Export_Comptable"
    'Fonction permettant de recupérer la list des exercice comptables
    Public Shared Function GetExerciceComptableList() As ExerciceComptableList

        ' This follows the same open, read, map and close path as GetLigneContratList, applied to
        ' fact2018_exercice. CreateListObjExerciceComptable does the mapping of each row.
        Sql = "SELECT * FROM `fact2018_exercice`"
        Dim listExerciceComptable As New ExerciceComptableList
        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            dr = ExecuteSelectRequete(cmd)

            ' If the mapper throws, CloseDataReader is skipped, and only a MySqlException is
            ' rewrapped below. FermeConnection still runs in Finally.
            listExerciceComptable = CreateListObjExerciceComptable(dr)
            CloseDataReader(dr)

            Return listExerciceComptable
        Catch ex As MySqlException
            Throw New Exception("Error GetExerciceComptableList() to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

#End Region
End Class
