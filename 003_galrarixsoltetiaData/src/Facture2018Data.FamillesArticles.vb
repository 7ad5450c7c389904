' Maps rows of the MySQL tables fact2018_famille and fact2018_article to FamilleComptable and
' ArticleComptable objects, and writes those objects back as inserts, updates and deletes. The
' Sql, conn, cmd and dr variables are assigned here but declared elsewhere, so every method shares
' them. Each public method builds its SQL text, opens a connection through ModuleConnectManager,
' binds named parameters, runs the statement and closes the connection in its Finally block, so no
' connection outlives a call. Most select methods hand the open reader to a private Create...Obj
' helper, which walks the rows into a list or a single object, and close the reader afterwards.
' Driver errors (MySqlException) are wrapped in a plain Exception that carries the driver text,
' while other errors, such as a failed column read, pass through unchanged.
Imports MySql.Data.MySqlClient

Imports galrarix.soltetia.CoreStd
Imports System.Text

Partial Public Class Facture2018Data


#Region "Private"

#End Region

#Region "FamilleComptable"
    ''' <summary>
    ''' Returns an unfilled FamilleComptable when no row has this ID; an error mapping the row is
    ''' rethrown.
    ''' </summary>
    Public Shared Function GetFamilleComptableById(_id As Integer) As FamilleComptable
        ' The ID is bound as a parameter rather than written into the text. The reader is mapped
        ' before it is closed, because the helper consumes the rows itself.
        Sql = "SELECT * FROM `fact2018_famille` WHERE `ID` = @ID "

        Try
            ' The connection opened here is closed only in Finally, so it is released on success,
            ' on a rethrown mapping error and on a wrapped driver error alike.
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID", _id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            Dim newfam As FamilleComptable = CreateSingleObjFamilleComptable(dr)
            ModuleConnectManager.CloseDataReader(dr)

            Return newfam
        Catch ex As MySqlException
            ' Callers get a plain Exception whose message is this prefix plus ex.Message. The
            ' driver exception object itself is not attached.
            Throw New Exception("Error GetFamilleComptableById() to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try

    End Function
    ''' <summary>
    ''' Returns an empty list when the reader is Nothing or has no rows. If any row fails to map,
    ''' the error is rethrown and the rows already read are dropped.
    ''' </summary>
    Private Shared Function CreateListObjFamilleComptable(_dr As MySqlDataReader) As FamilleComptableList

        Try
            Dim familles As New FamilleComptableList
            If (_dr IsNot Nothing) Then
                While _dr.Read()
                    Dim famille As New FamilleComptable


                    ' Every column except LIBELLE is read without a NULL check, and the ID and
                    ' foreign-key columns are read with GetInt16. They must therefore hold
                    ' non-NULL values that fit a 16-bit integer.
                    famille.Id = _dr.GetInt16("ID")
                    If _dr("LIBELLE") IsNot DBNull.Value Then famille.Libelle = _dr.GetString("LIBELLE") Else famille.Libelle = Nothing
                    famille.IdTypeOperationComptable = _dr.GetInt16("ID_TYPE_OP_COMPTABLE")
                    famille.IdCompteComptable = _dr.GetInt16("ID_COMPTE_COMPTABLE")
                    famille.SensOperationComptable = _dr.GetInt16("SENS_OP_COMPTABLE")
                    famille.IdTauxTva = _dr.GetInt16("ID_TAUX_TVA")
                    famille.IdJournal = _dr.GetInt16("ID_JOURNAL")


                    familles.Add(famille)
                End While
            End If
            Return familles
        Catch ex As Exception
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Used by GetFamilleComptableById. A Nothing reader yields the same unfilled object as an
    ''' empty result, so "not found" can only be told from the returned object's fields, never from
    ''' a Nothing result.
    ''' </summary>
    Private Shared Function CreateSingleObjFamilleComptable(_dr As MySqlDataReader) As FamilleComptable

        Try
            Dim famille As New FamilleComptable
            If (_dr IsNot Nothing) Then
                ' Every row is read and each overwrites the fields, so with several matches the
                ' last row wins. With no row, the new unfilled object is returned rather than
                ' Nothing; an error reading a row is rethrown.
                While _dr.Read()
                    famille.Id = _dr.GetInt16("ID")
                    If _dr("LIBELLE") IsNot DBNull.Value Then famille.Libelle = _dr.GetString("LIBELLE") Else famille.Libelle = Nothing
                    famille.IdTypeOperationComptable = _dr.GetInt16("ID_TYPE_OP_COMPTABLE")
                    famille.IdCompteComptable = _dr.GetInt16("ID_COMPTE_COMPTABLE")
                    famille.SensOperationComptable = _dr.GetInt16("SENS_OP_COMPTABLE")
                    famille.IdTauxTva = _dr.GetInt16("ID_TAUX_TVA")
                    famille.IdJournal = _dr.GetInt16("ID_JOURNAL")
                End While
            End If
            Return famille
        Catch ex As Exception
            Throw
        End Try

    End Function



    ''' <summary>
    ''' Inserts value as a new row and returns the generated ID. The ID is also written back into
    ''' value.Id, so the caller's object is updated in place.
    ''' </summary>
    Public Shared Function InsertFamilleComptable(value As FamilleComptable) As Integer

        ' VALUES is positional, so the placeholders must follow the table's column order; here
        ' SENS_OP_COMPTABLE comes before ID_COMPTE_COMPTABLE. Parameters are bound by name, so the
        ' order of the AddWithValue calls below does not matter.
        Sql = "INSERT INTO `fact2018_famille` VALUES (@ID,@LIBELLE,@ID_TYPE_OP_COMPTABLE,@SENS_OP_COMPTABLE,@ID_COMPTE_COMPTABLE,@ID_TAUX_TVA,@ID_JOURNAL)"
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            ' ID is bound to Nothing, so the row is sent a NULL key and MySQL's auto-increment
            ' assigns it. Whatever value.Id held before is ignored.
            cmd.Parameters.AddWithValue("@ID", Nothing)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_TYPE_OP_COMPTABLE", value.IdTypeOperationComptable)
            cmd.Parameters("@ID_TYPE_OP_COMPTABLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SENS_OP_COMPTABLE", value.SensOperationComptable)
            cmd.Parameters("@SENS_OP_COMPTABLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_COMPTE_COMPTABLE", value.IdCompteComptable)
            cmd.Parameters("@ID_COMPTE_COMPTABLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_TAUX_TVA", value.IdTauxTva)
            cmd.Parameters("@ID_TAUX_TVA").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_JOURNAL", value.IdJournal)
            cmd.Parameters("@ID_JOURNAL").Direction = ParameterDirection.Input

            cmd.ExecuteNonQuery()

            ' The new key is the auto-increment value generated by this insert on this
            ' command's connection.
            value.Id = CInt(cmd.LastInsertedId)
            Return value.Id

        Catch ex As MySqlException
            ' A rejected insert surfaces here before value.Id is assigned, so the caller's object
            ' keeps the Id it had.
            Throw New Exception("Error request InsertFamilleComptable to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Overwrites every non-key column of the row whose ID equals value.Id. It returns
    ''' ExecuteNonQuery's row count, which is 0 when no row has that ID.
    ''' </summary>
    Public Shared Function UpdateFamilleComptable(value As FamilleComptable) As Integer
        Sql = "UPDATE `fact2018_famille` SET `LIBELLE` = @LIBELLE,`ID_TYPE_OP_COMPTABLE` = @ID_TYPE_OP_COMPTABLE, `SENS_OP_COMPTABLE` = @SENS_OP_COMPTABLE,"
        Sql += "`ID_COMPTE_COMPTABLE` = @ID_COMPTE_COMPTABLE,`ID_TAUX_TVA` = @ID_TAUX_TVA,`ID_JOURNAL` = @ID_JOURNAL WHERE `ID` = @ID"
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            ' value.Id only selects the row; the ID column itself is never set by this statement.
            cmd.Parameters.AddWithValue("@ID", value.Id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_TYPE_OP_COMPTABLE", value.IdTypeOperationComptable)
            cmd.Parameters("@ID_TYPE_OP_COMPTABLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SENS_OP_COMPTABLE", value.SensOperationComptable)
            cmd.Parameters("@SENS_OP_COMPTABLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_COMPTE_COMPTABLE", value.IdCompteComptable)
            cmd.Parameters("@ID_COMPTE_COMPTABLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_TAUX_TVA", value.IdTauxTva)
            cmd.Parameters("@ID_TAUX_TVA").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_JOURNAL", value.IdJournal)
            cmd.Parameters("@ID_JOURNAL").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            ' Unlike the read and insert methods, this message uses ex.ToString, so it also
            ' carries the driver exception's type and stack trace.
            Throw New Exception("Error request UpdateFamilleComptable to Database: " & ex.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Deletes by key and returns the number of rows removed: 1 for an existing ID, 0 when none
    ''' matches. A missing row raises no error.
    ''' </summary>
    Public Shared Function DeleteFamilleComptableById(_id As Integer) As Integer

        Dim sqlDelete As String = "DELETE FROM `fact2018_famille` WHERE `ID` = @ID "

        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, sqlDelete)

            cmd.Parameters.AddWithValue("@ID", _id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery

        Catch ex As MySqlException
            Throw New Exception("Error request delete FamilleComptableto Database: " & ex.ToString)

        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try


    End Function

    ''' <summary>
    ''' Returns the largest ID in fact2018_famille, for example 9 for IDs 2, 5 and 9. An empty table
    ''' gives 0, because MAX over no rows is NULL and lastid then keeps its initial 0.
    ''' </summary>
    Public Shared Function GetMaxIdFamilleComptable() As Int16

        Dim lastid As Integer
        Dim sqlGetMaxId As String = "SELECT MAX(`ID`) AS MAX_ID FROM `fact2018_famille`"
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, sqlGetMaxId)
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            ' The aggregate query yields a single row, so this loop body runs once at most.
            While dr.Read()
                If dr("MAX_ID") IsNot DBNull.Value Then
                    ' The maximum is read with GetInt16, so the result is always within the Int16
                    ' range that CShort then returns.
                    lastid = dr.GetInt16("MAX_ID")
                End If
            End While

            GetMaxIdFamilleComptable = CShort(lastid)

        Catch ex As MySqlException
            Throw New Exception("Error request getmaxidLigne to Database: " & ex.ToString)

        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try

    End Function

#End Region

#Region "ArticleComptable"

    ''' <summary>
    ''' Loads articles ordered by ID_FAMILLE. When the flag is True, only rows whose EST_MASQUER is
    ''' false are kept.
    ''' </summary>
    Public Shared Function GetArticleComptableList(_uniquementArticleNonMasquer As Boolean) As ArticleComptableList
        Sql = "SELECT * FROM `fact2018_article`"
        ' VB renders False as the text False when concatenated, and MySQL reads that as 0. With
        ' the flag True the full text is SELECT * FROM `fact2018_article` WHERE `EST_MASQUER` =
        ' False ORDER BY `ID_FAMILLE`.
        If _uniquementArticleNonMasquer = True Then Sql += " WHERE `EST_MASQUER` = " & False
        ' Appended after the optional WHERE, because SQL requires ORDER BY to come after the
        ' conditions.
        Sql += " ORDER BY `ID_FAMILLE`"

        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)

            ' Rows are mapped while the reader is still open; an empty table gives an empty list.
            Dim newListe As ArticleComptableList = CreateListObjArticle(dr)
            ModuleConnectManager.CloseDataReader(dr)

            Return newListe
        Catch ex As MySqlException
            Throw New Exception("Error GetModeReglementList() to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Returns an unfilled ArticleComptable when no row has this ID; an error mapping the row is
    ''' rethrown.
    ''' </summary>
    Public Shared Function GetArticleComptableById(_id As Integer) As ArticleComptable
        ' Matches on ID_ARTICLE, which is the article key column, rather than on an ID column as
        ' in the family table.
        Sql = "SELECT * FROM `fact2018_article` WHERE `ID_ARTICLE` = @ID_ARTICLE "

        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_ARTICLE", _id)
            cmd.Parameters("@ID_ARTICLE").Direction = ParameterDirection.Input

            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            Dim newobj As ArticleComptable = CreateSingleObjArticle(dr)
            ModuleConnectManager.CloseDataReader(dr)

            Return newobj
        Catch ex As MySqlException
            Throw New Exception("Error GetModeReglementById() to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Returns an unfilled ArticleComptable when no row has this code. The string comparison is
    ''' done by MySQL, so the column's collation decides how case and trailing spaces match.
    ''' </summary>
    Public Shared Function GetArticleComptableByCodeArticle(_codearticle As String) As ArticleComptable
        Sql = "SELECT * FROM `fact2018_article` WHERE `CODE_ARTICLE` = @CODE_ARTICLE "

        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@CODE_ARTICLE", _codearticle)
            cmd.Parameters("@CODE_ARTICLE").Direction = ParameterDirection.Input

            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            Dim newobj As ArticleComptable = CreateSingleObjArticle(dr)
            ModuleConnectManager.CloseDataReader(dr)

            Return newobj
        Catch ex As MySqlException
            Throw New Exception("Error GetModeReglementByCodearticle() to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try

    End Function

    Public Shared Function GetArticleComptableListByFiltre(_filtre As ArticleComptableFiltre) As ArticleComptableList
        Sql = "SELECT * FROM `fact2018_article`"
        ' The condition text is placed right after the table name and before ORDER BY. An
        ' unrestricted filter contributes String.Empty, so every article is returned.
        Sql += GetSqlConditionsArticle(_filtre)
        Sql += " ORDER BY `ID_FAMILLE`"

        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            ' All eight values are bound whatever the filter restricts. The SQL text references
            ' only the placeholders of the conditions GetSqlConditionsArticle chose.
            cmd.Parameters.AddWithValue("@ID_ARTICLE", _filtre.Id)
            cmd.Parameters("@ID_ARTICLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CODE_ARTICLE", _filtre.CodeArticle)
            cmd.Parameters("@CODE_ARTICLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_ITEM_LIER", _filtre.IdItemLier)
            cmd.Parameters("@ID_ITEM_LIER").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_FAMILLE", _filtre.IdFamille)
            cmd.Parameters("@ID_FAMILLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EST_DEFAUT", _filtre.EstDefaut)
            cmd.Parameters("@EST_DEFAUT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EST_FOR_LIGNE_LOC", _filtre.EstForLigneContrat_Location)
            cmd.Parameters("@EST_FOR_LIGNE_LOC").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EST_FOR_LIGNE_LIVR", _filtre.EstForLigneContrat_Livraison)
            cmd.Parameters("@EST_FOR_LIGNE_LIVR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EST_FOR_LIGNE_ASSUR", _filtre.EstForLigneContrat_Assurance)
            cmd.Parameters("@EST_FOR_LIGNE_ASSUR").Direction = ParameterDirection.Input


            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            Dim newList As ArticleComptableList = CreateListObjArticle(dr)
            ModuleConnectManager.CloseDataReader(dr)

            Return newList
        Catch ex As MySqlException
            Throw New Exception("Error GetArticleComptableListByFiltre to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Turns the filter's HasRestriction flags into SQL condition text by passing each chosen
    ''' condition to AddCondition with one shared StringBuilder. The order of these If checks sets
    ''' the order of the conditions in the text.
    ''' </summary>
    Public Shared Function GetSqlConditionsArticle(_filtre As ArticleComptableFiltre) As String
        ' When HasRestriction is False, none of the individual flags is consulted and String.Empty
        ' is returned.
        If _filtre.HasRestriction Then
            Dim sqlb As New StringBuilder
            If _filtre.HasRestrictionById Then AddCondition(sqlb, " `ID_ARTICLE` = @ID_ARTICLE")
            If _filtre.HasRestrictionByCodeArticle Then AddCondition(sqlb, " `CODE_ARTICLE` = @CODE_ARTICLE ")
            If _filtre.HasRestrictionByIdItemLier Then AddCondition(sqlb, " `ID_ITEM_LIER` = @ID_ITEM_LIER ")
            If _filtre.HasRestrictionByIdFamille Then AddCondition(sqlb, " `ID_FAMILLE` = @ID_FAMILLE ")
            ' Keeps only articles with a positive ID_ITEM_LIER, written as a literal instead of a
            ' parameter.
            If _filtre.HasRestrictionUniquementAvecItemLier Then AddCondition(sqlb, " `ID_ITEM_LIER` > 0 ")

            ' Boolean conditions are written as literals: VB renders True as True, which MySQL
            ' reads as 1, giving for example " `EST_DEFAUT` = True".
            If _filtre.HasRestrictionByEstDefault Then AddCondition(sqlb, " `EST_DEFAUT` = " & True)

            ' The hidden and not-hidden flags are checked independently. If both are set, both
            ' EST_MASQUER conditions are added.
            If _filtre.HasRestrictionByUniquementArticleMasquer Then AddCondition(sqlb, " `EST_MASQUER` = " & True)
            If _filtre.HasRestrictionByUniquementArticleNonMasquer Then AddCondition(sqlb, " `EST_MASQUER` = " & False)

            ' These three conditions compare against bound parameters, so the filter's own boolean
            ' decides whether rows with the flag set or unset are kept.
            If _filtre.HasRestrictionByEstForContratLigneLoc Then AddCondition(sqlb, " `EST_FOR_LIGNE_LOC` = @EST_FOR_LIGNE_LOC ")
            If _filtre.HasRestrictionByEstForContratLigneLivr Then AddCondition(sqlb, " `EST_FOR_LIGNE_LIVR` = @EST_FOR_LIGNE_LIVR ")
            If _filtre.HasRestrictionByEstForContratLigneAssurance Then AddCondition(sqlb, " `EST_FOR_LIGNE_ASSUR` = @EST_FOR_LIGNE_ASSUR ")


            ' The text comes from the AddCondition calls above, in the order they were made.
            Return sqlb.ToString
        Else
            Return String.Empty
        End If

    End Function

    ''' <summary>
    ''' Empty list for a Nothing reader or no rows; an error mapping any row is rethrown.
    ''' </summary>
    Private Shared Function CreateListObjArticle(_dr As MySqlDataReader) As ArticleComptableList

        Try
            Dim Liste As New ArticleComptableList
            If (_dr IsNot Nothing) Then
                While _dr.Read()
                    Dim article As New ArticleComptable

                    ' ID_ARTICLE and ID_ITEM_LIER are read as 32-bit integers and ID_FAMILLE as
                    ' 16-bit. The family table's keys are read with GetInt16 in the same way.
                    article.Id = _dr.GetInt32("ID_ARTICLE")
                    ' Only CODE_ARTICLE, LIBELLE and DESCRIPTION are checked for NULL. The other
                    ' columns are read directly, so a NULL in one of them makes the mapping fail
                    ' and the error is rethrown.
                    If _dr("CODE_ARTICLE") IsNot DBNull.Value Then article.CodeArticle = _dr.GetString("CODE_ARTICLE") Else article.CodeArticle = Nothing
                    If _dr("LIBELLE") IsNot DBNull.Value Then article.Libelle = _dr.GetString("LIBELLE") Else article.Libelle = Nothing
                    If _dr("DESCRIPTION") IsNot DBNull.Value Then article.Description = _dr.GetString("DESCRIPTION") Else article.Description = Nothing
                    ' Display text built from the code and the label. VB's & treats Nothing as
                    ' empty, so code A12 with a NULL label gives "A12 - ", and both NULL gives " -
                    ' ".
                    article.LibelleCbo = article.CodeArticle & " - " & article.Libelle

                    article.IdItemLier = _dr.GetInt32("ID_ITEM_LIER")
                    article.IdFamille = _dr.GetInt16("ID_FAMILLE")

                    ' The boolean and decimal columns are read with typed getters, so their stored
                    ' values must convert to Boolean and Decimal or the mapping throws.
                    article.EstDefaut = _dr.GetBoolean("EST_DEFAUT")
                    article.PrixParDefaut = _dr.GetDecimal("PRIX_DEFAUT")
                    article.QtyParDefaut = _dr.GetDecimal("QTY_DEFAUT")

                    article.EstMasquer = _dr.GetBoolean("EST_MASQUER")

                    article.EstForLigneFactContrat_Location = _dr.GetBoolean("EST_FOR_LIGNE_LOC")
                    article.EstForLigneFactContrat_Livraison = _dr.GetBoolean("EST_FOR_LIGNE_LIVR")
                    article.EstForLigneFactContrat_Assurance = _dr.GetBoolean("EST_FOR_LIGNE_ASSUR")


                    Liste.Add(article)
                End While
            End If
            Return Liste
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Used by both single-article lookups. A Nothing reader returns the same unfilled object as an
    ''' empty result.
    ''' </summary>
    Private Shared Function CreateSingleObjArticle(_dr As MySqlDataReader) As ArticleComptable

        Try
            Dim article As New ArticleComptable
            If (_dr IsNot Nothing) Then
                ' As for families: the last row read wins (e.g. duplicate CODE_ARTICLE values), no
                ' row gives an unfilled object, and a read error is rethrown.
                While _dr.Read()
                    article.Id = _dr.GetInt32("ID_ARTICLE")
                    If _dr("CODE_ARTICLE") IsNot DBNull.Value Then article.CodeArticle = _dr.GetString("CODE_ARTICLE") Else article.CodeArticle = Nothing
                    If _dr("LIBELLE") IsNot DBNull.Value Then article.Libelle = _dr.GetString("LIBELLE") Else article.Libelle = Nothing
                    If _dr("DESCRIPTION") IsNot DBNull.Value Then article.Description = _dr.GetString("DESCRIPTION") Else article.Description = Nothing

                    article.LibelleCbo = article.CodeArticle & " - " & article.Libelle

                    article.IdItemLier = _dr.GetInt32("ID_ITEM_LIER")
                    article.IdFamille = _dr.GetInt16("ID_FAMILLE")

                    article.EstDefaut = _dr.GetBoolean("EST_DEFAUT")
                    article.PrixParDefaut = _dr.GetDecimal("PRIX_DEFAUT")
                    article.QtyParDefaut = _dr.GetDecimal("QTY_DEFAUT")

                    article.EstMasquer = _dr.GetBoolean("EST_MASQUER")

                    article.EstForLigneFactContrat_Location = _dr.GetBoolean("EST_FOR_LIGNE_LOC")
                    article.EstForLigneFactContrat_Livraison = _dr.GetBoolean("EST_FOR_LIGNE_LIVR")
                    article.EstForLigneFactContrat_Assurance = _dr.GetBoolean("EST_FOR_LIGNE_ASSUR")
                End While
            End If
            Return article
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Inserts value as a new article row and returns the generated ID, which is also stored in
    ''' value.Id. LibelleCbo is not sent, since it is text derived when rows are read.
    ''' </summary>
    Public Shared Function InsertArticleComptable(value As ArticleComptable) As Integer

        ' There are thirteen positional placeholders, and they must follow the table's column
        ' order. This is the same order in which the mapping helpers read the columns back.
        Sql = "INSERT INTO `fact2018_article` VALUES (@ID_ARTICLE,@CODE_ARTICLE,@LIBELLE,@DESCRIPTION, @ID_ITEM_LIER,@ID_FAMILLE,@EST_DEFAUT,"
        Sql += " @PRIX_DEFAUT,@QTY_DEFAUT,@EST_MASQUER,@EST_FOR_LIGNE_LOC,@EST_FOR_LIGNE_LIVR,@EST_FOR_LIGNE_ASSUR)"

        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            ' @ID_ARTICLE is bound to Nothing, so the caller's Id is not written; value.Id is
            ' replaced by the id generated for this insert, taken from this command.
            cmd.Parameters.AddWithValue("@ID_ARTICLE", Nothing)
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

            ' This statement must run before LastInsertedId is read, since that value comes from
            ' the insert this command has just executed.
            cmd.ExecuteNonQuery()

            ' CInt narrows the driver's 64-bit LastInsertedId. A value above Int32.MaxValue would
            ' raise an OverflowException, which passes through because it is not a MySqlException.
            value.Id = CInt(cmd.LastInsertedId)
            Return value.Id

        Catch ex As MySqlException
            ' A rejected insert, for example one refused by a constraint, lands here before the
            ' assignment above, so value.Id keeps its previous value.
            Throw New Exception("Error request InsertArticleComptable to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

#End Region

End Class
