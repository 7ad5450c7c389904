Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd

''' <summary>
''' Data access for generic items. Each item spans three tables: item for the common fields,
''' generic_item for the eight custom label and value pairs plus the remark, and tarif_base_item for
''' the base prices. All members are Shared.
''' </summary>
Public Class GenericItemData

#Region "Variables"
    ''' <summary>
    ''' The table names keep their backquotes so they can be spliced straight into the SQL text.
    ''' </summary>
    Private Const m_NomTable1 As String = "`generic_item`"

    ''' <summary>
    ''' Item table holding the common fields. Every SELECT here joins it on ID_ITEM and filters on
    ''' its ID_GROUP, and the lookups also filter on its ID_CONFIG or ID_ITEM. GetMaxId and
    ''' GetMaxOrdreAffichage name the same table as a literal instead of using this constant.
    ''' </summary>
    Private Const m_NomTable2 As String = "`item`"

    ''' <summary>
    ''' Base price table, reached by an inner join on ID_ITEM. This class only reads its columns;
    ''' every write to it goes through TarifBaseItemData.
    ''' </summary>
    Private Const m_NomTable3 As String = "`tarif_base_item`"

    ''' <summary>
    ''' Query text for the method running on this thread. Because the field is ThreadStatic, each
    ''' thread has its own copy, so two threads building queries at once do not overwrite each
    ''' other. None of these ThreadStatic fields has an initializer, so each starts as Nothing on
    ''' every thread.
    ''' </summary>
    <ThreadStatic> Private Shared Sql As String

    ''' <summary>
    ''' Connection for the current call on this thread. Each method that talks to the database
    ''' assigns it before use and hands it to FermeConnection in its Finally block. Insert, Update
    ''' and Delete also pass it to FermeConnection, and at that point it holds whatever connection
    ''' was last assigned on this thread.
    ''' </summary>
    <ThreadStatic> Private Shared conn As MySqlConnection

    ''' <summary>
    ''' Command built by CreateCommande from conn and the query text. The write methods add their
    ''' named parameters to it before executing.
    ''' </summary>
    <ThreadStatic> Private Shared cmd As MySqlCommand

    <ThreadStatic> Private Shared sql2 As String

    <ThreadStatic> Private Shared conn2 As MySqlConnection

    <ThreadStatic> Private Shared cmd2 As MySqlCommand

    <ThreadStatic> Private Shared ad As MySqlDataAdapter

    <ThreadStatic> Private Shared ds As DataSet

    ''' <summary>
    ''' dr holds the reader returned by ExecuteSelectRequete. The three SELECT methods pass it to a
    ''' mapping method and then to CloseDataReader. If mapping throws, CloseDataReader is skipped
    ''' and only the Finally block's FermeConnection runs.
    ''' </summary>
    <ThreadStatic> Private Shared dr, dr2 As MySqlDataReader

    ''' <summary>
    ''' Not ThreadStatic, so a single InfoConnection instance is shared by every thread. It is
    ''' created once, together with the class's other shared state.
    ''' </summary>
    Private Shared InfoConn As New InfoConnection
#End Region

#Region "Requete Select"
    ''' <summary>
    ''' Returns all group 1 generic items with their base tarifs, sorted by display order. If
    ''' mapping a row fails, the error is passed on rather than an empty list. A MySqlException is
    ''' rethrown as a plain Exception that carries its message.
    ''' </summary>
    Public Shared Function GetGenericItemList() As GenericItemList
        ' With one tarif_base_item row and one generic_item row per item, the joins yield one row
        ' per item. An item with two tarif rows would appear twice in the list, once per tarif
        ' row.
        Sql = "SELECT * FROM " & m_NomTable1
        Sql = Sql & "INNER JOIN " & m_NomTable2 & " ON " & m_NomTable2 & ".`ID_ITEM` = " & m_NomTable1 & ".`ID_ITEM` "
        ' Because this is an inner join, an item whose tarif_base_item row is missing is left out
        ' of the list entirely, even if its item and generic_item rows exist.
        Sql = Sql & " INNER JOIN " & m_NomTable3 & " ON " & m_NomTable3 & ".`ID_ITEM` = " & m_NomTable1 & ".`ID_ITEM` "
        ' ID_GROUP = 1 sits in the ON clause of the last inner join. For an inner join this
        ' filters exactly as a WHERE clause would, so only group 1 items are returned.
        Sql = Sql & " AND " & m_NomTable2 & ".`ID_GROUP` = " & ItemGroupTypeEnum.Generic
        ' Items are sorted by ascending ORDRE_AFFICHAGE. Items with equal values come back in no
        ' fixed order.
        Sql = Sql & " ORDER BY " & m_NomTable2 & ".`ORDRE_AFFICHAGE` ASC "

        ' The empty list created here is replaced by the mapping result. If anything throws, no
        ' list is returned at all.
        Dim ListGenericItem As New GenericItemList

        Try
            ' The connection is opened here and closed in Finally, whether the read succeeds or
            ' throws.
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            ' The reader has to be consumed while the connection is still open, which is why
            ' mapping happens inside the Try and before Finally closes conn.
            dr = ExecuteSelectRequete(cmd)

            ' The mapping keeps rows in reader order, so the list follows the ORDER BY above.
            ListGenericItem = CreateListObjGenericItem(dr)

            ' Reached only when mapping succeeds. On any exception, control jumps straight to the
            ' Catch or the Finally.
            CloseDataReader(dr)

            ' Return inside a Try still lets Finally run, so the connection is closed after the
            ' list has been fully built.
            Return ListGenericItem

        Catch ex As MySqlException
            ' The new Exception is built from message text only and is not a MySqlException.
            ' Callers must catch Exception to see it, and the original exception is not attached
            ' to it.
            Throw New Exception("Error getGenericItemList to Database: " & ex.Message)
        Finally
            ' Runs on success and on failure, so the connection opened above does not outlive the
            ' call.
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Looks the item up by its ID_CONFIG, restricted to group 1. If several items share the
    ''' config, only the last row read is returned. If none match, an unpopulated GenericItem is
    ''' returned, not Nothing.
    ''' </summary>
    Public Shared Function GetGenericItemByIdConfig(ByVal _idConfig As Integer) As GenericItem
        ' Same three-table join as the list query, with a different filter and no ORDER BY.
        Sql = "SELECT * FROM " & m_NomTable1
        Sql = Sql & " INNER JOIN " & m_NomTable2 & " ON " & m_NomTable2 & ".`ID_ITEM` = " & m_NomTable1 & ".`ID_ITEM` "
        Sql = Sql & " INNER JOIN " & m_NomTable3 & " ON " & m_NomTable3 & ".`ID_ITEM` = " & m_NomTable1 & ".`ID_ITEM` "
        ' _idConfig is an Integer, so it is written into the text as plain digits; for example, 42
        ' gives "AND `item`.`ID_CONFIG` = 42". With no ORDER BY, when two group 1 items share a
        ' config, which one is read last, and so returned, is not fixed.
        Sql = Sql & " AND " & m_NomTable2 & ".`ID_CONFIG` = " & _idConfig
        ' The enum value is concatenated as its number, so the text ends with "`ID_GROUP` = 1",
        ' matching the group filter of the list query.
        Sql = Sql & " AND " & m_NomTable2 & ".`ID_GROUP` = " & ItemGroupTypeEnum.Generic

        ' Replaced by the result of CreateSingleObjGenericItem. That result is never Nothing, even
        ' with no matching row.
        Dim ItemObj As New GenericItem

        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            ' The reader is consumed before Finally closes the connection. Reading it after
            ' FermeConnection would fail.
            dr = ExecuteSelectRequete(cmd)

            ' A caller cannot test for "not found" with Is Nothing. An unpopulated object comes
            ' back instead, and its IdItem keeps whatever default a new GenericItem has.
            ItemObj = CreateSingleObjGenericItem(dr)

            CloseDataReader(dr)

            Return ItemObj

        Catch ex As MySqlException
            ' Only MySqlException is wrapped here. A mapping error, such as a NULL in
            ' ORDRE_AFFICHAGE, reaches the caller with its own type.
            Throw New Exception("Error getGenericItemByIdConfig to Database: " & ex.Message)
        Finally
            ' Closes the connection opened at the start of this method.
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Looks up a group 1 item by its id. When no row matches, an unpopulated GenericItem is
    ''' returned, not Nothing.
    ''' </summary>
    Public Shared Function GetGenericItemByIdItem(ByVal _idItem As Integer) As GenericItem
        ' Same join as the other lookups, filtered by item id instead of config id.
        Sql = "SELECT * FROM " & m_NomTable1
        Sql = Sql & " INNER JOIN " & m_NomTable2 & " ON " & m_NomTable2 & ".`ID_ITEM` = " & m_NomTable1 & ".`ID_ITEM` "
        Sql = Sql & " INNER JOIN " & m_NomTable3 & " ON " & m_NomTable3 & ".`ID_ITEM` = " & m_NomTable1 & ".`ID_ITEM` "
        ' The item id is matched in the item table. The joins make the generic_item and
        ' tarif_base_item ids equal to it, so every returned row belongs to this item. Several
        ' rows arise only from duplicate detail or tarif rows.
        Sql = Sql & " AND " & m_NomTable2 & ".`ID_ITEM` = " & _idItem
        ' An existing item of another group yields no row, so the result is the unpopulated
        ' object, just as for an unknown id.
        Sql = Sql & " AND " & m_NomTable2 & ".`ID_GROUP` = " & ItemGroupTypeEnum.Generic

        Dim ItemObj As New GenericItem

        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            dr = ExecuteSelectRequete(cmd)

            ' If several joined rows come back, the object holds the fields of the last one read.
            ItemObj = CreateSingleObjGenericItem(dr)

            CloseDataReader(dr)

            Return ItemObj

        Catch ex As MySqlException
            ' The caller receives a plain Exception with this prefix followed by the MySQL
            ' message.
            Throw New Exception("Error getGenericItemByIdItem to Database: " & ex.Message)
        Finally
            ' Closes this method's connection on every path.
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Maps every row of the reader to a GenericItem in reader order, so the caller's ORDER BY is
    ''' kept. A Nothing reader or a result with no rows gives an empty list. Any exception during
    ''' mapping throws away the items already read and is passed on to the caller.
    ''' </summary>
    Private Shared Function CreateListObjGenericItem(ByVal _dr As MySqlDataReader) As GenericItemList
        ' The Try exists only to catch and rethrow. Removing it would not change what callers see.
        Try
            ' Starts empty, so a reader with no rows yields a list with zero items.
            Dim value As New GenericItemList

            ' A Nothing reader skips the loop entirely and returns the empty list.
            If (Not (_dr Is Nothing)) Then
                ' Read moves to the next joined row and returns False after the last one, which
                ' ends the loop.
                While (_dr.Read())
                    ' A fresh object for each row keeps list entries independent. Later code
                    ' writes into itemObj.TarifBaseItem without creating it, so it relies on a new
                    ' GenericItem already holding that object.
                    Dim itemObj As New GenericItem

                    ' ID_ITEM exists in all three joined tables. The join conditions make every
                    ' copy equal, so reading it by name gives the same number whichever copy the
                    ' reader matches.
                    itemObj.IdItem = _dr.GetInt32("ID_ITEM")

                    ' Both ids are taken only when both are positive. If either is zero or
                    ' negative, both are set to 0, so a half-valid pair never reaches the object.
                    ' The queries here all require ID_GROUP = 1, so in practice the outcome turns
                    ' on ID_ACTIVITE. A NULL in either column makes GetInt16 throw, and the method
                    ' ends in its Catch. With And, both sides are always evaluated.
                    If _dr.GetInt16("ID_ACTIVITE") > 0 And _dr.GetInt16("ID_GROUP") > 0 Then
                        ' The column is read again rather than kept from the test. Each read
                        ' returns the same value for the current row.
                        itemObj.IdActiviteType = _dr.GetInt16("ID_ACTIVITE")
                        itemObj.IdItemGroup = _dr.GetInt16("ID_GROUP")
                    Else
                        itemObj.IdActiviteType = 0
                        itemObj.IdItemGroup = 0
                    End If

                    ' The indexer returns the DBNull.Value singleton for a SQL NULL, so this
                    ' reference test decides between the typed read and the default. The same
                    ' two-step pattern repeats for each nullable column below.
                    If _dr("LIBELLE") IsNot DBNull.Value Then
                        itemObj.Libelle = _dr.GetString("LIBELLE")
                    Else
                        ' Nothing rather than String.Empty, so callers must null-check Libelle
                        ' before string operations.
                        itemObj.Libelle = Nothing
                    End If

                    ' REFERENCE follows the same rule as LIBELLE: NULL becomes Nothing.
                    If _dr("REFERENCE") IsNot DBNull.Value Then
                        itemObj.Reference = _dr.GetString("REFERENCE")
                    Else
                        itemObj.Reference = Nothing
                    End If

                    ' IMMATRICULATION also becomes Nothing when NULL.
                    If _dr("IMMATRICULATION") IsNot DBNull.Value Then
                        itemObj.Immatriculation = _dr.GetString("IMMATRICULATION")
                    Else
                        itemObj.Immatriculation = Nothing
                    End If

                    ' The eight label columns are read in order 1 to 8. Each one becomes Nothing
                    ' when NULL, and that Nothing is what InsertDetail and UpdateDetail later pass
                    ' back as a parameter value.
                    If _dr("CHAMP1_LIBELLE") IsNot DBNull.Value Then
                        itemObj.Champ1Libelle = _dr.GetString("CHAMP1_LIBELLE")
                    Else
                        itemObj.Champ1Libelle = Nothing
                    End If

                    ' Second label. The column name and the property name differ only in case and
                    ' underscores.
                    If _dr("CHAMP2_LIBELLE") IsNot DBNull.Value Then
                        itemObj.Champ2Libelle = _dr.GetString("CHAMP2_LIBELLE")
                    Else
                        itemObj.Champ2Libelle = Nothing
                    End If

                    If _dr("CHAMP3_LIBELLE") IsNot DBNull.Value Then
                        itemObj.Champ3Libelle = _dr.GetString("CHAMP3_LIBELLE")
                    Else
                        itemObj.Champ3Libelle = Nothing
                    End If

                    If _dr("CHAMP4_LIBELLE") IsNot DBNull.Value Then
                        itemObj.Champ4Libelle = _dr.GetString("CHAMP4_LIBELLE")
                    Else
                        itemObj.Champ4Libelle = Nothing
                    End If

                    If _dr("CHAMP5_LIBELLE") IsNot DBNull.Value Then
                        itemObj.Champ5Libelle = _dr.GetString("CHAMP5_LIBELLE")
                    Else
                        itemObj.Champ5Libelle = Nothing
                    End If

                    If _dr("CHAMP6_LIBELLE") IsNot DBNull.Value Then
                        itemObj.Champ6Libelle = _dr.GetString("CHAMP6_LIBELLE")
                    Else
                        itemObj.Champ6Libelle = Nothing
                    End If

                    If _dr("CHAMP7_LIBELLE") IsNot DBNull.Value Then
                        itemObj.Champ7Libelle = _dr.GetString("CHAMP7_LIBELLE")
                    Else
                        itemObj.Champ7Libelle = Nothing
                    End If

                    If _dr("CHAMP8_LIBELLE") IsNot DBNull.Value Then
                        itemObj.Champ8Libelle = _dr.GetString("CHAMP8_LIBELLE")
                    Else
                        itemObj.Champ8Libelle = Nothing
                    End If

                    ' The eight value columns follow the eight labels. ChampNValue is paired with
                    ' ChampNLibelle by the shared number N.
                    If _dr("CHAMP1_VALUE") IsNot DBNull.Value Then
                        itemObj.Champ1Value = _dr.GetString("CHAMP1_VALUE")
                    Else
                        itemObj.Champ1Value = Nothing
                    End If

                    ' Second value, read the same way as the first.
                    If _dr("CHAMP2_VALUE") IsNot DBNull.Value Then
                        itemObj.Champ2Value = _dr.GetString("CHAMP2_VALUE")
                    Else
                        itemObj.Champ2Value = Nothing
                    End If

                    If _dr("CHAMP3_VALUE") IsNot DBNull.Value Then
                        itemObj.Champ3Value = _dr.GetString("CHAMP3_VALUE")
                    Else
                        itemObj.Champ3Value = Nothing
                    End If

                    If _dr("CHAMP4_VALUE") IsNot DBNull.Value Then
                        itemObj.Champ4Value = _dr.GetString("CHAMP4_VALUE")
                    Else
                        itemObj.Champ4Value = Nothing
                    End If

                    If _dr("CHAMP5_VALUE") IsNot DBNull.Value Then
                        itemObj.Champ5Value = _dr.GetString("CHAMP5_VALUE")
                    Else
                        itemObj.Champ5Value = Nothing
                    End If

                    If _dr("CHAMP6_VALUE") IsNot DBNull.Value Then
                        itemObj.Champ6Value = _dr.GetString("CHAMP6_VALUE")
                    Else
                        itemObj.Champ6Value = Nothing
                    End If

                    If _dr("CHAMP7_VALUE") IsNot DBNull.Value Then
                        itemObj.Champ7Value = _dr.GetString("CHAMP7_VALUE")
                    Else
                        itemObj.Champ7Value = Nothing
                    End If

                    If _dr("CHAMP8_VALUE") IsNot DBNull.Value Then
                        itemObj.Champ8Value = _dr.GetString("CHAMP8_VALUE")
                    Else
                        itemObj.Champ8Value = Nothing
                    End If

                    ' A NULL ETAT_LOC and a stored false both give False, so the object cannot
                    ' tell them apart.
                    If _dr("ETAT_LOC") IsNot DBNull.Value Then
                        itemObj.EtatLocation = _dr.GetBoolean("ETAT_LOC")
                    Else
                        itemObj.EtatLocation = False
                    End If

                    ' REMARQUE is a nullable text like the labels and becomes Nothing when NULL.
                    If _dr("REMARQUE") IsNot DBNull.Value Then
                        itemObj.Remarque = _dr.GetString("REMARQUE")
                    Else
                        itemObj.Remarque = Nothing
                    End If

                    ' ORDRE_AFFICHAGE and STOCK_ALLOW_NEGATIF are read with no NULL check. A NULL
                    ' in either one throws, and the Catch passes it on for the whole list.
                    itemObj.OrdreAffichage = _dr.GetInt32("ORDRE_AFFICHAGE")

                    ' The label, value and remark fields above become Nothing when NULL. The image
                    ' path and both descriptions become String.Empty instead, so callers can use
                    ' them without a null check.
                    If _dr("PATH_IMG") IsNot DBNull.Value Then
                        ' The image path defaults to String.Empty, unlike the labels above.
                        itemObj.PathImageItem = _dr.GetString("PATH_IMG")
                    Else
                        itemObj.PathImageItem = String.Empty
                    End If

                    ' Short description: NULL becomes String.Empty.
                    If _dr("DESCRIPTION_COURTE") IsNot DBNull.Value Then
                        itemObj.DescriptionCourte = _dr.GetString("DESCRIPTION_COURTE")
                    Else
                        itemObj.DescriptionCourte = String.Empty
                    End If

                    ' Long description: NULL becomes String.Empty.
                    If _dr("DESCRIPTION_LONGUE") IsNot DBNull.Value Then
                        itemObj.DescriptionLongue = _dr.GetString("DESCRIPTION_LONGUE")
                    Else
                        itemObj.DescriptionLongue = String.Empty
                    End If

                    ' A NULL stock becomes 0, the same as a real stock of zero.
                    If _dr("STOCK_QTY") IsNot DBNull.Value Then
                        itemObj.StockQty = _dr.GetDecimal("STOCK_QTY")
                    Else
                        itemObj.StockQty = 0
                    End If

                    ' No DBNull test here. The value must be non-NULL, or the row cannot be
                    ' mapped.
                    itemObj.StockAllowNegatif = _dr.GetBoolean("STOCK_ALLOW_NEGATIF")

                    ' The inner join on tarif_base_item drops items that have no tarif row, so
                    ' every row read here has a tarif id to take.
                    itemObj.TarifBaseItem.IdTarifsBaseItem = _dr.GetInt32("ID_TARIF_BASE")
                    ' Set from the same ID_ITEM as itemObj.IdItem, so the item id and the tarif's
                    ' item id always match on a mapped object.
                    itemObj.TarifBaseItem.IdItem = _dr.GetInt32("ID_ITEM")

                    ' A missing price becomes 0, so a price of 0 stands both for an unset price
                    ' and for a real zero. The same 13 durations, from half an hour to a year,
                    ' repeat for tiers A, B and C, giving 39 prices in all.
                    If _dr("TARIF_DEMI_H_A") IsNot DBNull.Value Then
                        ' Column and property names differ. For example, TARIF_DEMI_H_A maps to
                        ' Tarif_DemiH_A and TARIF_WE_A maps to Tarif_Weekend_A, so a search by
                        ' column name will not find the property.
                        itemObj.TarifBaseItem.Tarif_DemiH_A = _dr.GetDecimal("TARIF_DEMI_H_A")
                    Else
                        itemObj.TarifBaseItem.Tarif_DemiH_A = 0
                    End If

                    ' One hour price, tier A.
                    If _dr("TARIF_1H_A") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_1H_A = _dr.GetDecimal("TARIF_1H_A")
                    Else
                        itemObj.TarifBaseItem.Tarif_1H_A = 0
                    End If

                    If _dr("TARIF_DEMI_J_A") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_DemiJ_A = _dr.GetDecimal("TARIF_DEMI_J_A")
                    Else
                        itemObj.TarifBaseItem.Tarif_DemiJ_A = 0
                    End If

                    ' One day price, tier A. The next four blocks cover 2 to 5 days.
                    If _dr("TARIF_1J_A") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_1J_A = _dr.GetDecimal("TARIF_1J_A")
                    Else
                        itemObj.TarifBaseItem.Tarif_1J_A = 0
                    End If

                    If _dr("TARIF_2J_A") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_2J_A = _dr.GetDecimal("TARIF_2J_A")
                    Else
                        itemObj.TarifBaseItem.Tarif_2J_A = 0
                    End If

                    If _dr("TARIF_3J_A") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_3J_A = _dr.GetDecimal("TARIF_3J_A")
                    Else
                        itemObj.TarifBaseItem.Tarif_3J_A = 0
                    End If

                    If _dr("TARIF_4J_A") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_4J_A = _dr.GetDecimal("TARIF_4J_A")
                    Else
                        itemObj.TarifBaseItem.Tarif_4J_A = 0
                    End If

                    If _dr("TARIF_5J_A") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_5J_A = _dr.GetDecimal("TARIF_5J_A")
                    Else
                        itemObj.TarifBaseItem.Tarif_5J_A = 0
                    End If

                    ' Weekend price, tier A, read from TARIF_WE_A.
                    If _dr("TARIF_WE_A") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_Weekend_A = _dr.GetDecimal("TARIF_WE_A")
                    Else
                        itemObj.TarifBaseItem.Tarif_Weekend_A = 0
                    End If

                    ' Week price, tier A.
                    If _dr("TARIF_SEMAINE_A") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_Semaine_A = _dr.GetDecimal("TARIF_SEMAINE_A")
                    Else
                        itemObj.TarifBaseItem.Tarif_Semaine_A = 0
                    End If

                    ' Month price, tier A. The next two blocks cover the quarter and the year.
                    If _dr("TARIF_MOIS_A") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_Mois_A = _dr.GetDecimal("TARIF_MOIS_A")
                    Else
                        itemObj.TarifBaseItem.Tarif_Mois_A = 0
                    End If

                    If _dr("TARIF_TRIMESTRE_A") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_Trimestre_A = _dr.GetDecimal("TARIF_TRIMESTRE_A")
                    Else
                        itemObj.TarifBaseItem.Tarif_Trimestre_A = 0
                    End If

                    If _dr("TARIF_ANNEE_A") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_Annee_A = _dr.GetDecimal("TARIF_ANNEE_A")
                    Else
                        itemObj.TarifBaseItem.Tarif_Annee_A = 0
                    End If

                    ' Tier B starts here and repeats the 13 tier A durations in the same order.
                    If _dr("TARIF_DEMI_H_B") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_DemiH_B = _dr.GetDecimal("TARIF_DEMI_H_B")
                    Else
                        itemObj.TarifBaseItem.Tarif_DemiH_B = 0
                    End If

                    If _dr("TARIF_1H_B") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_1H_B = _dr.GetDecimal("TARIF_1H_B")
                    Else
                        itemObj.TarifBaseItem.Tarif_1H_B = 0
                    End If

                    If _dr("TARIF_DEMI_J_B") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_DemiJ_B = _dr.GetDecimal("TARIF_DEMI_J_B")
                    Else
                        itemObj.TarifBaseItem.Tarif_DemiJ_B = 0
                    End If

                    If _dr("TARIF_1J_B") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_1J_B = _dr.GetDecimal("TARIF_1J_B")
                    Else
                        itemObj.TarifBaseItem.Tarif_1J_B = 0
                    End If

                    If _dr("TARIF_2J_B") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_2J_B = _dr.GetDecimal("TARIF_2J_B")
                    Else
                        itemObj.TarifBaseItem.Tarif_2J_B = 0
                    End If

                    If _dr("TARIF_3J_B") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_3J_B = _dr.GetDecimal("TARIF_3J_B")
                    Else
                        itemObj.TarifBaseItem.Tarif_3J_B = 0
                    End If

                    If _dr("TARIF_4J_B") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_4J_B = _dr.GetDecimal("TARIF_4J_B")
                    Else
                        itemObj.TarifBaseItem.Tarif_4J_B = 0
                    End If

                    If _dr("TARIF_5J_B") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_5J_B = _dr.GetDecimal("TARIF_5J_B")
                    Else
                        itemObj.TarifBaseItem.Tarif_5J_B = 0
                    End If

                    If _dr("TARIF_WE_B") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_Weekend_B = _dr.GetDecimal("TARIF_WE_B")
                    Else
                        itemObj.TarifBaseItem.Tarif_Weekend_B = 0
                    End If

                    If _dr("TARIF_SEMAINE_B") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_Semaine_B = _dr.GetDecimal("TARIF_SEMAINE_B")
                    Else
                        itemObj.TarifBaseItem.Tarif_Semaine_B = 0
                    End If

                    If _dr("TARIF_MOIS_B") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_Mois_B = _dr.GetDecimal("TARIF_MOIS_B")
                    Else
                        itemObj.TarifBaseItem.Tarif_Mois_B = 0
                    End If

                    If _dr("TARIF_TRIMESTRE_B") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_Trimestre_B = _dr.GetDecimal("TARIF_TRIMESTRE_B")
                    Else
                        itemObj.TarifBaseItem.Tarif_Trimestre_B = 0
                    End If

                    If _dr("TARIF_ANNEE_B") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_Annee_B = _dr.GetDecimal("TARIF_ANNEE_B")
                    Else
                        itemObj.TarifBaseItem.Tarif_Annee_B = 0
                    End If

                    ' Tier C starts here, again with the same 13 durations.
                    If _dr("TARIF_DEMI_H_C") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_DemiH_C = _dr.GetDecimal("TARIF_DEMI_H_C")
                    Else
                        itemObj.TarifBaseItem.Tarif_DemiH_C = 0
                    End If

                    If _dr("TARIF_1H_C") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_1H_C = _dr.GetDecimal("TARIF_1H_C")
                    Else
                        itemObj.TarifBaseItem.Tarif_1H_C = 0
                    End If

                    If _dr("TARIF_DEMI_J_C") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_DemiJ_C = _dr.GetDecimal("TARIF_DEMI_J_C")
                    Else
                        itemObj.TarifBaseItem.Tarif_DemiJ_C = 0
                    End If

                    If _dr("TARIF_1J_C") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_1J_C = _dr.GetDecimal("TARIF_1J_C")
                    Else
                        itemObj.TarifBaseItem.Tarif_1J_C = 0
                    End If

                    If _dr("TARIF_2J_C") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_2J_C = _dr.GetDecimal("TARIF_2J_C")
                    Else
                        itemObj.TarifBaseItem.Tarif_2J_C = 0
                    End If

                    If _dr("TARIF_3J_C") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_3J_C = _dr.GetDecimal("TARIF_3J_C")
                    Else
                        itemObj.TarifBaseItem.Tarif_3J_C = 0
                    End If

                    If _dr("TARIF_4J_C") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_4J_C = _dr.GetDecimal("TARIF_4J_C")
                    Else
                        itemObj.TarifBaseItem.Tarif_4J_C = 0
                    End If

                    If _dr("TARIF_5J_C") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_5J_C = _dr.GetDecimal("TARIF_5J_C")
                    Else
                        itemObj.TarifBaseItem.Tarif_5J_C = 0
                    End If

                    If _dr("TARIF_WE_C") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_Weekend_C = _dr.GetDecimal("TARIF_WE_C")
                    Else
                        itemObj.TarifBaseItem.Tarif_Weekend_C = 0
                    End If

                    If _dr("TARIF_SEMAINE_C") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_Semaine_C = _dr.GetDecimal("TARIF_SEMAINE_C")
                    Else
                        itemObj.TarifBaseItem.Tarif_Semaine_C = 0
                    End If

                    If _dr("TARIF_MOIS_C") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_Mois_C = _dr.GetDecimal("TARIF_MOIS_C")
                    Else
                        itemObj.TarifBaseItem.Tarif_Mois_C = 0
                    End If

                    If _dr("TARIF_TRIMESTRE_C") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_Trimestre_C = _dr.GetDecimal("TARIF_TRIMESTRE_C")
                    Else
                        itemObj.TarifBaseItem.Tarif_Trimestre_C = 0
                    End If

                    If _dr("TARIF_ANNEE_C") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.Tarif_Annee_C = _dr.GetDecimal("TARIF_ANNEE_C")
                    Else
                        itemObj.TarifBaseItem.Tarif_Annee_C = 0
                    End If

                    ' The four long-term lease terms are the first rent, the following rents, the
                    ' number of rents and the purchase option. Each one becomes 0 when NULL.
                    If _dr("LLD_LOYER_1") IsNot DBNull.Value Then
                        ' First rent. NULL becomes 0.
                        itemObj.TarifBaseItem.LLD_1erLoyer = _dr.GetDecimal("LLD_LOYER_1")
                    Else
                        itemObj.TarifBaseItem.LLD_1erLoyer = 0
                    End If

                    ' Following rents. NULL becomes 0.
                    If _dr("LLD_LOYER_SUIVANT") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.LLD_LoyerSuivant = _dr.GetDecimal("LLD_LOYER_SUIVANT")
                    Else
                        itemObj.TarifBaseItem.LLD_LoyerSuivant = 0
                    End If

                    If _dr("LLD_NB_LOYER") IsNot DBNull.Value Then
                        ' LLD_NB_LOYER is stored as a decimal but kept as an Int16.
                        ' Convert.ToInt16 rounds to the nearest whole number and sends halves to
                        ' the even neighbour, so 12.5 becomes 12 and 13.5 becomes 14. A value
                        ' outside -32768..32767 raises OverflowException, and the outer Catch then
                        ' passes it on for the whole list.
                        itemObj.TarifBaseItem.LLD_NbLoyer = Convert.ToInt16(_dr.GetDecimal("LLD_NB_LOYER"))
                    Else
                        itemObj.TarifBaseItem.LLD_NbLoyer = 0
                    End If

                    ' Purchase option amount. NULL becomes 0.
                    If _dr("LLD_OPTION_ACHAT") IsNot DBNull.Value Then
                        itemObj.TarifBaseItem.LLD_OptionAchat = _dr.GetDecimal("LLD_OPTION_ACHAT")
                    Else
                        itemObj.TarifBaseItem.LLD_OptionAchat = 0
                    End If

                    ' The item is added only after every column has been read. A row that throws
                    ' partway is never added, and the whole list is then discarded by the rethrow.
                    value.Add(itemObj)

                End While
            End If

            ' Holds one entry per row read, in reader order.
            Return value

        Catch ex As Exception

            ' Throw with no operand rethrows the same exception object with its original stack
            ' trace intact.
            Throw

        End Try

    End Function

    ''' <summary>
    ''' Fills a single GenericItem from the reader. Each row read overwrites the same object, so
    ''' when several rows match, the last one wins. With no rows, or a Nothing reader, an
    ''' unpopulated GenericItem comes back rather than Nothing. Any exception while mapping, such as
    ''' a NULL in a column read without a check, is passed on to the caller.
    ''' </summary>
    Private Shared Function CreateSingleObjGenericItem(ByVal _dr As MySqlDataReader) As GenericItem
        ' As in the list mapping, the Try only rethrows.
        Try
            ' Created once, outside the loop. Every row read writes into this same object, so it
            ' ends with the fields of the last row.
            Dim value As New GenericItem

            ' A Nothing reader skips the loop and returns the unpopulated object.
            If (Not (_dr Is Nothing)) Then
                ' When rows A then B are read, B's pass assigns every field again, either a value
                ' or its NULL default, so nothing from A survives.
                While (_dr.Read())
                    ' ID_ITEM is read by name, as in the list mapping. Each of the three joined
                    ' tables has this column.
                    value.IdItem = _dr.GetInt32("ID_ITEM")

                    ' Same pairing rule as in the list mapping: either both ids are kept or both
                    ' become 0.
                    If _dr.GetInt16("ID_ACTIVITE") > 0 And _dr.GetInt16("ID_GROUP") > 0 Then
                        ' The column is read again instead of reusing the value from the test.
                        value.IdActiviteType = _dr.GetInt16("ID_ACTIVITE")
                        value.IdItemGroup = _dr.GetInt16("ID_GROUP")
                    Else
                        value.IdActiviteType = 0
                        value.IdItemGroup = 0
                    End If

                    ' From here on, the NULL handling matches the list mapping field for field, so
                    ' both methods have to be changed together.
                    If _dr("LIBELLE") IsNot DBNull.Value Then
                        value.Libelle = _dr.GetString("LIBELLE")
                    Else
                        value.Libelle = Nothing
                    End If

                    If _dr("REFERENCE") IsNot DBNull.Value Then
                        value.Reference = _dr.GetString("REFERENCE")
                    Else
                        value.Reference = Nothing
                    End If

                    If _dr("IMMATRICULATION") IsNot DBNull.Value Then
                        value.Immatriculation = _dr.GetString("IMMATRICULATION")
                    Else
                        value.Immatriculation = Nothing
                    End If

                    ' The eight labels become Nothing when NULL, as in the list mapping.
                    If _dr("CHAMP1_LIBELLE") IsNot DBNull.Value Then
                        value.Champ1Libelle = _dr.GetString("CHAMP1_LIBELLE")
                    Else
                        value.Champ1Libelle = Nothing
                    End If

                    If _dr("CHAMP2_LIBELLE") IsNot DBNull.Value Then
                        value.Champ2Libelle = _dr.GetString("CHAMP2_LIBELLE")
                    Else
                        value.Champ2Libelle = Nothing
                    End If

                    If _dr("CHAMP3_LIBELLE") IsNot DBNull.Value Then
                        value.Champ3Libelle = _dr.GetString("CHAMP3_LIBELLE")
                    Else
                        value.Champ3Libelle = Nothing
                    End If

                    If _dr("CHAMP4_LIBELLE") IsNot DBNull.Value Then
                        value.Champ4Libelle = _dr.GetString("CHAMP4_LIBELLE")
                    Else
                        value.Champ4Libelle = Nothing
                    End If

                    If _dr("CHAMP5_LIBELLE") IsNot DBNull.Value Then
                        value.Champ5Libelle = _dr.GetString("CHAMP5_LIBELLE")
                    Else
                        value.Champ5Libelle = Nothing
                    End If

                    If _dr("CHAMP6_LIBELLE") IsNot DBNull.Value Then
                        value.Champ6Libelle = _dr.GetString("CHAMP6_LIBELLE")
                    Else
                        value.Champ6Libelle = Nothing
                    End If

                    If _dr("CHAMP7_LIBELLE") IsNot DBNull.Value Then
                        value.Champ7Libelle = _dr.GetString("CHAMP7_LIBELLE")
                    Else
                        value.Champ7Libelle = Nothing
                    End If

                    If _dr("CHAMP8_LIBELLE") IsNot DBNull.Value Then
                        value.Champ8Libelle = _dr.GetString("CHAMP8_LIBELLE")
                    Else
                        value.Champ8Libelle = Nothing
                    End If

                    ' The eight values follow the same rule as the labels.
                    If _dr("CHAMP1_VALUE") IsNot DBNull.Value Then
                        value.Champ1Value = _dr.GetString("CHAMP1_VALUE")
                    Else
                        value.Champ1Value = Nothing
                    End If

                    If _dr("CHAMP2_VALUE") IsNot DBNull.Value Then
                        value.Champ2Value = _dr.GetString("CHAMP2_VALUE")
                    Else
                        value.Champ2Value = Nothing
                    End If

                    If _dr("CHAMP3_VALUE") IsNot DBNull.Value Then
                        value.Champ3Value = _dr.GetString("CHAMP3_VALUE")
                    Else
                        value.Champ3Value = Nothing
                    End If

                    If _dr("CHAMP4_VALUE") IsNot DBNull.Value Then
                        value.Champ4Value = _dr.GetString("CHAMP4_VALUE")
                    Else
                        value.Champ4Value = Nothing
                    End If

                    If _dr("CHAMP5_VALUE") IsNot DBNull.Value Then
                        value.Champ5Value = _dr.GetString("CHAMP5_VALUE")
                    Else
                        value.Champ5Value = Nothing
                    End If

                    If _dr("CHAMP6_VALUE") IsNot DBNull.Value Then
                        value.Champ6Value = _dr.GetString("CHAMP6_VALUE")
                    Else
                        value.Champ6Value = Nothing
                    End If

                    If _dr("CHAMP7_VALUE") IsNot DBNull.Value Then
                        value.Champ7Value = _dr.GetString("CHAMP7_VALUE")
                    Else
                        value.Champ7Value = Nothing
                    End If

                    If _dr("CHAMP8_VALUE") IsNot DBNull.Value Then
                        value.Champ8Value = _dr.GetString("CHAMP8_VALUE")
                    Else
                        value.Champ8Value = Nothing
                    End If

                    ' A NULL ETAT_LOC gives False.
                    If _dr("ETAT_LOC") IsNot DBNull.Value Then
                        value.EtatLocation = _dr.GetBoolean("ETAT_LOC")
                    Else
                        value.EtatLocation = False
                    End If

                    If _dr("REMARQUE") IsNot DBNull.Value Then
                        value.Remarque = _dr.GetString("REMARQUE")
                    Else
                        value.Remarque = Nothing
                    End If

                    ' ORDRE_AFFICHAGE and STOCK_ALLOW_NEGATIF have no NULL check. A NULL in either
                    ' one makes this method throw.
                    value.OrdreAffichage = _dr.GetInt32("ORDRE_AFFICHAGE")

                    ' The image path and both descriptions default to String.Empty, not Nothing.
                    If _dr("PATH_IMG") IsNot DBNull.Value Then
                        value.PathImageItem = _dr.GetString("PATH_IMG")
                    Else
                        value.PathImageItem = String.Empty
                    End If

                    If _dr("DESCRIPTION_COURTE") IsNot DBNull.Value Then
                        value.DescriptionCourte = _dr.GetString("DESCRIPTION_COURTE")
                    Else
                        value.DescriptionCourte = String.Empty
                    End If

                    If _dr("DESCRIPTION_LONGUE") IsNot DBNull.Value Then
                        value.DescriptionLongue = _dr.GetString("DESCRIPTION_LONGUE")
                    Else
                        value.DescriptionLongue = String.Empty
                    End If

                    ' A NULL stock quantity becomes 0.
                    If _dr("STOCK_QTY") IsNot DBNull.Value Then
                        value.StockQty = _dr.GetDecimal("STOCK_QTY")
                    Else
                        value.StockQty = 0
                    End If

                    ' Read without a NULL test. A NULL here ends the whole method with an
                    ' exception.
                    value.StockAllowNegatif = _dr.GetBoolean("STOCK_ALLOW_NEGATIF")


                    ' The tarif id is taken straight from the joined row. It is what
                    ' UpdateTarifBase and DeleteTarifBase later test for a positive value.
                    value.TarifBaseItem.IdTarifsBaseItem = _dr.GetInt32("ID_TARIF_BASE")
                    ' The tarif's item id is set from the same column as value.IdItem.
                    value.TarifBaseItem.IdItem = _dr.GetInt32("ID_ITEM")

                    ' The 39 tarif prices below use the same column-to-property mapping and the
                    ' same NULL-to-0 rule as the list mapping.
                    If _dr("TARIF_DEMI_H_A") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_DemiH_A = _dr.GetDecimal("TARIF_DEMI_H_A")
                    Else
                        value.TarifBaseItem.Tarif_DemiH_A = 0
                    End If

                    If _dr("TARIF_1H_A") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_1H_A = _dr.GetDecimal("TARIF_1H_A")
                    Else
                        value.TarifBaseItem.Tarif_1H_A = 0
                    End If

                    If _dr("TARIF_DEMI_J_A") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_DemiJ_A = _dr.GetDecimal("TARIF_DEMI_J_A")
                    Else
                        value.TarifBaseItem.Tarif_DemiJ_A = 0
                    End If

                    If _dr("TARIF_1J_A") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_1J_A = _dr.GetDecimal("TARIF_1J_A")
                    Else
                        value.TarifBaseItem.Tarif_1J_A = 0
                    End If

                    If _dr("TARIF_2J_A") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_2J_A = _dr.GetDecimal("TARIF_2J_A")
                    Else
                        value.TarifBaseItem.Tarif_2J_A = 0
                    End If

                    If _dr("TARIF_3J_A") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_3J_A = _dr.GetDecimal("TARIF_3J_A")
                    Else
                        value.TarifBaseItem.Tarif_3J_A = 0
                    End If

                    If _dr("TARIF_4J_A") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_4J_A = _dr.GetDecimal("TARIF_4J_A")
                    Else
                        value.TarifBaseItem.Tarif_4J_A = 0
                    End If

                    If _dr("TARIF_5J_A") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_5J_A = _dr.GetDecimal("TARIF_5J_A")
                    Else
                        value.TarifBaseItem.Tarif_5J_A = 0
                    End If

                    If _dr("TARIF_WE_A") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_Weekend_A = _dr.GetDecimal("TARIF_WE_A")
                    Else
                        value.TarifBaseItem.Tarif_Weekend_A = 0
                    End If

                    If _dr("TARIF_SEMAINE_A") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_Semaine_A = _dr.GetDecimal("TARIF_SEMAINE_A")
                    Else
                        value.TarifBaseItem.Tarif_Semaine_A = 0
                    End If

                    If _dr("TARIF_MOIS_A") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_Mois_A = _dr.GetDecimal("TARIF_MOIS_A")
                    Else
                        value.TarifBaseItem.Tarif_Mois_A = 0
                    End If

                    If _dr("TARIF_TRIMESTRE_A") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_Trimestre_A = _dr.GetDecimal("TARIF_TRIMESTRE_A")
                    Else
                        value.TarifBaseItem.Tarif_Trimestre_A = 0
                    End If

                    If _dr("TARIF_ANNEE_A") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_Annee_A = _dr.GetDecimal("TARIF_ANNEE_A")
                    Else
                        value.TarifBaseItem.Tarif_Annee_A = 0
                    End If

                    ' Tier B, 13 durations.
                    If _dr("TARIF_DEMI_H_B") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_DemiH_B = _dr.GetDecimal("TARIF_DEMI_H_B")
                    Else
                        value.TarifBaseItem.Tarif_DemiH_B = 0
                    End If

                    If _dr("TARIF_1H_B") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_1H_B = _dr.GetDecimal("TARIF_1H_B")
                    Else
                        value.TarifBaseItem.Tarif_1H_B = 0
                    End If

                    If _dr("TARIF_DEMI_J_B") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_DemiJ_B = _dr.GetDecimal("TARIF_DEMI_J_B")
                    Else
                        value.TarifBaseItem.Tarif_DemiJ_B = 0
                    End If

                    If _dr("TARIF_1J_B") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_1J_B = _dr.GetDecimal("TARIF_1J_B")
                    Else
                        value.TarifBaseItem.Tarif_1J_B = 0
                    End If

                    If _dr("TARIF_2J_B") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_2J_B = _dr.GetDecimal("TARIF_2J_B")
                    Else
                        value.TarifBaseItem.Tarif_2J_B = 0
                    End If

                    If _dr("TARIF_3J_B") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_3J_B = _dr.GetDecimal("TARIF_3J_B")
                    Else
                        value.TarifBaseItem.Tarif_3J_B = 0
                    End If

                    If _dr("TARIF_4J_B") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_4J_B = _dr.GetDecimal("TARIF_4J_B")
                    Else
                        value.TarifBaseItem.Tarif_4J_B = 0
                    End If

                    If _dr("TARIF_5J_B") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_5J_B = _dr.GetDecimal("TARIF_5J_B")
                    Else
                        value.TarifBaseItem.Tarif_5J_B = 0
                    End If

                    If _dr("TARIF_WE_B") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_Weekend_B = _dr.GetDecimal("TARIF_WE_B")
                    Else
                        value.TarifBaseItem.Tarif_Weekend_B = 0
                    End If

                    If _dr("TARIF_SEMAINE_B") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_Semaine_B = _dr.GetDecimal("TARIF_SEMAINE_B")
                    Else
                        value.TarifBaseItem.Tarif_Semaine_B = 0
                    End If

                    If _dr("TARIF_MOIS_B") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_Mois_B = _dr.GetDecimal("TARIF_MOIS_B")
                    Else
                        value.TarifBaseItem.Tarif_Mois_B = 0
                    End If

                    If _dr("TARIF_TRIMESTRE_B") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_Trimestre_B = _dr.GetDecimal("TARIF_TRIMESTRE_B")
                    Else
                        value.TarifBaseItem.Tarif_Trimestre_B = 0
                    End If

                    If _dr("TARIF_ANNEE_B") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_Annee_B = _dr.GetDecimal("TARIF_ANNEE_B")
                    Else
                        value.TarifBaseItem.Tarif_Annee_B = 0
                    End If

                    ' Tier C, 13 durations.
                    If _dr("TARIF_DEMI_H_C") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_DemiH_C = _dr.GetDecimal("TARIF_DEMI_H_C")
                    Else
                        value.TarifBaseItem.Tarif_DemiH_C = 0
                    End If

                    If _dr("TARIF_1H_C") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_1H_C = _dr.GetDecimal("TARIF_1H_C")
                    Else
                        value.TarifBaseItem.Tarif_1H_C = 0
                    End If

                    If _dr("TARIF_DEMI_J_C") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_DemiJ_C = _dr.GetDecimal("TARIF_DEMI_J_C")
                    Else
                        value.TarifBaseItem.Tarif_DemiJ_C = 0
                    End If

                    If _dr("TARIF_1J_C") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_1J_C = _dr.GetDecimal("TARIF_1J_C")
                    Else
                        value.TarifBaseItem.Tarif_1J_C = 0
                    End If

                    If _dr("TARIF_2J_C") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_2J_C = _dr.GetDecimal("TARIF_2J_C")
                    Else
                        value.TarifBaseItem.Tarif_2J_C = 0
                    End If

                    If _dr("TARIF_3J_C") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_3J_C = _dr.GetDecimal("TARIF_3J_C")
                    Else
                        value.TarifBaseItem.Tarif_3J_C = 0
                    End If

                    If _dr("TARIF_4J_C") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_4J_C = _dr.GetDecimal("TARIF_4J_C")
                    Else
                        value.TarifBaseItem.Tarif_4J_C = 0
                    End If

                    If _dr("TARIF_5J_C") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_5J_C = _dr.GetDecimal("TARIF_5J_C")
                    Else
                        value.TarifBaseItem.Tarif_5J_C = 0
                    End If

                    If _dr("TARIF_WE_C") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_Weekend_C = _dr.GetDecimal("TARIF_WE_C")
                    Else
                        value.TarifBaseItem.Tarif_Weekend_C = 0
                    End If

                    If _dr("TARIF_SEMAINE_C") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_Semaine_C = _dr.GetDecimal("TARIF_SEMAINE_C")
                    Else
                        value.TarifBaseItem.Tarif_Semaine_C = 0
                    End If

                    If _dr("TARIF_MOIS_C") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_Mois_C = _dr.GetDecimal("TARIF_MOIS_C")
                    Else
                        value.TarifBaseItem.Tarif_Mois_C = 0
                    End If

                    If _dr("TARIF_TRIMESTRE_C") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_Trimestre_C = _dr.GetDecimal("TARIF_TRIMESTRE_C")
                    Else
                        value.TarifBaseItem.Tarif_Trimestre_C = 0
                    End If

                    If _dr("TARIF_ANNEE_C") IsNot DBNull.Value Then
                        value.TarifBaseItem.Tarif_Annee_C = _dr.GetDecimal("TARIF_ANNEE_C")
                    Else
                        value.TarifBaseItem.Tarif_Annee_C = 0
                    End If

                    ' The long-term lease fields are mapped exactly as in the list mapping.
                    If _dr("LLD_LOYER_1") IsNot DBNull.Value Then
                        value.TarifBaseItem.LLD_1erLoyer = _dr.GetDecimal("LLD_LOYER_1")
                    Else
                        value.TarifBaseItem.LLD_1erLoyer = 0
                    End If

                    If _dr("LLD_LOYER_SUIVANT") IsNot DBNull.Value Then
                        value.TarifBaseItem.LLD_LoyerSuivant = _dr.GetDecimal("LLD_LOYER_SUIVANT")
                    Else
                        value.TarifBaseItem.LLD_LoyerSuivant = 0
                    End If

                    If _dr("LLD_NB_LOYER") IsNot DBNull.Value Then
                        ' Same conversion as in the list mapping: 12.5 becomes 12 and 13.5 becomes
                        ' 14. A value outside the Int16 range makes this method throw.
                        value.TarifBaseItem.LLD_NbLoyer = Convert.ToInt16(_dr.GetDecimal("LLD_NB_LOYER"))
                    Else
                        value.TarifBaseItem.LLD_NbLoyer = 0
                    End If

                    If _dr("LLD_OPTION_ACHAT") IsNot DBNull.Value Then
                        value.TarifBaseItem.LLD_OptionAchat = _dr.GetDecimal("LLD_OPTION_ACHAT")
                    Else
                        value.TarifBaseItem.LLD_OptionAchat = 0
                    End If

                End While
            End If

            ' Returned even when no row was read, so the result is never Nothing.
            Return value

        Catch ex As Exception

            ' Rethrows the original exception unchanged.
            Throw

        End Try

    End Function

#End Region

#Region "Requete Insert"
    ''' <summary>
    ''' Writes the item, its tarif and its generic_item row, in that order, and returns the new item
    ''' id. It returns 0 when value is Nothing. Only a MySqlException is wrapped; any other
    ''' exception passes through unchanged.
    ''' </summary>
    Public Shared Function Insert(ByVal value As GenericItem) As Integer
        ' The three writes are separate calls, each using its own connection. If a later one
        ' throws, the rows written by earlier calls are not removed here.
        Try
            ' Stays 0 when value is Nothing, because nothing is written.
            Dim returnvalue As Integer = 0

            ' A Nothing value skips every write and returns 0.
            If Not (value Is Nothing) Then
                Dim itemTypeObj As Item = value

                If Not (itemTypeObj Is Nothing) Then
                    ' The item row is written first because its new id is the key that both the
                    ' tarif row and the generic_item row are stored under. If ItemData.Insert
                    ' gives back 0 or less, neither of the other rows is written and that same
                    ' value is returned.
                    value.IdItem = ItemData.Insert(itemTypeObj)

                    ' The return values of the tarif and detail inserts are not used. Those steps
                    ' report failure only by throwing.
                    If (value.IdItem > 0) Then
                        ' The insert writes the new tarif id into TarifBaseItem.
                        InsertTarifBase(value)
                        ' The generic_item row is stored under the same ID_ITEM as the item row
                        ' written above.
                        InsertDetail(value)
                    End If

                    ' The item id is returned whatever happened in the tarif and detail steps that
                    ' completed. For example, an item written with id 57 returns 57.
                    returnvalue = value.IdItem

                End If
            End If

            ' 0 means nothing was inserted. Otherwise the result is whatever ItemData.Insert
            ' produced.
            Return returnvalue

        Catch ex As MySqlException
            ' Only MySqlException is wrapped. Other exception types from the three calls reach the
            ' caller unchanged.
            Throw New Exception("Error request inserting it to Database: " & ex.Message)
        Finally
            ' This method opens no connection itself. conn here is whatever was last assigned on
            ' this thread, such as the connection InsertDetail has already closed.
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Links the tarif to the new item before saving it. When there is no tarif object or no item
    ''' id yet, nothing is saved and 0 is returned.
    ''' </summary>
    Private Shared Function InsertTarifBase(ByVal value As GenericItem) As Integer
        ' AndAlso stops at the first failing test, so IdItem is not checked when there is no tarif
        ' object.
        If Not (value.TarifBaseItem Is Nothing) AndAlso value.IdItem > 0 Then
            ' Sets the foreign key before saving. For example, an item inserted with id 57 gets a
            ' tarif with IdItem = 57.
            value.TarifBaseItem.IdItem = value.IdItem
            ' Whatever TarifBaseItemData.InsertTarifBase returns is passed back unchanged.
            Return TarifBaseItemData.InsertTarifBase(value.TarifBaseItem)
        End If

        ' 0 here means no tarif insert was attempted.
        Return 0
    End Function

    ''' <summary>
    ''' Writes one generic_item row keyed by value.IdItem, which must already hold the id of the
    ''' item row written first.
    ''' </summary>
    Private Shared Function InsertDetail(ByVal value As GenericItem) As Integer
        ' The insert names no columns, so the 19 placeholders must follow the physical column
        ' order of generic_item: the key, ID_ITEM, the eight labels, the eight values, then
        ' REMARQUE. Adding, removing or reordering a column in that table makes this statement
        ' fail or write values into the wrong columns.
        Sql = "INSERT INTO `generic_item` VALUES"
        ' Placeholder names must match the parameter names added below exactly. The order of the
        ' Add calls does not matter, but the order of the placeholders in this VALUES list does.
        Sql = Sql & " (@ID_KEY,@ID_ITEM,@CHAMP1_LIBELLE,@CHAMP2_LIBELLE,@CHAMP3_LIBELLE,@CHAMP4_LIBELLE, "
        Sql = Sql & " @CHAMP5_LIBELLE,@CHAMP6_LIBELLE,@CHAMP7_LIBELLE,@CHAMP8_LIBELLE,"
        Sql = Sql & " @CHAMP1_VALUE,@CHAMP2_VALUE,@CHAMP3_VALUE,@CHAMP4_VALUE,@CHAMP5_VALUE,"
        Sql = Sql & " @CHAMP6_VALUE,@CHAMP7_VALUE,@CHAMP8_VALUE,@REMARQUE )"

        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            ' ID_KEY is given no value by this code, so the key of the new row is decided by the
            ' table, not by the caller.
            cmd.Parameters.AddWithValue("@ID_KEY", Nothing)
            ' Input is already the default direction for a command parameter, so this and the
            ' matching lines below do not change how the values are sent.
            cmd.Parameters("@ID_KEY").Direction = ParameterDirection.Input

            ' Links the detail row to the item row through the id that Insert obtained.
            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            ' Labels are passed as they are. A Nothing label reaches the driver as a null value,
            ' not as an empty string.
            cmd.Parameters.AddWithValue("@CHAMP1_LIBELLE", value.Champ1Libelle)
            cmd.Parameters("@CHAMP1_LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP2_LIBELLE", value.Champ2Libelle)
            cmd.Parameters("@CHAMP2_LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP3_LIBELLE", value.Champ3Libelle)
            cmd.Parameters("@CHAMP3_LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP4_LIBELLE", value.Champ4Libelle)
            cmd.Parameters("@CHAMP4_LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP5_LIBELLE", value.Champ5Libelle)
            cmd.Parameters("@CHAMP5_LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP6_LIBELLE", value.Champ6Libelle)
            cmd.Parameters("@CHAMP6_LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP7_LIBELLE", value.Champ7Libelle)
            cmd.Parameters("@CHAMP7_LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP8_LIBELLE", value.Champ8Libelle)
            cmd.Parameters("@CHAMP8_LIBELLE").Direction = ParameterDirection.Input

            ' The eight value parameters follow, numbered to match the labels.
            cmd.Parameters.AddWithValue("@CHAMP1_VALUE", value.Champ1Value)
            cmd.Parameters("@CHAMP1_VALUE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP2_VALUE", value.Champ2Value)
            cmd.Parameters("@CHAMP2_VALUE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP3_VALUE", value.Champ3Value)
            cmd.Parameters("@CHAMP3_VALUE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP4_VALUE", value.Champ4Value)
            cmd.Parameters("@CHAMP4_VALUE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP5_VALUE", value.Champ5Value)
            cmd.Parameters("@CHAMP5_VALUE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP6_VALUE", value.Champ6Value)
            cmd.Parameters("@CHAMP6_VALUE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP7_VALUE", value.Champ7Value)
            cmd.Parameters("@CHAMP7_VALUE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP8_VALUE", value.Champ8Value)
            cmd.Parameters("@CHAMP8_VALUE").Direction = ParameterDirection.Input

            ' The remark fills the last column of the VALUES list.
            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input

            ' ExecuteNonQuery returns the number of rows written, 1 for this single-row insert.
            Return cmd.ExecuteNonQuery()

        Catch ex As MySqlException
            ' The new Exception carries only the MySQL message text.
            Throw New Exception("Error request inserting Detail Item to Database: " & ex.Message)
        Finally
            ' Closes the connection opened by this method, on success or failure.
            FermeConnection(conn)
        End Try
    End Function

#End Region

#Region "Requete Update"
    ''' <summary>
    ''' Updates the item, tarif and detail rows in that order and returns the sum of the three
    ''' counts, for example 1 + 1 + 1 = 3. Nothing is updated, and 0 is returned, when value is
    ''' Nothing or its IdItem is not positive.
    ''' </summary>
    Public Shared Function Update(ByVal value As GenericItem) As Integer
        ' The three updates run in the order item, tarif, detail, each as its own statement. An
        ' exception in a later one leaves the earlier updates in place.
        Try
            Dim returnvalue As Integer = 0

            If Not (value Is Nothing) Then
                Dim itemTypeObj As Item = value

                ' A non-positive IdItem means the item was never saved, so no update is attempted.
                If Not (itemTypeObj Is Nothing) AndAlso itemTypeObj.IdItem > 0 Then
                    ' The item row is updated first. Its count makes up the first part of the
                    ' total.
                    Dim retourItem As Integer = ItemData.Update(itemTypeObj)
                    ' Gives 0 when the tarif was never saved, without touching the database.
                    Dim retourTarifBase As Integer = UpdateTarifBase(value)
                    ' Gives 0 when no generic_item row has this ID_ITEM, because an UPDATE creates
                    ' no row.
                    Dim retourDetail As Integer = UpdateDetail(value)
                    ' For example, an item whose tarif was never saved gives 1 + 0 + 1 = 2.
                    returnvalue = retourItem + retourTarifBase + retourDetail
                End If
            End If

            ' 0 when value was Nothing or unsaved. Otherwise it is the sum of the three counts.
            Return returnvalue

        Catch ex As MySqlException
            ' The caller receives a plain Exception carrying only the MySQL message.
            Throw New Exception("Error request inserting it to Database: " & ex.Message)
        Finally
            ' conn here is the connection last assigned on this thread, normally the one
            ' UpdateDetail opened and already closed.
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Only a tarif that already has a positive id is updated. A tarif that was never saved is not
    ''' created here and counts as 0 in the total.
    ''' </summary>
    Public Shared Function UpdateTarifBase(ByVal value As GenericItem) As Integer
        ' Public and callable on its own. A Nothing tarif or a tarif id of 0 or less skips the
        ' database call.
        If Not (value.TarifBaseItem Is Nothing) AndAlso value.TarifBaseItem.IdTarifsBaseItem > 0 Then
            ' Whatever TarifBaseItemData.UpdateTarifBase returns is added directly into Update's
            ' total.
            Return TarifBaseItemData.UpdateTarifBase(value.TarifBaseItem)
        End If

        ' 0 here means no tarif update was attempted.
        Return 0
    End Function

    ''' <summary>
    ''' Overwrites all 16 custom fields and the remark of every generic_item row with this ID_ITEM.
    ''' The object must therefore carry every current value, not only the changed ones.
    ''' </summary>
    Public Shared Function UpdateDetail(ByVal value As GenericItem) As Integer
        ' The statement is built in the thread's Sql field. Every column is set from a named
        ' parameter, so no object value is spliced into the text.
        Sql = "UPDATE `generic_item` SET"
        Sql = Sql & " `CHAMP1_LIBELLE` = @CHAMP1_LIBELLE,"
        Sql = Sql & "`CHAMP2_LIBELLE` = @CHAMP2_LIBELLE,"
        Sql = Sql & "`CHAMP3_LIBELLE` = @CHAMP3_LIBELLE,"
        Sql = Sql & "`CHAMP4_LIBELLE` = @CHAMP4_LIBELLE,"
        Sql = Sql & "`CHAMP5_LIBELLE` = @CHAMP5_LIBELLE,"
        Sql = Sql & "`CHAMP6_LIBELLE` = @CHAMP6_LIBELLE,"
        Sql = Sql & "`CHAMP7_LIBELLE` = @CHAMP7_LIBELLE,"
        Sql = Sql & "`CHAMP8_LIBELLE` = @CHAMP8_LIBELLE,"
        Sql = Sql & " `CHAMP1_VALUE` = @CHAMP1_VALUE,"
        Sql = Sql & "`CHAMP2_VALUE` = @CHAMP2_VALUE,"
        Sql = Sql & " `CHAMP3_VALUE` = @CHAMP3_VALUE,"
        Sql = Sql & " `CHAMP4_VALUE` = @CHAMP4_VALUE,"
        Sql = Sql & "`CHAMP5_VALUE` = @CHAMP5_VALUE,"
        Sql = Sql & "`CHAMP6_VALUE` = @CHAMP6_VALUE,"
        Sql = Sql & "`CHAMP7_VALUE` = @CHAMP7_VALUE,"
        Sql = Sql & "`CHAMP8_VALUE` = @CHAMP8_VALUE,"
        Sql = Sql & "`REMARQUE` = @REMARQUE "
        ' The WHERE clause matches on ID_ITEM alone, not on the row key.
        Sql = Sql & " WHERE `ID_ITEM` = @ID_ITEM"

        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            ' @ID_ITEM is added first although it appears last in the text. Parameters bind by
            ' name, so the order of the Add calls does not matter.
            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            ' A Nothing label writes a null value over whatever the column held before.
            cmd.Parameters.AddWithValue("@CHAMP1_LIBELLE", value.Champ1Libelle)
            cmd.Parameters("@CHAMP1_LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP2_LIBELLE", value.Champ2Libelle)
            cmd.Parameters("@CHAMP2_LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP3_LIBELLE", value.Champ3Libelle)
            cmd.Parameters("@CHAMP3_LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP4_LIBELLE", value.Champ4Libelle)
            cmd.Parameters("@CHAMP4_LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP5_LIBELLE", value.Champ5Libelle)
            cmd.Parameters("@CHAMP5_LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP6_LIBELLE", value.Champ6Libelle)
            cmd.Parameters("@CHAMP6_LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP7_LIBELLE", value.Champ7Libelle)
            cmd.Parameters("@CHAMP7_LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP8_LIBELLE", value.Champ8Libelle)
            cmd.Parameters("@CHAMP8_LIBELLE").Direction = ParameterDirection.Input

            ' The value parameters are bound the same way as the labels.
            cmd.Parameters.AddWithValue("@CHAMP1_VALUE", value.Champ1Value)
            cmd.Parameters("@CHAMP1_VALUE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP2_VALUE", value.Champ2Value)
            cmd.Parameters("@CHAMP2_VALUE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP3_VALUE", value.Champ3Value)
            cmd.Parameters("@CHAMP3_VALUE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP4_VALUE", value.Champ4Value)
            cmd.Parameters("@CHAMP4_VALUE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP5_VALUE", value.Champ5Value)
            cmd.Parameters("@CHAMP5_VALUE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP6_VALUE", value.Champ6Value)
            cmd.Parameters("@CHAMP6_VALUE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP7_VALUE", value.Champ7Value)
            cmd.Parameters("@CHAMP7_VALUE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP8_VALUE", value.Champ8Value)
            cmd.Parameters("@CHAMP8_VALUE").Direction = ParameterDirection.Input

            ' The remark is overwritten like the custom fields.
            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input

            ' Returns 0 when no generic_item row exists for this item. The UPDATE does not create
            ' one.
            Return cmd.ExecuteNonQuery()

        Catch ex As MySqlException
            ' ex.ToString puts the full exception text, with its stack trace, into the new message
            ' rather than only its Message.
            Throw New Exception("Error request update Generic Item to Database: " & ex.ToString)
        Finally
            ' Closes the connection opened by this method.
            FermeConnection(conn)
        End Try
    End Function

#End Region

#Region "Requete Delete"
    ''' <summary>
    ''' Deletes the item, tarif and detail rows in that order and returns the sum of the three
    ''' counts. It does nothing, and returns 0, when value is Nothing or its IdItem is not positive.
    ''' </summary>
    Public Shared Function Delete(ByVal value As GenericItem) As Integer
        ' Rows are removed in the order item, tarif, detail. If a later step throws, the rows
        ' already deleted stay deleted.
        Try
            Dim returnvalue As Integer = 0

            If Not (value Is Nothing) Then
                Dim itemTypeObj As Item = value

                ' An item that was never saved, with an IdItem of 0 or less, deletes nothing and
                ' returns 0.
                If Not (itemTypeObj Is Nothing) AndAlso itemTypeObj.IdItem > 0 Then
                    ' The item row goes first. The next two steps use ids already held in the
                    ' object, not read back from that row, so they still find their rows.
                    Dim retourItem As Integer = ItemData.Delete(itemTypeObj)
                    ' Gives 0 when the object holds no positive tarif id, even if a tarif row
                    ' exists in the database.
                    Dim retourTarifBase As Integer = DeleteTarifBase(value)
                    ' Matches by IdItem, so it removes the detail rows whichever way the tarif
                    ' step went.
                    Dim retourDetail As Integer = DeleteDetail(value)
                    ' For example, one item row, one tarif row and one detail row give 1 + 1 + 1 =
                    ' 3. With no tarif id in the object the total is 1 + 0 + 1 = 2.
                    returnvalue = retourItem + retourTarifBase + retourDetail
                End If
            End If

            ' 0 when value was Nothing or unsaved.
            Return returnvalue

        Catch ex As MySqlException
            ' Only MySqlException is wrapped, and only its message text is kept.
            Throw New Exception("Error request inserting it to Database: " & ex.Message)
        Finally
            ' conn here is the connection last assigned on this thread, normally the one
            ' DeleteDetail opened.
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' A tarif with no positive id is skipped and counts as 0 in the total.
    ''' </summary>
    Public Shared Function DeleteTarifBase(ByVal value As GenericItem) As Integer
        ' A Nothing tarif or a non-positive tarif id skips the call entirely.
        If Not (value.TarifBaseItem Is Nothing) AndAlso value.TarifBaseItem.IdTarifsBaseItem > 0 Then
            ' Whatever TarifBaseItemData.DeleteTarifBase returns is added into Delete's total.
            Return TarifBaseItemData.DeleteTarifBase(value.TarifBaseItem)
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Removes every generic_item row with this ID_ITEM, not just one.
    ''' </summary>
    Public Shared Function DeleteDetail(ByVal value As GenericItem) As Integer
        ' Uses a local string instead of the shared Sql field, so this method leaves that field
        ' unchanged.
        Dim _sql As String = "DELETE FROM `generic_item` WHERE `ID_ITEM` = @ID_ITEM "

        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, _sql)

            ' The item id is the only parameter, and it matches on ID_ITEM rather than on the row
            ' key.
            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            ' Returns the number of detail rows removed, 0 when none existed.
            Return cmd.ExecuteNonQuery()

        Catch ex As MySqlException
            ' ex.ToString puts the full exception text, stack trace included, into the new
            ' message.
            Throw New Exception("Error request delete detail Generic item to Database: " & ex.ToString)
        Finally
            ' Closes the connection opened by this method.
            FermeConnection(conn)
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Returns the highest ID_ITEM over the whole item table, across every group and not only
    ''' generic items. It returns 0 when the table is empty.
    ''' </summary>
    Public Shared Function GetMaxId() As Integer
        ' Stays 0 when the read fails or the table is empty.
        Dim returnvalue As Integer = 0

        ' The maximum covers every row of item, whatever its group. For example, ids 3, 9 and 12
        ' give 12.
        Dim _sql As String = "SELECT MAX(`ID_ITEM`) AS MAX_ID FROM `item`"

        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, _sql)

            ' The reader yields a single row, read in the inner Try below.
            dr = ExecuteSelectRequete(cmd)

            ' MAX always yields exactly one row, so this loop body runs once. On an empty table
            ' that row holds NULL, GetInt32 throws, and this inner Catch swallows the error, so
            ' the method returns 0. Any other read error is also swallowed here and gives 0 rather
            ' than an exception.
            Try
                While dr.Read()
                    returnvalue = dr.GetInt32("MAX_ID")
                End While
            Catch ex As Exception
            End Try

            ' 0 here can mean an empty table or a swallowed read error. The caller cannot tell
            ' which.
            Return returnvalue

        Catch ex As MySqlException
            ' Reached only for a MySqlException raised while opening the connection or running the
            ' query. Read errors are swallowed by the inner Catch.
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString)
        Finally
            ' Closes the connection on every path, including the one where the inner Catch
            ' swallowed an error.
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Returns the highest display order across every item of any group. It returns 0 when the item
    ''' table is empty.
    ''' </summary>
    Public Shared Function GetMaxOrdreAffichage() As Integer
        ' Stays 0 when the item table is empty or the read fails.
        Dim returnvalue As Integer = 0

        ' Covers all groups. For example, display orders 3, 7 and 7 give 7, even when the 7s
        ' belong to other groups.
        Dim _sql As String = "SELECT MAX(`ORDRE_AFFICHAGE`) AS MAX_ORDRE FROM `item`"

        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, _sql)

            ' MAX yields a single row, even on an empty table.
            dr = ExecuteSelectRequete(cmd)

            ' An empty item table gives a NULL maximum, which this inner Catch turns into 0.
            Try
                While dr.Read()
                    ' GetInt32 throws on the NULL that an empty table produces. The Catch below
                    ' leaves returnvalue at 0.
                    returnvalue = dr.GetInt32("MAX_ORDRE")
                End While
            Catch ex As Exception
            End Try

            ' 0 stands for both an empty table and a swallowed read error.
            Return returnvalue

        Catch ex As MySqlException
            ' Only errors from opening the connection or running the query reach this Catch.
            Throw New Exception("Error request getmaxordre to Database: " & ex.ToString)
        Finally
            ' Closes the connection opened at the start of this method.
            FermeConnection(conn)
        End Try
    End Function

End Class
