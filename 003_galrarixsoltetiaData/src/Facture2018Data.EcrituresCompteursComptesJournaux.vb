' Reads and writes accounting entries, the invoice/quote counter row, accounting accounts and
' accounting journals in MySQL tables, as static members of a partial data class. Every database
' method follows one pattern: set the query text, open a connection with
' InitialiseConnectionInXmlFile(True), build cmd with CreateCommande, bind named input parameters,
' execute, and close the connection with FermeConnection in a Finally block. The Finally block
' runs on a normal return and when an exception is thrown. The fields conn, cmd, dr and Sql are
' not declared in this file; they are shared by these methods and overwritten by each call.
' MySqlException is rewrapped into a plain Exception carrying its text, while other exceptions
' pass through unchanged. GetSqlConditionsEcriture only builds WHERE text, so the code that runs
' the query must bind the parameters it names.
Imports galrarix.soltetia.Data
Imports MySql.Data.MySqlClient

Partial Public Class Facture2018Data

#Region "Métier : Ecritures comptables"

#Region "CRUD"

    ''' <summary>
    ''' Met à jour une EcritureComptable
    ''' </summary>
    ''' <param name="value">EcritureComptable</param>
    ''' <returns>Nb d'update(s)</returns>
    Public Shared Function UpdateEcritureComptable(ByVal value As EcritureComptable) As Integer

        ' Every column except ID is overwritten, so the caller must pass a fully loaded
        ' EcritureComptable; a property left unset is written with whatever value it holds.
        Sql = "UPDATE `fact2018_ecriture` SET " _
        & "`NUM_ECRITURE` = @NUM_ECRITURE," _
        & "`REF_PIECE` = @REF_PIECE," _
        & "`LIBELLE` = @LIBELLE, " _
        & "`ID_COMPTE` = @ID_COMPTE," _
        & "`CODE_COMPTABLE` = @CODE_COMPTABLE," _
        & "`DEBIT` = @DEBIT," _
        & "`CREDIT` = @CREDIT," _
        & "`ID_JOURNAL` = @ID_JOURNAL," _
        & "`CODE_JOURNAL` = @CODE_JOURNAL," _
        & "`DATE_ECRITURE` = @DATE_ECRITURE, " _
        & "`ID_FACT_ENTETE` = @ID_FACT_ENTETE," _
        & "`ID_REGLEMENT` = @ID_REGLEMENT, " _
        & "`ID_CLIENT` = @ID_CLIENT" _
        & " WHERE `ID` = @ID"

        Try
            ' A new connection is opened for this call only; the Finally block below closes it
            ' whether the update succeeds or throws.
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' Parameters are matched to the placeholders by name, not by position, so the binding
            ' order need not follow the SET list; each name must match its placeholder in Sql
            ' exactly.
            cmd.Parameters.AddWithValue("@ID", value.Id)
            ' Input is already the default direction for a parameter, so these Direction lines
            ' only make it explicit.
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

            cmd.Parameters.AddWithValue("@DATE_ECRITURE", value.DateEcriture)
            cmd.Parameters("@DATE_ECRITURE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_FACT_ENTETE", value.IdFactEntete)
            cmd.Parameters("@ID_FACT_ENTETE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_REGLEMENT", value.IdReglement)
            cmd.Parameters("@ID_REGLEMENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_CLIENT", value.IdClient)
            cmd.Parameters("@ID_CLIENT").Direction = ParameterDirection.Input

            ' Returns the row count reported by ExecuteNonQuery; 0 means no row has value.Id.
            Return cmd.ExecuteNonQuery

        Catch ex As MySqlException
            ' ex.ToString puts the MySQL error text and its stack trace into the new message; the
            ' original exception is not attached as InnerException.
            Throw New Exception("Error request update to Database: " & ex.ToString)
        Finally
            ' Runs even after the Return above, so the connection is closed before the caller
            ' receives the count.
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Supprimer une Ecriture comptable
    ''' </summary>
    ''' <param name="_id">Identifiant</param>
    ''' <returns>Nb Delete</returns>
    Public Shared Function DeleteEcritureComptableById(ByVal _id As Integer) As Integer
        ' Returns the number of rows whose ID equals _id, and 0 when none match.
        Dim _Sql As String = "DELETE FROM `fact2018_ecriture` WHERE `ID` = @ID "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, _Sql)

            cmd.Parameters.AddWithValue("@ID", _id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery

        Catch ex As MySqlException
            Throw New Exception("Error request DeleteEcritureById to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Supprimer une ecriture comptable
    ''' </summary>
    ''' <param name="_numEcriture">Num ecriture</param>
    ''' <returns>Nb delete</returns>
    Public Shared Function DeleteEcritureComptableByNumEcriture(ByVal _numEcriture As String) As Integer
        ' Removes every row carrying this number, however many there are, and returns that count.
        Dim _Sql As String = "DELETE FROM `fact2018_ecriture` WHERE `NUM_ECRITURE` = @NUM_ECRITURE "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, _Sql)

            cmd.Parameters.AddWithValue("@NUM_ECRITURE", _numEcriture)
            cmd.Parameters("@NUM_ECRITURE").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery

        Catch ex As MySqlException
            Throw New Exception("Error request DeleteEcritureByNumEcriture to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Supprimer une ecriture comptable par son identifiant facture
    ''' </summary>
    ''' <param name="_idFactEntete">ID de la facture</param>
    ''' <returns>Nb delete</returns>
    Public Shared Function DeleteEcritureComptableByFactEntete(ByVal _idFactEntete As Integer) As Integer
        ' Removes every entry linked to this invoice header and returns how many were removed; 0
        ' when the invoice has none.
        Dim _Sql As String = "DELETE FROM `fact2018_ecriture` WHERE `ID_FACT_ENTETE` = @ID_FACT_ENTETE "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, _Sql)

            cmd.Parameters.AddWithValue("@ID_FACT_ENTETE", _idFactEntete)
            cmd.Parameters("@ID_FACT_ENTETE").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery

        Catch ex As MySqlException
            Throw New Exception("Error request DeleteEcritureComptableByFactEntete to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Supprimer une ecriture comptable par identifiant réglement
    ''' </summary>
    ''' <param name="_idReglement">ID du règlement</param>
    ''' <returns>Nb delete</returns>
    Public Shared Function DeleteEcritureComptableByIdReglement(ByVal _idReglement As Integer) As Integer
        ' Removes every entry linked to this settlement; 0 when the settlement has no entries.
        Dim _Sql As String = "DELETE FROM `fact2018_ecriture` WHERE `ID_REGLEMENT` = @ID_REGLEMENT "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, _Sql)

            cmd.Parameters.AddWithValue("@ID_REGLEMENT", _idReglement)
            cmd.Parameters("@ID_REGLEMENT").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery

        Catch ex As MySqlException
            Throw New Exception("Error request DeleteEcritureComptableByIdReglement to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

#End Region

#Region "Requetes"

    ''' <summary>
    ''' Retourne la clause sql where d'un filtre
    ''' </summary>
    ''' <param name="_filtre">Filtre</param>
    ''' <returns>Chaine vide si pas de conditions</returns>
    Public Shared Function GetSqlConditionsEcriture(ByVal _filtre As EcritureComptableFiltre) As String

        ' Stays empty when the filter has no restriction, so an empty result means no condition
        ' applies.
        Dim result As String = String.Empty

        ' The individual HasRestrictionBy flags below are only read when HasRestriction is true.
        If _filtre.HasRestriction Then

            ' Each fragment is passed to AddCondition together with this builder, and the joining
            ' of fragments happens there.
            Dim retour As New System.Text.StringBuilder

            ' Fragments are added in this fixed order, whatever order the filter was filled in.
            ' For example, a filter with only the client and settlement restrictions gives the
            ' ID_CLIENT fragment and then the ID_REGLEMENT fragment.
            If _filtre.HasRestrictionById Then
                AddCondition(retour, " `ID` = @ID ")
            End If

            If _filtre.HasRestrictionByNumEcriture Then
                AddCondition(retour, " `NUM_ECRITURE` = @NUM_ECRITURE ")
            End If

            If _filtre.HasRestrictionByReferencePiece Then
                AddCondition(retour, " `REF_PIECE` = @REF_PIECE ")
            End If

            If _filtre.HasRestrictionByCodeComptable Then
                AddCondition(retour, " `CODE_COMPTABLE` = @CODE_COMPTABLE")
            End If

            If _filtre.HasRestrictionByIdCompteComptable Then
                AddCondition(retour, " `ID_COMPTE` = @ID_COMPTE")
            End If

            If _filtre.HasRestrictionByIdJournal Then
                AddCondition(retour, " `ID_JOURNAL` = @ID_JOURNAL")
            End If

            If _filtre.HasRestrictionByCodeJournal Then
                AddCondition(retour, " `CODE_JOURNAL` = @CODE_JOURNAL")
            End If

            ' The exact-date and period conditions are independent checks; if both flags are set,
            ' both fragments are added.
            If _filtre.HasRestrictionByDateEcriture Then
                AddCondition(retour, " `DATE_ECRITURE` = @DATE_ECRITURE")
            End If

            If _filtre.HasRestrictionByPeriodeEcriture Then
                ' Both bounds are inclusive, so a row dated exactly @DATE_DEBUT or @DATE_FIN is
                ' kept. This is the only condition that needs two parameters.
                AddCondition(retour, " `DATE_ECRITURE` >= @DATE_DEBUT AND `DATE_ECRITURE` <= @DATE_FIN ")
            End If

            If _filtre.HasRestrictionByIdFactEntete Then
                AddCondition(retour, " `ID_FACT_ENTETE` = @ID_FACT_ENTETE")
            End If

            If _filtre.HasRestrictionByIdClient Then
                AddCondition(retour, " `ID_CLIENT` = @ID_CLIENT ")
            End If

            If _filtre.HasRestrictionByIdReglement Then
                AddCondition(retour, " `ID_REGLEMENT` = @ID_REGLEMENT ")
            End If

            ' Only the condition text is returned. The parameters it names (@ID, @NUM_ECRITURE,
            ' @DATE_DEBUT, @DATE_FIN and the rest) are not bound here.
            result = retour.ToString
        End If

        Return result

    End Function

    ''' <summary>
    ''' GetMaxIdEcritureComptable 
    ''' </summary>
    ''' <returns>Le max id ecriture comptable</returns>
    Public Shared Function GetMaxIdEcritureComptable() As Integer
        ' Keeps its Integer default of 0 when the table is empty, because MAX over no rows yields
        ' NULL and the assignment below is skipped.
        Dim _firstStep As Integer
        Dim _Sql As String = "SELECT MAX(`ID`) AS MAX_ID FROM `fact2018_ecriture`"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, _Sql)

            dr = ExecuteSelectRequete(cmd)

            ' The aggregate query yields a single row, and the loop reads it once.
            While dr.Read
                If dr("MAX_ID") IsNot DBNull.Value Then
                    ' Read as Int32 here, while GetMaxIdCompteComptable reads its MAX_ID with
                    ' GetInt16.
                    _firstStep = dr.GetInt32("MAX_ID")
                End If
            End While
            ' For example, IDs 3, 7 and 12 in the table give 12, and an empty table gives 0.
            Return _firstStep

        Catch ex As MySqlException
            Throw New Exception("Error request getmaxidLigne to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

#End Region

#End Region

#Region "Métier : Compteur de facture/Devis"

#Region "CRUD récup"

    ''' <summary>
    ''' Retourne un compteur de facture par son identifiant
    ''' </summary>
    ''' <param name="_id">Id</param>
    ''' <returns>Objet CompteurFacture</returns>
    Public Shared Function GetCompteurFactureById(ByVal _id As Integer) As CompteurFacture
        Sql = "SELECT * FROM `fact2018_compteur` WHERE `ID` = @ID "
        Dim unCompteur As New CompteurFacture

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID", _id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            ' The reader is stored in the shared dr field and stays open until CloseDataReader
            ' below.
            dr = ExecuteSelectRequete(cmd)

            ' A mapping exception is passed on. Gives a CompteurFacture with default
            ' values when no row has this ID.
            unCompteur = CreateSingleObjCompteurFacture(dr)
            CloseDataReader(dr)

            Return unCompteur

        Catch ex As MySqlException
            ' Unlike the update and delete methods, this wrapper keeps only ex.Message, without
            ' the stack trace.
            Throw New Exception("Error GetEcritureComptableList to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Maps the reader to one CompteurFacture. If several rows are returned, the last one read
    ''' wins. Any exception during mapping is passed on to the caller.
    ''' </summary>
    Private Shared Function CreateSingleObjCompteurFacture(ByVal _dr As MySqlDataReader) As CompteurFacture
        Try

            Dim result As New CompteurFacture
            ' A Nothing reader skips the loop entirely and yields the same fresh object as a query
            ' with no rows.
            If _dr IsNot Nothing Then
                While _dr.Read
                    ' ID is read as Int32 here, while the accounting account mappers below read
                    ' their ID as Int16.
                    result.Id = _dr.GetInt32("ID")
                    If _dr("PREFIXE_FACT_PROD") IsNot DBNull.Value Then
                        result.PrefixeCompteurFactProd = _dr.GetString("PREFIXE_FACT_PROD")
                    Else
                        result.PrefixeCompteurFactProd = String.Empty
                    End If

                    If _dr("PREFIXE_FACT_PROVISOIR") IsNot DBNull.Value Then
                        result.PrefixeCompteurProforma = _dr.GetString("PREFIXE_FACT_PROVISOIR")
                    Else
                        result.PrefixeCompteurProforma = String.Empty
                    End If

                    ' A NULL PREFIXE_DEVIS becomes Nothing, while NULL production and proforma
                    ' prefixes become String.Empty, so the three prefixes differ when empty.
                    If _dr("PREFIXE_DEVIS") IsNot DBNull.Value Then
                        result.PrefixeCompteurDevis = _dr.GetString("PREFIXE_DEVIS")
                    Else
                        result.PrefixeCompteurDevis = Nothing
                    End If

                    ' Counter columns are read without a DBNull check. A NULL counter raises an
                    ' exception, which reaches the caller.
                    result.CompteurFactureProd = _dr.GetInt32("COMPTEUR_FACT_PROD")
                    result.CompteurFactureProforma = _dr.GetInt32("COMPTEUR_FACT_PROVISOIR")
                    result.CompteurDevis = _dr.GetInt32("COMPTEUR_DEVIS")
                    result.CompteurArticle = _dr.GetInt32("COMPTEUR_ARTICLE")
                    ' The character count is read as a 16-bit value, unlike the four 32-bit
                    ' counters above.
                    result.NbCaratereCompteur = _dr.GetInt16("NB_CARACTERE_COMPTEUR")
                    result.UseNumerotationFactureAuto = _dr.GetBoolean("USE_COMPTEUR_AUTO")
                End While
            End If
            ' With no row read, result keeps the defaults of a new CompteurFacture. This return
            ' alone does not tell a missing counter row from one holding those defaults.
            Return result
        Catch ex As Exception
            ' Throw without an argument rethrows ex with its original stack trace, so this Try
            ' adds no handling of its own.
            Throw
        End Try
    End Function

#End Region

#Region "CRUD maj"

    ''' <summary>
    ''' Met à jour un CompteurFacture
    ''' </summary>
    ''' <param name="value">Objet CompteurFacture</param>
    ''' <returns>Nb d'operations</returns>
    Public Shared Function UpdateCompteurFacture(ByVal value As CompteurFacture) As Integer
        ' All prefixes and counters of the row are written in one statement. A caller that changed
        ' one counter must pass the other values as last read, or they are overwritten.
        Sql = "UPDATE `fact2018_compteur` SET " _
        & "`PREFIXE_FACT_PROD` = @PREFIXE_FACT_PROD," _
        & "`PREFIXE_FACT_PROVISOIR` = @PREFIXE_FACT_PROVISOIR," _
        & "`PREFIXE_DEVIS` = @PREFIXE_DEVIS," _
        & "`COMPTEUR_FACT_PROD` = @COMPTEUR_FACT_PROD," _
        & "`COMPTEUR_FACT_PROVISOIR` = @COMPTEUR_FACT_PROVISOIR," _
        & "`COMPTEUR_DEVIS` = @COMPTEUR_DEVIS," _
        & "`COMPTEUR_ARTICLE` = @COMPTEUR_ARTICLE, " _
        & "`NB_CARACTERE_COMPTEUR` = @NB_CARACTERE_COMPTEUR, " _
        & "`USE_COMPTEUR_AUTO` = @USE_COMPTEUR_AUTO " _
        & "WHERE `ID` = @ID"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID", value.Id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PREFIXE_FACT_PROD", value.PrefixeCompteurFactProd)
            cmd.Parameters("@PREFIXE_FACT_PROD").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PREFIXE_FACT_PROVISOIR", value.PrefixeCompteurProforma)
            cmd.Parameters("@PREFIXE_FACT_PROVISOIR").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PREFIXE_DEVIS", value.PrefixeCompteurDevis)
            cmd.Parameters("@PREFIXE_DEVIS").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@COMPTEUR_FACT_PROD", value.CompteurFactureProd)
            cmd.Parameters("@COMPTEUR_FACT_PROD").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@COMPTEUR_FACT_PROVISOIR", value.CompteurFactureProforma)
            cmd.Parameters("@COMPTEUR_FACT_PROVISOIR").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@COMPTEUR_DEVIS", value.CompteurDevis)
            cmd.Parameters("@COMPTEUR_DEVIS").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@COMPTEUR_ARTICLE", value.CompteurArticle)
            cmd.Parameters("@COMPTEUR_ARTICLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NB_CARACTERE_COMPTEUR", value.NbCaratereCompteur)
            cmd.Parameters("@NB_CARACTERE_COMPTEUR").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@USE_COMPTEUR_AUTO", value.UseNumerotationFactureAuto)
            cmd.Parameters("@USE_COMPTEUR_AUTO").Direction = ParameterDirection.Input

            ' 0 means no counter row has value.Id, and nothing is inserted in that case.
            Return cmd.ExecuteNonQuery

        Catch ex As MySqlException
            Throw New Exception("Error request UpdateCompteurFacture to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

#End Region

#End Region

#Region "Métier : Compte comptable"

#Region "CRUD récup"

    ''' <summary>
    ''' GetCompteComptableList
    ''' </summary>
    ''' <returns>Liste des Compte comptable</returns>
    Public Shared Function GetCompteComptableList() As CompteComptableList
        ' Without ORDER BY, the list follows whatever row order MySQL returns.
        Sql = "SELECT * FROM `fact2018_compte`"
        Dim _List As New CompteComptableList

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' The reader is mapped and closed before the Finally block closes the connection.
            dr = ExecuteSelectRequete(cmd)

            ' A mapping exception is passed on. Gives an empty list when the table
            ' has no rows.
            _List = CreateListObjCompte(dr)
            CloseDataReader(dr)

            Return _List

        Catch ex As MySqlException
            Throw New Exception("Error GetModeReglementList() to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Retourne un compte comptable
    ''' </summary>
    ''' <param name="_id">Id</param>
    ''' <returns>Objet CompteComptable</returns>
    Public Shared Function GetCompteComptableById(ByVal _id As Integer) As CompteComptable
        Sql = "SELECT * FROM `fact2018_compte` WHERE `ID` = @ID "
        Dim _single As New CompteComptable

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID", _id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)

            ' When no row matches, CreateSingleObjCompte returns a new CompteComptable with
            ' default fields rather than Nothing.
            _single = CreateSingleObjCompte(dr)
            CloseDataReader(dr)

            Return _single

        Catch ex As MySqlException
            Throw New Exception("Error GetModeReglementById() to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Builds one CompteComptable per row in reader order and maps NULL LIBELLE or CODE_COMPTABLE
    ''' to Nothing; a Nothing reader gives an empty list.
    ''' </summary>
    Private Shared Function CreateListObjCompte(ByVal _dr As MySqlDataReader) As CompteComptableList
        Try
            Dim _List As New CompteComptableList
            If _dr IsNot Nothing Then
                While _dr.Read
                    Dim item As New CompteComptable
                    ' ID is read with GetInt16, which matches the Short used by
                    ' DeleteCompteComptableById and GetMaxIdCompteComptable.
                    item.Id = _dr.GetInt16("ID")
                    If _dr("LIBELLE") IsNot DBNull.Value Then
                        item.Libelle = _dr.GetString("LIBELLE")
                    Else
                        item.Libelle = Nothing
                    End If
                    If _dr("CODE_COMPTABLE") IsNot DBNull.Value Then
                        item.CodeComptable = _dr.GetString("CODE_COMPTABLE")
                    Else
                        item.CodeComptable = Nothing
                    End If

                    _List.Add(item)
                End While
            End If
            Return _List
        Catch ex As Exception
            ' Any exception discards the items already built and is passed on instead of a
            ' partial list.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Uses the same field mapping as CreateListObjCompte but keeps a single object. Each row read
    ''' overwrites it, so with several rows the last one wins, and with none the defaults of a new
    ''' CompteComptable are returned.
    ''' </summary>
    Private Shared Function CreateSingleObjCompte(ByVal _dr As MySqlDataReader) As CompteComptable
        Try
            Dim item As New CompteComptable
            If _dr IsNot Nothing Then
                While _dr.Read
                    item.Id = _dr.GetInt16("ID")
                    If _dr("LIBELLE") IsNot DBNull.Value Then
                        item.Libelle = _dr.GetString("LIBELLE")
                    Else
                        item.Libelle = Nothing
                    End If
                    If _dr("CODE_COMPTABLE") IsNot DBNull.Value Then
                        item.CodeComptable = _dr.GetString("CODE_COMPTABLE")
                    Else
                        item.CodeComptable = Nothing
                    End If
                End While
            End If
            Return item
        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

#Region "CRUD maj"

    ''' <summary>
    ''' Insert CompteComptable
    ''' </summary>
    ''' <param name="value">Objet</param>
    ''' <returns>Identifiant du compte inséré</returns>
    Public Shared Function InsertCompteComptable(ByVal value As CompteComptable) As Integer
        ' VALUES is positional, so the statement relies on fact2018_compte having exactly the
        ' columns ID, LIBELLE and CODE_COMPTABLE in that order.
        Sql = "INSERT INTO `fact2018_compte` VALUES (@ID,@LIBELLE,@CODE_COMPTABLE)"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' value.Id is not sent; the ID parameter gets no value so the new ID comes from the
            ' database, and value.Id is replaced below.
            cmd.Parameters.AddWithValue("@ID", Nothing)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CODE_COMPTABLE", value.CodeComptable)
            cmd.Parameters("@CODE_COMPTABLE").Direction = ParameterDirection.Input

            cmd.ExecuteNonQuery()

            ' The id written back to value and returned is the one generated for this insert,
            ' taken from this command.
            value.Id = CInt(cmd.LastInsertedId)
            Return value.Id

        Catch ex As MySqlException
            Throw New Exception("Error request InsertModeReglement to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Update
    ''' </summary>
    ''' <param name="value">Objet</param>
    ''' <returns>Nb d'update(s)</returns>
    Public Shared Function UpdateCompteComptable(ByVal value As CompteComptable) As Integer
        ' LIBELLE and CODE_COMPTABLE are both rewritten on every call; ID only selects the row and
        ' is left unchanged.
        Sql = "UPDATE `fact2018_compte` SET " _
        & "`LIBELLE` = @LIBELLE, " _
        & "`CODE_COMPTABLE` = @CODE_COMPTABLE " _
        & "WHERE `ID` = @ID"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID", value.Id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CODE_COMPTABLE", value.CodeComptable)
            cmd.Parameters("@CODE_COMPTABLE").Direction = ParameterDirection.Input

            ' 0 when no account has value.Id.
            Return cmd.ExecuteNonQuery

        Catch ex As MySqlException
            Throw New Exception("Error request UpdateCompteComptable to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Supprimer un compte comptable
    ''' </summary>
    ''' <param name="_id">Identifiant</param>
    ''' <returns>Nb delete</returns>
    Public Shared Function DeleteCompteComptableById(ByVal _id As Short) As Integer
        ' _id is a Short here, while GetCompteComptableById takes an Integer; both bind to the
        ' same ID column.
        Dim _Sql As String = "DELETE FROM `fact2018_compte` WHERE `ID` = @ID "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, _Sql)

            cmd.Parameters.AddWithValue("@ID", _id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery

        Catch ex As MySqlException
            Throw New Exception("Error request delete DeleteCompteComptableById Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' GetMaxIdCompteComptable 
    ''' </summary>
    ''' <returns>Le max id</returns>
    Public Shared Function GetMaxIdCompteComptable() As Short
        ' Declared Integer but filled from GetInt16 and returned through CShort, so the result
        ' fits a Short. It is 0 when the table is empty, because MAX over no rows is NULL.
        Dim _firstStep As Integer
        Dim _Sql As String = "SELECT MAX(`ID`) AS MAX_ID FROM `fact2018_compte`"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, _Sql)

            dr = ExecuteSelectRequete(cmd)

            While dr.Read
                If dr("MAX_ID") IsNot DBNull.Value Then
                    _firstStep = dr.GetInt16("MAX_ID")
                End If
            End While
            Return CShort(_firstStep)

        Catch ex As MySqlException
            Throw New Exception("Error request GetMaxIdCompteComptable to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

#End Region

#End Region

#Region "Métier : Journaux comptables"

    ''' <summary>
    ''' Retourne la liste des journaux comptables
    ''' </summary>
    ''' <returns>Liste</returns>
    Public Shared Function GetJournalComptableList() As JournalComptableList
        ' Loads every journal row; CreateListObjJournal does the mapping and the reader is closed
        ' afterwards.
        Sql = "SELECT * FROM `fact2018_journal`"
        Dim _List As New JournalComptableList

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            dr = ExecuteSelectRequete(cmd)

            _List = CreateListObjJournal(dr)
            CloseDataReader(dr)

            Return _List

        Catch ex As MySqlException
            Throw New Exception("Error GetJournalComptableList() to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Retourne un journal comptable par son identifiant
    ''' </summary>
    ''' <param name="_id">Id</param>
    ''' <returns>Journal comptable</returns>
    Public Shared Function GetJournalComptableById(ByVal _id As Integer) As JournalComptable
        ' The reader holds the rows matching this ID, and CreateSingleObjJournal decides what to
        ' return for them.
        Sql = "SELECT * FROM `fact2018_journal` WHERE `ID` = @ID "
        Dim _single As New JournalComptable

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID", _id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)

            _single = CreateSingleObjJournal(dr)
            ' CloseDataReader runs only when mapping succeeds; if an exception is thrown, only
            ' FermeConnection in the Finally block runs.
            CloseDataReader(dr)

            Return _single

        Catch ex As MySqlException
            Throw New Exception("Error GetJournalComptableById() to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

#End Region

End Class
