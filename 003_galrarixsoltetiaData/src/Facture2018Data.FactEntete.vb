' Reads and writes invoice header rows in the `fact2018_entete` MySQL table. Each method that
' reaches the database follows the same steps: it builds its SQL text, opens a connection with
' InitialiseConnectionInXmlFile, makes a command with CreateCommande, binds values by name and
' closes the connection in a Finally block. Filtered reads get their WHERE text from
' GetSqlConditionsFactEntete, and CreateListObjFactEntete turns the reader rows into
' FactEntete2018 objects. Each delete removes a header's lines and footer before the header
' itself. The delete by invoice number and the delete by master event first find the header ID
' with the filtered query. A MySqlException is rethrown as a plain Exception that carries the
' driver text, and other exceptions pass through unchanged.
Imports galrarix.soltetia.Data
Imports MySql.Data.MySqlClient

Partial Public Class Facture2018Data

    ''' <summary>
    ''' The table names include their backtick quoting because they are joined straight into the SQL
    ''' text. Changing one means changing the literal text of every query that uses it.
    ''' </summary>
    Private Const m_TableFactEntete As String = "`fact2018_entete`"
    Private Const m_TableFactLigne As String = "`fact2018_ligne`"
    Private Const m_TableFactPied As String = "`fact2018_pied`"
    Private Const m_TableEcritureComptable As String = "`fact2018_ecriture`"
    Private Const m_TableCompteurFacture As String = "`fact2018_compteur`"
    Private Const m_TableReglement As String = "`fact2018_reglement`"
    Private Const m_TableModeReglement As String = "`fact2018_mode_reglement`"
    Private Const m_TableTauxTva As String = "`fact2018_tva`"
    Private Const m_TableCompteComptable As String = "`fact2018_compte`"
    Private Const m_TableJournalComptable As String = "`fact2018_journal`"
    Private Const m_TableFamilleComptable As String = "`fact2018_famille`"
    Private Const m_TableArticleComptable As String = "`fact2018_article`"
    Private Const m_TableLigneContrat As String = "`fact2018_ligne_contrat`"
    Private Const m_TableExerciceComptable As String = "`fact2018_exercice`"

#Region "Attributes"

    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand
    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet
    Private Shared dr2 As MySqlDataReader


    Private Shared InfoConn As New CoreStd.InfoConnection

#End Region

#Region "FactEntete"

    ''' <summary>
    ''' Returns every header, newest DATE_CREATION first, with no filter or limit. The Sql, conn,
    ''' cmd and dr variables are not declared in these methods, so each call overwrites the values
    ''' the previous call left in them.
    ''' </summary>
    Public Shared Function GetFactEntete2018List() As CoreStd.FactEntete2018List

        Sql = "SELECT * FROM " & m_TableFactEntete

        Sql += " ORDER BY `DATE_CREATION` DESC"

        Dim listResult As New CoreStd.FactEntete2018List
        Try
            ' The connection is closed in the Finally block, so it is released whether the read
            ' succeeds or throws.
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)

            listResult = CreateListObjFactEntete(dr)

            CloseDataReader(dr)

            Return listResult

        Catch ex As MySqlException
            ' Only driver errors are wrapped, and the wrapper keeps just ex.Message. Errors raised
            ' while mapping rows reach the caller as they are.
            Throw New Exception("Error getLocationList to Database: " & ex.Message)

        Finally
            FermeConnection(conn)
        End Try

    End Function


    ''' <summary>
    ''' Filtered read that returns an empty list when nothing matches. When the filter has no
    ''' restriction at all, it returns every header in the same newest-first order.
    ''' </summary>
    Public Shared Function GetFactEntete2018ListByFiltre(_filtre As CoreStd.FactEntete2018Filtre) As CoreStd.FactEntete2018List

        Sql = "SELECT * FROM " & m_TableFactEntete

        ' This text goes straight after the table name and no keyword is added here. The string
        ' from GetSqlConditionsFactEntete must therefore begin the clause itself, or be empty.
        Sql += GetSqlConditionsFactEntete(_filtre)


        Sql += " ORDER BY `DATE_CREATION` DESC "

        ' The LIMIT is applied after the descending sort. For example, NombreFactureMaxi = 10
        ' keeps the 10 most recently created headers that match. The number is joined into the
        ' text as it is, not bound as a parameter.
        If _filtre.HasRestrictionByNombreFactureMaxi Then
            Sql += " LIMIT " & _filtre.NombreFactureMaxi
        End If
        Sql += ";"


        Dim listResult As New CoreStd.FactEntete2018List
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' All twelve parameters are bound on every call, whichever conditions were written
            ' into the SQL. Only the placeholders that appear in the text decide which filter
            ' values take effect.
            cmd.Parameters.AddWithValue("@ID", _filtre.IdEntete)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NUM_FACT", _filtre.NumFacture)
            cmd.Parameters("@NUM_FACT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_MASTER_EVT", _filtre.IdMasterEvt)
            cmd.Parameters("@ID_MASTER_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_CLIENT_FACTURER", _filtre.IdClientFacturer)
            cmd.Parameters("@ID_CLIENT_FACTURER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_AGENCE_VENDEUR", _filtre.IdAgenceVendeur)
            cmd.Parameters("@ID_AGENCE_VENDEUR").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@STATUT", _filtre.Statut)
            cmd.Parameters("@STATUT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TYPE_FACTURE", _filtre.TypeFacture)
            cmd.Parameters("@TYPE_FACTURE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_CREATION", _filtre.DateCreation)
            cmd.Parameters("@DATE_CREATION").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_EDITION", _filtre.DateEdition)
            cmd.Parameters("@DATE_EDITION").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_ECHEANCE", _filtre.DateEcheance)
            cmd.Parameters("@DATE_ECHEANCE").Direction = ParameterDirection.Input

            ' The creation, edition and due-date period conditions all use @DATE_DEBUT and
            ' @DATE_FIN. If several of these restrictions are on together, they all test the same
            ' date range.
            cmd.Parameters.AddWithValue("@DATE_DEBUT", _filtre.DateDebutPeriode)
            cmd.Parameters("@DATE_DEBUT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_FIN", _filtre.DateFinPeriode)
            cmd.Parameters("@DATE_FIN").Direction = ParameterDirection.Input


            dr = ExecuteSelectRequete(cmd)

            listResult = CreateListObjFactEntete(dr)

            CloseDataReader(dr)

            Return listResult

        Catch ex As MySqlException
            Throw New Exception("Error getFActEnteteList to Database: " & ex.Message)

        Finally
            FermeConnection(conn)
        End Try

    End Function


    ''' <summary>
    ''' Returns an empty list for a Nothing reader or when there are no rows. Any row that fails to
    ''' read is an error passed on to the caller, and the rows already built are discarded.
    ''' </summary>
    Private Shared Function CreateListObjFactEntete(_dr As MySqlDataReader) As CoreStd.FactEntete2018List
        Dim listResult As New CoreStd.FactEntete2018List

        Try
            Dim EnteteObj As CoreStd.FactEntete2018
            If _dr IsNot Nothing Then
                Do While _dr.Read()
                    EnteteObj = New CoreStd.FactEntete2018()

                    ' Only NUM_FACT, DATE_EDITION and the two COORDONNEE columns are checked for
                    ' NULL. A NULL in any other column makes its typed getter throw, and the error
                    ' reaches the caller.
                    EnteteObj.Id = _dr.GetInt32("ID")
                    If _dr("NUM_FACT") IsNot DBNull.Value Then
                        EnteteObj.NumFacture = _dr.GetString("NUM_FACT")
                    Else
                        EnteteObj.NumFacture = Nothing
                    End If
                    EnteteObj.IdMasterEvt = _dr.GetInt32("ID_MASTER_EVT")
                    EnteteObj.TypeFacture = _dr.GetInt16("TYPE_FACTURE")
                    EnteteObj.Statut = _dr.GetInt16("STATUT")
                    EnteteObj.StatutReglement = _dr.GetInt16("STATUT_REGLEMENT")
                    EnteteObj.IdClientFacturer = _dr.GetInt32("ID_CLIENT_FACTURER")
                    EnteteObj.IdAgenceVendeur = _dr.GetInt32("ID_AGENCE_VENDEUR")
                    EnteteObj.DateCreation = _dr.GetDateTime("DATE_CREATION")

                    If _dr("DATE_EDITION") IsNot DBNull.Value Then
                        EnteteObj.DateEdition = _dr.GetDateTime("DATE_EDITION")
                    Else
                        EnteteObj.DateEdition = Nothing
                    End If

                    EnteteObj.DateEcheance = _dr.GetDateTime("DATE_ECHEANCE")


                    If _dr("COORDONNEE_CLIENT") IsNot DBNull.Value Then
                        EnteteObj.CoordonneeClientSurFacture = _dr.GetString("COORDONNEE_CLIENT")
                    Else
                        EnteteObj.CoordonneeClientSurFacture = Nothing
                    End If

                    If _dr("COORDONNEE_AGENCE") IsNot DBNull.Value Then
                        EnteteObj.CoordonneeAgenceSurFacture = _dr.GetString("COORDONNEE_AGENCE")
                    Else
                        EnteteObj.CoordonneeAgenceSurFacture = Nothing
                    End If

                    EnteteObj.MontantFacture = _dr.GetDecimal("MONTANT_FACT")
                    EnteteObj.RestantARegler = _dr.GetDecimal("RESTANT_A_REGLER")
                    EnteteObj.NetAPayer = _dr.GetDecimal("NET_A_PAYER")
                    EnteteObj.ReducSurTTC = _dr.GetDecimal("REDUC_SUR_TTC")

                    listResult.Add(EnteteObj)
                Loop
            End If

            Return listResult

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Every row the reader returns is written into the same object, so with several rows the
    ''' result holds the last one. With no rows, or a Nothing reader, it returns a new default
    ''' object rather than Nothing.
    ''' </summary>
    Private Shared Function CreateSingleObjFactEntete(_dr As MySqlDataReader) As CoreStd.FactEntete2018
        Dim EnteteClientObj As New CoreStd.FactEntete2018
        Try
            If _dr IsNot Nothing Then
                Do While _dr.Read()

                    ' As in the list builder, only NUM_FACT, DATE_EDITION and the two COORDONNEE
                    ' columns are checked for NULL before they are read.
                    EnteteClientObj.Id = _dr.GetInt32("ID")
                    If _dr("NUM_FACT") IsNot DBNull.Value Then
                        EnteteClientObj.NumFacture = _dr.GetString("NUM_FACT")
                    Else
                        EnteteClientObj.NumFacture = Nothing
                    End If
                    EnteteClientObj.IdMasterEvt = _dr.GetInt32("ID_MASTER_EVT")
                    EnteteClientObj.TypeFacture = _dr.GetInt16("TYPE_FACTURE")
                    EnteteClientObj.Statut = _dr.GetInt16("STATUT")
                    EnteteClientObj.StatutReglement = _dr.GetInt16("STATUT_REGLEMENT")
                    EnteteClientObj.IdClientFacturer = _dr.GetInt32("ID_CLIENT_FACTURER")
                    EnteteClientObj.IdAgenceVendeur = _dr.GetInt32("ID_AGENCE_VENDEUR")
                    EnteteClientObj.DateCreation = _dr.GetDateTime("DATE_CREATION")
                    If _dr("DATE_EDITION") IsNot DBNull.Value Then
                        EnteteClientObj.DateEdition = _dr.GetDateTime("DATE_EDITION")
                    Else
                        EnteteClientObj.DateEdition = Nothing
                    End If
                    EnteteClientObj.DateEcheance = _dr.GetDateTime("DATE_ECHEANCE")


                    If _dr("COORDONNEE_CLIENT") IsNot DBNull.Value Then
                        EnteteClientObj.CoordonneeClientSurFacture = _dr.GetString("COORDONNEE_CLIENT")
                    Else
                        EnteteClientObj.CoordonneeClientSurFacture = Nothing
                    End If

                    If _dr("COORDONNEE_AGENCE") IsNot DBNull.Value Then
                        EnteteClientObj.CoordonneeAgenceSurFacture = _dr.GetString("COORDONNEE_AGENCE")
                    Else
                        EnteteClientObj.CoordonneeAgenceSurFacture = Nothing
                    End If

                    EnteteClientObj.MontantFacture = _dr.GetDecimal("MONTANT_FACT")
                    EnteteClientObj.RestantARegler = _dr.GetDecimal("RESTANT_A_REGLER")
                    EnteteClientObj.NetAPayer = _dr.GetDecimal("NET_A_PAYER")
                    EnteteClientObj.ReducSurTTC = _dr.GetDecimal("REDUC_SUR_TTC")

                Loop
            End If

            Return EnteteClientObj
        Catch ex As Exception
            ' Unlike CreateListObjFactEntete, any read error here is absorbed and turned into a
            ' Nothing result. Callers must test for Nothing rather than catch an exception.
            Return Nothing
        End Try

    End Function


    ''' <summary>
    ''' Inserts one header and returns its new ID. The statement has no column list, so the 17
    ''' placeholders must match the table's physical column order. In that order DATE_ECHEANCE comes
    ''' before DATE_EDITION, unlike the UPDATE and the reader. Adding or moving a column in the
    ''' table changes where the values land.
    ''' </summary>
    Public Shared Function InsertFactEntete(value As CoreStd.FactEntete2018) As Integer

        Sql = "INSERT INTO " & m_TableFactEntete
        Sql += " VALUES (@ID,@NUM_FACT,@ID_MASTER_EVT,@ID_CLIENT_FACTURER,@ID_AGENCE_VENDEUR,@TYPE_FACTURE,@STATUT,@STATUT_REGLEMENT,@DATE_CREATION,@DATE_ECHEANCE,@DATE_EDITION,@COORDONNEE_CLIENT,@COORDONNEE_AGENCE, @MONTANT_FACT,@RESTANT_A_REGLER,@NET_A_PAYER,@REDUC_SUR_TTC )"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID", Nothing)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NUM_FACT", value.NumFacture)
            cmd.Parameters("@NUM_FACT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_MASTER_EVT", value.IdMasterEvt)
            cmd.Parameters("@ID_MASTER_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_CLIENT_FACTURER", value.IdClientFacturer)
            cmd.Parameters("@ID_CLIENT_FACTURER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_AGENCE_VENDEUR", value.IdAgenceVendeur)
            cmd.Parameters("@ID_AGENCE_VENDEUR").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TYPE_FACTURE", value.TypeFacture)
            cmd.Parameters("@TYPE_FACTURE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@STATUT", value.Statut)
            cmd.Parameters("@STATUT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@STATUT_REGLEMENT", value.StatutReglement)
            cmd.Parameters("@STATUT_REGLEMENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_CREATION", value.DateCreation)
            cmd.Parameters("@DATE_CREATION").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_ECHEANCE", value.DateEcheance)
            cmd.Parameters("@DATE_ECHEANCE").Direction = ParameterDirection.Input

            ' DateEdition can be Nothing here, because the readers set it to Nothing when the
            ' column is NULL.
            cmd.Parameters.AddWithValue("@DATE_EDITION", value.DateEdition)
            cmd.Parameters("@DATE_EDITION").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@COORDONNEE_CLIENT", value.CoordonneeClientSurFacture)
            cmd.Parameters("@COORDONNEE_CLIENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@COORDONNEE_AGENCE", value.CoordonneeAgenceSurFacture)
            cmd.Parameters("@COORDONNEE_AGENCE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@MONTANT_FACT", value.MontantFacture)
            cmd.Parameters("@MONTANT_FACT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@RESTANT_A_REGLER", value.RestantARegler)
            cmd.Parameters("@RESTANT_A_REGLER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NET_A_PAYER", value.NetAPayer)
            cmd.Parameters("@NET_A_PAYER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@REDUC_SUR_TTC", value.ReducSurTTC)
            cmd.Parameters("@REDUC_SUR_TTC").Direction = ParameterDirection.Input

            cmd.ExecuteNonQuery()

            ' The new key is the one the database assigned to this command's insert. It is also
            ' written into the caller's object. The ID parameter is sent as Nothing, so this code
            ' supplies no key for the new row.
            value.Id = CInt(cmd.LastInsertedId)
            Return value.Id

        Catch ex As MySqlException
            ' The wrapper keeps only the driver message. The original MySqlException is not
            ' attached as the inner exception.
            Throw New Exception("Error request inserting to Database: " & ex.Message)
        Finally
            FermeConnection(conn)

        End Try



    End Function

    ''' <summary>
    ''' Overwrites every column of the row whose ID equals value.Id with the object's current
    ''' values, including fields left at Nothing. The result is the row count from ExecuteNonQuery,
    ''' so 0 means no header has that ID.
    ''' </summary>
    Public Shared Function UpdateFactEntete(value As CoreStd.FactEntete2018) As Integer

        Sql = "UPDATE " & m_TableFactEntete
        ' The table name is the only part joined into the text. Every value travels as a named
        ' parameter, so the order of the SET items does not matter.
        Sql += " SET `NUM_FACT` = @NUM_FACT,`ID_MASTER_EVT` = @ID_MASTER_EVT,`ID_CLIENT_FACTURER` = @ID_CLIENT_FACTURER, `ID_AGENCE_VENDEUR` = @ID_AGENCE_VENDEUR,`TYPE_FACTURE` = @TYPE_FACTURE,`STATUT` = @STATUT,`STATUT_REGLEMENT` = @STATUT_REGLEMENT,`DATE_CREATION` = @DATE_CREATION "
        Sql += ",`DATE_EDITION` = @DATE_EDITION,`DATE_ECHEANCE` = @DATE_ECHEANCE,`COORDONNEE_CLIENT` = @COORDONNEE_CLIENT,`COORDONNEE_AGENCE` = @COORDONNEE_AGENCE,`MONTANT_FACT` = @MONTANT_FACT,`RESTANT_A_REGLER` = @RESTANT_A_REGLER,`NET_A_PAYER` = @NET_A_PAYER, `REDUC_SUR_TTC` = @REDUC_SUR_TTC "
        Sql += " WHERE `ID` = @ID"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID", value.Id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NUM_FACT", value.NumFacture)
            cmd.Parameters("@NUM_FACT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_MASTER_EVT", value.IdMasterEvt)
            cmd.Parameters("@ID_MASTER_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_CLIENT_FACTURER", value.IdClientFacturer)
            cmd.Parameters("@ID_CLIENT_FACTURER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_AGENCE_VENDEUR", value.IdAgenceVendeur)
            cmd.Parameters("@ID_AGENCE_VENDEUR").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TYPE_FACTURE", value.TypeFacture)
            cmd.Parameters("@TYPE_FACTURE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@STATUT", value.Statut)
            cmd.Parameters("@STATUT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@STATUT_REGLEMENT", value.StatutReglement)
            cmd.Parameters("@STATUT_REGLEMENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_CREATION", value.DateCreation)
            cmd.Parameters("@DATE_CREATION").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_ECHEANCE", value.DateEcheance)
            cmd.Parameters("@DATE_ECHEANCE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_EDITION", value.DateEdition)
            cmd.Parameters("@DATE_EDITION").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@COORDONNEE_CLIENT", value.CoordonneeClientSurFacture)
            cmd.Parameters("@COORDONNEE_CLIENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@COORDONNEE_AGENCE", value.CoordonneeAgenceSurFacture)
            cmd.Parameters("@COORDONNEE_AGENCE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@MONTANT_FACT", value.MontantFacture)
            cmd.Parameters("@MONTANT_FACT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@RESTANT_A_REGLER", value.RestantARegler)
            cmd.Parameters("@RESTANT_A_REGLER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NET_A_PAYER", value.NetAPayer)
            cmd.Parameters("@NET_A_PAYER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@REDUC_SUR_TTC", value.ReducSurTTC)
            cmd.Parameters("@REDUC_SUR_TTC").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery()

        Catch ex As MySqlException
            ' This wrapper uses ex.ToString, so its message includes the driver's stack trace as
            ' well as its text.
            Throw New Exception("Error request update to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)

        End Try

    End Function

    ''' <summary>
    ''' An ID of zero or less returns -1 without opening a connection. Otherwise the lines go first,
    ''' then the footer, then the header, and the result is the sum of the three row counts.
    ''' </summary>
    Public Shared Function DeleteFactureByIdEntete(_identete As Integer) As Integer

        If _identete > 0 Then
            Dim sqlDelete As String = "DELETE FROM " & m_TableFactEntete
            sqlDelete += " WHERE `ID` = @ID "

            Try
                ' The two child deletes are separate calls that run before this method opens its
                ' own connection. Their counts are already fixed when the header delete starts.
                Dim ResultatLigne As Integer = DeleteFactLigneByIdFactEntete(_identete)
                Dim ResultatPied As Integer = DeleteFactPiedByIdFactEntete(_identete)

                conn = InitialiseConnectionInXmlFile(True)
                cmd = CreateCommande(conn, sqlDelete)

                cmd.Parameters.AddWithValue("@ID", _identete)
                cmd.Parameters("@ID").Direction = ParameterDirection.Input

                Dim ResultatEntete As Integer = cmd.ExecuteNonQuery()

                ' For example, a header with 3 lines and 1 footer returns 3 + 1 + 1 = 5. If the
                ' header ID does not exist, only the children that carried that ID are counted.
                Return ResultatLigne + ResultatPied + ResultatEntete
            Catch ex As MySqlException
                Throw New Exception("Error request delete to Database: " & ex.ToString)
            Finally
                FermeConnection(conn)
            End Try
        End If


        Return -1

    End Function

    ''' <summary>
    ''' Deletes only when the number matches exactly one header with a positive ID. No match,
    ''' several matches, or an empty or Nothing number all give -1. A
    ''' 0 means the statements ran but matched nothing.
    ''' </summary>
    Public Shared Function DeleteFactureByNumFacture(_numFacture As String) As Integer

        If _numFacture IsNot Nothing AndAlso _numFacture <> "" Then
            Dim facture2018 As CoreStd.FactEntete2018
            ' The lookup goes through the filtered read with only NumFacture set. That read opens
            ' and closes its own connection before this method opens another one for the delete.
            Dim listFacture As CoreStd.FactEntete2018List = GetFactEntete2018ListByFiltre(New CoreStd.FactEntete2018Filtre() With {.NumFacture = _numFacture})
            If listFacture IsNot Nothing AndAlso listFacture.Count = 1 AndAlso listFacture.Item(0).Id > 0 Then
                facture2018 = listFacture.Item(0)

                Dim sqlDelete As String = "DELETE FROM " & m_TableFactEntete
                sqlDelete += " WHERE `ID` = @ID "
                Try
                    ' The lines and footer go first, before this method opens its own connection,
                    ' in the same children-first order as DeleteFactureByIdEntete.
                    Dim ResultatLigne As Integer = DeleteFactLigneByIdFactEntete(facture2018.Id)
                    Dim ResultatPied As Integer = DeleteFactPiedByIdFactEntete(facture2018.Id)

                    conn = InitialiseConnectionInXmlFile(True)
                    cmd = CreateCommande(conn, sqlDelete)

                    cmd.Parameters.AddWithValue("@ID", facture2018.Id)
                    cmd.Parameters("@ID").Direction = ParameterDirection.Input

                    Dim ResultatEntete As Integer = cmd.ExecuteNonQuery()

                    ' As in the delete by ID, this is the total of deleted lines, footers and
                    ' headers, not a count of invoices.
                    Return ResultatLigne + ResultatPied + ResultatEntete
                Catch ex As MySqlException
                    Throw New Exception("Error request delete to Database: " & ex.ToString)
                Finally
                    FermeConnection(conn)
                End Try
            End If
        End If


        Return -1

    End Function

    ''' <summary>
    ''' The guard here is only &lt;&gt; 0, so a negative master event ID still runs the lookup. The
    ''' delete by header ID rejects anything below 1.
    ''' </summary>
    Public Shared Function DeleteFactEnteteByIdMasterEvt(_idMasterEvt As Integer) As Integer

        If _idMasterEvt <> 0 Then
            Dim facture2018 As CoreStd.FactEntete2018
            Dim listFacture As CoreStd.FactEntete2018List = GetFactEntete2018ListByFiltre(New CoreStd.FactEntete2018Filtre() With {.IdMasterEvt = _idMasterEvt})
            ' The delete happens only when exactly one header carries this master event and its ID
            ' is positive. Zero matches or several matches fall through to -1 without deleting
            ' anything.
            If listFacture IsNot Nothing AndAlso listFacture.Count = 1 AndAlso listFacture.Item(0).Id > 0 Then
                facture2018 = listFacture.Item(0)

                Dim sqlDelete As String = "DELETE FROM " & m_TableFactEntete
                sqlDelete += " WHERE `ID` = @ID "
                Try
                    ' The children are deleted first, in the same order and by the same helpers as
                    ' the other two delete methods.
                    Dim ResultatLigne As Integer = DeleteFactLigneByIdFactEntete(facture2018.Id)
                    Dim ResultatPied As Integer = DeleteFactPiedByIdFactEntete(facture2018.Id)

                    conn = InitialiseConnectionInXmlFile(True)
                    cmd = CreateCommande(conn, sqlDelete)

                    cmd.Parameters.AddWithValue("@ID", facture2018.Id)
                    cmd.Parameters("@ID").Direction = ParameterDirection.Input

                    Dim ResultatEntete As Integer = cmd.ExecuteNonQuery()

                    Return ResultatLigne + ResultatPied + ResultatEntete
                Catch ex As MySqlException
                    Throw New Exception("Error request delete to Database: " & ex.ToString)
                Finally
                    FermeConnection(conn)
                End Try
            End If
        End If


        Return -1

    End Function

    ''' <summary>
    ''' Builds the condition text for GetFactEntete2018ListByFiltre, adding one piece per active
    ''' restriction in a fixed order. Each piece is handed to AddCondition, which joins it into
    ''' sqlAppend. When HasRestriction is False the result is an empty string, and the query returns
    ''' every header.
    ''' </summary>
    Public Shared Function GetSqlConditionsFactEntete(_filtre As CoreStd.FactEntete2018Filtre) As String
        If _filtre.HasRestriction Then
            Dim sqlAppend = New System.Text.StringBuilder

            If _filtre.HasRestrictionByIdEntete Then
                ' The single-value tests here use named placeholders. The filtered read binds
                ' values for all of them on every call.
                AddCondition(sqlAppend, " `ID` = @ID ")
            End If

            If _filtre.HasRestrictionByNumFacture Then
                AddCondition(sqlAppend, " `NUM_FACT` = @NUM_FACT ")
            End If
            If _filtre.HasRestrictionByIdMasterEvt Then
                AddCondition(sqlAppend, " `ID_MASTER_EVT` = @ID_MASTER_EVT ")
            End If
            If _filtre.HasRestrictionByIdClientFacturer Then
                AddCondition(sqlAppend, " `ID_CLIENT_FACTURER` = @ID_CLIENT_FACTURER")
            End If
            If _filtre.HasRestrictionByIdAgenceVendeur Then
                AddCondition(sqlAppend, " `ID_AGENCE_VENDEUR` = @ID_AGENCE_VENDEUR")
            End If

            ' The single STATUT test and the STATUT IN list are independent. If both are on, both
            ' conditions go into the text.
            If _filtre.HasRestrictionByStatut Then
                AddCondition(sqlAppend, " `STATUT` = @STATUT")
            End If
            ' List values are written into the SQL as numeric literals instead of parameters. This
            ' is possible because each item is typed as Short and turned into text with ToString.
            If _filtre.HasRestrictionByListStatut Then

                Dim sqlStatut As String = ""
                ' With an empty list, sqlStatut stays an empty string, and that empty string is
                ' still passed to AddCondition.
                If _filtre.ListStatut.Count > 0 Then
                    Dim i = 0
                    sqlStatut += " `STATUT` IN ("
                    For Each statut As Short In _filtre.ListStatut
                        sqlStatut += statut.ToString

                        ' The counter i puts a comma after every item except the last. For
                        ' example, ListStatut {1, 3, 4} gives " `STATUT` IN (1,3,4)".
                        If i < _filtre.ListStatut.Count - 1 Then
                            sqlStatut += ","
                        End If
                        i += 1
                    Next
                    sqlStatut += ")"
                End If
                AddCondition(sqlAppend, sqlStatut)
            End If
            If _filtre.HasRestrictionByTypeFacture Then
                AddCondition(sqlAppend, " `TYPE_FACTURE` = @TYPE_FACTURE")
            End If
            If _filtre.HasRestrictionByListTypeFacture Then

                Dim sqlType As String = ""
                If _filtre.ListTypeFacture.Count > 0 Then
                    Dim i = 0
                    sqlType += " `TYPE_FACTURE` IN ("
                    ' The type list is built the same way as the status list. For example,
                    ' ListTypeFacture {2, 5} gives " `TYPE_FACTURE` IN (2,5)".
                    For Each statut As Short In _filtre.ListTypeFacture
                        sqlType += statut.ToString

                        If i < _filtre.ListTypeFacture.Count - 1 Then
                            sqlType += ","
                        End If
                        i += 1
                    Next
                    sqlType += ")"
                End If
                AddCondition(sqlAppend, sqlType)
            End If

            ' Both bounds are inclusive. For example, @DATE_DEBUT = 1 March 00:00 and @DATE_FIN =
            ' 31 March 00:00 keep a row created at 31 March 00:00 but drop one created later that
            ' day.
            If _filtre.HasRestrictionByPeriodeCreation Then
                AddCondition(sqlAppend, " `DATE_CREATION` >= @DATE_DEBUT AND `DATE_CREATION` <= @DATE_FIN ")
            End If
            If _filtre.HasRestrictionByPeriodeEdition Then
                AddCondition(sqlAppend, " `DATE_EDITION` >= @DATE_DEBUT AND `DATE_EDITION` <= @DATE_FIN ")
            End If
            If _filtre.HasRestrictionByPeriodeEcheance Then
                AddCondition(sqlAppend, " `DATE_ECHEANCE` >= @DATE_DEBUT AND `DATE_ECHEANCE` <= @DATE_FIN ")
            End If
            ' Keeps only headers with a strictly positive balance still to pay. Rows with a
            ' RESTANT_A_REGLER of 0 or less are left out.
            If _filtre.HasRestrictionByUniquementNonSoldee Then
                AddCondition(sqlAppend, " `RESTANT_A_REGLER` > 0 ")
            End If

            ' The text holds only the conditions AddCondition has joined. The caller adds ORDER
            ' BY, the optional LIMIT and the closing semicolon after it.
            Return sqlAppend.ToString
        Else
            Return String.Empty
        End If

    End Function

#End Region


End Class

