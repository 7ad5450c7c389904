' Reads and writes rows of the invoicing article table and the payment table in MySQL, along with
' the payment-mode table that payments are joined with. Every public method takes the same path:
' open a connection with InitialiseConnectionInXmlFile(True), build the command with
' CreateCommande, bind any named parameters, execute, and close the connection in Finally with
' FermeConnection, even when an exception escapes. A MySqlException is turned into a plain
' Exception whose text carries the method name and the driver's text, so callers cannot catch it
' by its MySQL type; other exception types pass through unchanged. Payment reads hand the open
' reader to CreateListObjReglement or CreateSingleObjReglement, which map columns to Reglement
' objects before the reader is closed. conn, cmd, dr and, in most methods, Sql are not declared
' locally, so each call overwrites what the previous call left in them.
Imports galrarix.soltetia.CoreStd
Imports MySql.Data.MySqlClient

Partial Public Class Facture2018Data

    ' text de connexion
#Region "Membres"

    ' requete SQL

#End Region

    ' méthodes (fonctions) CRUD de base

    Public Shared Function UpdateArticleComptable(value As ArticleComptable) As Integer

        ' The whole row is rewritten from value, because every listed column takes the object's
        ' current property. A caller changing one field must pass an article with all other fields
        ' already loaded. ID_ARTICLE only selects the row and is never changed. The return is the
        ' count from ExecuteNonQuery, which is 0 when no article has that id.
        Sql = "UPDATE `fact2018_article` SET `LIBELLE` = @LIBELLE,`DESCRIPTION` = @DESCRIPTION, `CODE_ARTICLE` = @CODE_ARTICLE, `ID_ITEM_LIER` = @ID_ITEM_LIER, `ID_FAMILLE` = @ID_FAMILLE, `EST_DEFAUT` = @EST_DEFAUT, `PRIX_DEFAUT` = @PRIX_DEFAUT, `QTY_DEFAUT` = @QTY_DEFAUT, `EST_MASQUER` = @EST_MASQUER, `EST_FOR_LIGNE_LOC` = @EST_FOR_LIGNE_LOC, `EST_FOR_LIGNE_LIVR` = @EST_FOR_LIGNE_LIVR, `EST_FOR_LIGNE_ASSUR` = @EST_FOR_LIGNE_ASSUR WHERE `ID_ARTICLE` = @ID_ARTICLE"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            'parametres
            cmd.Parameters.AddWithValue("@ID_ARTICLE", value.Id)
            cmd.Parameters("@ID_ARTICLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CODE_ARTICLE", value.CodeArticle)
            cmd.Parameters("@CODE_ARTICLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DESCRIPTION", value.Description)
            cmd.Parameters("@DESCRIPTION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_ITEM_LIER", value.IdItemLier)
            cmd.Parameters("@ID_ITEM_LIER").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_FAMILLE", value.IdFamille)
            cmd.Parameters("@ID_FAMILLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EST_DEFAUT", value.EstDefaut)
            cmd.Parameters("@EST_DEFAUT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PRIX_DEFAUT", value.PrixParDefaut)
            cmd.Parameters("@PRIX_DEFAUT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@QTY_DEFAUT", value.QtyParDefaut)
            cmd.Parameters("@QTY_DEFAUT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EST_MASQUER", value.EstMasquer)
            cmd.Parameters("@EST_MASQUER").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EST_FOR_LIGNE_LOC", value.EstForLigneFactContrat_Location)
            cmd.Parameters("@EST_FOR_LIGNE_LOC").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EST_FOR_LIGNE_LIVR", value.EstForLigneFactContrat_Livraison)
            cmd.Parameters("@EST_FOR_LIGNE_LIVR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EST_FOR_LIGNE_ASSUR", value.EstForLigneFactContrat_Assurance)
            cmd.Parameters("@EST_FOR_LIGNE_ASSUR").Direction = ParameterDirection.Input
            'execution requete SQL
            Return cmd.ExecuteNonQuery
        Catch ex As MySqlException
            ' ex.ToString puts the driver's full exception text, stack trace included, into the
            ' new message; the payment methods below use ex.Message instead.
            Throw New Exception("Error request UpdateArticleComptable to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Keeps at most one article per flag: each of the three contract-line flags (location,
    ''' delivery, insurance) is first cleared on every article, then set on the article passed for
    ''' it. A Nothing argument, or one whose Id is 0 or below, leaves its flag cleared everywhere,
    ''' so passing Nothing is the way to unassign a line type.
    ''' </summary>
    Public Shared Function UpdateArticleComptableForContratLoc(artForLigneLoc As ArticleComptable, artForLigneLivr As ArticleComptable, artForLigneAssurance As ArticleComptable) As Integer

        ' VB turns False and True into the text "False" and "True" when concatenated, and MySQL
        ' reads these as the keywords FALSE (0) and TRUE (1). For example, this line builds
        ' "UPDATE `fact2018_article` SET `EST_FOR_LIGNE_LOC` = False". The three reset statements
        ' have no WHERE, so they touch every row of the table.
        Dim sqlResetLigneLoc As String = "UPDATE `fact2018_article` SET `EST_FOR_LIGNE_LOC` = " & False
        Dim sqlResetLigneLivr As String = "UPDATE `fact2018_article` SET `EST_FOR_LIGNE_LIVR` = " & False
        Dim sqlResetLigneAssurance As String = "UPDATE `fact2018_article` SET `EST_FOR_LIGNE_ASSUR` = " & False
        Dim sqlUpdateLigneLoc As String = "UPDATE `fact2018_article` SET `EST_FOR_LIGNE_LOC` = " & True & " WHERE `ID_ARTICLE` = @ID_ARTICLE"
        Dim sqlUpdateLigneLivr As String = "UPDATE `fact2018_article` SET `EST_FOR_LIGNE_LIVR` = " & True & " WHERE `ID_ARTICLE` = @ID_ARTICLE"
        Dim sqlUpdateLigneAssurance As String = "UPDATE `fact2018_article` SET `EST_FOR_LIGNE_ASSUR` = " & True & " WHERE `ID_ARTICLE` = @ID_ARTICLE"

        Try
            ' No transaction is opened in this method. The three resets and up to three updates
            ' run as separate statements on one connection, and the resets always run before any
            ' flag is set, which is what keeps each flag on a single article.
            conn = InitialiseConnectionInXmlFile(True)

            'reset des articles pour ligne locj, livr et assurance pour etre sure de n'avoir qu'un exemplaire de ces articles
            cmd = CreateCommande(conn, sqlResetLigneLoc)
            ' _result adds up the counts of all statements, resets included, so it is not the
            ' number of articles that received a flag. With all three arguments given, it is the
            ' three reset counts plus one for each given id that exists in the table.
            Dim _result As Integer = cmd.ExecuteNonQuery

            cmd = CreateCommande(conn, sqlResetLigneLivr)
            _result += cmd.ExecuteNonQuery

            cmd = CreateCommande(conn, sqlResetLigneAssurance)
            _result += cmd.ExecuteNonQuery

            'update de l'article pour ligne de loc plaquette
            If Not artForLigneLoc Is Nothing AndAlso artForLigneLoc.Id > 0 Then
                cmd = CreateCommande(conn, sqlUpdateLigneLoc)
                cmd.Parameters.AddWithValue("@ID_ARTICLE", artForLigneLoc.Id)
                cmd.Parameters("@ID_ARTICLE").Direction = ParameterDirection.Input
                _result += cmd.ExecuteNonQuery

            End If

            'update de l'article pour ligne livraison
            If Not artForLigneLivr Is Nothing AndAlso artForLigneLivr.Id > 0 Then
                cmd = CreateCommande(conn, sqlUpdateLigneLivr)
                cmd.Parameters.AddWithValue("@ID_ARTICLE", artForLigneLivr.Id)
                cmd.Parameters("@ID_ARTICLE").Direction = ParameterDirection.Input
                _result += cmd.ExecuteNonQuery

            End If

            'update de l'article pour ligne assurance
            If Not artForLigneAssurance Is Nothing AndAlso artForLigneAssurance.Id > 0 Then
                cmd = CreateCommande(conn, sqlUpdateLigneAssurance)
                cmd.Parameters.AddWithValue("@ID_ARTICLE", artForLigneAssurance.Id)
                cmd.Parameters("@ID_ARTICLE").Direction = ParameterDirection.Input
                _result += cmd.ExecuteNonQuery

            End If

            Return _result

        Catch ex As MySqlException
            Throw New Exception("Error request UpdateArticleComptableForContratLoc to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Unlinks every article tied to the item by writing 0 into ID_ITEM_LIER, and returns how many
    ''' articles matched, or 0 when none did. Called with 0, it targets articles whose ID_ITEM_LIER
    ''' is already 0.
    ''' </summary>
    Public Shared Function ResetLaisonArticleItem(_idItem As Integer) As Integer
        Sql = "UPDATE `fact2018_article` SET `ID_ITEM_LIER` = 0  WHERE `ID_ITEM_LIER` = @ID_ITEM"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_ITEM", _idItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input
            Return cmd.ExecuteNonQuery
        Catch ex As MySqlException
            Throw New Exception("Error request ResetLaisonArticleItem to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Clears EST_DEFAUT on all articles linked to _idItem, whatever their current value. Here the
    ''' false is bound as a parameter, unlike the literal True/False concatenated into the other
    ''' statements of this file. It finds articles through ID_ITEM_LIER, so for the same item it has
    ''' to run before ResetLaisonArticleItem, which sets that column to 0.
    ''' </summary>
    Public Shared Function ResetArticleParDefautForFactAutoItemLier(_idItem As Integer) As Integer
        Sql = "UPDATE `fact2018_article` SET `EST_DEFAUT` = @EST_DEFAUT  WHERE `ID_ITEM_LIER` = @ID_ITEM"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@EST_DEFAUT", False)
            cmd.Parameters("@EST_DEFAUT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_ITEM", _idItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input
            Return cmd.ExecuteNonQuery
        Catch ex As MySqlException
            Throw New Exception("Error request ResetLaisonArticleItem to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Marks the item's articles as hidden instead of deleting them, so their rows stay in
    ''' fact2018_article. The WHERE relies on ID_ITEM_LIER still holding the item id, so this must
    ''' run before ResetLaisonArticleItem for that item, or it matches no rows.
    ''' </summary>
    Public Shared Function MasqueArticleForDeletedItem(_idItem As Integer) As Integer
        Sql = "UPDATE `fact2018_article` SET `EST_MASQUER` = " & True & " WHERE `ID_ITEM_LIER` = @ID_ITEM"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_ITEM", _idItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input
            Return cmd.ExecuteNonQuery
        Catch ex As MySqlException
            Throw New Exception("Error request MasqueArticleForDeletedItem to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Returns the number of rows removed, which is 1 for an existing id and 0 otherwise.
    ''' </summary>
    Public Shared Function DeleteArticleComptableById(_id As Integer) As Integer
        ' The local Sql hides the class-level one, so this method leaves the shared query text
        ' untouched; GetMaxIdArticleComptable does the same.
        Dim Sql As String
        ' suppresion (id de la BD):
        Sql = "DELETE FROM `fact2018_article` WHERE `ID_ARTICLE` = @ID_ARTICLE "

        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)
            ' parametre(s) la requete SQL :
            cmd.Parameters.AddWithValue("@ID_ARTICLE", _id)
            cmd.Parameters("@ID_ARTICLE").Direction = ParameterDirection.Input

            ' execute la requete SQL:
            Return cmd.ExecuteNonQuery

        Catch ex As MySqlException
            Throw New Exception("Error request delete DeleteArticleComptableById Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' MAX over an empty table returns one row holding NULL, not zero rows, and the result then
    ''' stays 0.
    ''' </summary>
    Public Shared Function GetMaxIdArticleComptable() As Integer
        Dim result As Integer
        Dim Sql As String
        Sql = "SELECT MAX(`ID_ARTICLE`) AS MAX_ID FROM `fact2018_article`"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            While (dr.Read())
                ' GetInt32 on the NULL would throw, which is why this check comes first. For
                ' stored ids 3, 7 and 12, the single row holds 12 and that is returned.
                If dr("MAX_ID") IsNot DBNull.Value Then
                    result = dr.GetInt32("MAX_ID")
                End If
            End While
            Return result
        Catch ex As MySqlException
            Throw New Exception("Error request GetMaxIdArticleComptable to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

#Region "je ne suis pas surement pas utilisé"
    ''' <summary>
    ''' Lecture de tous les reglements
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function GetReglementList() As ReglementList

        ' The INNER JOIN drops payments whose ID_MODE_REGLEMENT has no matching ID in
        ' fact2018_mode_reglement. SELECT * brings the payment-mode columns read by
        ' CreateListObjReglement into the same row. Rows come newest first by DATE_REGLEMENT.
        Sql = "SELECT * FROM `fact2018_reglement`"
        Sql += " INNER JOIN `fact2018_mode_reglement` ON `fact2018_reglement`.`ID_MODE_REGLEMENT` = `fact2018_mode_reglement`.`ID`"
        Sql += " ORDER BY `DATE_REGLEMENT` DESC"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' The mapper reads the reader to its end, and the reader is then closed before the
            ' list is returned. If mapping throws, CloseDataReader is skipped and only
            ' FermeConnection runs.
            dr = ExecuteSelectRequete(cmd)
            '
            Dim ListeObjets As ReglementList = CreateListObjReglement(dr)
            '
            CloseDataReader(dr)
            '
            Return ListeObjets
        Catch ex As MySqlException
            Throw New Exception("Error GetJournalComptableList() to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try

    End Function

#End Region

    '
    Public Shared Function GetReglementById(_id As Integer) As Reglement

        ' Creation chaine de caractere d'execution de la requete SQL : 
        Sql = "SELECT * FROM `fact2018_reglement` WHERE `ID_REGLEMENT` = @ID "

        ' An unknown id gives back a Reglement with its constructor defaults, not Nothing (see
        ' CreateSingleObjReglement), so testing the result for Nothing does not detect a missing
        ' payment.
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' parametre(s) la requete SQL :
            cmd.Parameters.AddWithValue("@ID", _id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            ' execution de la requete SQL:
            dr = ExecuteSelectRequete(cmd)
            '
            Dim unReglement As Reglement = CreateSingleObjReglement(dr)
            '
            CloseDataReader(dr)
            '
            Return unReglement

        Catch ex As MySqlException
            Throw New Exception("Error GetReglementById() to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try

    End Function

    '
    Public Shared Function GetReglementListByFiltre(_filtre As ReglementFiltre) As ReglementList

        ' The text from GetSqlConditionReglement is placed between the join and ORDER BY, so the
        ' filter only narrows the rows; the join and the ordering stay the same as in
        ' GetReglementList.
        Sql = "SELECT * FROM `fact2018_reglement`"
        Sql += " INNER JOIN `fact2018_mode_reglement` ON `fact2018_reglement`.`ID_MODE_REGLEMENT` = `fact2018_mode_reglement`.`ID`"
        Sql += GetSqlConditionReglement(_filtre)
        Sql += " ORDER BY `DATE_REGLEMENT` DESC"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            '
            cmd.Parameters.AddWithValue("@ID_REGLEMENT", _filtre.IdReglement)
            cmd.Parameters("@ID_REGLEMENT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_FACT_ENTETE", _filtre.IdFactEntete)
            cmd.Parameters("@ID_FACT_ENTETE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_MODE_REGLEMENT", _filtre.IdModeReglement)
            cmd.Parameters("@ID_MODE_REGLEMENT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_TYPE_REGLEMENT", _filtre.IdTypeReglement)
            cmd.Parameters("@ID_TYPE_REGLEMENT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MONTANT_REGLEMENT", _filtre.Montant)
            cmd.Parameters("@MONTANT_REGLEMENT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_REGLEMENT", _filtre.DateReglement)
            cmd.Parameters("@DATE_REGLEMENT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_DEBUT", _filtre.DateDebutPeriode)
            cmd.Parameters("@DATE_DEBUT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_FIN", _filtre.DateFinPeriode)
            cmd.Parameters("@DATE_FIN").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EST_POINTER", _filtre.EstPointer)
            cmd.Parameters("@EST_POINTER").Direction = ParameterDirection.Input

            'execute la requete SQL:
            dr = ExecuteSelectRequete(cmd)
            '
            Dim ListeObjets As ReglementList = CreateListObjReglement(dr)
            '
            CloseDataReader(dr)
            '
            Return ListeObjets

        Catch ex As MySqlException
            Throw New Exception("Error getReglementListbyFiltre to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Any exception while reading, such as a missing column, a NULL in a non-checked column or a
    ''' failed conversion, is passed on to the caller instead of a list. No rows,
    ''' or a Nothing reader, gives an empty list.
    ''' </summary>
    Private Shared Function CreateListObjReglement(_dr As MySqlDataReader) As ReglementList

        Try
            ' The list is created before the reader is checked, so a Nothing reader still yields
            ' an empty list rather than Nothing.
            Dim ListeObjets As New ReglementList

            If _dr Is Nothing = False Then
                While _dr.Read
                    Dim Obj As New Reglement
                    '
                    Obj.IdReglement = _dr.GetInt32("ID_REGLEMENT")
                    Obj.IdFactEntete = _dr.GetInt32("ID_FACT_ENTETE")
                    ' ID_MODE_REGLEMENT, and ID_TYPE_REGLEMENT below, are read with GetInt16,
                    ' while the payment and invoice ids are read with GetInt32.
                    Obj.IdModeReglement = _dr.GetInt16("ID_MODE_REGLEMENT")
                    '
                    If _dr.Item("LIBELLE_REGLEMENT") IsNot DBNull.Value Then
                        Obj.Libelle = _dr.GetString("LIBELLE_REGLEMENT")
                    Else
                        Obj.Libelle = Nothing
                    End If
                    '
                    If _dr.Item("MONTANT_REGLEMENT") IsNot DBNull.Value Then
                        ' A NULL amount becomes 0, so it cannot be told apart from a stored zero
                        ' payment.
                        Obj.Montant = _dr.GetDecimal("MONTANT_REGLEMENT")
                    Else
                        Obj.Montant = 0
                    End If
                    '
                    If _dr.Item("DATE_REGLEMENT") IsNot DBNull.Value Then
                        Obj.DateReglement = _dr.GetDateTime("DATE_REGLEMENT")
                    Else
                        Obj.DateReglement = Nothing
                    End If
                    '
                    Obj.TypeReglement = _dr.GetInt16("ID_TYPE_REGLEMENT")
                    '
                    ' *******************   MODE REGLEMENT   ******************************
                    '
                    If _dr.Item("LIBELLE") IsNot DBNull.Value Then
                        ' LIBELLE, LIBELLE_COURT and the two account ids come from
                        ' fact2018_mode_reglement through the join. ModeReglement.Id itself is not
                        ' filled in this loop, unlike in CreateSingleObjReglement.
                        Obj.ModeReglement.Libelle = _dr.GetString("LIBELLE")
                    Else
                        Obj.ModeReglement.Libelle = Nothing
                    End If
                    If _dr.Item("LIBELLE_COURT") IsNot DBNull.Value Then
                        Obj.ModeReglement.LibelleCourt = _dr.GetString("LIBELLE_COURT")
                    Else
                        Obj.ModeReglement.LibelleCourt = Nothing
                    End If

                    If _dr.Item("ID_COMPTE_COMPTABLE") IsNot DBNull.Value Then
                        ' The account id is read as text and converted with CShort. For example,
                        ' "12" gives 12, but a non-numeric value or anything above 32767 throws
                        ' and the error reaches the caller.
                        Obj.ModeReglement.IdCompteComptable = CShort(_dr.GetString("ID_COMPTE_COMPTABLE"))
                    Else
                        Obj.ModeReglement.IdCompteComptable = Nothing
                    End If
                    If _dr.Item("ID_JOURNAL_COMPTABLE") IsNot DBNull.Value Then
                        ' The journal id goes through the same text-to-CShort conversion as the
                        ' account id above, with the same range limit.
                        Obj.ModeReglement.IdJournalComptable = CShort(_dr.GetString("ID_JOURNAL_COMPTABLE"))
                    Else
                        Obj.ModeReglement.IdJournalComptable = Nothing
                    End If
                    '
                    Obj.EstPointer = _dr.GetBoolean("EST_POINTER")
                    If _dr.Item("DATE_POINTAGE") IsNot DBNull.Value Then
                        Obj.DatePointage = _dr.GetDateTime("DATE_POINTAGE")
                    Else
                        Obj.DatePointage = Nothing
                    End If

                    '
                    ListeObjets.Add(Obj)
                End While
            End If

            '
            Return ListeObjets

        Catch ex As Exception
            ' Throw with no argument rethrows the same exception with its original stack, so this
            ' Catch changes nothing about what the caller receives.
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Errors are passed on, as in CreateListObjReglement. With no row, the Reglement keeps its
    ''' constructor defaults rather than being Nothing. With several rows, the last one read wins.
    ''' </summary>
    Private Shared Function CreateSingleObjReglement(_dr As MySqlDataReader) As Reglement

        Try
            ' Obj is created before any row is read, which is why a query with no match still
            ' returns an object.
            Dim Obj As New Reglement

            If _dr Is Nothing = False Then
                While _dr.Read
                    '
                    Obj.IdReglement = _dr.GetInt32("ID_REGLEMENT")
                    Obj.IdFactEntete = _dr.GetInt32("ID_FACT_ENTETE")
                    Obj.IdModeReglement = _dr.GetInt16("ID_MODE_REGLEMENT")
                    '
                    If _dr.Item("LIBELLE_REGLEMENT") IsNot DBNull.Value Then
                        Obj.Libelle = _dr.GetString("LIBELLE_REGLEMENT")
                    Else
                        Obj.Libelle = Nothing
                    End If
                    '
                    If _dr.Item("MONTANT_REGLEMENT") IsNot DBNull.Value Then
                        Obj.Montant = _dr.GetDecimal("MONTANT_REGLEMENT")
                    Else
                        Obj.Montant = 0
                    End If
                    '
                    If _dr.Item("DATE_REGLEMENT") IsNot DBNull.Value Then
                        Obj.DateReglement = _dr.GetDateTime("DATE_REGLEMENT")
                    Else
                        Obj.DateReglement = Nothing
                    End If
                    '
                    Obj.TypeReglement = _dr.GetInt16("ID_TYPE_REGLEMENT")
                    '
                    ' *******************   MODE REGLEMENT   ******************************
                    '
                    Obj.ModeReglement.Id = CShort(_dr.GetInt32("ID"))
                    If _dr.Item("LIBELLE") IsNot DBNull.Value Then
                        Obj.ModeReglement.Libelle = _dr.GetString("LIBELLE")
                    Else
                        Obj.ModeReglement.Libelle = Nothing
                    End If
                    If _dr.Item("LIBELLE_COURT") IsNot DBNull.Value Then
                        Obj.ModeReglement.LibelleCourt = _dr.GetString("LIBELLE_COURT")
                    Else
                        Obj.ModeReglement.LibelleCourt = Nothing
                    End If

                    If _dr.Item("ID_COMPTE_COMPTABLE") IsNot DBNull.Value Then
                        ' Same CShort conversion of text as in the list reader. Values outside the
                        ' Int16 range or non-numeric text make the read fail.
                        Obj.ModeReglement.IdCompteComptable = CShort(_dr.GetString("ID_COMPTE_COMPTABLE"))
                    Else
                        Obj.ModeReglement.IdCompteComptable = Nothing
                    End If
                    If _dr.Item("ID_JOURNAL_COMPTABLE") IsNot DBNull.Value Then
                        Obj.ModeReglement.IdJournalComptable = CShort(_dr.GetString("ID_JOURNAL_COMPTABLE"))
                    Else
                        Obj.ModeReglement.IdJournalComptable = Nothing
                    End If
                    '
                    Obj.EstPointer = _dr.GetBoolean("EST_POINTER")
                    If _dr.Item("DATE_POINTAGE") IsNot DBNull.Value Then
                        Obj.DatePointage = _dr.GetDateTime("DATE_POINTAGE")
                    Else
                        Obj.DatePointage = Nothing
                    End If
                    '
                End While
            End If

            '
            Return Obj

        Catch ex As Exception
            ' As in the list reader, this bare Throw passes the original exception on unchanged.
            Throw
        End Try

    End Function

    Public Shared Function InsertReglement(value As Reglement) As Integer

        ' VALUES has no column list, so the nine parameters must follow the table's column order
        ' exactly. Adding a column to fact2018_reglement or reordering its columns changes what
        ' this insert writes.
        Sql = "INSERT INTO `fact2018_reglement` VALUES (@ID_REGLEMENT,@ID_FACT_ENTETE,@ID_MODE_REGLEMENT,@LIBELLE_REGLEMENT,@MONTANT_REGLEMENT,@DATE_REGLEMENT,"
        Sql += " @ID_TYPE_REGLEMENT,@EST_POINTER,@DATE_POINTAGE) "

        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            'parametres remplissage table `reglement`:

            cmd.Parameters.AddWithValue("@ID_REGLEMENT", Nothing)
            cmd.Parameters("@ID_REGLEMENT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_FACT_ENTETE", value.IdFactEntete)
            cmd.Parameters("@ID_FACT_ENTETE").Direction = ParameterDirection.Input
            ' Only the mode id is stored. The ModeReglement object's labels and account ids are
            ' not written by this insert.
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
            '
            cmd.Parameters.AddWithValue("@EST_POINTER", value.EstPointer)
            cmd.Parameters("@EST_POINTER").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_POINTAGE", value.DatePointage)
            cmd.Parameters("@DATE_POINTAGE").Direction = ParameterDirection.Input

            ' execution de la requete SQL:
            cmd.ExecuteNonQuery()
            ' The new id is the one generated for this insert, taken from this command.
            value.IdReglement = CInt(cmd.LastInsertedId)
            ' value is changed in place, so the caller's Reglement gets its new IdReglement as
            ' well as receiving it as the return value. CInt on LastInsertedId throws an
            ' OverflowException past 2147483647; that is not a MySqlException, so it reaches the
            ' caller unwrapped while Finally still closes the connection.
            Return value.IdReglement

        Catch ex As MySqlException
            Throw New Exception("Error request Insertjournal to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try

    End Function

End Class
