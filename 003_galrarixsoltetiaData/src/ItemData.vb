' Reads and writes rows of the `item` table in MySQL and maps them to CoreStd.Item and
' CoreStd.ItemLight objects and their list types. Each public query builds its SQL text, opens a
' connection (from a supplied connection string or the configured one), binds parameters, runs the
' command and hands the reader to one of four private mappers. The connection is closed in a
' Finally block. Filtered queries get their WHERE clause from GetSqlConditions, which chains
' conditions through AddCondition and escapes free text with EchapperValeur. Insert relies on
' GetMaxOrdreAffichage for the new display order and on GetLastInsertItemId, run on the same
' connection, for the generated id. Most methods share the per-thread Sql, conn, cmd and dr
' fields, so a nested call on those fields must run before the caller sets them.
Imports System.Text
Imports MySql.Data.MySqlClient
''' <summary>
''' Every member is Shared. Most methods reuse the Shared Sql, conn, cmd and dr fields, which are
''' per thread, so each call overwrites what the previous call on that thread left there.
''' </summary>
Public Class ItemData

    ''' <summary>
    ''' Backtick-quoted table name that is concatenated into every statement, so changing it
    ''' retargets all queries at once.
    ''' </summary>
    Private Const m_NomTable As String = "`item`"
    <ThreadStatic()> Private Shared Sql As String
    <ThreadStatic()> Private Shared conn As MySqlConnection
    <ThreadStatic()> Private Shared cmd As MySqlCommand
    Private Shared InfoConn As New CoreStd.InfoConnection
    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand
    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet
    <ThreadStatic()> Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Retourne la liste de tous les objet sans restriction
    ''' </summary>
    ''' <param name="_modeClassement"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function GetItemList(ByVal _modeClassement As Short) As CoreStd.ItemList
        ' Any _modeClassement other than ParOrdreAlphabetique, including 0 or an unknown value,
        ' sorts by ORDRE_AFFICHAGE.
        If _modeClassement = ModeClassementItemEnum.ParOrdreAlphabetique Then
            Sql = "SELECT * FROM " & m_NomTable & " ORDER BY `LIBELLE` ASC "
        Else
            Sql = "SELECT * FROM " & m_NomTable & " ORDER BY `ORDRE_AFFICHAGE` ASC "
        End If

        Dim lst As New CoreStd.ItemList
        Try
            'La chaine provient du fichier config.xml
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)

            ' The mapper reads every row before the reader is closed, so lst is complete when
            ' returned; an empty table yields an empty ItemList, not Nothing.
            lst = CreateListObjItem(dr)

            ' Skipped when mapping throws; in that case only the connection close in Finally runs.
            ModuleConnectManager.CloseDataReader(dr)
            Return lst
        Catch ex As MySqlException
            ' Only MySqlException is wrapped, and only its Message is kept, with no
            ' InnerException; mapping errors such as a NULL in a required column pass through
            ' unchanged.
            Throw New Exception("Error getClientList to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function


    ''' <summary>
    ''' Retourne une liste d' objet filtrées
    ''' </summary>
    ''' <param name="_filtre"></param>
    ''' <param name="_modeClassement">2: Classement alph sinon par défaut classement par odre d'affichage</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function GetItemListByFiltre(ByVal _filtre As CoreStd.ItemFiltre,
                                                         ByVal _modeClassement As Short, _connectionString As String) As CoreStd.ItemList
        ' _filtre must not be Nothing: GetSqlConditions reads it before the Try, so a Nothing
        ' filter throws NullReferenceException before any connection is opened.
        Sql = "SELECT * FROM " & m_NomTable
        ' Appends a WHERE clause only when the filter restricts something, and ORDER BY follows
        ' it. Example: a group-only filter in display-order mode gives "SELECT * FROM `item` WHERE
        ' `ID_GROUP` = @ID_GROUP  ORDER BY `ORDRE_AFFICHAGE` ASC ".
        Sql &= GetSqlConditions(_filtre)
        If _modeClassement = ModeClassementItemEnum.ParOrdreAlphabetique Then
            Sql &= " ORDER BY `LIBELLE` ASC "
        Else
            Sql &= " ORDER BY `ORDRE_AFFICHAGE` ASC "
        End If

        Dim lst As New CoreStd.ItemList
        Try
            ' A non-empty connection string targets that database, while Nothing or "" falls back
            ' to the configured connection, so callers may pass either.
            If _connectionString IsNot Nothing AndAlso _connectionString <> "" Then
                conn = ModuleConnectManager.InitialiseConnection(_connectionString, False, True)
            Else
                conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            End If
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            ' All three parameters are bound on every call, whether or not GetSqlConditions put
            ' their placeholders in the SQL text; their values come straight from the filter.
            cmd.Parameters.AddWithValue("@ID_ITEM", _filtre.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_GROUP", _filtre.IdItemGroup)
            cmd.Parameters("@ID_GROUP").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ETAT_LOC", _filtre.EtatLocation)
            cmd.Parameters("@ETAT_LOC").Direction = ParameterDirection.Input

            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)

            ' Same mapping as GetItemList; rows arrive in the ORDER BY sequence chosen above.
            lst = CreateListObjItem(dr)

            ModuleConnectManager.CloseDataReader(dr)
            Return lst
        Catch ex As MySqlException
            Throw New Exception("Error getClientList to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Retourne une liste d' objet filtrées
    ''' </summary>
    ''' <param name="_filtre"></param>
    ''' <param name="_modeClassement">2: Classement alph sinon par défaut classement par odre d'affichage</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function GetItemLightListByFiltre(ByVal _filtre As CoreStd.ItemFiltre,
                                                         ByVal _modeClassement As Short, _connectionString As String) As CoreStd.ItemLightList
        ' Builds exactly the same SQL as GetItemListByFiltre, so both return the same rows and
        ' only the mapping differs.
        Sql = "SELECT * FROM " & m_NomTable
        Sql &= GetSqlConditions(_filtre)
        If _modeClassement = ModeClassementItemEnum.ParOrdreAlphabetique Then
            Sql &= " ORDER BY `LIBELLE` ASC "
        Else
            Sql &= " ORDER BY `ORDRE_AFFICHAGE` ASC "
        End If

        Dim lst As New CoreStd.ItemLightList
        ' The connection, command and reader are locals here, so this method neither reads nor
        ' overwrites the thread's shared conn, cmd and dr fields.
        Dim connection As MySqlConnection = Nothing
        Try
            If _connectionString IsNot Nothing AndAlso _connectionString <> "" Then
                connection = ModuleConnectManager.InitialiseConnection(_connectionString, False, True)
            Else
                connection = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            End If
            Dim myCmd As MySqlCommand = ModuleConnectManager.CreateCommande(connection, Sql)

            myCmd.Parameters.AddWithValue("@ID_ITEM", _filtre.IdItem)
            myCmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input
            myCmd.Parameters.AddWithValue("@ID_GROUP", _filtre.IdItemGroup)
            myCmd.Parameters("@ID_GROUP").Direction = ParameterDirection.Input
            myCmd.Parameters.AddWithValue("@ETAT_LOC", _filtre.EtatLocation)
            myCmd.Parameters("@ETAT_LOC").Direction = ParameterDirection.Input

            Dim reader As MySqlDataReader = ModuleConnectManager.ExecuteSelectRequete(myCmd)

            ' CreateListObjItemLight skips the stock and description columns, so those ItemLight
            ' properties keep whatever the ItemLight constructor set.
            lst = CreateListObjItemLight(reader)

            ' The command is closed before the reader, and the connection only in Finally; on an
            ' exception neither close call here runs and only the connection close in Finally
            ' remains.
            ModuleConnectManager.CloseMysqlCommand(myCmd)
            ModuleConnectManager.CloseDataReader(reader)
            Return lst
        Catch ex As MySqlException
            Throw New Exception("Error getClientList to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(connection)
        End Try
    End Function

    ''' <summary>
    ''' Retourne une liste d' objet définit par son groupe
    ''' </summary>
    ''' <param name="_idGoupeItem"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function GetItemListByGroupItem(ByVal _idGoupeItem As Short) As CoreStd.ItemList
        ' Fixed local value: the sort is always by LIBELLE, so the Else branch below never runs in
        ' this method.
        Dim _modeClassement As Integer = ModeClassementItemEnum.ParOrdreAlphabetique

        Sql = "SELECT * FROM " & m_NomTable & " WHERE `ID_GROUP` = @ID_GROUP "
        If _modeClassement = ModeClassementItemEnum.ParOrdreAlphabetique Then
            Sql &= " ORDER BY `LIBELLE` ASC "
        Else
            Sql &= " ORDER BY `ORDRE_AFFICHAGE` ASC "
        End If

        Dim lst As New CoreStd.ItemList
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)

            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            ' The group id is bound as a parameter, so its value never enters the SQL text.
            cmd.Parameters.AddWithValue("@ID_GROUP", _idGoupeItem)
            cmd.Parameters("@ID_GROUP").Direction = ParameterDirection.Input

            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)

            lst = CreateListObjItem(dr)

            ModuleConnectManager.CloseDataReader(dr)
            Return lst
        Catch ex As MySqlException
            Throw New Exception("Error getClientList to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Retourne un objet par son Id
    ''' </summary>
    ''' <param name="_id"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetItemById(ByVal _id As Integer) As CoreStd.Item
        ' The id is bound through @ID_ITEM rather than concatenated; the mapper keeps the last row
        ' it reads.
        Sql = "SELECT * FROM " & m_NomTable & " WHERE `ID_ITEM` = @ID_ITEM "
        Dim item As New CoreStd.Item
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)

            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_ITEM", _id)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)

            ' The result is an empty Item when no row matches; a mapping error is passed on.
            item = CreateSingleObjItem(dr)

            ModuleConnectManager.CloseDataReader(dr)
            Return item
        Catch ex As MySqlException
            ' Only database errors are wrapped here, and the original exception is not attached as
            ' InnerException.
            Throw New Exception("Error getItemList to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function


    ''' <summary>
    ''' Retourne un objet par son Id
    ''' </summary>
    ''' <param name="_id"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetItemLightById(ByVal _id As Integer, _connectionString As String) As CoreStd.ItemLight
        ' Same lookup as GetItemById, but with an optional connection string and the lighter
        ' ItemLight result.
        Sql = "SELECT * FROM " & m_NomTable & " WHERE `ID_ITEM` = @ID_ITEM "
        Dim item As New CoreStd.ItemLight
        Try
            ' Non-empty string selects that database; otherwise the configured connection is used,
            ' exactly as in the filtered list queries.
            If _connectionString IsNot Nothing AndAlso _connectionString <> "" Then
                conn = ModuleConnectManager.InitialiseConnection(_connectionString, False, True)
            Else
                conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            End If
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_ITEM", _id)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)

            ' The result is an empty ItemLight when no row matches; a mapping error is passed on.
            item = CreateSingleObjItemLight(dr)

            ModuleConnectManager.CloseDataReader(dr)
            Return item
        Catch ex As MySqlException
            Throw New Exception("Error getItemList to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function


    ''' <summary>
    ''' Retourne la liste d' objet par rapport aux Ids spécifiés integer
    ''' </summary>
    ''' <param name="_lst">liste des ids à retourner</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function GetItemListByListInteger(ByVal _lst As List(Of Integer)) As CoreStd.ItemList
        ' Fixed to alphabetical, so matching items always come back sorted by LIBELLE.
        Dim _modeClassement As Short = ModeClassementItemEnum.ParOrdreAlphabetique
        Sql = "SELECT * FROM " & m_NomTable
        ' _lst must not be Nothing, and this check runs before the Try. With an empty list neither
        ' WHERE nor ORDER BY is added, so every row of the table comes back unsorted.
        If _lst.Count > 0 Then
            Dim i As Integer = 0
            Sql &= " WHERE `ID_ITEM` IN ("
            ' Ids are Integer values rendered with ToString, so only numbers reach the SQL text.
            ' Example: {3, 7, 9} gives " WHERE `ID_ITEM` IN (3,7,9) ORDER BY `LIBELLE` ASC ".
            For Each id As Integer In _lst
                Sql &= id.ToString
                ' i tracks the position because For Each gives no index, and it keeps the comma
                ' off after the last id. A duplicate such as {3, 3} is written twice, but IN still
                ' returns item 3 once.
                If i < _lst.Count - 1 Then
                    Sql &= ","
                End If
                i += 1
            Next
            Sql &= ")"
            If _modeClassement = ModeClassementItemEnum.ParOrdreAlphabetique Then
                Sql &= " ORDER BY `LIBELLE` ASC "
            Else
                Sql &= " ORDER BY `ORDRE_AFFICHAGE` ASC "
            End If
        End If


        Dim lst As New CoreStd.ItemList
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)

            lst = CreateListObjItem(dr)

            ModuleConnectManager.CloseDataReader(dr)
            Return lst
        Catch ex As MySqlException
            Throw New Exception("Error getItemList to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Retourne un seul objet item selon le datareader
    ''' </summary>
    ''' <param name="_dr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function CreateSingleObjItem(ByVal _dr As MySqlDataReader) As CoreStd.Item
        ' When no row matches, the fresh Item is returned as its constructor built it, not
        ' Nothing. A mapping error is passed on to the caller.
        Try
            ' Mapping rules match CreateListObjItem. When the reader yields several rows, each
            ' pass overwrites this one Item and the last row wins, except that a NULL or empty
            ' PATH_IMG on a later row keeps an earlier row's path.
            Dim item As New CoreStd.Item
            If _dr IsNot Nothing Then
                Do While _dr.Read
                    ' ID_ITEM, ID_GROUP, ID_ACTIVITE, ORDRE_AFFICHAGE and STOCK_ALLOW_NEGATIF are
                    ' read without a NULL check. A NULL there throws, and the Catch passes it on.
                    item.IdItem = _dr.GetInt32("ID_ITEM")
                    ' NULL text columns become Nothing, whereas NULL descriptions below become
                    ' String.Empty; callers see that difference.
                    If _dr("LIBELLE") IsNot DBNull.Value Then
                        item.Libelle = _dr.GetString("LIBELLE")
                    Else
                        item.Libelle = Nothing
                    End If
                    If _dr("REFERENCE") IsNot DBNull.Value Then
                        item.Reference = _dr.GetString("REFERENCE")
                    Else
                        item.Reference = Nothing
                    End If
                    If _dr("IMMATRICULATION") IsNot DBNull.Value Then
                        item.Immatriculation = _dr.GetString("IMMATRICULATION")
                    Else
                        item.Immatriculation = Nothing
                    End If
                    If _dr("CODEBAR") IsNot DBNull.Value Then
                        item.CodeBarre = _dr.GetString("CODEBAR")
                    Else
                        item.CodeBarre = Nothing
                    End If
                    item.IdItemGroup = _dr.GetInt16("ID_GROUP")
                    item.IdActiviteType = _dr.GetInt16("ID_ACTIVITE")
                    ' A NULL rental state reads as False, indistinguishable from a stored false.
                    If _dr("ETAT_LOC") IsNot DBNull.Value Then
                        item.EtatLocation = _dr.GetBoolean("ETAT_LOC")
                    Else
                        item.EtatLocation = False
                    End If

                    item.OrdreAffichage = _dr.GetInt32("ORDRE_AFFICHAGE")
                    ' AndAlso stops before the string comparison when the value is DBNull. A NULL
                    ' or empty path leaves PathImageItem at whatever the Item constructor set.
                    If _dr("PATH_IMG") IsNot DBNull.Value AndAlso _dr("PATH_IMG") <> "" Then
                        item.PathImageItem = _dr.GetString("PATH_IMG")
                    End If
                    If _dr("DESCRIPTION_COURTE") IsNot DBNull.Value Then
                        item.DescriptionCourte = _dr.GetString("DESCRIPTION_COURTE")
                    Else
                        item.DescriptionCourte = String.Empty
                    End If
                    If _dr("DESCRIPTION_LONGUE") IsNot DBNull.Value Then
                        item.DescriptionLongue = _dr.GetString("DESCRIPTION_LONGUE")
                    Else
                        item.DescriptionLongue = String.Empty
                    End If

                    ' A NULL stock reads as 0, so an unset quantity and a real zero look the same
                    ' to callers.
                    If _dr("STOCK_QTY") IsNot DBNull.Value Then
                        item.StockQty = _dr.GetDecimal("STOCK_QTY")
                    Else
                        item.StockQty = 0
                    End If

                    If _dr("REMARQUE") IsNot DBNull.Value Then
                        item.Remarque = _dr.GetString("REMARQUE")
                    Else
                        item.Remarque = Nothing
                    End If
                    item.StockAllowNegatif = _dr.GetBoolean("STOCK_ALLOW_NEGATIF")
                Loop
            End If
            Return item
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Retourne un seul objet itemLight selon le datareader
    ''' </summary>
    ''' <param name="_dr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function CreateSingleObjItemLight(ByVal _dr As MySqlDataReader) As CoreStd.ItemLight
        ' Maps the same columns as CreateSingleObjItem except STOCK_QTY and STOCK_ALLOW_NEGATIF.
        ' With no row it returns the constructor-built ItemLight, and a NULL in ID_ITEM, ID_GROUP,
        ' ID_ACTIVITE or ORDRE_AFFICHAGE throws and is rethrown.
        Try
            Dim item As New CoreStd.ItemLight
            If _dr IsNot Nothing Then
                Do While _dr.Read
                    item.IdItem = _dr.GetInt32("ID_ITEM")
                    If _dr("LIBELLE") IsNot DBNull.Value Then
                        item.Libelle = _dr.GetString("LIBELLE")
                    Else
                        item.Libelle = Nothing
                    End If
                    If _dr("REFERENCE") IsNot DBNull.Value Then
                        item.Reference = _dr.GetString("REFERENCE")
                    Else
                        item.Reference = Nothing
                    End If
                    If _dr("IMMATRICULATION") IsNot DBNull.Value Then
                        item.Immatriculation = _dr.GetString("IMMATRICULATION")
                    Else
                        item.Immatriculation = Nothing
                    End If
                    If _dr("CODEBAR") IsNot DBNull.Value Then
                        item.CodeBarre = _dr.GetString("CODEBAR")
                    Else
                        item.CodeBarre = Nothing
                    End If
                    item.IdItemGroup = _dr.GetInt16("ID_GROUP")
                    item.IdActiviteType = _dr.GetInt16("ID_ACTIVITE")
                    If _dr("ETAT_LOC") IsNot DBNull.Value Then
                        item.EtatLocation = _dr.GetBoolean("ETAT_LOC")
                    Else
                        item.EtatLocation = False
                    End If

                    item.OrdreAffichage = _dr.GetInt32("ORDRE_AFFICHAGE")
                    If _dr("PATH_IMG") IsNot DBNull.Value AndAlso _dr("PATH_IMG") <> "" Then
                        item.PathImageItem = _dr.GetString("PATH_IMG")
                    End If
                    If _dr("DESCRIPTION_COURTE") IsNot DBNull.Value Then
                        item.DescriptionCourte = _dr.GetString("DESCRIPTION_COURTE")
                    Else
                        item.DescriptionCourte = String.Empty
                    End If
                    If _dr("DESCRIPTION_LONGUE") IsNot DBNull.Value Then
                        item.DescriptionLongue = _dr.GetString("DESCRIPTION_LONGUE")
                    Else
                        item.DescriptionLongue = String.Empty
                    End If

                    If _dr("REMARQUE") IsNot DBNull.Value Then
                        item.Remarque = _dr.GetString("REMARQUE")
                    Else
                        item.Remarque = Nothing
                    End If
                Loop
            End If
            Return item
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Retourne une liste d'objets item du datareader passé en paramètre
    ''' </summary>
    ''' <param name="_dr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function CreateListObjItem(ByVal _dr As MySqlDataReader) As CoreStd.ItemList
        ' Any exception while reading is passed on to the caller rather than returning a
        ' partial or empty list.
        Try
            ' Each row gets its own new Item, so no value carries over from one row to the next,
            ' unlike in the single-object mappers.
            Dim lst As New CoreStd.ItemList
            ' A Nothing reader gives an empty list rather than an exception.
            If _dr IsNot Nothing Then
                Do While _dr.Read
                    Dim item As New CoreStd.Item
                    ' A NULL in ID_ITEM, ID_GROUP, ID_ACTIVITE, ORDRE_AFFICHAGE or
                    ' STOCK_ALLOW_NEGATIF throws here and the exception reaches the caller.
                    item.IdItem = _dr.GetInt32("ID_ITEM")
                    If _dr("LIBELLE") IsNot DBNull.Value Then
                        item.Libelle = _dr.GetString("LIBELLE")
                    Else
                        item.Libelle = Nothing
                    End If
                    If _dr("REFERENCE") IsNot DBNull.Value Then
                        item.Reference = _dr.GetString("REFERENCE")
                    Else
                        item.Reference = Nothing
                    End If
                    If _dr("IMMATRICULATION") IsNot DBNull.Value Then
                        item.Immatriculation = _dr.GetString("IMMATRICULATION")
                    Else
                        item.Immatriculation = Nothing
                    End If
                    If _dr("CODEBAR") IsNot DBNull.Value Then
                        item.CodeBarre = _dr.GetString("CODEBAR")
                    Else
                        item.CodeBarre = Nothing
                    End If
                    item.IdItemGroup = _dr.GetInt16("ID_GROUP")
                    item.IdActiviteType = _dr.GetInt16("ID_ACTIVITE")
                    If _dr("ETAT_LOC") IsNot DBNull.Value Then
                        item.EtatLocation = _dr.GetBoolean("ETAT_LOC")
                    Else
                        item.EtatLocation = False
                    End If

                    item.OrdreAffichage = _dr.GetInt32("ORDRE_AFFICHAGE")
                    If _dr("PATH_IMG") IsNot DBNull.Value AndAlso _dr("PATH_IMG") <> "" Then
                        item.PathImageItem = _dr.GetString("PATH_IMG")
                    End If
                    If _dr("DESCRIPTION_COURTE") IsNot DBNull.Value Then
                        item.DescriptionCourte = _dr.GetString("DESCRIPTION_COURTE")
                    Else
                        item.DescriptionCourte = String.Empty
                    End If
                    If _dr("DESCRIPTION_LONGUE") IsNot DBNull.Value Then
                        item.DescriptionLongue = _dr.GetString("DESCRIPTION_LONGUE")
                    Else
                        item.DescriptionLongue = String.Empty
                    End If
                    If _dr("STOCK_QTY") IsNot DBNull.Value Then
                        item.StockQty = _dr.GetDecimal("STOCK_QTY")
                    Else
                        item.StockQty = 0
                    End If
                    item.StockAllowNegatif = _dr.GetBoolean("STOCK_ALLOW_NEGATIF")
                    If _dr("REMARQUE") IsNot DBNull.Value Then
                        item.Remarque = _dr.GetString("REMARQUE")
                    Else
                        item.Remarque = Nothing
                    End If
                    ' Items are appended in reader order, so the list keeps the query's ORDER BY.
                    lst.Add(item)
                Loop
            End If
            Return lst
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The light list reads no stock columns and, unlike CreateSingleObjItemLight, no descriptions.
    ''' An exception while reading is passed on to the caller.
    ''' </summary>
    Private Shared Function CreateListObjItemLight(ByVal _dr As MySqlDataReader) As CoreStd.ItemLightList
        Try
            ' Because STOCK_ALLOW_NEGATIF is never read, a NULL there cannot make this mapper
            ' throw as it does in CreateListObjItem; a NULL in ID_ITEM, ID_GROUP, ID_ACTIVITE or
            ' ORDRE_AFFICHAGE still does.
            Dim lst As New CoreStd.ItemLightList
            If _dr IsNot Nothing Then
                Do While _dr.Read
                    Dim item As New CoreStd.ItemLight
                    item.IdItem = _dr.GetInt32("ID_ITEM")
                    If _dr("LIBELLE") IsNot DBNull.Value Then
                        item.Libelle = _dr.GetString("LIBELLE")
                    Else
                        item.Libelle = Nothing
                    End If
                    If _dr("REFERENCE") IsNot DBNull.Value Then
                        item.Reference = _dr.GetString("REFERENCE")
                    Else
                        item.Reference = Nothing
                    End If
                    If _dr("IMMATRICULATION") IsNot DBNull.Value Then
                        item.Immatriculation = _dr.GetString("IMMATRICULATION")
                    Else
                        item.Immatriculation = Nothing
                    End If
                    If _dr("CODEBAR") IsNot DBNull.Value Then
                        item.CodeBarre = _dr.GetString("CODEBAR")
                    Else
                        item.CodeBarre = Nothing
                    End If
                    item.IdItemGroup = _dr.GetInt16("ID_GROUP")
                    item.IdActiviteType = _dr.GetInt16("ID_ACTIVITE")
                    If _dr("ETAT_LOC") IsNot DBNull.Value Then
                        item.EtatLocation = _dr.GetBoolean("ETAT_LOC")
                    Else
                        item.EtatLocation = False
                    End If

                    item.OrdreAffichage = _dr.GetInt32("ORDRE_AFFICHAGE")
                    If _dr("PATH_IMG") IsNot DBNull.Value AndAlso _dr("PATH_IMG") <> "" Then
                        item.PathImageItem = _dr.GetString("PATH_IMG")
                    End If
                    If _dr("REMARQUE") IsNot DBNull.Value Then
                        item.Remarque = _dr.GetString("REMARQUE")
                    Else
                        item.Remarque = Nothing
                    End If
                    lst.Add(item)
                Loop
            End If
            Return lst
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Enregistre les données d'un objet Item
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Insert(ByVal value As CoreStd.Item) As Integer
        ' VALUES is positional with no column list, so the 15 placeholders must follow the table's
        ' column order exactly; adding or reordering a table column changes what this statement
        ' writes.
        Sql = "INSERT INTO " & m_NomTable & " VALUES (@ID_ITEM,@LIBELLE,@REFERENCE,@IMMATRICULATION,@CODEBAR,@ID_GROUP,@ID_ACTIVITE,@ETAT_LOC,@ORDRE_AFFICHAGE ,@PATH_IMG,@DESCRIPTION_COURTE,@DESCRIPTION_LONGUE,@STOCK_QTY,@STOCK_ALLOW_NEGATIF,@REMARQUE)"
        Try
            ' Must run before conn is assigned below, because GetMaxOrdreAffichage sets and closes
            ' the same per-thread conn field; calling it later would replace this method's open
            ' connection. Example: a highest ORDRE_AFFICHAGE of 12 gives the new item 13, and an
            ' empty table reads as 0 and gives 1.
            Dim maxordre As Integer = ItemData.GetMaxOrdreAffichage + 1
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            ' ID_ITEM is sent without a caller value, and the id is read back after the insert
            ' through LAST_INSERT_ID.
            cmd.Parameters.AddWithValue("@ID_ITEM", Nothing)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@REFERENCE", value.Reference)
            cmd.Parameters("@REFERENCE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@IMMATRICULATION", value.Immatriculation)
            cmd.Parameters("@IMMATRICULATION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CODEBAR", value.CodeBarre)
            cmd.Parameters("@CODEBAR").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_GROUP", value.IdItemGroup)
            cmd.Parameters("@ID_GROUP").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ACTIVITE", value.IdActiviteType)
            cmd.Parameters("@ID_ACTIVITE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ETAT_LOC", value.EtatLocation)
            cmd.Parameters("@ETAT_LOC").Direction = ParameterDirection.Input

            ' The computed maxordre is stored here; value.OrdreAffichage is never read by Insert.
            cmd.Parameters.AddWithValue("@ORDRE_AFFICHAGE", maxordre)
            cmd.Parameters("@ORDRE_AFFICHAGE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PATH_IMG", value.PathImageItem)
            cmd.Parameters("@PATH_IMG").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DESCRIPTION_COURTE", value.DescriptionCourte)
            cmd.Parameters("@DESCRIPTION_COURTE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DESCRIPTION_LONGUE", value.DescriptionLongue)
            cmd.Parameters("@DESCRIPTION_LONGUE").Direction = ParameterDirection.Input


            ' StockQty is sent as given; nothing here compares it with StockAllowNegatif.
            cmd.Parameters.AddWithValue("@STOCK_QTY", value.StockQty)
            cmd.Parameters("@STOCK_QTY").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@STOCK_ALLOW_NEGATIF", value.StockAllowNegatif)
            cmd.Parameters("@STOCK_ALLOW_NEGATIF").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input

            cmd.ExecuteNonQuery()
            ' Must use this same connection because MySQL keeps LAST_INSERT_ID per connection. The
            ' id is written into the caller's Item as well as returned. GetLastInsertItemId's
            ' Finally closes conn, and the Finally below closes it a second time.
            value.IdItem = GetLastInsertItemId(conn)
            Return value.IdItem
        Catch ex As MySqlException
            Throw New Exception("Error request inserting to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function


    ''' <summary>
    ''' Mettre à jour les données d'un objet Item
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Update(ByVal value As CoreStd.Item) As Integer
        ' Every column is overwritten from value, ORDRE_AFFICHAGE included, so any property the
        ' caller left unset writes its default over the stored value. ID_ITEM only selects the
        ' row.
        Sql = "UPDATE " & m_NomTable & " SET `LIBELLE` = @LIBELLE,`REFERENCE` = @REFERENCE,`IMMATRICULATION` = @IMMATRICULATION,`CODEBAR` = @CODEBAR,`ID_GROUP` = @ID_GROUP,`ID_ACTIVITE` = @ID_ACTIVITE,`ETAT_LOC` = @ETAT_LOC,`ORDRE_AFFICHAGE` = @ORDRE_AFFICHAGE, `PATH_IMG` = @PATH_IMG, `DESCRIPTION_COURTE` = @DESCRIPTION_COURTE, `DESCRIPTION_LONGUE` = @DESCRIPTION_LONGUE, `STOCK_QTY` = @STOCK_QTY,`STOCK_ALLOW_NEGATIF` = @STOCK_ALLOW_NEGATIF,`REMARQUE` = @REMARQUE  WHERE `ID_ITEM` = @ID_ITEM"
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            ' Parameters are matched by name, so the order they are added in (ID_ACTIVITE before
            ' ID_GROUP here) need not follow the SQL text.
            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@REFERENCE", value.Reference)
            cmd.Parameters("@REFERENCE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@IMMATRICULATION", value.Immatriculation)
            cmd.Parameters("@IMMATRICULATION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CODEBAR", value.CodeBarre)
            cmd.Parameters("@CODEBAR").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ACTIVITE", value.IdActiviteType)
            cmd.Parameters("@ID_ACTIVITE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_GROUP", value.IdItemGroup)
            cmd.Parameters("@ID_GROUP").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ETAT_LOC", value.EtatLocation)
            cmd.Parameters("@ETAT_LOC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ORDRE_AFFICHAGE", value.OrdreAffichage)
            cmd.Parameters("@ORDRE_AFFICHAGE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PATH_IMG", value.PathImageItem)
            cmd.Parameters("@PATH_IMG").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DESCRIPTION_COURTE", value.DescriptionCourte)
            cmd.Parameters("@DESCRIPTION_COURTE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DESCRIPTION_LONGUE", value.DescriptionLongue)
            cmd.Parameters("@DESCRIPTION_LONGUE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@STOCK_QTY", value.StockQty)
            cmd.Parameters("@STOCK_QTY").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@STOCK_ALLOW_NEGATIF", value.StockAllowNegatif)
            cmd.Parameters("@STOCK_ALLOW_NEGATIF").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input

            ' Returns the row count from ExecuteNonQuery; an IdItem with no matching row gives 0
            ' without raising an error.
            Return cmd.ExecuteNonQuery
        Catch ex As MySqlException
            ' ex.ToString carries the stack trace into the new message, unlike the query methods,
            ' which keep only Message.
            Throw New Exception("Error request update to Database: " & ex.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Mettre à jour une list d'objets Item
    ''' </summary>
    ''' <param name="_lstValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function UpdateListItem(ByVal _lstValue As CoreStd.ItemList) As Integer
        ' Same statement as Update; each Item in the list is sent as its own UPDATE over one
        ' connection.
        Sql = "UPDATE " & m_NomTable & " SET `LIBELLE` = @LIBELLE,`REFERENCE` = @REFERENCE,`IMMATRICULATION` = @IMMATRICULATION,`CODEBAR` = @CODEBAR,`ID_GROUP` = @ID_GROUP,`ID_ACTIVITE` = @ID_ACTIVITE,`ETAT_LOC` = @ETAT_LOC,`ORDRE_AFFICHAGE` = @ORDRE_AFFICHAGE, `PATH_IMG` = @PATH_IMG,`DESCRIPTION_COURTE` = @DESCRIPTION_COURTE,`DESCRIPTION_LONGUE` = @DESCRIPTION_LONGUE, `STOCK_QTY` = @STOCK_QTY,  `STOCK_ALLOW_NEGATIF` = @STOCK_ALLOW_NEGATIF,`REMARQUE` = @REMARQUE  WHERE `ID_ITEM` = @ID_ITEM"
        ' nb starts at 0 and is overwritten per item, so the result is the count of the last
        ' update only. Example: three items of which only the last matches no row return 0
        ' although two rows changed.
        Dim nb As Integer
        Try
            ' One connection serves the whole list and is closed once in Finally, even when the
            ' list is Nothing or empty and nothing runs.
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            If _lstValue IsNot Nothing AndAlso _lstValue.Count > 0 Then
                For Each value As CoreStd.Item In _lstValue
                    cmd = ModuleConnectManager.CreateCommande(conn, Sql)

                    cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
                    cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input
                    cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
                    cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

                    cmd.Parameters.AddWithValue("@REFERENCE", value.Reference)
                    cmd.Parameters("@REFERENCE").Direction = ParameterDirection.Input

                    cmd.Parameters.AddWithValue("@IMMATRICULATION", value.Immatriculation)
                    cmd.Parameters("@IMMATRICULATION").Direction = ParameterDirection.Input
                    cmd.Parameters.AddWithValue("@CODEBAR", value.CodeBarre)
                    cmd.Parameters("@CODEBAR").Direction = ParameterDirection.Input

                    cmd.Parameters.AddWithValue("@ID_ACTIVITE", value.IdActiviteType)
                    cmd.Parameters("@ID_ACTIVITE").Direction = ParameterDirection.Input

                    cmd.Parameters.AddWithValue("@ID_GROUP", value.IdItemGroup)
                    cmd.Parameters("@ID_GROUP").Direction = ParameterDirection.Input

                    cmd.Parameters.AddWithValue("@ETAT_LOC", value.EtatLocation)
                    cmd.Parameters("@ETAT_LOC").Direction = ParameterDirection.Input

                    cmd.Parameters.AddWithValue("@ORDRE_AFFICHAGE", value.OrdreAffichage)
                    cmd.Parameters("@ORDRE_AFFICHAGE").Direction = ParameterDirection.Input

                    cmd.Parameters.AddWithValue("@PATH_IMG", value.PathImageItem)
                    cmd.Parameters("@PATH_IMG").Direction = ParameterDirection.Input

                    cmd.Parameters.AddWithValue("@DESCRIPTION_COURTE", value.DescriptionCourte)
                    cmd.Parameters("@DESCRIPTION_COURTE").Direction = ParameterDirection.Input
                    cmd.Parameters.AddWithValue("@DESCRIPTION_LONGUE", value.DescriptionLongue)
                    cmd.Parameters("@DESCRIPTION_LONGUE").Direction = ParameterDirection.Input

                    cmd.Parameters.AddWithValue("@STOCK_QTY", value.StockQty)
                    cmd.Parameters("@STOCK_QTY").Direction = ParameterDirection.Input
                    cmd.Parameters.AddWithValue("@STOCK_ALLOW_NEGATIF", value.StockAllowNegatif)
                    cmd.Parameters("@STOCK_ALLOW_NEGATIF").Direction = ParameterDirection.Input

                    cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
                    cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input

                    ' An exception here ends the loop: items before it have already been sent, and
                    ' later ones are not.
                    nb = cmd.ExecuteNonQuery
                Next
            End If

            Return nb
        Catch ex As MySqlException
            Throw New Exception("Error request update to Database: " & ex.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Supprimer les données d'un objet Item
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Delete(ByVal value As CoreStd.Item) As Integer
        ' This local Sql shadows the shared field, so Delete leaves the thread's Sql untouched.
        ' Only value.IdItem is read, and an absent id deletes nothing and returns 0.
        Dim Sql As String = "DELETE FROM " & m_NomTable & " WHERE `ID_ITEM` = @ID_ITEM "
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input
            Return cmd.ExecuteNonQuery
        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " & ex.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Retourner l'id le plus élevé dans la table
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetMaxId() As Integer
        ' Stays 0 when no value can be read.
        Dim maxiD As Integer = 0
        Dim requete As String = "SELECT MAX(`ID_ITEM`) AS MAX_ID FROM " & m_NomTable

        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, requete)
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            ' MAX over an empty table returns one NULL row; GetInt32 throws on it, and this inner
            ' Try swallows that, so the method returns 0. Any other read error is swallowed the
            ' same way.
            Try
                Do While dr.Read
                    ' MAX returns a single row, so the loop body runs at most once.
                    maxiD = dr.GetInt32("MAX_ID")
                Loop
            Catch ex As Exception
            End Try
            Return maxiD
        Catch ex As MySqlException
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Retourner le dernier identifiant inserré (l'id lié à la connexion)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function GetLastInsertItemId(_conn As MySqlConnection) As Integer
        ' Defaults to 0, which is returned when _conn is Nothing.
        Dim aiId As Integer
        ' With this FROM clause the server returns the same LAST_INSERT_ID value once per table
        ' row; the loop keeps the last, which equals all the others. If no row comes back, 0 is
        ' returned.
        Dim requete As String = "SELECT LAST_INSERT_ID() AS LAST_ID FROM " & m_NomTable

        Try
            If _conn IsNot Nothing Then
                ' Runs on the caller's connection, not a new one, because the value belongs to the
                ' connection that ran the INSERT; it overwrites the thread's cmd and dr fields.
                cmd = ModuleConnectManager.CreateCommande(_conn, requete)
                dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
                Do While dr.Read
                    aiId = dr.GetInt32("LAST_ID")
                Loop
            End If
            Return aiId
        Catch ex As MySqlException
            Throw New Exception("Error request GetLastInsertItemId to Database: " & ex.ToString)
        Finally
            ' Closes the thread's conn field, not _conn; they are the same object when the call
            ' comes from Insert.
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Retourner l'ordre d'affichage le plus élevé dans la table
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetMaxOrdreAffichage() As Integer
        ' Same empty-table behaviour as GetMaxId: MAX yields NULL, the inner Try swallows the
        ' GetInt32 failure and 0 is returned, which Insert turns into display order 1.
        Dim maxOrdre As Integer = 0
        Dim requete As String = "SELECT MAX(`ORDRE_AFFICHAGE`) AS MAX_ORDRE FROM " & m_NomTable

        Try
            ' Sets and, in Finally, closes the thread's conn field, which is why Insert calls this
            ' before opening its own connection.
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, requete)
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            Try
                Do While dr.Read
                    maxOrdre = dr.GetInt32("MAX_ORDRE")
                Loop
            Catch ex As Exception
            End Try

            Return maxOrdre
        Catch ex As MySqlException
            Throw New Exception("Error request getmaxordre to Database: " & ex.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Retourne un string représentant la clause (ou Where) sql de la requette
    ''' </summary>
    ''' <param name="_filtre"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetSqlConditions(_filtre As CoreStd.ItemFiltre) As String
        ' With no restriction, the returned empty string adds nothing, and the caller's query
        ' reads the whole table.
        If _filtre.HasRestriction Then
            ' The builder starts empty, and AddCondition relies on that to put WHERE before the
            ' first condition and AND before each later one.
            Dim sqlBuilder As New StringBuilder
            ' Placeholder conditions only name parameters; the caller binds the values, which is
            ' why the filter queries always add @ID_ITEM, @ID_GROUP and @ETAT_LOC.
            If _filtre.HasRestrictionByIdItem Then AddCondition(sqlBuilder, " `ID_ITEM` = @ID_ITEM ")
            ' List ids are written into the text as integers. Example: ListIdItem {4, 15} yields "
            ' `ID_ITEM` IN (4,15)", which AddCondition then joins to the other conditions.
            If _filtre.HasRestrictionByListIdItem Then
                Dim i As Integer = 0
                Dim sqlCond As String = ""

                If _filtre.ListIdItem.Count > 0 Then
                    sqlCond &= " `ID_ITEM` IN ("
                    For Each id As Integer In _filtre.ListIdItem
                        sqlCond &= id.ToString
                        If i < _filtre.ListIdItem.Count - 1 Then
                            sqlCond &= ","
                        End If
                        i += 1
                    Next
                    sqlCond &= ")"
                End If
                AddCondition(sqlBuilder, sqlCond)
            End If
            If _filtre.HasRestrictionByIdItemGroup Then AddCondition(sqlBuilder, " `ID_GROUP` = @ID_GROUP ")
            ' Free text is escaped by EchapperValeur and placed inside a quoted '%...%' pattern,
            ' so it matches anywhere in the column. UPPER on both sides makes the match
            ' case-insensitive whatever the column collation: "abc" matches "xABCy".
            If _filtre.HasRestrictionByMotCle Then AddCondition(sqlBuilder, " UPPER(`LIBELLE`) Like UPPER('%" & EchapperValeur(_filtre.MotCle) & "%') ")

            If _filtre.HasRestrictionByItemReference Then AddCondition(sqlBuilder, " UPPER(`REFERENCE`) LIKE UPPER('%" & EchapperValeur(_filtre.Reference) & "%') ")
            If _filtre.HasRestrictionByItemImmat Then AddCondition(sqlBuilder, " UPPER(`IMMATRICULATION`) LIKE UPPER('%" & EchapperValeur(_filtre.Immatriculation) & "%') ")
            If _filtre.HasRestrictionByItemCodeBarre Then AddCondition(sqlBuilder, " UPPER(`CODEBAR`) LIKE UPPER('%" & EchapperValeur(_filtre.CodeBarre) & "%') ")

            ' Rental state is compared through the @ETAT_LOC parameter, which the caller binds
            ' from the filter's EtatLocation.
            If _filtre.HasRestrictionByEtatLocation Then AddCondition(sqlBuilder, " `ETAT_LOC` = @ETAT_LOC")

            ' Example: an id restriction plus an immatriculation "ab" gives " WHERE  `ID_ITEM` =
            ' @ID_ITEM  AND  UPPER(`IMMATRICULATION`) LIKE UPPER('%ab%') ".
            Return sqlBuilder.ToString
        End If

        Return String.Empty
    End Function

    ''' <summary>
    ''' Chooses the joining keyword from whether the builder already holds text; the keywords carry
    ''' spaces on both sides so conditions can be appended directly. Returns the same builder, which
    ''' the callers here ignore.
    ''' </summary>
    Private Shared Function AddCondition(sqlBuilder As StringBuilder, condition As String) As StringBuilder
        If sqlBuilder.Length > 0 Then
            sqlBuilder.Append(" AND " & condition)
        Else
            sqlBuilder.Append(" WHERE " & condition)
        End If

        Return sqlBuilder
    End Function

    ''' <summary>
    ''' Echappe une valeur texte avant son insertion dans une clause sql
    ''' </summary>
    Private Shared Function EchapperValeur(valeur As String) As String
        ' Nothing becomes an empty string, so the pattern turns into '%%', which matches every
        ' non-NULL value.
        If valeur Is Nothing Then Return String.Empty
        ' MySqlHelper.EscapeString escapes quotes and backslashes, because the value is placed
        ' between single quotes in the SQL text.
        Return MySqlHelper.EscapeString(valeur)
    End Function

End Class
