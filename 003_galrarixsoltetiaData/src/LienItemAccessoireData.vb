' Reads and writes rows of the lien_item_accessoire table, where each row links an item id to an
' accessoire id under its own key. The three query methods follow one path: set the SQL, open a
' connection, build a command, bind any filter, run the reader, map its rows through
' CreateListObjLienItemAccessoire, then close the reader. Insert, Update and Delete bind the
' fields of one LienItemAccessoire and return the count from ExecuteNonQuery. Every method closes
' its connection in Finally and rewraps a MySqlException as a plain Exception; other exceptions
' reach the caller unchanged.
Imports galrarix.soltetia.CoreStd


Public Class LienItemAccessoireData
    Private Shared InfoConn As New InfoConnection()
    Private Const m_NomTable As String = "`lien_item_accessoire`"
    ''' <summary>
    ''' ThreadStatic gives each thread its own Sql, conn, cmd and dr, so concurrent calls on
    ''' different threads do not overwrite each other's connection or reader; on one thread, each
    ''' call replaces what the previous call left.
    ''' </summary>
    <ThreadStatic()> Private Shared Sql As String

    <ThreadStatic()> Private Shared conn As MySql.Data.MySqlClient.MySqlConnection
    <ThreadStatic()> Private Shared cmd As MySql.Data.MySqlClient.MySqlCommand

    Private Shared sql2 As String
    Private Shared conn2 As MySql.Data.MySqlClient.MySqlConnection
    Private Shared cmd2 As MySql.Data.MySqlClient.MySqlCommand
    Private Shared ad As MySql.Data.MySqlClient.MySqlDataAdapter
    Private Shared ds As DataSet

    <ThreadStatic()> Private Shared dr As MySql.Data.MySqlClient.MySqlDataReader
    Private Shared dr2 As MySql.Data.MySqlClient.MySqlDataReader

    ''' <summary>
    ''' Returns every row with no filter; an empty table gives an empty list.
    ''' </summary>
    Public Shared Function GetLienItemAccessoireList() As LienItemAccessoireList

        Sql = "SELECT * FROM `lien_item_accessoire`"

        Try
            ' Ouverture de la connection à la base de données
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            dr = ExecuteSelectRequete(cmd)

            GetLienItemAccessoireList = CreateListObjLienItemAccessoire(dr)

            CloseDataReader(dr)
        Catch ex As MySql.Data.MySqlClient.MySqlException
            ' The rewrapped exception keeps the driver message but loses the MySqlException type,
            ' so callers cannot catch it by that type.
            Throw New Exception("Error getClientList to Database: " & ex.Message)
        Finally
            ' Runs on success and on error, so the connection is released even when the query or
            ' the row mapping throws.
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Same path as GetLienItemAccessoireList, limited to rows whose ID_ITEM equals _idItem; for
    ''' example _idItem = 7 returns every accessoire link of item 7, or an empty list when there is
    ''' none.
    ''' </summary>
    Public Shared Function GetLienItemAccessoireListByIdItem(_idItem As Integer) As LienItemAccessoireList

        Sql = "SELECT * FROM `lien_item_accessoire` " & _
              "WHERE `ID_ITEM` = @ID_ITEM "

        Try
            ' Ouverture de la connection à la base de données
            conn = InitialiseConnectionInXmlFile(True)


            cmd = CreateCommande(conn, Sql)

            ' The id goes in as a parameter rather than being joined into the SQL text.
            cmd.Parameters.AddWithValue("@ID_ITEM", _idItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)

            GetLienItemAccessoireListByIdItem = CreateListObjLienItemAccessoire(dr)

            CloseDataReader(dr)
        Catch ex As MySql.Data.MySqlClient.MySqlException
            Throw New Exception("Error getClientList to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try

    End Function


    ''' <summary>
    ''' Mirror of GetLienItemAccessoireListByIdItem on ID_ACCESSOIRE, listing every item linked to
    ''' one accessoire.
    ''' </summary>
    Public Shared Function GetLienItemAccessoireListByIdAccessoire(_idAccessoire As Integer) As LienItemAccessoireList

        Sql = "SELECT * FROM `lien_item_accessoire` " & _
              "WHERE `ID_ACCESSOIRE` = @ID_ACCESSOIRE "

        Try
            ' Ouverture de la connection à la base de données
            conn = InitialiseConnectionInXmlFile(True)


            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_ACCESSOIRE", _idAccessoire)
            cmd.Parameters("@ID_ACCESSOIRE").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)

            GetLienItemAccessoireListByIdAccessoire = CreateListObjLienItemAccessoire(dr)

            CloseDataReader(dr)
        Catch ex As MySql.Data.MySqlClient.MySqlException
            Throw New Exception("Error getClientList to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Builds one LienItemAccessoire per row. A Nothing reader gives an empty list. Any error while
    ''' reading is passed on to the caller.
    ''' </summary>
    Private Shared Function CreateListObjLienItemAccessoire(_dr As MySql.Data.MySqlClient.MySqlDataReader) As LienItemAccessoireList
        Try

            Dim lstLienItemAccessoire As New LienItemAccessoireList()

            If Not _dr Is Nothing Then
                While _dr.Read()

                    Dim lienItemAccessoire As New LienItemAccessoire()

                    lienItemAccessoire.IdKey = _dr.GetInt32("ID_KEY")

                    ' A NULL id becomes 0, so a row stored as (5, NULL, 3) maps to IdKey 5, IdItem
                    ' 0, IdAccessoire 3, and callers cannot tell NULL from a stored 0.
                    If _dr.Item("ID_ITEM") IsNot DBNull.Value Then
                        lienItemAccessoire.IdItem = _dr.GetInt32("ID_ITEM")
                    Else
                        lienItemAccessoire.IdItem = 0
                    End If

                    If _dr.Item("ID_ACCESSOIRE") IsNot DBNull.Value Then
                        lienItemAccessoire.IdAccessoire = _dr.GetInt32("ID_ACCESSOIRE")
                    Else
                        lienItemAccessoire.IdAccessoire = 0
                    End If

                    lstLienItemAccessoire.Add(lienItemAccessoire)

                End While
            End If

            CreateListObjLienItemAccessoire = lstLienItemAccessoire


        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Shared Function Insert(ByVal value As LienItemAccessoire) As Integer

        ' The statement names no columns, so the values are taken in the table's own column order
        ' and must line up with ID_KEY, ID_ITEM, ID_ACCESSOIRE.
        Sql = "INSERT INTO `lien_item_accessoire` " &
              "VALUES (@ID_KEY," &
                        "@ID_ITEM," &
                        "@ID_ACCESSOIRE)"


        Try
            ' Ouverture de la connection à la base de données
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            ' value.IdKey is never read here; the key column receives Nothing instead.
            cmd.Parameters.AddWithValue("@ID_KEY", Nothing)
            cmd.Parameters("@ID_KEY").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ACCESSOIRE", value.IdAccessoire)
            cmd.Parameters("@ID_ACCESSOIRE").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery()


        Catch ex As MySql.Data.MySqlClient.MySqlException
            Throw New Exception("Error request inserting to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try


    End Function

    ''' <summary>
    ''' Rewrites both ids of the row whose ID_KEY equals value.IdKey, leaving the key itself
    ''' unchanged; a key that matches no row makes the call return 0.
    ''' </summary>
    Public Shared Function Update(ByVal value As LienItemAccessoire) As Integer

        Sql = "UPDATE `lien_item_accessoire` " & _
              "SET `ID_ITEM` = @ID_ITEM," & _
                    "`ID_ACCESSOIRE` = @ID_ACCESSOIRE " & _
              "WHERE `ID_KEY` = @ID_KEY"

        Try
            ' Ouverture de la connection à la base de données

            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_KEY", value.IdKey)
            cmd.Parameters("@ID_KEY").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ACCESSOIRE", value.IdAccessoire)
            cmd.Parameters("@ID_ACCESSOIRE").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery()

        Catch ex As MySql.Data.MySqlClient.MySqlException
            ' Unlike the read and insert methods, this message uses ex.ToString, so it carries the
            ' exception type and stack trace, not only the message.
            Throw New Exception("Error request update to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Removes the row with the given ID_KEY; only IdKey is read from value, and a key with no row
    ''' returns 0 rather than raising an error.
    ''' </summary>
    Public Shared Function Delete(ByVal value As LienItemAccessoire) As Integer

        ' A local string holds this statement, so Delete leaves the shared Sql field as the
        ' previous call on this thread set it.
        Dim sqlDelete As String = "DELETE FROM `lien_item_accessoire` " & _
                                  "WHERE `ID_KEY` = @ID_KEY "
        Try

            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, sqlDelete)

            cmd.Parameters.AddWithValue("@ID_KEY", value.IdKey)
            cmd.Parameters("@ID_KEY").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery()
        Catch ex As MySql.Data.MySqlClient.MySqlException
            Throw New Exception("Error request delete to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try


    End Function

End Class
