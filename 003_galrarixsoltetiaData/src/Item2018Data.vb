' Reads and writes the items of the 2018 group. Each item is spread over three tables: the shared
' `item` row, a `tarif_base_item` price row and an `item_2018` detail row, plus attribute rows
' handled by ObjetAttributData. Reads join the three tables and copy each result row, field by
' field, into Item2018 objects through two reader-to-object builders, one for lists and one for a
' single item. Insert, Update and Delete pass the `item` row to ItemData and the price row to
' TarifBaseItemData, and write the detail and attribute rows here. Each database step opens a
' connection through ModuleConnectManager and closes it in a Finally block, using per-thread
' shared fields rather than locals.
Imports MySql
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd

Public Class Item2018Data

#Region " Variables globales "

    ''' <summary>
    ''' One InfoConnection instance is shared by every thread; it is created when the class is first
    ''' used.
    ''' </summary>
    Private Shared InfoConn As New InfoConnection

    ''' <summary>
    ''' Detail table with the descriptive texts and the internet-publishing flag, joined and updated
    ''' by ID_ITEM.
    ''' </summary>
    Private Const m_NomTableItem2018 As String = "`item_2018`"
    ''' <summary>
    ''' The table names keep their backticks so they can be concatenated straight into SQL. Some
    ''' queries below write `item` literally in their ORDER BY, ID_GROUP and ID_ITEM clauses, so
    ''' renaming this table means changing those literals as well as this constant.
    ''' </summary>
    Private Const m_NomTableItem As String = "`item`"
    ''' <summary>
    ''' Price table joined on ID_ITEM; it supplies the three price groups and the extra charges that
    ''' the builders copy into TarifBaseItem.
    ''' </summary>
    Private Const m_NomTableTarif As String = "`tarif_base_item`"

    ''' <summary>
    ''' Every method keeps its SQL, connection, command and reader in these per-thread shared fields.
    ''' A Finally block therefore closes whatever conn the most recent method on the same thread
    ''' assigned, which may be a nested call's connection.
    ''' </summary>
    <ThreadStatic()> Private Shared Sql As String
    <ThreadStatic()> Private Shared conn As MySqlConnection
    <ThreadStatic()> Private Shared cmd As MySqlCommand

    ''' <summary>
    ''' Unlike the ThreadStatic fields, these are plain Shared fields, so all threads see one single
    ''' value at once.
    ''' </summary>
    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand
    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet

    <ThreadStatic()> Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader

#End Region

#Region "Method reading"

    ''' <summary>
    ''' Get All ITEM2018
    ''' </summary>
    ''' <param name="_modeClassement"></param>
    ''' <returns></returns>
    Public Shared Function GetItem2018List(ByVal _modeClassement As Short) As Item2018List

        ' Three-way inner join: an item comes back only if it has both an `item_2018` row and a
        ' `tarif_base_item` row. SELECT * puts the columns of all three tables in one row, which
        ' the builder reads by name. ID_ITEM appears in several tables, but the join conditions
        ' make those values equal, so it does not matter which one the reader picks.
        Sql = "SELECT * FROM " & m_NomTableItem2018

        ' Joining `item` supplies the shared columns, such as LIBELLE, ORDRE_AFFICHAGE and
        ' ID_GROUP, that the builder and the ORDER BY depend on.
        Sql += " INNER JOIN " & m_NomTableItem & " ON " & m_NomTableItem & ".`ID_ITEM` = " & m_NomTableItem2018 & ".`ID_ITEM` "

        Sql += " INNER JOIN " & m_NomTableTarif & " ON " & m_NomTableTarif & ".`ID_ITEM` = " & m_NomTableItem2018 & ".`ID_ITEM` "
        ' The group filter sits in the ON clause of an inner join, where it removes rows exactly
        ' as a WHERE clause would.
        Sql += " AND `item`.`ID_GROUP` = " & ItemGroupTypeEnum.Item2018

        ' Only ParOrdreAlphabetique sorts by label; any other _modeClassement value, including one
        ' outside the enum, sorts by display order. Neither sort has a second key, so rows with
        ' equal labels or equal display orders come back in an order that MySQL does not fix.
        If _modeClassement = ModeClassementItemEnum.ParOrdreAlphabetique Then
            Sql += " ORDER BY `item`.`LIBELLE` ASC "
        Else
            Sql += " ORDER BY `item`.`ORDRE_AFFICHAGE` ASC "
        End If

        Dim Item2018List As New Item2018List

        Try

            ' The connection is kept in the thread-static conn so that the Finally block can still
            ' reach and close it when the read throws.
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            ' The reader returned here is consumed row by row by the builder, so it must stay open
            ' until the builder returns.
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)

            ' The list builder passes on any exception raised while reading a row.
            Item2018List = CreateListObjItem2018(dr)

            ' Reached only when the build succeeds; on an exception the reader is not closed here
            ' and is left to the connection close in Finally.
            ModuleConnectManager.CloseDataReader(dr)

            Return Item2018List

        Catch ex As MySqlException

            ' Only a MySqlException is rewrapped, and only its message text is kept in a general
            ' Exception. Exceptions of other types, such as a failed column read inside the
            ' builder, reach the caller with their original type.
            Throw New Exception("Error getClientList to Database: " & ex.Message)

        Finally

            ' Runs on both success and failure, so the connection opened above is closed even when
            ' the builder throws.
            ModuleConnectManager.FermeConnection(conn)

        End Try

    End Function

    ''' <summary>
    ''' Get ITEM2018 by Id
    ''' </summary>
    ''' <param name="_idItem"></param>
    ''' <returns></returns>
    Public Shared Function GetItem2018ByIdItem(ByVal _idItem As Integer) As Item2018

        ' The same three-table join as the list query, narrowed to one item id. _idItem is an
        ' Integer, so the text concatenated into the SQL can only be a number.
        Sql = "SELECT * FROM " & m_NomTableItem2018

        Sql += " INNER JOIN " & m_NomTableItem & " ON " & m_NomTableItem & ".`ID_ITEM` = " & m_NomTableItem2018 & ".`ID_ITEM` "

        Sql += " INNER JOIN " & m_NomTableTarif & " ON " & m_NomTableTarif & ".`ID_ITEM` = " & m_NomTableItem2018 & ".`ID_ITEM` "
        Sql += " AND `item`.`ID_ITEM` = " & _idItem

        ' An id that belongs to another group returns no row. So does an id that lacks a price row
        ' or a detail row.
        Sql += " AND `item`.`ID_GROUP` = " & ItemGroupTypeEnum.Item2018

        Dim l_Item2018 As New Item2018

        Try

            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)

            ' A missing item gives an empty object.
            l_Item2018 = CreateSingleObjItem2018(dr)

            ' For items with a positive IdActiviteType, the attribute list is fetched again
            ' through a filter on IdItem and replaces the list the builder attached. Items whose
            ' activity is 0 keep the builder's list.
            If l_Item2018 IsNot Nothing AndAlso l_Item2018.IdActiviteType > 0 Then
                Dim l_Filtre As New ObjetAttributFiltre
                l_Filtre.IdItem = l_Item2018.IdItem
                l_Item2018.LstObjetAttributs = ObjetAttributData.GetObjetAttributItemListByFiltre(l_Filtre)
            End If

            ModuleConnectManager.CloseDataReader(dr)

            Return l_Item2018

        Catch ex As MySqlException

            ' As in the list read, only a MySqlException is rewrapped with its message; other
            ' exception types pass through unchanged.
            Throw New Exception("Error getItem2018List to Database: " & ex.Message)

        Finally

            ' Closes this method's connection. The attribute fetch above cannot have reassigned
            ' conn, because the field is private to this class.
            ModuleConnectManager.FermeConnection(conn)

        End Try

    End Function


    ''' <summary>
    ''' Create List Of Objects From Datareader.
    ''' </summary>
    ''' <param name="_dr"></param>
    ''' <returns></returns>
    Private Shared Function CreateListObjItem2018(ByVal _dr As MySqlDataReader) As Item2018List

        ' Any exception while building the list is passed on to the caller.
        Try

            ' Starts empty, so a Nothing reader or a reader with no rows gives an empty list
            ' rather than Nothing.
            Dim l_list2018 As New Item2018List

            If _dr IsNot Nothing Then

                '' Get all item attributs.
                Dim l_lstObjAttr = ObjetAttributData.GetObjetAttributItemList

                ' Each Read moves to the next joined row and creates a fresh Item2018, so one
                ' result row becomes one list entry. An item that matches several price or detail
                ' rows appears once per row.
                While (_dr.Read)

                    Dim l_item As New Item2018

                    ' Read without a DBNull check. ID_ITEM is a join key, and an inner join never
                    ' matches on NULL, so it cannot be NULL in a returned row.
                    l_item.IdItem = _dr.GetInt32("ID_ITEM")

                    ' Both columns are read without a DBNull check, and `And` evaluates both. A
                    ' NULL in either throws into the catch, and a value of 0 in either zeroes
                    ' IdActiviteType.
                    If _dr.GetInt16("ID_ACTIVITE") > 0 And _dr.GetInt16("ID_GROUP") > 0 Then
                        l_item.IdActiviteType = _dr.GetInt16("ID_ACTIVITE")
                    Else
                        l_item.IdActiviteType = 0
                    End If
                    ' IdItemGroup always takes the raw ID_GROUP, even when IdActiviteType was
                    ' forced to 0 just above.
                    l_item.IdItemGroup = _dr.GetInt16("ID_GROUP")

                    ' NULL text columns follow two conventions. LIBELLE, REFERENCE,
                    ' IMMATRICULATION, CODEBAR and the three DESCRIPTIF columns become Nothing,
                    ' while DESCRIPTION_COURTE, DESCRIPTION_LONGUE and REMARQUE become
                    ' String.Empty. Callers must therefore test the first set for Nothing.
                    If _dr.Item("LIBELLE") IsNot DBNull.Value Then
                        l_item.Libelle = _dr.GetString("LIBELLE")
                    Else
                        l_item.Libelle = Nothing
                    End If

                    If _dr.Item("REFERENCE") IsNot DBNull.Value Then
                        l_item.Reference = _dr.GetString("REFERENCE")
                    Else
                        l_item.Reference = Nothing
                    End If

                    If _dr.Item("IMMATRICULATION") IsNot DBNull.Value Then
                        l_item.Immatriculation = _dr.GetString("IMMATRICULATION")
                    Else
                        l_item.Immatriculation = Nothing
                    End If

                    If _dr.Item("CODEBAR") IsNot DBNull.Value Then
                        l_item.CodeBarre = _dr.GetString("CODEBAR")
                    Else
                        l_item.CodeBarre = Nothing
                    End If

                    ' A NULL flag reads as False, which is indistinguishable from a stored false.
                    If _dr.Item("ETAT_LOC") IsNot DBNull.Value Then
                        l_item.EtatLocation = _dr.GetBoolean("ETAT_LOC")
                    Else
                        l_item.EtatLocation = False
                    End If

                    ' ORDRE_AFFICHAGE, STOCK_ALLOW_NEGATIF and ID_TARIF_BASE are read without a
                    ' DBNull check. A NULL in any of them throws and ends the whole list read, not
                    ' just this row.
                    l_item.OrdreAffichage = _dr.GetInt32("ORDRE_AFFICHAGE")

                    ' PATH_IMG has no Else branch, so on NULL the property keeps whatever value a
                    ' new Item2018 starts with.
                    If _dr.Item("PATH_IMG") IsNot DBNull.Value Then
                        l_item.PathImageItem = _dr.GetString("PATH_IMG")
                    End If

                    If _dr.Item("DESCRIPTION_COURTE") IsNot DBNull.Value Then
                        l_item.DescriptionCourte = _dr.GetString("DESCRIPTION_COURTE")
                    Else
                        l_item.DescriptionCourte = String.Empty
                    End If

                    If _dr.Item("DESCRIPTION_LONGUE") IsNot DBNull.Value Then
                        l_item.DescriptionLongue = _dr.GetString("DESCRIPTION_LONGUE")
                    Else
                        l_item.DescriptionLongue = String.Empty
                    End If

                    ' A NULL stock reads as 0, the same as a stock that is really empty.
                    If _dr.Item("STOCK_QTY") IsNot DBNull.Value Then
                        l_item.StockQty = _dr.GetDecimal("STOCK_QTY")
                    Else
                        l_item.StockQty = 0
                    End If

                    l_item.StockAllowNegatif = _dr.GetBoolean("STOCK_ALLOW_NEGATIF")

                    If _dr.Item("REMARQUE") IsNot DBNull.Value Then
                        l_item.Remarque = _dr.GetString("REMARQUE")
                    Else
                        l_item.Remarque = String.Empty
                    End If


                    If _dr.Item("DESCRIPTIF_TEXT_BRUT") IsNot DBNull.Value Then
                        l_item.DescriptifEnTextBrut = _dr.GetString("DESCRIPTIF_TEXT_BRUT")
                    Else
                        l_item.DescriptifEnTextBrut = Nothing
                    End If

                    If _dr.Item("DESCRIPTIF_TEXT_RTF") IsNot DBNull.Value Then
                        l_item.DescriptifEnTextRtf = _dr.GetString("DESCRIPTIF_TEXT_RTF")
                    Else
                        l_item.DescriptifEnTextRtf = Nothing
                    End If

                    If _dr.Item("DESCRIPTIF_TEXT_HTML") IsNot DBNull.Value Then
                        l_item.DescriptifEnTextHtml = _dr.GetString("DESCRIPTIF_TEXT_HTML")
                    Else
                        l_item.DescriptifEnTextHtml = Nothing
                    End If

                    If _dr.Item("PUBLIER_INTERNET") IsNot DBNull.Value Then
                        l_item.PublierSurInternet = _dr.GetBoolean("PUBLIER_INTERNET")
                    Else
                        l_item.PublierSurInternet = False
                    End If

                    ' Guarantees a non-Nothing attribute list whenever the global list is empty or
                    ' Nothing, or IdItem is not positive. Otherwise the next step replaces it with
                    ' the filtered list.
                    If l_item.LstObjetAttributs Is Nothing Then
                        l_item.LstObjetAttributs = New ObjetAttributList
                    End If

                    ' AndAlso short-circuits, so Count is never read on a Nothing list. For an
                    ' IdItem of 0 or below no filtering is tried and the empty list from the step
                    ' above stays.
                    If l_lstObjAttr IsNot Nothing AndAlso l_lstObjAttr.Count > 0 AndAlso l_item.IdItem > 0 Then
                        l_item.LstObjetAttributs = l_lstObjAttr.GetByIdItem(l_item.IdItem)
                    End If


                    ''''TARIFS'''''


                    l_item.TarifBaseItem.IdTarifsBaseItem = _dr.GetInt32("ID_TARIF_BASE")
                    ' TarifBaseItem is written without a Nothing check, so every new Item2018 must
                    ' already hold a TarifBaseItem instance. The row's ID_ITEM is copied onto the
                    ' price object so that it names its owning item.
                    l_item.TarifBaseItem.IdItem = _dr.GetInt32("ID_ITEM")


                    '' TARIFS / GROUPE / SAISON
                    ''
                    '' ---------- GROUPE A ---------------
                    '' A / BASSE
                    If _dr.Item("TARIF_DEMI_H_A") IsNot DBNull.Value Then
                        ' The 14 columns of each group A, B and C follow one pattern: a NULL price
                        ' becomes 0. A stored 0 and a missing price therefore look the same to
                        ' callers. The groups differ only in the column suffix _A, _B or _C.
                        l_item.TarifBaseItem.Tarif_DemiH_A = _dr.GetDecimal("TARIF_DEMI_H_A")
                    Else
                        l_item.TarifBaseItem.Tarif_DemiH_A = 0
                    End If

                    If _dr.Item("TARIF_1H_A") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_1H_A = _dr.GetDecimal("TARIF_1H_A")
                    Else
                        l_item.TarifBaseItem.Tarif_1H_A = 0
                    End If

                    If _dr.Item("TARIF_DEMI_J_A") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_DemiJ_A = _dr.GetDecimal("TARIF_DEMI_J_A")
                    Else
                        l_item.TarifBaseItem.Tarif_DemiJ_A = 0
                    End If

                    If _dr.Item("TARIF_1J_A") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_1J_A = _dr.GetDecimal("TARIF_1J_A")
                    Else
                        l_item.TarifBaseItem.Tarif_1J_A = 0
                    End If

                    If _dr.Item("TARIF_TTC_1J_A") IsNot DBNull.Value Then
                        ' The TTC one-day price is read from its own column; it is not derived
                        ' from TARIF_1J_A or any other value here.
                        l_item.TarifBaseItem.Tarif_TTC_1J_A = _dr.GetDecimal("TARIF_TTC_1J_A")
                    Else
                        l_item.TarifBaseItem.Tarif_TTC_1J_A = 0
                    End If

                    If _dr.Item("TARIF_2J_A") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_2J_A = _dr.GetDecimal("TARIF_2J_A")
                    Else
                        l_item.TarifBaseItem.Tarif_2J_A = 0
                    End If

                    If _dr.Item("TARIF_3J_A") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_3J_A = _dr.GetDecimal("TARIF_3J_A")
                    Else
                        l_item.TarifBaseItem.Tarif_3J_A = 0
                    End If

                    If _dr.Item("TARIF_4J_A") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_4J_A = _dr.GetDecimal("TARIF_4J_A")
                    Else
                        l_item.TarifBaseItem.Tarif_4J_A = 0
                    End If

                    If _dr.Item("TARIF_5J_A") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_5J_A = _dr.GetDecimal("TARIF_5J_A")
                    Else
                        l_item.TarifBaseItem.Tarif_5J_A = 0
                    End If

                    ' Column names do not always match property names: TARIF_WE_A fills
                    ' Tarif_Weekend_A. Searching by the property name alone will not find the
                    ' column.
                    If _dr.Item("TARIF_WE_A") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_Weekend_A = _dr.GetDecimal("TARIF_WE_A")
                    Else
                        l_item.TarifBaseItem.Tarif_Weekend_A = 0
                    End If

                    If _dr.Item("TARIF_SEMAINE_A") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_Semaine_A = _dr.GetDecimal("TARIF_SEMAINE_A")
                    Else
                        l_item.TarifBaseItem.Tarif_Semaine_A = 0
                    End If

                    If _dr.Item("TARIF_MOIS_A") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_Mois_A = _dr.GetDecimal("TARIF_MOIS_A")
                    Else
                        l_item.TarifBaseItem.Tarif_Mois_A = 0
                    End If

                    If _dr.Item("TARIF_TRIMESTRE_A") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_Trimestre_A = _dr.GetDecimal("TARIF_TRIMESTRE_A")
                    Else
                        l_item.TarifBaseItem.Tarif_Trimestre_A = 0
                    End If

                    If _dr.Item("TARIF_ANNEE_A") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_Annee_A = _dr.GetDecimal("TARIF_ANNEE_A")
                    Else
                        l_item.TarifBaseItem.Tarif_Annee_A = 0
                    End If


                    '' ---------- GROUPE B ---------------
                    '' B / INTERM
                    If _dr.Item("TARIF_DEMI_H_B") IsNot DBNull.Value Then
                        ' Group B mirrors group A column for column. A column added to one group
                        ' has to be added to the other two, and also to the single-item builder,
                        ' which repeats this whole mapping.
                        l_item.TarifBaseItem.Tarif_DemiH_B = _dr.GetDecimal("TARIF_DEMI_H_B")
                    Else
                        l_item.TarifBaseItem.Tarif_DemiH_B = 0
                    End If

                    If _dr.Item("TARIF_1H_B") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_1H_B = _dr.GetDecimal("TARIF_1H_B")
                    Else
                        l_item.TarifBaseItem.Tarif_1H_B = 0
                    End If

                    If _dr.Item("TARIF_DEMI_J_B") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_DemiJ_B = _dr.GetDecimal("TARIF_DEMI_J_B")
                    Else
                        l_item.TarifBaseItem.Tarif_DemiJ_B = 0
                    End If

                    If _dr.Item("TARIF_1J_B") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_1J_B = _dr.GetDecimal("TARIF_1J_B")
                    Else
                        l_item.TarifBaseItem.Tarif_1J_B = 0
                    End If

                    If _dr.Item("TARIF_TTC_1J_B") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_TTC_1J_B = _dr.GetDecimal("TARIF_TTC_1J_B")
                    Else
                        l_item.TarifBaseItem.Tarif_TTC_1J_B = 0
                    End If

                    If _dr.Item("TARIF_2J_B") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_2J_B = _dr.GetDecimal("TARIF_2J_B")
                    Else
                        l_item.TarifBaseItem.Tarif_2J_B = 0
                    End If

                    If _dr.Item("TARIF_3J_B") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_3J_B = _dr.GetDecimal("TARIF_3J_B")
                    Else
                        l_item.TarifBaseItem.Tarif_3J_B = 0
                    End If

                    If _dr.Item("TARIF_4J_B") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_4J_B = _dr.GetDecimal("TARIF_4J_B")
                    Else
                        l_item.TarifBaseItem.Tarif_4J_B = 0
                    End If

                    If _dr.Item("TARIF_5J_B") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_5J_B = _dr.GetDecimal("TARIF_5J_B")
                    Else
                        l_item.TarifBaseItem.Tarif_5J_B = 0
                    End If

                    If _dr.Item("TARIF_WE_B") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_Weekend_B = _dr.GetDecimal("TARIF_WE_B")
                    Else
                        l_item.TarifBaseItem.Tarif_Weekend_B = 0
                    End If

                    If _dr.Item("TARIF_SEMAINE_B") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_Semaine_B = _dr.GetDecimal("TARIF_SEMAINE_B")
                    Else
                        l_item.TarifBaseItem.Tarif_Semaine_B = 0
                    End If

                    If _dr.Item("TARIF_MOIS_B") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_Mois_B = _dr.GetDecimal("TARIF_MOIS_B")
                    Else
                        l_item.TarifBaseItem.Tarif_Mois_B = 0
                    End If

                    If _dr.Item("TARIF_TRIMESTRE_B") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_Trimestre_B = _dr.GetDecimal("TARIF_TRIMESTRE_B")
                    Else
                        l_item.TarifBaseItem.Tarif_Trimestre_B = 0
                    End If

                    If _dr.Item("TARIF_ANNEE_B") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_Annee_B = _dr.GetDecimal("TARIF_ANNEE_B")
                    Else
                        l_item.TarifBaseItem.Tarif_Annee_B = 0
                    End If

                    '' ---------- GROUPE C ---------------
                    '' C / HAUTE
                    If _dr.Item("TARIF_DEMI_H_C") IsNot DBNull.Value Then
                        ' Group C completes the set. With A and B it gives 42 price fields per
                        ' item, each defaulting to 0 on NULL.
                        l_item.TarifBaseItem.Tarif_DemiH_C = _dr.GetDecimal("TARIF_DEMI_H_C")
                    Else
                        l_item.TarifBaseItem.Tarif_DemiH_C = 0
                    End If

                    If _dr.Item("TARIF_1H_C") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_1H_C = _dr.GetDecimal("TARIF_1H_C")
                    Else
                        l_item.TarifBaseItem.Tarif_1H_C = 0
                    End If

                    If _dr.Item("TARIF_DEMI_J_C") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_DemiJ_C = _dr.GetDecimal("TARIF_DEMI_J_C")
                    Else
                        l_item.TarifBaseItem.Tarif_DemiJ_C = 0
                    End If

                    If _dr.Item("TARIF_1J_C") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_1J_C = _dr.GetDecimal("TARIF_1J_C")
                    Else
                        l_item.TarifBaseItem.Tarif_1J_C = 0
                    End If

                    If _dr.Item("TARIF_TTC_1J_C") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_TTC_1J_C = _dr.GetDecimal("TARIF_TTC_1J_C")
                    Else
                        l_item.TarifBaseItem.Tarif_TTC_1J_C = 0
                    End If

                    If _dr.Item("TARIF_2J_C") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_2J_C = _dr.GetDecimal("TARIF_2J_C")
                    Else
                        l_item.TarifBaseItem.Tarif_2J_C = 0
                    End If

                    If _dr.Item("TARIF_3J_C") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_3J_C = _dr.GetDecimal("TARIF_3J_C")
                    Else
                        l_item.TarifBaseItem.Tarif_3J_C = 0
                    End If

                    If _dr.Item("TARIF_4J_C") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_4J_C = _dr.GetDecimal("TARIF_4J_C")
                    Else
                        l_item.TarifBaseItem.Tarif_4J_C = 0
                    End If

                    If _dr.Item("TARIF_5J_C") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_5J_C = _dr.GetDecimal("TARIF_5J_C")
                    Else
                        l_item.TarifBaseItem.Tarif_5J_C = 0
                    End If

                    If _dr.Item("TARIF_WE_C") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_Weekend_C = _dr.GetDecimal("TARIF_WE_C")
                    Else
                        l_item.TarifBaseItem.Tarif_Weekend_C = 0
                    End If

                    If _dr.Item("TARIF_SEMAINE_C") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_Semaine_C = _dr.GetDecimal("TARIF_SEMAINE_C")
                    Else
                        l_item.TarifBaseItem.Tarif_Semaine_C = 0
                    End If

                    If _dr.Item("TARIF_MOIS_C") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_Mois_C = _dr.GetDecimal("TARIF_MOIS_C")
                    Else
                        l_item.TarifBaseItem.Tarif_Mois_C = 0
                    End If

                    If _dr.Item("TARIF_TRIMESTRE_C") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_Trimestre_C = _dr.GetDecimal("TARIF_TRIMESTRE_C")
                    Else
                        l_item.TarifBaseItem.Tarif_Trimestre_C = 0
                    End If

                    If _dr.Item("TARIF_ANNEE_C") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Tarif_Annee_C = _dr.GetDecimal("TARIF_ANNEE_C")
                    Else
                        l_item.TarifBaseItem.Tarif_Annee_C = 0
                    End If


                    ' The four LLD columns follow the same NULL-to-0 rule as the prices.
                    If _dr.Item("LLD_LOYER_1") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.LLD_1erLoyer = _dr.GetDecimal("LLD_LOYER_1")
                    Else
                        l_item.TarifBaseItem.LLD_1erLoyer = 0
                    End If

                    If _dr.Item("LLD_LOYER_SUIVANT") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.LLD_LoyerSuivant = _dr.GetDecimal("LLD_LOYER_SUIVANT")
                    Else
                        l_item.TarifBaseItem.LLD_LoyerSuivant = 0
                    End If

                    If _dr.Item("LLD_NB_LOYER") IsNot DBNull.Value Then
                        ' LLD_NB_LOYER is read as a Decimal and narrowed by Convert.ToInt16, which
                        ' rounds half to even: 2.5 becomes 2 and 3.5 becomes 4. A value outside
                        ' -32768 to 32767 throws OverflowException, and that ends the list read
                        ' through the rethrow below.
                        l_item.TarifBaseItem.LLD_NbLoyer = Convert.ToInt16(_dr.GetDecimal("LLD_NB_LOYER"))
                    Else
                        l_item.TarifBaseItem.LLD_NbLoyer = 0
                    End If

                    If _dr.Item("LLD_OPTION_ACHAT") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.LLD_OptionAchat = _dr.GetDecimal("LLD_OPTION_ACHAT")
                    Else
                        l_item.TarifBaseItem.LLD_OptionAchat = 0
                    End If


                    ' Insurance has a first-day amount and a following-day amount, each with a
                    ' separate TTC column. None of the four is computed from another here.
                    If _dr.Item("TARIF_ASSUR_J1") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Assurance_1erJour = _dr.GetDecimal("TARIF_ASSUR_J1")
                    Else
                        l_item.TarifBaseItem.Assurance_1erJour = 0
                    End If

                    If _dr.Item("TARIF_ASSUR_JSUIVANT") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.Assurance_JourSuivant = _dr.GetDecimal("TARIF_ASSUR_JSUIVANT")
                    Else
                        l_item.TarifBaseItem.Assurance_JourSuivant = 0
                    End If

                    If _dr.Item("TARIF_ASSUR_TTC_J1") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.AssuranceTTC_1erJour = _dr.GetDecimal("TARIF_ASSUR_TTC_J1")
                    Else
                        l_item.TarifBaseItem.AssuranceTTC_1erJour = 0
                    End If

                    If _dr.Item("TARIF_ASSUR_TTC_JSUIVANT") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.AssuranceTTC_JourSuivant = _dr.GetDecimal("TARIF_ASSUR_TTC_JSUIVANT")
                    Else
                        l_item.TarifBaseItem.AssuranceTTC_JourSuivant = 0
                    End If

                    If _dr.Item("TARIF_REPAS_MATIN") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.TarifRepasMatin = _dr.GetDecimal("TARIF_REPAS_MATIN")
                    Else
                        l_item.TarifBaseItem.TarifRepasMatin = 0
                    End If

                    If _dr.Item("TARIF_REPAS_MIDI") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.TarifRepasMidi = _dr.GetDecimal("TARIF_REPAS_MIDI")
                    Else
                        l_item.TarifBaseItem.TarifRepasMidi = 0
                    End If

                    If _dr.Item("TARIF_REPAS_SOIR") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.TarifRepasSoir = _dr.GetDecimal("TARIF_REPAS_SOIR")
                    Else
                        l_item.TarifBaseItem.TarifRepasSoir = 0
                    End If

                    If _dr.Item("TARIF_HONORAIRE_AGENCE") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.TarifHonoraireAgence = _dr.GetDecimal("TARIF_HONORAIRE_AGENCE")
                    Else
                        l_item.TarifBaseItem.TarifHonoraireAgence = 0
                    End If

                    If _dr.Item("TARIF_NETTOYAGE") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.TarifNettoyageFinSejour = _dr.GetDecimal("TARIF_NETTOYAGE")
                    Else
                        l_item.TarifBaseItem.TarifNettoyageFinSejour = 0
                    End If

                    ' TARIF_ASSURANCE fills PourcentageAssurance, whose name differs from the
                    ' column's; a NULL gives 0 as for the other charges.
                    If _dr.Item("TARIF_ASSURANCE") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.PourcentageAssurance = _dr.GetDecimal("TARIF_ASSURANCE")
                    Else
                        l_item.TarifBaseItem.PourcentageAssurance = 0
                    End If

                    If _dr.Item("TARIF_TAXE_SEJOUR") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.TarifTaxeSejour = _dr.GetDecimal("TARIF_TAXE_SEJOUR")
                    Else
                        l_item.TarifBaseItem.TarifTaxeSejour = 0
                    End If

                    If _dr.Item("TARIF_ADULT_SUPP") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.TarifAdultSupp = _dr.GetDecimal("TARIF_ADULT_SUPP")
                    Else
                        l_item.TarifBaseItem.TarifAdultSupp = 0
                    End If

                    If _dr.Item("TARIF_ENFANT_SUPP") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.TarifEnfantSupp = _dr.GetDecimal("TARIF_ENFANT_SUPP")
                    Else
                        l_item.TarifBaseItem.TarifEnfantSupp = 0
                    End If

                    If _dr.Item("TARIF_DRAP") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.TarifFournitureDrap = _dr.GetDecimal("TARIF_DRAP")
                    Else
                        l_item.TarifBaseItem.TarifFournitureDrap = 0
                    End If

                    If _dr.Item("TARIF_LINGE") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.TarifFournitureLinge = _dr.GetDecimal("TARIF_LINGE")
                    Else
                        l_item.TarifBaseItem.TarifFournitureLinge = 0
                    End If

                    If _dr.Item("TARIF_VAISSELLE") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.TarifFournitureVaisselle = _dr.GetDecimal("TARIF_VAISSELLE")
                    Else
                        l_item.TarifBaseItem.TarifFournitureVaisselle = 0
                    End If

                    If _dr.Item("TARIF_ANIMAL") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.TarifAnimal = _dr.GetDecimal("TARIF_ANIMAL")
                    Else
                        l_item.TarifBaseItem.TarifAnimal = 0
                    End If

                    If _dr.Item("TARIF_FEMME_MENAGE") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.TarifFemmeMenage = _dr.GetDecimal("TARIF_FEMME_MENAGE")
                    Else
                        l_item.TarifBaseItem.TarifFemmeMenage = 0
                    End If

                    If _dr.Item("TARIF_INTERNET") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.TarifInternet = _dr.GetDecimal("TARIF_INTERNET")
                    Else
                        l_item.TarifBaseItem.TarifInternet = 0
                    End If

                    If _dr.Item("TARIF_CHAUFFAGE") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.TarifChauffage = _dr.GetDecimal("TARIF_CHAUFFAGE")
                    Else
                        l_item.TarifBaseItem.TarifChauffage = 0
                    End If

                    If _dr.Item("TARIF_ELEC") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.TarifElec = _dr.GetDecimal("TARIF_ELEC")
                    Else
                        l_item.TarifBaseItem.TarifElec = 0
                    End If

                    If _dr.Item("TARIF_ORDI") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.TarifOrdinateur = _dr.GetDecimal("TARIF_ORDI")
                    Else
                        l_item.TarifBaseItem.TarifOrdinateur = 0
                    End If

                    If _dr.Item("TARIF_GAZ") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.TarifGaz = _dr.GetDecimal("TARIF_GAZ")
                    Else
                        l_item.TarifBaseItem.TarifGaz = 0
                    End If

                    If _dr.Item("TARIF_EAU") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.TarifEau = _dr.GetDecimal("TARIF_EAU")
                    Else
                        l_item.TarifBaseItem.TarifEau = 0
                    End If

                    ' Last mapped column. A column added to tarif_base_item reaches TarifBaseItem
                    ' only once it is mapped here and in the single-item builder.
                    If _dr.Item("TARIF_WIFI") IsNot DBNull.Value Then
                        l_item.TarifBaseItem.TarifWifi = _dr.GetDecimal("TARIF_WIFI")
                    Else
                        l_item.TarifBaseItem.TarifWifi = 0
                    End If

                    ' The item is added only after every column has been read, so a failure
                    ' partway through a row never leaves a half-filled entry. The whole list is
                    ' then dropped by the rethrow anyway.
                    l_list2018.Add(l_item)

                End While

            End If

            Return l_list2018

        Catch ex As Exception

            ' Any read failure, including a NULL in an unchecked column, is passed on to the caller.
            Throw

        End Try

    End Function

    ''' <summary>
    ''' Create le Object from Datareader.
    ''' </summary>
    ''' <param name="_dr"></param>
    ''' <returns></returns>
    Private Shared Function CreateSingleObjItem2018(ByVal _dr As MySqlDataReader) As Item2018

        Try

            ' Created once before the loop. With zero rows this default object is returned.
            Dim l_item2018 As New Item2018

            If _dr IsNot Nothing Then

                ' Unlike the list builder, every pass writes into the same object instead of
                ' adding a new one. With several rows the last row's values win, except PATH_IMG,
                ' which a later NULL does not clear.
                While (_dr.Read)

                    l_item2018.IdItem = _dr.GetInt32("ID_ITEM")

                    ' Same both-positive rule as in the list builder. For example, ID_ACTIVITE 3
                    ' with ID_GROUP 0 gives IdActiviteType 0, while 3 with 2 gives 3.
                    If _dr.GetInt16("ID_ACTIVITE") > 0 And _dr.GetInt16("ID_GROUP") > 0 Then
                        l_item2018.IdActiviteType = _dr.GetInt16("ID_ACTIVITE")
                    Else
                        l_item2018.IdActiviteType = 0
                    End If
                    l_item2018.IdItemGroup = _dr.GetInt16("ID_GROUP")

                    ' NULL handling matches the list builder field for field: Nothing for the
                    ' identity texts and the descriptifs, and String.Empty for the two
                    ' descriptions and REMARQUE.
                    If _dr.Item("LIBELLE") IsNot DBNull.Value Then
                        l_item2018.Libelle = _dr.GetString("LIBELLE")
                    Else
                        l_item2018.Libelle = Nothing
                    End If

                    If _dr.Item("REFERENCE") IsNot DBNull.Value Then
                        l_item2018.Reference = _dr.GetString("REFERENCE")
                    Else
                        l_item2018.Reference = Nothing
                    End If

                    If _dr.Item("IMMATRICULATION") IsNot DBNull.Value Then
                        l_item2018.Immatriculation = _dr.GetString("IMMATRICULATION")
                    Else
                        l_item2018.Immatriculation = Nothing
                    End If

                    If _dr.Item("CODEBAR") IsNot DBNull.Value Then
                        l_item2018.CodeBarre = _dr.GetString("CODEBAR")
                    Else
                        l_item2018.CodeBarre = Nothing
                    End If

                    If _dr.Item("ETAT_LOC") IsNot DBNull.Value Then
                        l_item2018.EtatLocation = _dr.GetBoolean("ETAT_LOC")
                    Else
                        l_item2018.EtatLocation = False
                    End If

                    ' Read without a DBNull check, as in the list builder, so a NULL display order
                    ' throws through the rethrow below.
                    l_item2018.OrdreAffichage = _dr.GetInt32("ORDRE_AFFICHAGE")

                    If _dr.Item("PATH_IMG") IsNot DBNull.Value Then
                        l_item2018.PathImageItem = _dr.GetString("PATH_IMG")
                    End If

                    If _dr.Item("DESCRIPTION_COURTE") IsNot DBNull.Value Then
                        l_item2018.DescriptionCourte = _dr.GetString("DESCRIPTION_COURTE")
                    Else
                        l_item2018.DescriptionCourte = String.Empty
                    End If

                    If _dr.Item("DESCRIPTION_LONGUE") IsNot DBNull.Value Then
                        l_item2018.DescriptionLongue = _dr.GetString("DESCRIPTION_LONGUE")
                    Else
                        l_item2018.DescriptionLongue = String.Empty
                    End If

                    If _dr.Item("STOCK_QTY") IsNot DBNull.Value Then
                        l_item2018.StockQty = _dr.GetDecimal("STOCK_QTY")
                    Else
                        l_item2018.StockQty = 0
                    End If

                    ' Unchecked like ORDRE_AFFICHAGE: a NULL here throws, and the caller receives
                    ' no object at all.
                    l_item2018.StockAllowNegatif = _dr.GetBoolean("STOCK_ALLOW_NEGATIF")

                    If _dr.Item("REMARQUE") IsNot DBNull.Value Then
                        l_item2018.Remarque = _dr.GetString("REMARQUE")
                    Else
                        l_item2018.Remarque = String.Empty
                    End If


                    If _dr.Item("DESCRIPTIF_TEXT_BRUT") IsNot DBNull.Value Then
                        l_item2018.DescriptifEnTextBrut = _dr.GetString("DESCRIPTIF_TEXT_BRUT")
                    Else
                        l_item2018.DescriptifEnTextBrut = Nothing
                    End If

                    If _dr.Item("DESCRIPTIF_TEXT_RTF") IsNot DBNull.Value Then
                        l_item2018.DescriptifEnTextRtf = _dr.GetString("DESCRIPTIF_TEXT_RTF")
                    Else
                        l_item2018.DescriptifEnTextRtf = Nothing
                    End If

                    If _dr.Item("DESCRIPTIF_TEXT_HTML") IsNot DBNull.Value Then
                        l_item2018.DescriptifEnTextHtml = _dr.GetString("DESCRIPTIF_TEXT_HTML")
                    Else
                        l_item2018.DescriptifEnTextHtml = Nothing
                    End If

                    If _dr.Item("PUBLIER_INTERNET") IsNot DBNull.Value Then
                        l_item2018.PublierSurInternet = _dr.GetBoolean("PUBLIER_INTERNET")
                    Else
                        l_item2018.PublierSurInternet = False
                    End If

                    ''ATTRIBUTS ITEM''
                    If l_item2018.IdItem > 0 Then

                        ' The attributes are fetched per item through a filter on IdItem. This
                        ' query runs while the main reader is still open on its row.
                        Dim l_Filtre As New ObjetAttributFiltre
                        l_Filtre.IdItem = l_item2018.IdItem
                        l_item2018.LstObjetAttributs = ObjetAttributData.GetObjetAttributItemListByFiltre(l_Filtre)

                    End If


                    ' Covers an IdItem of 0 or below, and a Nothing result from the fetch, so
                    ' callers always receive a list.
                    If l_item2018.LstObjetAttributs Is Nothing Then
                        l_item2018.LstObjetAttributs = New ObjetAttributList
                    End If

                    ''''TARIFS'''''


                    l_item2018.TarifBaseItem.IdTarifsBaseItem = _dr.GetInt32("ID_TARIF_BASE")
                    ' Same precondition as in the list builder: a new Item2018 must already hold a
                    ' TarifBaseItem for these writes to work.
                    l_item2018.TarifBaseItem.IdItem = _dr.GetInt32("ID_ITEM")


                    '' TARIFS / GROUPE / SAISON
                    ''
                    '' ---------- GROUPE A ---------------
                    '' A / BASSE
                    If _dr.Item("TARIF_DEMI_H_A") IsNot DBNull.Value Then
                        ' The price mapping from here on repeats the list builder's, column for
                        ' column. Both copies must change together or the two reads will disagree.
                        l_item2018.TarifBaseItem.Tarif_DemiH_A = _dr.GetDecimal("TARIF_DEMI_H_A")
                    Else
                        l_item2018.TarifBaseItem.Tarif_DemiH_A = 0
                    End If

                    If _dr.Item("TARIF_1H_A") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_1H_A = _dr.GetDecimal("TARIF_1H_A")
                    Else
                        l_item2018.TarifBaseItem.Tarif_1H_A = 0
                    End If

                    If _dr.Item("TARIF_DEMI_J_A") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_DemiJ_A = _dr.GetDecimal("TARIF_DEMI_J_A")
                    Else
                        l_item2018.TarifBaseItem.Tarif_DemiJ_A = 0
                    End If

                    If _dr.Item("TARIF_1J_A") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_1J_A = _dr.GetDecimal("TARIF_1J_A")
                    Else
                        l_item2018.TarifBaseItem.Tarif_1J_A = 0
                    End If

                    If _dr.Item("TARIF_TTC_1J_A") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_TTC_1J_A = _dr.GetDecimal("TARIF_TTC_1J_A")
                    Else
                        l_item2018.TarifBaseItem.Tarif_TTC_1J_A = 0
                    End If

                    If _dr.Item("TARIF_2J_A") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_2J_A = _dr.GetDecimal("TARIF_2J_A")
                    Else
                        l_item2018.TarifBaseItem.Tarif_2J_A = 0
                    End If

                    If _dr.Item("TARIF_3J_A") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_3J_A = _dr.GetDecimal("TARIF_3J_A")
                    Else
                        l_item2018.TarifBaseItem.Tarif_3J_A = 0
                    End If

                    If _dr.Item("TARIF_4J_A") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_4J_A = _dr.GetDecimal("TARIF_4J_A")
                    Else
                        l_item2018.TarifBaseItem.Tarif_4J_A = 0
                    End If

                    If _dr.Item("TARIF_5J_A") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_5J_A = _dr.GetDecimal("TARIF_5J_A")
                    Else
                        l_item2018.TarifBaseItem.Tarif_5J_A = 0
                    End If

                    If _dr.Item("TARIF_WE_A") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_Weekend_A = _dr.GetDecimal("TARIF_WE_A")
                    Else
                        l_item2018.TarifBaseItem.Tarif_Weekend_A = 0
                    End If

                    If _dr.Item("TARIF_SEMAINE_A") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_Semaine_A = _dr.GetDecimal("TARIF_SEMAINE_A")
                    Else
                        l_item2018.TarifBaseItem.Tarif_Semaine_A = 0
                    End If

                    If _dr.Item("TARIF_MOIS_A") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_Mois_A = _dr.GetDecimal("TARIF_MOIS_A")
                    Else
                        l_item2018.TarifBaseItem.Tarif_Mois_A = 0
                    End If

                    If _dr.Item("TARIF_TRIMESTRE_A") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_Trimestre_A = _dr.GetDecimal("TARIF_TRIMESTRE_A")
                    Else
                        l_item2018.TarifBaseItem.Tarif_Trimestre_A = 0
                    End If

                    If _dr.Item("TARIF_ANNEE_A") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_Annee_A = _dr.GetDecimal("TARIF_ANNEE_A")
                    Else
                        l_item2018.TarifBaseItem.Tarif_Annee_A = 0
                    End If


                    '' ---------- GROUPE B ---------------
                    '' B / INTERM
                    If _dr.Item("TARIF_DEMI_H_B") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_DemiH_B = _dr.GetDecimal("TARIF_DEMI_H_B")
                    Else
                        l_item2018.TarifBaseItem.Tarif_DemiH_B = 0
                    End If

                    If _dr.Item("TARIF_1H_B") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_1H_B = _dr.GetDecimal("TARIF_1H_B")
                    Else
                        l_item2018.TarifBaseItem.Tarif_1H_B = 0
                    End If

                    If _dr.Item("TARIF_DEMI_J_B") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_DemiJ_B = _dr.GetDecimal("TARIF_DEMI_J_B")
                    Else
                        l_item2018.TarifBaseItem.Tarif_DemiJ_B = 0
                    End If

                    If _dr.Item("TARIF_1J_B") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_1J_B = _dr.GetDecimal("TARIF_1J_B")
                    Else
                        l_item2018.TarifBaseItem.Tarif_1J_B = 0
                    End If

                    If _dr.Item("TARIF_TTC_1J_B") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_TTC_1J_B = _dr.GetDecimal("TARIF_TTC_1J_B")
                    Else
                        l_item2018.TarifBaseItem.Tarif_TTC_1J_B = 0
                    End If

                    If _dr.Item("TARIF_2J_B") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_2J_B = _dr.GetDecimal("TARIF_2J_B")
                    Else
                        l_item2018.TarifBaseItem.Tarif_2J_B = 0
                    End If

                    If _dr.Item("TARIF_3J_B") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_3J_B = _dr.GetDecimal("TARIF_3J_B")
                    Else
                        l_item2018.TarifBaseItem.Tarif_3J_B = 0
                    End If

                    If _dr.Item("TARIF_4J_B") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_4J_B = _dr.GetDecimal("TARIF_4J_B")
                    Else
                        l_item2018.TarifBaseItem.Tarif_4J_B = 0
                    End If

                    If _dr.Item("TARIF_5J_B") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_5J_B = _dr.GetDecimal("TARIF_5J_B")
                    Else
                        l_item2018.TarifBaseItem.Tarif_5J_B = 0
                    End If

                    If _dr.Item("TARIF_WE_B") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_Weekend_B = _dr.GetDecimal("TARIF_WE_B")
                    Else
                        l_item2018.TarifBaseItem.Tarif_Weekend_B = 0
                    End If

                    If _dr.Item("TARIF_SEMAINE_B") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_Semaine_B = _dr.GetDecimal("TARIF_SEMAINE_B")
                    Else
                        l_item2018.TarifBaseItem.Tarif_Semaine_B = 0
                    End If

                    If _dr.Item("TARIF_MOIS_B") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_Mois_B = _dr.GetDecimal("TARIF_MOIS_B")
                    Else
                        l_item2018.TarifBaseItem.Tarif_Mois_B = 0
                    End If

                    If _dr.Item("TARIF_TRIMESTRE_B") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_Trimestre_B = _dr.GetDecimal("TARIF_TRIMESTRE_B")
                    Else
                        l_item2018.TarifBaseItem.Tarif_Trimestre_B = 0
                    End If

                    If _dr.Item("TARIF_ANNEE_B") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_Annee_B = _dr.GetDecimal("TARIF_ANNEE_B")
                    Else
                        l_item2018.TarifBaseItem.Tarif_Annee_B = 0
                    End If

                    '' ---------- GROUPE C ---------------
                    '' C / HAUTE
                    If _dr.Item("TARIF_DEMI_H_C") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_DemiH_C = _dr.GetDecimal("TARIF_DEMI_H_C")
                    Else
                        l_item2018.TarifBaseItem.Tarif_DemiH_C = 0
                    End If

                    If _dr.Item("TARIF_1H_C") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_1H_C = _dr.GetDecimal("TARIF_1H_C")
                    Else
                        l_item2018.TarifBaseItem.Tarif_1H_C = 0
                    End If

                    If _dr.Item("TARIF_DEMI_J_C") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_DemiJ_C = _dr.GetDecimal("TARIF_DEMI_J_C")
                    Else
                        l_item2018.TarifBaseItem.Tarif_DemiJ_C = 0
                    End If

                    If _dr.Item("TARIF_1J_C") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_1J_C = _dr.GetDecimal("TARIF_1J_C")
                    Else
                        l_item2018.TarifBaseItem.Tarif_1J_C = 0
                    End If

                    If _dr.Item("TARIF_TTC_1J_C") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_TTC_1J_C = _dr.GetDecimal("TARIF_TTC_1J_C")
                    Else
                        l_item2018.TarifBaseItem.Tarif_TTC_1J_C = 0
                    End If

                    If _dr.Item("TARIF_2J_C") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_2J_C = _dr.GetDecimal("TARIF_2J_C")
                    Else
                        l_item2018.TarifBaseItem.Tarif_2J_C = 0
                    End If

                    If _dr.Item("TARIF_3J_C") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_3J_C = _dr.GetDecimal("TARIF_3J_C")
                    Else
                        l_item2018.TarifBaseItem.Tarif_3J_C = 0
                    End If

                    If _dr.Item("TARIF_4J_C") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_4J_C = _dr.GetDecimal("TARIF_4J_C")
                    Else
                        l_item2018.TarifBaseItem.Tarif_4J_C = 0
                    End If

                    If _dr.Item("TARIF_5J_C") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_5J_C = _dr.GetDecimal("TARIF_5J_C")
                    Else
                        l_item2018.TarifBaseItem.Tarif_5J_C = 0
                    End If

                    If _dr.Item("TARIF_WE_C") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_Weekend_C = _dr.GetDecimal("TARIF_WE_C")
                    Else
                        l_item2018.TarifBaseItem.Tarif_Weekend_C = 0
                    End If

                    If _dr.Item("TARIF_SEMAINE_C") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_Semaine_C = _dr.GetDecimal("TARIF_SEMAINE_C")
                    Else
                        l_item2018.TarifBaseItem.Tarif_Semaine_C = 0
                    End If

                    If _dr.Item("TARIF_MOIS_C") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_Mois_C = _dr.GetDecimal("TARIF_MOIS_C")
                    Else
                        l_item2018.TarifBaseItem.Tarif_Mois_C = 0
                    End If

                    If _dr.Item("TARIF_TRIMESTRE_C") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_Trimestre_C = _dr.GetDecimal("TARIF_TRIMESTRE_C")
                    Else
                        l_item2018.TarifBaseItem.Tarif_Trimestre_C = 0
                    End If

                    If _dr.Item("TARIF_ANNEE_C") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Tarif_Annee_C = _dr.GetDecimal("TARIF_ANNEE_C")
                    Else
                        l_item2018.TarifBaseItem.Tarif_Annee_C = 0
                    End If


                    If _dr.Item("LLD_LOYER_1") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.LLD_1erLoyer = _dr.GetDecimal("LLD_LOYER_1")
                    Else
                        l_item2018.TarifBaseItem.LLD_1erLoyer = 0
                    End If

                    If _dr.Item("LLD_LOYER_SUIVANT") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.LLD_LoyerSuivant = _dr.GetDecimal("LLD_LOYER_SUIVANT")
                    Else
                        l_item2018.TarifBaseItem.LLD_LoyerSuivant = 0
                    End If

                    If _dr.Item("LLD_NB_LOYER") IsNot DBNull.Value Then
                        ' Same half-to-even rounding and Int16 range as in the list builder. For
                        ' example, 12.5 becomes 12.
                        l_item2018.TarifBaseItem.LLD_NbLoyer = Convert.ToInt16(_dr.GetDecimal("LLD_NB_LOYER"))
                    Else
                        l_item2018.TarifBaseItem.LLD_NbLoyer = 0
                    End If

                    If _dr.Item("LLD_OPTION_ACHAT") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.LLD_OptionAchat = _dr.GetDecimal("LLD_OPTION_ACHAT")
                    Else
                        l_item2018.TarifBaseItem.LLD_OptionAchat = 0
                    End If


                    If _dr.Item("TARIF_ASSUR_J1") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Assurance_1erJour = _dr.GetDecimal("TARIF_ASSUR_J1")
                    Else
                        l_item2018.TarifBaseItem.Assurance_1erJour = 0
                    End If

                    If _dr.Item("TARIF_ASSUR_JSUIVANT") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.Assurance_JourSuivant = _dr.GetDecimal("TARIF_ASSUR_JSUIVANT")
                    Else
                        l_item2018.TarifBaseItem.Assurance_JourSuivant = 0
                    End If

                    If _dr.Item("TARIF_ASSUR_TTC_J1") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.AssuranceTTC_1erJour = _dr.GetDecimal("TARIF_ASSUR_TTC_J1")
                    Else
                        l_item2018.TarifBaseItem.AssuranceTTC_1erJour = 0
                    End If

                    If _dr.Item("TARIF_ASSUR_TTC_JSUIVANT") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.AssuranceTTC_JourSuivant = _dr.GetDecimal("TARIF_ASSUR_TTC_JSUIVANT")
                    Else
                        l_item2018.TarifBaseItem.AssuranceTTC_JourSuivant = 0
                    End If

                    If _dr.Item("TARIF_REPAS_MATIN") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.TarifRepasMatin = _dr.GetDecimal("TARIF_REPAS_MATIN")
                    Else
                        l_item2018.TarifBaseItem.TarifRepasMatin = 0
                    End If

                    If _dr.Item("TARIF_REPAS_MIDI") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.TarifRepasMidi = _dr.GetDecimal("TARIF_REPAS_MIDI")
                    Else
                        l_item2018.TarifBaseItem.TarifRepasMidi = 0
                    End If

                    If _dr.Item("TARIF_REPAS_SOIR") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.TarifRepasSoir = _dr.GetDecimal("TARIF_REPAS_SOIR")
                    Else
                        l_item2018.TarifBaseItem.TarifRepasSoir = 0
                    End If

                    If _dr.Item("TARIF_HONORAIRE_AGENCE") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.TarifHonoraireAgence = _dr.GetDecimal("TARIF_HONORAIRE_AGENCE")
                    Else
                        l_item2018.TarifBaseItem.TarifHonoraireAgence = 0
                    End If

                    If _dr.Item("TARIF_NETTOYAGE") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.TarifNettoyageFinSejour = _dr.GetDecimal("TARIF_NETTOYAGE")
                    Else
                        l_item2018.TarifBaseItem.TarifNettoyageFinSejour = 0
                    End If

                    If _dr.Item("TARIF_ASSURANCE") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.PourcentageAssurance = _dr.GetDecimal("TARIF_ASSURANCE")
                    Else
                        l_item2018.TarifBaseItem.PourcentageAssurance = 0
                    End If

                    If _dr.Item("TARIF_TAXE_SEJOUR") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.TarifTaxeSejour = _dr.GetDecimal("TARIF_TAXE_SEJOUR")
                    Else
                        l_item2018.TarifBaseItem.TarifTaxeSejour = 0
                    End If

                    If _dr.Item("TARIF_ADULT_SUPP") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.TarifAdultSupp = _dr.GetDecimal("TARIF_ADULT_SUPP")
                    Else
                        l_item2018.TarifBaseItem.TarifAdultSupp = 0
                    End If

                    If _dr.Item("TARIF_ENFANT_SUPP") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.TarifEnfantSupp = _dr.GetDecimal("TARIF_ENFANT_SUPP")
                    Else
                        l_item2018.TarifBaseItem.TarifEnfantSupp = 0
                    End If

                    If _dr.Item("TARIF_DRAP") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.TarifFournitureDrap = _dr.GetDecimal("TARIF_DRAP")
                    Else
                        l_item2018.TarifBaseItem.TarifFournitureDrap = 0
                    End If

                    If _dr.Item("TARIF_LINGE") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.TarifFournitureLinge = _dr.GetDecimal("TARIF_LINGE")
                    Else
                        l_item2018.TarifBaseItem.TarifFournitureLinge = 0
                    End If

                    If _dr.Item("TARIF_VAISSELLE") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.TarifFournitureVaisselle = _dr.GetDecimal("TARIF_VAISSELLE")
                    Else
                        l_item2018.TarifBaseItem.TarifFournitureVaisselle = 0
                    End If

                    If _dr.Item("TARIF_ANIMAL") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.TarifAnimal = _dr.GetDecimal("TARIF_ANIMAL")
                    Else
                        l_item2018.TarifBaseItem.TarifAnimal = 0
                    End If

                    If _dr.Item("TARIF_FEMME_MENAGE") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.TarifFemmeMenage = _dr.GetDecimal("TARIF_FEMME_MENAGE")
                    Else
                        l_item2018.TarifBaseItem.TarifFemmeMenage = 0
                    End If

                    If _dr.Item("TARIF_INTERNET") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.TarifInternet = _dr.GetDecimal("TARIF_INTERNET")
                    Else
                        l_item2018.TarifBaseItem.TarifInternet = 0
                    End If

                    If _dr.Item("TARIF_CHAUFFAGE") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.TarifChauffage = _dr.GetDecimal("TARIF_CHAUFFAGE")
                    Else
                        l_item2018.TarifBaseItem.TarifChauffage = 0
                    End If

                    If _dr.Item("TARIF_ELEC") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.TarifElec = _dr.GetDecimal("TARIF_ELEC")
                    Else
                        l_item2018.TarifBaseItem.TarifElec = 0
                    End If

                    If _dr.Item("TARIF_ORDI") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.TarifOrdinateur = _dr.GetDecimal("TARIF_ORDI")
                    Else
                        l_item2018.TarifBaseItem.TarifOrdinateur = 0
                    End If

                    If _dr.Item("TARIF_GAZ") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.TarifGaz = _dr.GetDecimal("TARIF_GAZ")
                    Else
                        l_item2018.TarifBaseItem.TarifGaz = 0
                    End If

                    If _dr.Item("TARIF_EAU") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.TarifEau = _dr.GetDecimal("TARIF_EAU")
                    Else
                        l_item2018.TarifBaseItem.TarifEau = 0
                    End If

                    If _dr.Item("TARIF_WIFI") IsNot DBNull.Value Then
                        l_item2018.TarifBaseItem.TarifWifi = _dr.GetDecimal("TARIF_WIFI")
                    Else
                        l_item2018.TarifBaseItem.TarifWifi = 0
                    End If
                End While

            End If

            ' Returned even when no row was read. Callers can then tell only from the default
            ' field values, such as IdItem left at its initial value.
            Return l_item2018

        Catch ex As Exception

            ' Any read failure, including a NULL in an unchecked column, is passed on to the caller.
            Throw

        End Try

    End Function

    '' ------------------------------------------------------------------------------------------------------ ''

#End Region

#Region "Method creating, updating or deleting"

    ''' <summary>
    ''' Creates an item across its tables in a fixed order: first the `item` row, whose id every
    ''' later step needs, then the price row, then the detail and attribute rows. It returns the new
    ''' item id rather than a row count, and 0 when value is Nothing.
    ''' </summary>
    Public Shared Function Insert(ByVal value As Item2018) As Integer

        Try

            Dim rows As Integer = 0

            If value Is Nothing Then
                Return 0
            End If

            ''
            ''Insert Items
            ''
            Dim item As Item = value
            If item Is Nothing Then
                Return 0
            End If

            ' ItemData.Insert receives the Item view of value, and its result is written back into
            ' value.IdItem, where the price and detail steps read it.
            value.IdItem = ItemData.Insert(item)

            ''
            '' Insert Tarifs et Detail
            ''
            If value.IdItem > 0 Then

                ' The price row is written before the detail row. Its own return value is not
                ' used; the insert writes the new price id into TarifBaseItem.
                InsertTarifBase(value)

                ' Writes the `item_2018` row and then replaces the attribute rows. Its combined
                ' row count is not used here.
                InsertDetail(value)

            End If

            ' Example: if ItemData.Insert returns 57, the price and detail rows are written for 57
            ' and 57 is returned. If it returns 0, nothing else is written and 0 is returned.
            rows = value.IdItem

            Return rows

        Catch ex As MySqlException

            ' Only a MySqlException raised directly in this body is rewrapped. InsertDetail
            ' already turns its own MySqlException into a general Exception, which passes through
            ' this catch unchanged.
            Throw New Exception("Error request inserting it to Database: " & ex.Message)

        Finally

            ' After the detail step has run, conn here is the one InsertDetail assigned. ItemData
            ' and TarifBaseItemData cannot have set it, because the field is private to this
            ' class.
            ModuleConnectManager.FermeConnection(conn)

        End Try

    End Function

    ''' <summary>
    ''' Stamps the new item id on the price object before inserting it, so the price row points at
    ''' the `item` row. Returns 0 without writing when there is no price object or no positive id.
    ''' </summary>
    Private Shared Function InsertTarifBase(ByVal value As Item2018) As Integer

        If value.TarifBaseItem IsNot Nothing AndAlso value.IdItem > 0 Then
            value.TarifBaseItem.IdItem = value.IdItem
            InsertTarifBase = TarifBaseItemData.InsertTarifBase(value.TarifBaseItem)
        Else
            InsertTarifBase = 0
        End If

    End Function

    ''' <summary>
    ''' Insert Item2018 Detail in Table `item_2018`
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    Private Shared Function InsertDetail(ByVal value As Item2018) As Integer

        ' VALUES has no column list, so the six parameters must match the number and order of the
        ' `item_2018` columns. Adding a column to that table breaks this insert until a matching
        ' value is added here.
        Sql = "INSERT INTO " & m_NomTableItem2018 & " VALUES (@ID_KEY,@ID_ITEM,@DESCRIPTIF_TEXT_BRUT,@DESCRIPTIF_TEXT_RTF,@DESCRIPTIF_TEXT_HTML,@PUBLIER_INTERNET"
        Sql += ")"

        Try

            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            ' @ID_KEY is bound to Nothing, so the first column receives NULL and its final value
            ' is left to the table definition.
            cmd.Parameters.AddWithValue("@ID_KEY", Nothing)
            cmd.Parameters("@ID_KEY").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DESCRIPTIF_TEXT_BRUT", value.DescriptifEnTextBrut)
            cmd.Parameters("@DESCRIPTIF_TEXT_BRUT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DESCRIPTIF_TEXT_RTF", value.DescriptifEnTextRtf)
            cmd.Parameters("@DESCRIPTIF_TEXT_RTF").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DESCRIPTIF_TEXT_HTML", value.DescriptifEnTextHtml)
            cmd.Parameters("@DESCRIPTIF_TEXT_HTML").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PUBLIER_INTERNET", value.PublierSurInternet)
            cmd.Parameters("@PUBLIER_INTERNET").Direction = ParameterDirection.Input

            ' The detail row is written before the attributes, so if this insert throws, the
            ' attribute step never runs.
            Dim l_rows As Integer = cmd.ExecuteNonQuery

            Dim l_rows_obj_attr As Integer = InsertDetailObjetAttribut(value)

            ' Example: one detail row plus three attribute rows gives 4.
            InsertDetail = l_rows + l_rows_obj_attr

        Catch ex As MySqlException

            ' Rewraps a MySqlException with its message only; exceptions of other types pass
            ' through unchanged.
            Throw New Exception("Error request inserting Detail Item to Database: " & ex.Message)

        Finally

            ModuleConnectManager.FermeConnection(conn)

        End Try

    End Function

    ''' <summary>
    ''' Replaces rather than merges the attributes. The item's existing attribute rows are deleted
    ''' first, then the current list is inserted with each entry stamped with the item id.
    ''' </summary>
    Private Shared Function InsertDetailObjetAttribut(ByVal value As Item2018) As Integer

        If value IsNot Nothing AndAlso value.IdItem > 0 Then

            '' On s'assure que l'on a supprimer les attributs pour l'item pour eviter que le Demandeur n'ait pas changer un attribut.
            ObjetAttributData.DeleteAttributItemByIdItem(value.IdItem)

            ' With a Nothing or empty list the delete above has still run, so the item ends with
            ' no attributes. The method then returns 0, because the deleted count is not returned.
            If value.LstObjetAttributs IsNot Nothing AndAlso value.LstObjetAttributs.Count > 0 Then

                For Each l_objAttribut As ObjetAttribut In value.LstObjetAttributs

                    ' Writes the id into the caller's own attribute objects, so the list held by
                    ' value is changed in place.
                    l_objAttribut.IdItem = value.IdItem

                Next

                Return ObjetAttributData.InsertList(value.LstObjetAttributs)

            End If
        End If

        Return 0

    End Function

    ''' <summary>
    ''' Updates the item row, then the price row, then the detail and attribute rows, and returns
    ''' the sum of their counts. value must carry a positive IdItem; otherwise nothing is written
    ''' and 0 is returned.
    ''' </summary>
    Public Shared Function Update(ByVal value As Item2018) As Integer

        Try

            Dim rows As Integer = 0

            If value Is Nothing Then
                Return 0
            End If

            Dim item As Item = value
            If item Is Nothing OrElse item.IdItem <= 0 Then
                Return 0
            End If

            Dim IdRowsItem As Integer = ItemData.Update(item)

            ' Skipped, adding 0, when the price object has no positive IdTarifsBaseItem, as with a
            ' price object whose id was never read from the database.
            Dim IdRowsTarifBase As Integer = UpdateTarifBase(value)

            Dim IdRowsDetail As Integer = UpdateDetail(value)

            ' Example: 1 item row, 1 price row, 1 detail row and 2 attribute rows give 5.
            rows = IdRowsItem + IdRowsTarifBase + IdRowsDetail

            Return rows

        Catch ex As MySqlException

            ' Only a MySqlException raised directly here is rewrapped. UpdateDetail wraps its own
            ' database errors first, and those pass through unchanged.
            Throw New Exception("Error request inserting it to Database: " & ex.Message)

        Finally

            ModuleConnectManager.FermeConnection(conn)

        End Try

    End Function

    ''' <summary>
    ''' Update Item2018 Tarifs.
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    Public Shared Function UpdateTarifBase(ByVal value As Item2018) As Integer

        ' value itself is dereferenced without a Nothing check, so callers of this public method
        ' must pass an object. The update is keyed on IdTarifsBaseItem and skipped when that is 0
        ' or less.
        If value.TarifBaseItem IsNot Nothing AndAlso value.TarifBaseItem.IdTarifsBaseItem > 0 Then

            UpdateTarifBase = TarifBaseItemData.UpdateTarifBase(value.TarifBaseItem)

        Else

            UpdateTarifBase = 0

        End If

    End Function

    ''' <summary>
    ''' Update Item Detail.
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    Public Shared Function UpdateDetail(ByVal value As Item2018) As Integer

        ' The update is matched by ID_ITEM only. If the item has no `item_2018` row, no row
        ' changes and none is created. Parameters are named, so the order they are added in below
        ' need not follow the SQL text.
        Sql = "UPDATE " & m_NomTableItem2018 & " SET `DESCRIPTIF_TEXT_BRUT` = @DESCRIPTIF_TEXT_BRUT,`DESCRIPTIF_TEXT_RTF` = @DESCRIPTIF_TEXT_RTF,`DESCRIPTIF_TEXT_HTML` = @DESCRIPTIF_TEXT_HTML,`PUBLIER_INTERNET` = @PUBLIER_INTERNET WHERE `ID_ITEM` = @ID_ITEM"

        Try

            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DESCRIPTIF_TEXT_BRUT", value.DescriptifEnTextBrut)
            cmd.Parameters("@DESCRIPTIF_TEXT_BRUT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DESCRIPTIF_TEXT_RTF", value.DescriptifEnTextRtf)
            cmd.Parameters("@DESCRIPTIF_TEXT_RTF").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DESCRIPTIF_TEXT_HTML", value.DescriptifEnTextHtml)
            cmd.Parameters("@DESCRIPTIF_TEXT_HTML").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PUBLIER_INTERNET", value.PublierSurInternet)
            cmd.Parameters("@PUBLIER_INTERNET").Direction = ParameterDirection.Input

            Dim l_Rows As Integer = cmd.ExecuteNonQuery

            ' Runs even when the detail UPDATE changed no row, so the attributes are still
            ' replaced.
            Dim l_Rows_attr As Integer = UpdateDetailObjetAttribut(value)

            Return l_Rows + l_Rows_attr

        Catch ex As MySqlException

            ' Uses ex.ToString, so the wrapped message includes the stack trace, unlike the
            ' Message used on the insert path.
            Throw New Exception("Error request update to Database: " & ex.ToString)

        Finally

            ModuleConnectManager.FermeConnection(conn)

        End Try

    End Function

    ''' <summary>
    ''' Same delete-then-insert replacement as on insert, but the entries are not stamped with
    ''' IdItem here. Each attribute must therefore already carry this item's id before the call.
    ''' </summary>
    Public Shared Function UpdateDetailObjetAttribut(ByVal value As Item2018) As Integer

        If value IsNot Nothing AndAlso value.IdItem > 0 Then

            '' On s'assure que l'on a supprimer les attributs pour l'item pour eviter que le Demandeur n'ait pas changer un attribut.
            ObjetAttributData.DeleteAttributItemByIdItem(value.IdItem)

            If value.LstObjetAttributs IsNot Nothing AndAlso value.LstObjetAttributs.Count > 0 Then

                Return ObjetAttributData.InsertList(value.LstObjetAttributs)

            End If
        End If

        Return 0

    End Function

    ''' <summary>
    ''' Deleting.
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    Public Shared Function Delete(ByVal value As Item2018) As Integer

        ' Deletes the item row, then the price row, then the detail and attribute rows, and
        ' returns the summed counts. A positive IdItem is required, as in Update.
        Try

            Dim rows As Integer = 0

            If value Is Nothing Then
                Return 0
            End If

            Dim item As Item = value
            If item Is Nothing OrElse item.IdItem <= 0 Then
                Return 0
            End If

            ' The `item` row goes first. The price and detail deletes use only ids already held in
            ' value, so they do not depend on that row still existing.
            Dim IdRowsItem As Integer = ItemData.Delete(item)

            ' Needs IdTarifsBaseItem > 0 on value. An Item2018 whose price id was never read
            ' leaves its price row in place and adds 0.
            Dim IdRowsTarifBase As Integer = DeleteTarifBase(value)

            Dim IdRowsDetail As Integer = DeleteDetail(value)

            rows = IdRowsItem + IdRowsTarifBase + IdRowsDetail

            Return rows

        Catch ex As MySqlException

            Throw New Exception("Error request inserting it to Database: " & ex.Message)

        Finally

            ModuleConnectManager.FermeConnection(conn)

        End Try

    End Function

    ''' <summary>
    ''' Delete Item2018 Tarifs.
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    Public Shared Function DeleteTarifBase(ByVal value As Item2018) As Integer

        ' Keyed on the price object's own id, not on IdItem.
        If value.TarifBaseItem IsNot Nothing AndAlso value.TarifBaseItem.IdTarifsBaseItem > 0 Then

            DeleteTarifBase = TarifBaseItemData.DeleteTarifBase(value.TarifBaseItem)

        Else

            DeleteTarifBase = 0

        End If

    End Function

    ''' <summary>
    ''' Deleting.
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    Public Shared Function DeleteDetail(ByVal value As Item2018) As Integer

        ' Uses a local SQL string instead of the shared Sql field, but still the shared conn and
        ' cmd fields.
        Dim L_sql As String = "DELETE FROM " & m_NomTableItem2018 & " WHERE `ID_ITEM` = @ID_ITEM "

        Try

            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, L_sql)

            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            Dim l_rows As Integer = cmd.ExecuteNonQuery

            ' The attribute rows are removed after the detail row, and their count is added in.
            ' Example: 1 detail row and 4 attributes give 5.
            Dim l_rows_attr As Integer = DeleteDetailObjetAttribut(value)

            Return l_rows + l_rows_attr

        Catch ex As MySqlException

            Throw New Exception("Error request delete detail to Database: " & ex.ToString)

        Finally

            ModuleConnectManager.FermeConnection(conn)

        End Try

    End Function

    Public Shared Function DeleteDetailObjetAttribut(ByVal value As Item2018) As Integer

        ' Returns the count reported by DeleteAttributItemByIdItem. It returns 0, without touching
        ' the database, when value is Nothing or IdItem is not positive.
        If value IsNot Nothing AndAlso value.IdItem > 0 Then

            Return ObjetAttributData.DeleteAttributItemByIdItem(value.IdItem)

        End If

        Return 0

    End Function

#End Region

#Region "Method tool"

    ''' <summary>
    ''' Reads the highest ID_ITEM across the whole `item` table, covering items of every group, not
    ''' only those of the 2018 group.
    ''' </summary>
    Public Shared Function GetMaxId() As Integer

        Dim ID As Integer = 0

        Dim sql As String = "SELECT MAX(`ID_ITEM`) AS MAX_ID FROM " & m_NomTableItem

        Try

            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, sql)
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)

            ' The inner Try discards any read error. On an empty table MAX yields NULL, GetInt32
            ' throws, and ID stays 0.
            Try
                While (dr.Read)
                    ID = dr.GetInt32("MAX_ID")
                End While
            Catch ex As Exception
            End Try

            Return ID

        Catch ex As MySqlException

            Throw New Exception("Error request getmaxid to Database: " & ex.ToString)

        Finally
            ModuleConnectManager.FermeConnection(conn)

        End Try

    End Function

    ''' <summary>
    ''' Highest display order across the items of every group. The table name is written literally
    ''' here rather than through m_NomTableItem.
    ''' </summary>
    Public Shared Function GetMaxOrdreAffichage() As Integer

        Dim OrdreAffichage As Integer = 0

        Dim sql As String = "SELECT MAX(`ORDRE_AFFICHAGE`) AS MAX_ORDRE FROM `item`"

        Try

            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, sql)
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)

            Try
                ' Same empty-table behaviour as GetMaxId: a NULL MAX leaves OrdreAffichage at 0.
                While (dr.Read)
                    OrdreAffichage = dr.GetInt32("MAX_ORDRE")
                End While
            Catch ex As Exception
            End Try

            Return OrdreAffichage

        Catch ex As MySqlException

            Throw New Exception("Error request getmaxordre to Database: " & ex.ToString)

        Finally
            ModuleConnectManager.FermeConnection(conn)

        End Try

    End Function

    ''' <summary>
    ''' Debug Purpose.
    ''' </summary>
    ''' <returns></returns>
    Private Shared Function GetLastInsertItemId(ByVal _conn As MySqlConnection) As Integer

        ' MySQL keeps LAST_INSERT_ID per connection, so the value means something only on the
        ' connection that did the insert, which is why the caller supplies it. Selecting it FROM
        ' `item` returns one identical row per row of that table, and the loop keeps the last. On
        ' an empty table no row comes back and 0 is returned.
        Dim sql As String = "SELECT LAST_INSERT_ID() AS LAST_ID FROM `item`"

        Dim LastId As Integer

        Try

            ' With a Nothing connection no query runs, and LastId keeps its Integer default of 0.
            If _conn IsNot Nothing Then

                cmd = ModuleConnectManager.CreateCommande(_conn, sql)
                dr = ModuleConnectManager.ExecuteSelectRequete(cmd)

                While (dr.Read)
                    LastId = dr.GetInt32("LAST_ID")
                End While

            End If

            Return LastId

        Catch ex As MySqlException
            Throw New Exception("Error request GetLastInsertItemId to Database: " & ex.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try

    End Function

#End Region

End Class
