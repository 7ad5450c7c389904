' Reads and writes rows of the `lien_chantier_item` table, where each row ties an ID_CHANTIER to
' an ID_ITEM under its own ID_LIEN. Every public method follows the same path: build the SQL text,
' get a connection from InitialiseConnectionInXmlFile(True), wrap it in a command with
' CreateCommande, bind parameters, execute, and close the connection in a Finally block through
' FermeConnection. The three getters pass their open reader to CreateListObjLienChantierItem,
' which turns the rows into LienChantierItem objects while the connection is still open. A
' MySqlException is rethrown as a plain Exception carrying its text, and other exceptions pass
' through unchanged.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd

Public Class LienChantierItemData
    Private Const m_NomTable As String = "`lien_chantier_item`"
    Private Const m_NomTable1 As String = "`chantier`"
    ''' <summary>
    ''' ThreadStatic gives each thread its own copy of the SQL text, connection, command and reader.
    ''' Two threads calling these shared methods at the same time therefore do not overwrite each
    ''' other's connection before the Finally block closes it.
    ''' </summary>
    <ThreadStatic> Private Shared Sql As String
    <ThreadStatic> Private Shared conn As MySqlConnection
    <ThreadStatic> Private Shared cmd As MySqlCommand
    ''' <summary>
    ''' These fields have no ThreadStatic attribute, so one copy is shared by every thread that uses
    ''' the class.
    ''' </summary>
    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand
    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet
    <ThreadStatic> Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader
    Private Shared InfoConn As New InfoConnection

#Region "Fonctions"
    ''' <summary>
    ''' renvoi une liste de tous les lien
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetLienChantierItemList() As LienChantierItemList
        Sql = "SELECT * FROM " & m_NomTable
        Dim myLst As New LienChantierItemList

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            ' Still connected
            myLst = CreateListObjLienChantierItem(dr)
            CloseDataReader(dr)
            ' Return runs before Finally, so the list is complete and the reader closed before
            ' FermeConnection closes the connection. The returned objects hold plain values and do
            ' not need the connection afterwards.
            Return myLst
        Catch myerror As MySqlException
            Throw New Exception("Error getLienChantierItemList to Database: " & myerror.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Retourne une list de LienChantierItem suivant le code affaire
    ''' </summary>
    ''' <param name="_codeAffaire"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetListLienChantierItemByCodeAffaire(ByVal _codeAffaire As String) As LienChantierItemList
        Sql = "SELECT * FROM " & m_NomTable
        ' SELECT * over the join returns the columns of both tables. The ON clause makes the two
        ' ID_CHANTIER values equal, so CreateListObjLienChantierItem reads the same chantier id
        ' whichever column it finds by that name.
        Sql &= "INNER JOIN " & m_NomTable1 & " ON `chantier`.`ID_CHANTIER` = `lien_chantier_item`.`ID_CHANTIER` "
        Sql &= " WHERE `chantier`.`CODE_AFFAIRE` = @CODE_AFFAIRE"

        Dim myLst As New LienChantierItemList

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' The code affaire is bound as a parameter instead of being concatenated, so quotes
            ' inside it reach MySQL as a value and not as SQL text.
            cmd.Parameters.AddWithValue("@CODE_AFFAIRE", _codeAffaire)
            cmd.Parameters("@CODE_AFFAIRE").Direction = ParameterDirection.Input
            dr = ExecuteSelectRequete(cmd)
            ' Still connected
            myLst = CreateListObjLienChantierItem(dr)
            CloseDataReader(dr)
            Return myLst
        Catch myerror As MySqlException
            Throw New Exception("Error getLienChantierItemList to Database: " & myerror.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Retourne une list de LienChantierItem suivant le Id chantier
    ''' </summary>
    ''' <param name="_IdChantier"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetListLienChantierItemByIdChantier(ByVal _IdChantier As Integer) As LienChantierItemList
        Sql = "SELECT * FROM " & m_NomTable
        ' Filters the links of one chantier. An id with no links yields an empty list, not
        ' Nothing.
        Sql &= " WHERE `ID_CHANTIER` = @ID_CHANTIER "

        Dim myLst As New LienChantierItemList

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_CHANTIER", _IdChantier)
            cmd.Parameters("@ID_CHANTIER").Direction = ParameterDirection.Input
            dr = ExecuteSelectRequete(cmd)
            ' Still connected
            myLst = CreateListObjLienChantierItem(dr)
            CloseDataReader(dr)
            Return myLst
        Catch myerror As MySqlException
            Throw New Exception("Error getLienChantierItemList to Database: " & myerror.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function


    ''' <summary>
    ''' Retourne une list de LienChantierItem suivant l'ID item
    ''' </summary>
    ''' <param name="_IdItem"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetListLienChantierItemByIdItem(ByVal _IdItem As Integer) As LienChantierItemList
        Sql = "SELECT * FROM " & m_NomTable
        ' Same shape as the chantier lookup but keyed on ID_ITEM, giving one link per chantier the
        ' item is attached to.
        Sql &= " WHERE `ID_ITEM` = @ID_ITEM "

        Dim myLst As New LienChantierItemList

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_ITEM", _IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input
            dr = ExecuteSelectRequete(cmd)
            ' Still connected
            myLst = CreateListObjLienChantierItem(dr)
            CloseDataReader(dr)
            Return myLst
        Catch myerror As MySqlException
            Throw New Exception("Error getLienChantierItemList to Database: " & myerror.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Fonction permetant de remplir une liste a partir d'un datareader
    ''' </summary>
    ''' <param name="_dr"></param>
    ''' <returns>Liste LienChantierItem</returns>
    ''' <remarks></remarks>
    Private Shared Function CreateListObjLienChantierItem(_dr As MySqlDataReader) As LienChantierItemList
        Try
            Dim lstLien As New LienChantierItemList

            ' A Nothing reader produces an empty list rather than Nothing.
            If Not _dr Is Nothing Then
                Do While _dr.Read()
                    Dim lien As New LienChantierItem
                    ' GetInt32 with a column name looks the column up by name, so the column order
                    ' of SELECT * does not matter. A NULL in any of these three columns makes the
                    ' read throw, and no partial list is returned.
                    lien.IdLien = _dr.GetInt32("ID_LIEN")
                    lien.IdChantier = _dr.GetInt32("ID_CHANTIER")
                    lien.IdItem = _dr.GetInt32("ID_ITEM")

                    lstLien.Add(lien)
                Loop
            End If
            Return lstLien
        Catch ex As Exception
            ' Any read or conversion error is passed on to the caller instead of a partial list.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Fonction permetant l'insertion d'un lien 
    ''' </summary>
    ''' <param name="_lien">Lienchantieritem</param>
    ''' <returns>
    ''' 0 si insertion impossible
    ''' > 0 si insertion ok
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function Insert(_lien As LienChantierItem) As Integer
        ' The INSERT gives no column list, so the three values are taken in the table's column
        ' order. This depends on the table's columns being ID_LIEN, ID_CHANTIER, ID_ITEM in that
        ' order.
        Sql = "INSERT INTO " & m_NomTable & " VALUES (@ID_LIEN,@ID_CHANTIER,@ID_ITEM)"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' ID_LIEN is bound to Nothing instead of _lien.IdLien, so any id set on the object is
            ' ignored and the row's ID_LIEN is left to the database.
            cmd.Parameters.AddWithValue("@ID_LIEN", Nothing)
            cmd.Parameters("@ID_LIEN").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_CHANTIER", _lien.IdChantier)
            cmd.Parameters("@ID_CHANTIER").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_ITEM", _lien.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input
            ' ExecuteNonQuery returns the number of rows affected, so one successful insert
            ' returns 1.
            Return cmd.ExecuteNonQuery()
        Catch myerror As MySqlException
            Throw New Exception("Error request inserting to Database: " & myerror.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Fonction permetant l'insertion d'une liste de lien
    ''' </summary>
    ''' <param name="_Lstlien">Lienchantieritem</param>
    ''' <returns>
    ''' 0 si insertion impossible
    ''' > 0 si insertion ok
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function InsertList(ByVal _Lstlien As LienChantierItemList) As Integer
        Sql = "INSERT INTO " & m_NomTable & " VALUES (@ID_LIEN,@ID_CHANTIER,@ID_ITEM)"
        Try
            Dim retour As Integer
            ' One connection is opened for the whole list and reused by a new command for each
            ' link. It is opened even when the list turns out to be Nothing or empty.
            conn = InitialiseConnectionInXmlFile(True)
            If Not _Lstlien Is Nothing Then
                If _Lstlien.Count > 0 Then
                    For Each lien In _Lstlien
                        cmd = CreateCommande(conn, Sql)
                        cmd.Parameters.AddWithValue("@ID_LIEN", Nothing)
                        cmd.Parameters("@ID_LIEN").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@ID_CHANTIER", lien.IdChantier)
                        cmd.Parameters("@ID_CHANTIER").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@ID_ITEM", lien.IdItem)
                        cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input
                        ' retour is overwritten on each pass, so the result is only the count from
                        ' the last insert: three links inserted one at a time return 1, not 3. No
                        ' transaction is opened here, so if a later insert throws, the links
                        ' already inserted remain in the table.
                        retour = cmd.ExecuteNonQuery
                    Next
                End If
            End If
            ' With a Nothing or empty list the loop never runs, and retour keeps its default of 0.
            Return retour
        Catch myerror As MySqlException
            Throw New Exception("Error request inserting to Database: " & myerror.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Fonction permetant la modification d'un lien 
    ''' </summary>
    ''' <param name="_lien">Lienchantieritem</param>
    ''' <returns>
    ''' 0 si mise à jour impossible
    ''' > 0 si mise à jour ok
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function Update(_lien As LienChantierItem) As Integer
        Sql = "UPDATE " & m_NomTable
        Sql += " SET `ID_CHANTIER` = @ID_CHANTIER,"
        Sql += "`ID_ITEM` = @ID_ITEM "
        ' The row to change is chosen by ID_LIEN, and only ID_CHANTIER and ID_ITEM are rewritten.
        ' An IdLien with no matching row returns 0.
        Sql += " WHERE `ID_LIEN` = @ID_LIEN"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_LIEN", _lien.IdLien)
            cmd.Parameters("@ID_LIEN").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_CHANTIER", _lien.IdChantier)
            cmd.Parameters("@ID_CHANTIER").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_ITEM", _lien.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input
            Return cmd.ExecuteNonQuery()
        Catch myerror As MySqlException
            ' The update and delete methods wrap myerror.ToString instead of Message, so the
            ' thrown message carries the exception type and stack trace as well as its text.
            Throw New Exception("Error request update to Database: " & myerror.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Fonction permetant de supprimer un lien 
    ''' </summary>
    ''' <param name="_lien">Lienchantieritem</param>
    ''' <returns>
    ''' 0 si suppression impossible
    ''' > 0 si suppression ok
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function DeleteLien(_lien As LienChantierItem) As Integer
        ' This local Sql hides the shared ThreadStatic field, so the delete methods and GetMaxId
        ' leave that field unchanged.
        Dim Sql As String = "DELETE FROM " & m_NomTable & " WHERE `ID_LIEN` = @ID_LIEN "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_LIEN", _lien.IdLien)
            cmd.Parameters("@ID_LIEN").Direction = ParameterDirection.Input
            Return cmd.ExecuteNonQuery()
        Catch myerror As MySqlException
            Throw New Exception("Error request delete to Database: " & myerror.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Fonction permetant de supprimer les lien a partir d'un id chantier
    ''' </summary>
    ''' <param name="_idChantier"></param>
    ''' <returns>
    ''' 0 si suppression impossible
    ''' > 0 si suppression ok
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function DeleteByIdChantier(_idChantier As Integer) As Integer
        ' Removes every link of the chantier in one statement. The return value is the number of
        ' links removed, which is 0 when there were none.
        Dim Sql As String = "DELETE FROM " & m_NomTable & " WHERE `ID_CHANTIER` = @ID_CHANTIER "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_CHANTIER", _idChantier)
            cmd.Parameters("@ID_CHANTIER").Direction = ParameterDirection.Input
            Return cmd.ExecuteNonQuery()
        Catch myerror As MySqlException
            Throw New Exception("Error request delete to Database: " & myerror.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function


    ''' <summary>
    ''' Fonction permetant de supprimer les lien a partir d'un code affaire
    ''' </summary>
    ''' <param name="_codeAffaire"></param>
    ''' <returns>
    ''' 0 si suppression impossible
    ''' > 0 si suppression ok
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function DeleteByCodeAffaire(_codeAffaire As String) As Integer
        ' The subquery is compared with =, so it must yield at most one ID_CHANTIER. A code
        ' affaire matching two chantiers makes MySQL raise a MySqlException, which is wrapped
        ' below. A code affaire matching none gives NULL, so no row matches, nothing is deleted
        ' and 0 is returned.
        Dim Sql As String = "DELETE FROM " & m_NomTable & " WHERE `ID_CHANTIER` = ("
        Sql += " SELECT `ID_CHANTIER` FROM " & m_NomTable1 & " WHERE `chantier`.`CODE_AFFAIRE` = @CODE_AFFAIRE)"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@CODE_AFFAIRE", _codeAffaire)
            cmd.Parameters("@CODE_AFFAIRE").Direction = ParameterDirection.Input
            Return cmd.ExecuteNonQuery()
        Catch myerror As MySqlException
            Throw New Exception("Error request delete to Database: " & myerror.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function


    ''' <summary>
    ''' Fonction permetant de supprimer les lien a partir d'un id item
    ''' </summary>
    ''' <param name="_idItem"></param>
    ''' <returns>
    ''' 0 si suppression impossible
    ''' > 0 si suppression ok
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function DeleteByIdItem(_idItem As Integer) As Integer
        ' Removes the item's links to every chantier, returning 0 when the item had none.
        Dim Sql As String = "DELETE FROM " & m_NomTable & " WHERE `ID_ITEM` = @ID_ITEM "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_ITEM", _idItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input
            Return cmd.ExecuteNonQuery()
        Catch myerror As MySqlException
            Throw New Exception("Error request delete to Database: " & myerror.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Retourne id max 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetMaxId() As Integer
        Dim id As Integer
        ' MAX over an empty table still returns one row, and that row holds NULL.
        Dim Sql As String = "SELECT MAX(`ID_LIEN`) AS MAX_ID FROM " & m_NomTable
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            Do While dr.Read
                ' The IsDBNull check skips that NULL, so an empty table leaves id at its default
                ' and the method returns 0. With ID_LIEN values 3, 7 and 12 in the table, the
                ' result is 12.
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
                    id = dr.GetInt32("MAX_ID")
                End If
            Loop
            Return id
        Catch myerror As MySqlException
            Throw New Exception("Error request getmaxid to Database: " & myerror.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

#End Region

End Class
