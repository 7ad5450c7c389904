' Reads and writes billing rows in three MySQL tables and maps them to FactLigne2018 and
' FactPied2018 objects: `fact2018_ligne` joined to `fact2018_article`, `fact2018_pied`, and
' `fact2018_entete` (only its highest ID). Every public method follows the same sequence: build
' SQL text, get a connection from InitialiseConnectionInXmlFile, wrap it with CreateCommande, bind
' named parameters, run the statement, and pass the connection to FermeConnection in a Finally
' block, which runs on success and on error. Select methods hand their reader to a private mapper
' that builds one object per row. Filtered selects add the text returned by
' GetSqlConditionsFactLigne or GetSqlConditionsFactPied. Only MySqlException is caught and
' rewrapped as a plain Exception; any other exception type reaches the caller unchanged.
Imports System.Text
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd

Partial Public Class Facture2018Data

    ''' <summary>
    ''' Every method below reassigns these shared fields. Each thread keeps its own copy, so calls
    ''' on different threads do not replace each other's connection, command and reader.
    ''' </summary>
    <ThreadStatic> Private Shared Sql As String
    <ThreadStatic> Private Shared conn As MySqlConnection
    <ThreadStatic> Private Shared cmd As MySqlCommand
    <ThreadStatic> Private Shared dr As MySqlDataReader

#Region "FactEntete"

    ''' <summary>
    ''' Returns the highest ID in `fact2018_entete`, or 0 when the table has no rows, because MAX
    ''' then returns a single NULL row.
    ''' </summary>
    Public Shared Function GetMaxIdEntete() As Integer
        Dim result As Integer

        ' The query is kept in a local variable, so this method leaves the thread-static Sql field
        ' unchanged.
        Dim sqlGetMaxId As String = "SELECT MAX(`ID`) AS MAX_ID FROM `fact2018_entete`"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sqlGetMaxId)
            dr = ExecuteSelectRequete(cmd)
            ' MAX yields a single row, so this loop runs at most once; on an empty table MAX is
            ' NULL and the result stays 0.
            Do While dr.Read()
                If dr("MAX_ID") IsNot DBNull.Value Then
                    result = dr.GetInt32("MAX_ID")
                End If
            Loop
            Return result

        Catch ex As MySqlException
            ' ToString puts the driver's full text, including its stack trace, into the new
            ' message, while the list methods keep only ex.Message. The original MySqlException is
            ' not attached as an inner exception, so callers see only this text.
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try

    End Function


#End Region

#Region "FactLigne"

    ''' <summary>
    ''' Returns every invoice line together with its article columns, sorted by ORDRE ascending.
    ''' Because of the INNER JOIN, a line whose ID_ARTICLE_COMPTABLE matches no ID_ARTICLE in
    ''' `fact2018_article` is left out of the result, and so is its article.
    ''' </summary>
    Public Shared Function GetFactLigne2018List() As FactLigne2018List

        ' The query text goes into the thread-static Sql field and is used within this same call,
        ' so other threads building their own queries do not change it.
        Sql = "SELECT * FROM `fact2018_ligne`"
        Sql &= " INNER JOIN `fact2018_article` ON `fact2018_ligne`.`ID_ARTICLE_COMPTABLE` = `fact2018_article`.`ID_ARTICLE`"
        Sql &= " ORDER BY `ORDRE` ASC"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)

            ' A read error in the mapper passes up, so this call throws instead of returning
            ' Nothing.
            Dim lst As FactLigne2018List = CreateListObjFactLigne(dr)

            ' The list is complete before the reader is closed, so the returned objects hold
            ' copied values and do not depend on the reader.
            CloseDataReader(dr)

            Return lst

        Catch ex As MySqlException
            Throw New Exception("Error GetFactLigne2018List() To Database: " & ex.Message)

        Finally
            FermeConnection(conn)
        End Try

    End Function

    Public Shared Function GetFactLigne2018ListByFiltre(_filtre As FactLigne2018Filtre) As FactLigne2018List

        Sql = "SELECT * FROM `fact2018_ligne`"
        Sql &= " INNER JOIN `fact2018_article` ON `fact2018_ligne`.`ID_ARTICLE_COMPTABLE` = `fact2018_article`.`ID_ARTICLE`"
        ' When the filter has no restriction this adds an empty string, so the query is the same
        ' as the unfiltered one.
        Sql &= GetSqlConditionsFactLigne(_filtre)
        Sql &= " ORDER BY `ORDRE` ASC"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' Parameter names must match the placeholders written by GetSqlConditionsFactLigne;
            ' renaming one means renaming both.
            cmd.Parameters.AddWithValue("@ID", _filtre.Id)
            cmd.Parameters("@ID").Direction = System.Data.ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_FACT_ENTETE", _filtre.IdFactEntete)
            cmd.Parameters("@ID_FACT_ENTETE").Direction = System.Data.ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_ARTICLE_COMPTABLE", _filtre.IdArticleComptable)
            cmd.Parameters("@ID_ARTICLE_COMPTABLE").Direction = System.Data.ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_EVT", _filtre.IdEvenement)
            cmd.Parameters("@ID_EVT").Direction = System.Data.ParameterDirection.Input
            dr = ExecuteSelectRequete(cmd)

            Dim lst As FactLigne2018List = CreateListObjFactLigne(dr)

            CloseDataReader(dr)

            Return lst

        Catch ex As MySqlException
            Throw New Exception("Error GetListFactLigne2018ByFiltre to Database: " & ex.Message)

        Finally
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Builds one FactLigne2018 per row; an empty reader gives an empty list and a Nothing reader
    ''' also gives an empty list. Only the text columns checked below may be NULL. A NULL or a
    ''' missing name in any other column raises an exception, which passes up to the caller.
    ''' </summary>
    Private Shared Function CreateListObjFactLigne(_dr As MySqlDataReader) As FactLigne2018List
        Try
            Dim ls As New FactLigne2018List
            If _dr IsNot Nothing Then
                Do While _dr.Read()
                    ' A new object is created for each row, so list entries never share state.
                    Dim o As New FactLigne2018
                    o.Id = _dr.GetInt32("ID")
                    o.IdFactEntete = _dr.GetInt32("ID_FACT_ENTETE")
                    o.IdEvenement = _dr.GetInt32("ID_EVT")
                    o.IdArticleComptable = _dr.GetInt32("ID_ARTICLE_COMPTABLE")
                    If _dr("LIBELLE_LIGNE") IsNot DBNull.Value Then
                        o.LibelleLigne = _dr.GetString("LIBELLE_LIGNE")
                    Else
                        o.LibelleLigne = Nothing
                    End If
                    o.MontantUnitaire = _dr.GetDecimal("MONTANT_UNITAIRE")
                    o.Quantite = _dr.GetDecimal("QUANTITE")
                    o.PourcentageReduction = _dr.GetDecimal("POURCENTAGE_REDUC")
                    o.TauxTva = _dr.GetDecimal("TAUX_TVA")
                    If _dr("CODE_COMPTABLE") IsNot DBNull.Value Then
                        o.CodeComptable = _dr.GetString("CODE_COMPTABLE")
                    Else
                        o.CodeComptable = Nothing
                    End If
                    ' Several codes (direction, family, tariff type and frequency) are read as
                    ' Short through GetInt16, while the IDs and ORDRE are read as Integer.
                    o.SensOpderationComptable = _dr.GetInt16("SENS_OP_COMPTABLE")
                    ' The Article fields come from the joined `fact2018_article` columns. By the
                    ' join condition, ID_ARTICLE equals the line's ID_ARTICLE_COMPTABLE read
                    ' above.
                    o.Article.Id = _dr.GetInt32("ID_ARTICLE")
                    If _dr("CODE_ARTICLE") IsNot DBNull.Value Then
                        o.Article.CodeArticle = _dr.GetString("CODE_ARTICLE")
                    Else
                        o.Article.CodeArticle = Nothing
                    End If
                    If _dr("LIBELLE") IsNot DBNull.Value Then
                        o.Article.Libelle = _dr.GetString("LIBELLE")
                    Else
                        o.Article.Libelle = Nothing
                    End If
                    o.Article.IdItemLier = _dr.GetInt32("ID_ITEM_LIER")
                    o.Article.IdFamille = _dr.GetInt16("ID_FAMILLE")
                    o.IdTarifBaseType = _dr.GetInt16("TARIF_BASE_TYPE")
                    o.IdTarifBaseFrequence = _dr.GetInt16("TARIF_BASE_FREQUENCE")
                    ' ORDRE is also the sort key of both line queries, so the list comes back in
                    ' this order.
                    o.OrdreLigneSurFacture = _dr.GetInt32("ORDRE")
                    ls.Add(o)
                Loop
            End If
            Return ls
        Catch ex As Exception
            ' Throw re-raises the same exception object. A MySqlException is then wrapped by the
            ' calling Get method, and any other type, such as a cast error from a NULL numeric
            ' column, goes on unchanged.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reads every row into the same object, so with several rows the values of the last row win.
    ''' With no rows, or a Nothing reader, it returns a FactLigne2018 holding only its default
    ''' values. Unlike CreateListObjFactLigne, any exception makes it return Nothing instead of
    ''' propagating.
    ''' </summary>
    Private Shared Function CreateSingleObjFactLigne(_dr As MySqlDataReader) As FactLigne2018
        Try
            Dim obj As New FactLigne2018
            If _dr IsNot Nothing Then
                Do While _dr.Read()
                    obj.Id = _dr.GetInt32("ID")
                    obj.IdFactEntete = _dr.GetInt32("ID_FACT_ENTETE")
                    obj.IdEvenement = _dr.GetInt32("ID_EVT")
                    obj.IdArticleComptable = _dr.GetInt32("ID_ARTICLE_COMPTABLE")
                    If _dr("LIBELLE_LIGNE") IsNot DBNull.Value Then
                        obj.LibelleLigne = _dr.GetString("LIBELLE_LIGNE")
                    Else
                        obj.LibelleLigne = Nothing
                    End If
                    obj.MontantUnitaire = _dr.GetDecimal("MONTANT_UNITAIRE")
                    obj.Quantite = _dr.GetDecimal("QUANTITE")
                    obj.PourcentageReduction = _dr.GetDecimal("POURCENTAGE_REDUC")
                    obj.TauxTva = _dr.GetDecimal("TAUX_TVA")
                    If _dr("CODE_COMPTABLE") IsNot DBNull.Value Then
                        obj.CodeComptable = _dr.GetString("CODE_COMPTABLE")
                    Else
                        obj.CodeComptable = Nothing
                    End If
                    obj.SensOpderationComptable = _dr.GetInt16("SENS_OP_COMPTABLE")
                    obj.Article.Id = _dr.GetInt32("ID_ARTICLE")
                    If _dr("CODE_ARTICLE") IsNot DBNull.Value Then
                        obj.Article.CodeArticle = _dr.GetString("CODE_ARTICLE")
                    Else
                        obj.Article.CodeArticle = Nothing
                    End If
                    If _dr("LIBELLE") IsNot DBNull.Value Then
                        obj.Article.Libelle = _dr.GetString("LIBELLE")
                    Else
                        obj.Article.Libelle = Nothing
                    End If
                    obj.Article.IdItemLier = _dr.GetInt32("ID_ITEM_LIER")
                    obj.Article.IdFamille = _dr.GetInt16("ID_FAMILLE")
                    obj.IdTarifBaseType = _dr.GetInt16("TARIF_BASE_TYPE")
                    obj.IdTarifBaseFrequence = _dr.GetInt16("TARIF_BASE_FREQUENCE")
                    obj.OrdreLigneSurFacture = _dr.GetInt32("ORDRE")
                Loop
            End If
            Return obj
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Inserts one line and returns the ID the server assigned to it. The INSERT has no column
    ''' list, so the parameters must stay in the table's column order, from ID through ORDRE.
    ''' Adding, removing or reordering a column in `fact2018_ligne` requires changing this VALUES
    ''' list to match.
    ''' </summary>
    Public Shared Function InsertFactLigne(value As FactLigne2018) As Integer
        Sql = "INSERT INTO `fact2018_ligne` VALUES (@ID,@ID_FACT_ENTETE,@LIBELLE_LIGNE,@MONTANT_UNITAIRE,@QUANTITE,@POURCENTAGE_REDUC,@TAUX_TVA, @ID_EVT,@ID_ARTICLE_COMPTABLE, @CODE_COMPTABLE,@SENS_OP_COMPTABLE,@TARIF_BASE_TYPE,@TARIF_BASE_FREQUENCE, @ORDRE)"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' No ID value is supplied from the object; the new key is read back after execution
            ' instead.
            cmd.Parameters.AddWithValue("@ID", Nothing)
            cmd.Parameters("@ID").Direction = System.Data.ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_FACT_ENTETE", value.IdFactEntete)
            cmd.Parameters("@ID_FACT_ENTETE").Direction = System.Data.ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE_LIGNE", value.LibelleLigne)
            cmd.Parameters("@LIBELLE_LIGNE").Direction = System.Data.ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MONTANT_UNITAIRE", value.MontantUnitaire)
            cmd.Parameters("@MONTANT_UNITAIRE").Direction = System.Data.ParameterDirection.Input
            cmd.Parameters.AddWithValue("@QUANTITE", value.Quantite)
            cmd.Parameters("@QUANTITE").Direction = System.Data.ParameterDirection.Input
            cmd.Parameters.AddWithValue("@POURCENTAGE_REDUC", value.PourcentageReduction)
            cmd.Parameters("@POURCENTAGE_REDUC").Direction = System.Data.ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TAUX_TVA", value.TauxTva)
            cmd.Parameters("@TAUX_TVA").Direction = System.Data.ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_EVT", value.IdEvenement)
            cmd.Parameters("@ID_EVT").Direction = System.Data.ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_ARTICLE_COMPTABLE", value.IdArticleComptable)
            cmd.Parameters("@ID_ARTICLE_COMPTABLE").Direction = System.Data.ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CODE_COMPTABLE", value.CodeComptable)
            cmd.Parameters("@CODE_COMPTABLE").Direction = System.Data.ParameterDirection.Input
            cmd.Parameters.AddWithValue("@SENS_OP_COMPTABLE", value.SensOpderationComptable)
            cmd.Parameters("@SENS_OP_COMPTABLE").Direction = System.Data.ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_BASE_TYPE", value.IdTarifBaseType)
            cmd.Parameters("@TARIF_BASE_TYPE").Direction = System.Data.ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_BASE_FREQUENCE", value.IdTarifBaseFrequence)
            cmd.Parameters("@TARIF_BASE_FREQUENCE").Direction = System.Data.ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ORDRE", value.OrdreLigneSurFacture)
            cmd.Parameters("@ORDRE").Direction = System.Data.ParameterDirection.Input
            cmd.ExecuteNonQuery()
            ' The ID is the one the server generated for this insert, read from the same command.
            value.Id = CInt(cmd.LastInsertedId)
            ' The new key is also written into the caller's object, so that object can be passed
            ' straight to UpdateFactLigne or DeleteFactLigneById.
            Return value.Id
        Catch ex As MySqlException
            Throw New Exception("Error request inserting to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Overwrites every column except ID on the row whose ID equals value.Id, and returns the count
    ''' ExecuteNonQuery reports. That count is 0 when no row has that ID, so the object must carry a
    ''' key obtained from InsertFactLigne or a read.
    ''' </summary>
    Public Shared Function UpdateFactLigne(value As FactLigne2018) As Integer
        Sql = "UPDATE `fact2018_ligne` SET `ID_FACT_ENTETE` = @ID_FACT_ENTETE,`LIBELLE_LIGNE` = @LIBELLE_LIGNE, `MONTANT_UNITAIRE` = @MONTANT_UNITAIRE,`QUANTITE` = @QUANTITE,`POURCENTAGE_REDUC` = @POURCENTAGE_REDUC,`TAUX_TVA` = @TAUX_TVA,`ID_EVT` = @ID_EVT,`ID_ARTICLE_COMPTABLE` = @ID_ARTICLE_COMPTABLE,`CODE_COMPTABLE` = @CODE_COMPTABLE, `SENS_OP_COMPTABLE` = @SENS_OP_COMPTABLE,`TARIF_BASE_TYPE` = @TARIF_BASE_TYPE,`TARIF_BASE_FREQUENCE` = @TARIF_BASE_FREQUENCE, `ORDRE` = @ORDRE WHERE `ID` = @ID"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID", value.Id)
            cmd.Parameters("@ID").Direction = System.Data.ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_FACT_ENTETE", value.IdFactEntete)
            cmd.Parameters("@ID_FACT_ENTETE").Direction = System.Data.ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE_LIGNE", value.LibelleLigne)
            cmd.Parameters("@LIBELLE_LIGNE").Direction = System.Data.ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MONTANT_UNITAIRE", value.MontantUnitaire)
            cmd.Parameters("@MONTANT_UNITAIRE").Direction = System.Data.ParameterDirection.Input
            cmd.Parameters.AddWithValue("@QUANTITE", value.Quantite)
            cmd.Parameters("@QUANTITE").Direction = System.Data.ParameterDirection.Input
            cmd.Parameters.AddWithValue("@POURCENTAGE_REDUC", value.PourcentageReduction)
            cmd.Parameters("@POURCENTAGE_REDUC").Direction = System.Data.ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TAUX_TVA", value.TauxTva)
            cmd.Parameters("@TAUX_TVA").Direction = System.Data.ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_EVT", value.IdEvenement)
            cmd.Parameters("@ID_EVT").Direction = System.Data.ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_ARTICLE_COMPTABLE", value.IdArticleComptable)
            cmd.Parameters("@ID_ARTICLE_COMPTABLE").Direction = System.Data.ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CODE_COMPTABLE", value.CodeComptable)
            cmd.Parameters("@CODE_COMPTABLE").Direction = System.Data.ParameterDirection.Input
            cmd.Parameters.AddWithValue("@SENS_OP_COMPTABLE", value.SensOpderationComptable)
            cmd.Parameters("@SENS_OP_COMPTABLE").Direction = System.Data.ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_BASE_TYPE", value.IdTarifBaseType)
            cmd.Parameters("@TARIF_BASE_TYPE").Direction = System.Data.ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_BASE_FREQUENCE", value.IdTarifBaseFrequence)
            cmd.Parameters("@TARIF_BASE_FREQUENCE").Direction = System.Data.ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ORDRE", value.OrdreLigneSurFacture)
            cmd.Parameters("@ORDRE").Direction = System.Data.ParameterDirection.Input
            ' This line's text fields are sent as they stand. A Nothing LibelleLigne or
            ' CodeComptable is passed to AddWithValue unchanged.
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request update to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Deletes every line of one invoice header and returns how many rows were removed, which is 0
    ''' when the header has no lines.
    ''' </summary>
    Public Shared Function DeleteFactLigneByIdFactEntete(_idFactEntete As Integer) As Integer
        Dim sqlDelete As String = "DELETE FROM `fact2018_ligne` WHERE `ID_FACT_ENTETE` = @ID_FACT_ENTETE "
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sqlDelete)
            cmd.Parameters.AddWithValue("@ID_FACT_ENTETE", _idFactEntete)
            cmd.Parameters("@ID_FACT_ENTETE").Direction = System.Data.ParameterDirection.Input

            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Deletes every line tied to one event, possibly across several headers, and returns the
    ''' number of rows removed.
    ''' </summary>
    Public Shared Function DeleteFactLigneByIdEvenement(_idEvt As Integer) As Integer
        Dim sqlDelete As String = "DELETE FROM `fact2018_ligne` WHERE `ID_EVT` = @ID_EVT "
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sqlDelete)
            cmd.Parameters.AddWithValue("@ID_EVT", _idEvt)
            cmd.Parameters("@ID_EVT").Direction = System.Data.ParameterDirection.Input

            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request deletebyidevt to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Deletes the line with the given ID and returns the number of rows removed, which is 0 when
    ''' no row has that ID.
    ''' </summary>
    Public Shared Function DeleteFactLigneById(_id As Integer) As Integer
        Dim sqlDelete As String = "DELETE FROM `fact2018_ligne` WHERE `ID` = @ID "
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sqlDelete)
            cmd.Parameters.AddWithValue("@ID", _id)
            cmd.Parameters("@ID").Direction = System.Data.ParameterDirection.Input

            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request deletebyidevt to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Builds the condition text for the line queries. The individual flags are read only when
    ''' HasRestriction is True; if it is False, the method returns String.Empty even when an
    ''' individual flag is set. With HasRestriction True and none of the four flags set, the builder
    ''' stays empty and so does the result. AddCondition controls how the fragments are joined and
    ''' prefixed.
    ''' </summary>
    Public Shared Function GetSqlConditionsFactLigne(_filtre As FactLigne2018Filtre) As String
        If _filtre.HasRestriction = True Then
            Dim sql As New StringBuilder
            ' Conditions are added in a fixed order (ID, header, accounting article, event), and
            ' each one uses the placeholder that the calling Get method binds.
            If _filtre.HasRestrictionById Then
                AddCondition(sql, " `ID` = @ID ")
            End If
            If _filtre.HasRestrictionByIdFactEntete Then
                AddCondition(sql, " `ID_FACT_ENTETE` = @ID_FACT_ENTETE ")
            End If
            If _filtre.HasRestrictionByIdArticleComptable Then
                AddCondition(sql, " `ID_ARTICLE_COMPTABLE` = @ID_ARTICLE_COMPTABLE")
            End If
            If _filtre.HasRestrictionByIdEvenement Then
                AddCondition(sql, " `ID_EVT` = @ID_EVT")
            End If

            Return sql.ToString()
        Else
            Return String.Empty
        End If
    End Function


    ''' <summary>
    ''' Same logic as GetMaxIdEntete, applied to `fact2018_ligne`: it returns 0 for an empty table.
    ''' The explicit Else only restates the initial value of 0.
    ''' </summary>
    Public Shared Function GetMaxIdLigne() As Integer
        Dim intNext As Integer =
            0
        Dim sqlNext As String = "SELECT MAX(`ID`) AS MAX_ID FROM `fact2018_ligne`"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sqlNext)
            dr = ExecuteSelectRequete(cmd)
            Do While dr.Read()
                If dr("MAX_ID") IsNot DBNull.Value Then
                    intNext = dr.GetInt32("MAX_ID")
                Else
                    intNext = 0
                End If
            Loop

            Return intNext

        Catch ex As MySqlException
            Throw New Exception("Error request getmaxidLigne to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try

    End Function

#End Region

#Region "FactPied"

    ''' <summary>
    ''' Returns every footer row. The query has no ORDER BY, so the order of the list is whatever
    ''' the server returns.
    ''' </summary>
    Public Shared Function GetFactPied2018List() As FactPied2018List

        Sql = "SELECT * FROM `fact2018_pied`"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)

            ' As with the lines, a read error in the mapper passes up to the caller.
            Dim lst As FactPied2018List = CreateListObjFactPied(dr)

            CloseDataReader(dr)

            Return lst

        Catch ex As MySqlException
            Throw New Exception("Error GetFactPied2018List() to Database: " & ex.Message)

        Finally
            FermeConnection(conn)
        End Try

    End Function

    Public Shared Function GetFactPied2018ListByFiltre(_filtre As FactPied2018Filtre) As FactPied2018List

        Sql = "SELECT * FROM `fact2018_pied`"
        Sql &= GetSqlConditionsFactPied(_filtre)

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID", _filtre.Id)
            cmd.Parameters("@ID").Direction = System.Data.ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_FACT_ENTETE", _filtre.IdFactEntete)
            cmd.Parameters("@ID_FACT_ENTETE").Direction = System.Data.ParameterDirection.Input
            ' The value bound here is the filter's ListIdFactAcompte as it stands; its placeholder
            ' must match the one GetSqlConditionsFactPied writes.
            cmd.Parameters.AddWithValue("@ID_FACT_ACOMPTE", _filtre.ListIdFactAcompte)
            cmd.Parameters("@ID_FACT_ACOMPTE").Direction = System.Data.ParameterDirection.Input
            dr = ExecuteSelectRequete(cmd)

            Dim lst As FactPied2018List = CreateListObjFactPied(dr)

            CloseDataReader(dr)

            Return lst

        Catch ex As MySqlException
            Throw New Exception("Error GetFactPied2018ListByFiltre to Database: " & ex.Message)

        Finally
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Builds one FactPied2018 per row. Only the four texts and ID_FACT_ACOMPTE may be NULL; a NULL
    ''' in any amount column raises an exception, which passes up to the caller.
    ''' </summary>
    Private Shared Function CreateListObjFactPied(_dr As MySqlDataReader) As FactPied2018List
        Try
            Dim ls As New FactPied2018List
            If _dr IsNot Nothing Then
                Do While _dr.Read()

                    ' Each row gets its own FactPied2018, including its own LstIdFactAcompte list
                    ' for the call below to fill.
                    Dim o As FactPied2018 = New FactPied2018
                    o.Id = _dr.GetInt32("ID")
                    o.IdFactEntete = _dr.GetInt32("ID_FACT_ENTETE")
                    o.TotalHT = _dr.GetDecimal("TOTAL_HT")
                    o.TotalReduction = _dr.GetDecimal("TOTAL_REDUC")
                    o.TotalTVA = _dr.GetDecimal("TOTAL_TVA")
                    o.TotalTTC = _dr.GetDecimal("TOTAL_TTC")
                    If _dr("TEXT_AVANT_LIGNE") IsNot DBNull.Value Then
                        o.TextAvantLigneFacture = _dr.GetString("TEXT_AVANT_LIGNE")
                    Else
                        o.TextAvantLigneFacture = Nothing
                    End If
                    If _dr("MENTION_LEGALE") IsNot DBNull.Value Then
                        o.MentionsLegales = _dr.GetString("MENTION_LEGALE")
                    Else
                        o.MentionsLegales = Nothing
                    End If
                    If _dr("TEXT_PIED") IsNot DBNull.Value Then
                        o.TextPiedFacture = _dr.GetString("TEXT_PIED")
                    Else
                        o.TextPiedFacture = Nothing
                    End If
                    If _dr("TEXT_DETAIL_REDUC") IsNot DBNull.Value Then
                        o.TextDetailsReduction = _dr.GetString("TEXT_DETAIL_REDUC")
                    Else
                        o.TextDetailsReduction = Nothing
                    End If
                    ' ACOMPTE_VERSER, FRAIS_EXPEDITION, REDUC_SUR_TTC and NET_A_PAYER are read
                    ' directly as Decimal, so a NULL in any of them stops the whole mapping.
                    o.AcompteAhrresDejaVerser = _dr.GetDecimal("ACOMPTE_VERSER")
                    ' ID_FACT_ACOMPTE is stored as text and parsed into the object's list by
                    ' RempliListShortFromString. When the column is NULL, the list is left as the
                    ' new FactPied2018 created it.
                    If _dr("ID_FACT_ACOMPTE") IsNot DBNull.Value Then
                        RempliListShortFromString(_dr.GetString("ID_FACT_ACOMPTE"), o.LstIdFactAcompte)
                    End If
                    o.FraisExpedition = _dr.GetDecimal("FRAIS_EXPEDITION")
                    o.ReductionSurTTC = _dr.GetDecimal("REDUC_SUR_TTC")
                    o.NetAPayer = _dr.GetDecimal("NET_A_PAYER")
                    ls.Add(o)
                Loop
            End If
            Return ls
        Catch ex As Exception
            ' Rethrown unchanged. The calling Get method wraps it only if it is a MySqlException.
            Throw
        End Try
    End Function

#End Region

End Class
