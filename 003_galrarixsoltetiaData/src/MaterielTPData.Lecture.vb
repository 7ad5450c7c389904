' Reads TP equipment from MySQL by joining the mat_tp, item and tarif_base_item tables on ID_ITEM,
' keeping only items whose group is the MaterielTP item group. Each public function builds its
' query text in the shared Sql field, opens a connection, runs the select, turns the reader into
' objects with a helper, then closes the reader and, in the Finally block, the connection.
Imports galrarix.soltetia.Data
Imports MySql.Data.MySqlClient

Partial Public Class MaterielTPData

    '----------------------------------------------------------------------------------------------------
    'Initaliser les champs de la table Sql uniquement
    '----------------------------------------------------------------------------------------------------

    Private Const m_NomTable1 As String = "`mat_tp`"
    Private Const m_NomTable2 As String = "`item`"
    Private Const m_NomTable3 As String = "`tarif_base_item`"

    '----------------------------------------------------------------------------------------------------
    'Declaration Connection to MYSQL
    '----------------------------------------------------------------------------------------------------
    Private Shared InfoConn As New InfoConnection
    ''' <summary>
    ''' ThreadStatic gives each thread its own copy, so two threads building queries at once do not
    ''' overwrite each other's text; each call assigns it afresh before appending.
    ''' </summary>
    <System.ThreadStatic> Private Shared Sql As String

    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand

    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet

    Private Shared dr2 As MySqlDataReader

    '----------------------------------------------------------------------------------------------------
    'Tout le matériel TP de la base
    '----------------------------------------------------------------------------------------------------

    Public Shared Function GetMaterielTPList() As MaterielTPList

        Sql = "SELECT * FROM " & m_NomTable1
        Sql += " INNER JOIN " & m_NomTable2 & " ON `item`.`ID_ITEM` = `mat_tp`.`ID_ITEM` "
        Sql += " INNER JOIN " & m_NomTable3 & " ON `tarif_base_item`.`ID_ITEM` = `mat_tp`.`ID_ITEM` "
        ' Because this filter sits in the ON clause of an inner join, non-TP items are dropped
        ' just as a WHERE would drop them; the enum is concatenated as its numeric value.
        Sql += " AND `item`.`ID_GROUP` = " & CoreStd.ItemGroupTypeEnum.MaterielTP
        ' Rows come back in ascending display order, and the list keeps that order.
        Sql += " ORDER BY `item`.`ORDRE_AFFICHAGE` ASC "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            dr = ExecuteSelectRequete(cmd)
            Dim result = CreateListObjMaterielTP(dr)
            CloseDataReader(dr)
            Return result


        Catch ex As MySqlException
            ' Only MySqlException is wrapped, keeping its message but not its type; other errors
            ' reach the caller unchanged.
            Throw New Exception("Error getClientList to Database: " + ex.Message)
        Finally
            ' Runs after the Return as well, so the connection is closed on success and on error.
            FermeConnection(conn)
        End Try
    End Function

    '----------------------------------------------------------------------------------------------------
    'Récupère 1 matériel TP à partir de son ID item
    '----------------------------------------------------------------------------------------------------
    Public Shared Function GetMaterielTPByIdItem(_idItem As Integer) As MaterielTP

        Sql = "SELECT * FROM " & m_NomTable1
        Sql += " INNER JOIN " & m_NomTable2 & " ON `item`.`ID_ITEM` = `mat_tp`.`ID_ITEM` "
        Sql += " INNER JOIN " & m_NomTable3 & " ON `tarif_base_item`.`ID_ITEM` = `mat_tp`.`ID_ITEM` "
        Sql += " AND `item`.`ID_GROUP` = " & CoreStd.ItemGroupTypeEnum.MaterielTP
        ' _idItem is an Integer, so only a number can be appended; when no row matches,
        ' CreateSingleObjMaterielTP receives an empty reader.
        Sql += " AND `item`.`ID_ITEM` = " & _idItem

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            dr = ExecuteSelectRequete(cmd)
            Dim result = CreateSingleObjMaterielTP(dr)
            CloseDataReader(dr)
            Return result

        Catch ex As MySqlException
            Throw New Exception("Error getClientList to Database: " + ex.Message)
        Finally
            FermeConnection(conn)
        End Try

    End Function


End Class
