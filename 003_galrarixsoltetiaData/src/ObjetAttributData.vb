' Reads and writes three MySQL tables of attribute data (per-item attributes, base attributes and
' attribute groups) and maps their rows to ObjetAttribut and ObjetAttributGroupe objects and their
' list types. The public database methods share one path. Each gets a connection from
' InitialiseConnectionInXmlFile and a command from CreateCommande, binds parameters, runs the
' command, maps any reader through a private Create helper, and gives the connection to
' FermeConnection in Finally, with readers going to CloseDataReader. The connection, command,
' reader and SQL text sit in thread-static fields, which is how the single-row inserts read their
' new id through GetLastInsertEnteteId on the same connection before their Finally runs. A
' MySqlException is rethrown as a plain Exception carrying only text, while any other exception
' reaches the caller as it was.
Imports System.Text
Imports galrarix.soltetia.CoreStd

''' <summary>
''' Every member is Shared and no instance state is kept, so callers use the methods through the
''' class name; per-call state lives in the thread-static fields below.
''' </summary>
Public Class ObjetAttributData
    ''' <summary>
    ''' Created once for the class and shared across all threads, unlike the thread-static fields
    ''' that follow.
    ''' </summary>
    Private Shared InfoConn As New InfoConnection

    ''' <summary>
    ''' The table names include MySQL backquotes and are joined into SQL text by concatenation.
    ''' Every statement below takes its table from these three constants except
    ''' GetMaxIdGroupeAttribut, which writes the groupe table name out itself, so renaming a table
    ''' means changing that query too.
    ''' </summary>
    Private Const m_NomTableAttributItem As String = "`objet_attribut_item`"
    Private Const m_NomTableAttributBase As String = "`objet_attribut_base`"
    Private Const m_NomTableAttributGroupe As String = "`objet_attribut_groupe`"


    'Requetes
    <System.ThreadStatic> Private Shared Sql As String
    ''' <summary>
    ''' The connection, command and reader are shared by every method of the class called on one
    ''' thread. Each call overwrites them.
    ''' </summary>
    <System.ThreadStatic> Private Shared conn As MySql.Data.MySqlClient.MySqlConnection
    <System.ThreadStatic> Private Shared cmd As MySql.Data.MySqlClient.MySqlCommand

    ''' <summary>
    ''' These fields have no ThreadStatic attribute, so each holds one value for all threads
    ''' together, unlike Sql, conn, cmd and dr.
    ''' </summary>
    Private Shared sql2 As String
    Private Shared conn2 As MySql.Data.MySqlClient.MySqlConnection
    Private Shared cmd2 As MySql.Data.MySqlClient.MySqlCommand

    Private Shared ad As MySql.Data.MySqlClient.MySqlDataAdapter
    Private Shared ds As DataSet
    ''' <summary>
    ''' Thread-static like conn and cmd, so a reader opened by one method stays reachable in that
    ''' method's Finally; GetLastInsertEnteteId assigns a new reader to it when an insert calls it.
    ''' </summary>
    <System.ThreadStatic> Private Shared dr As MySql.Data.MySqlClient.MySqlDataReader
    Private Shared dr2 As MySql.Data.MySqlClient.MySqlDataReader

#Region "Attribut Item Domaine"
    ' Renvoi une liste d'attributs item

    Public Shared Function GetObjetAttributItemList() As ObjetAttributList
        ' Passes on the error when any row cannot be mapped. No rows gives an empty list.
        Dim oListeObjetAttribut As New ObjetAttributList
        ' No WHERE and no ORDER BY, so the list comes in the server's row order. The mapper reads
        ' columns by name, so SELECT * does not tie this method to the table's column order.
        Sql = "SELECT * FROM " & m_NomTableAttributItem

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            'Recuperation Du resultat de la requete -> Creation de la Liste
            oListeObjetAttribut = CreateListObjetAttributItem(dr)
            ' The list is fully built from the reader before Return, and Finally runs only after
            ' that, so mapping never reads from a reader already handed to CloseDataReader.
            Return oListeObjetAttribut
        Catch m_ErrSQL As MySql.Data.MySqlClient.MySqlException
            ' Gestion des erreurs de connexion renvoyé par SQL
            Throw New Exception("Error getObjetAttributList to Database: " & m_ErrSQL.Message)
        Finally
            ' The reader goes to CloseDataReader before the connection goes to FermeConnection,
            ' the same order the other read methods use in their Finally blocks.
            CloseDataReader(dr)
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' A missing id gives a blank object, not Nothing. A row that cannot be mapped raises an
    ''' error.
    ''' </summary>
    Public Shared Function GetObjetAttributItemByIdAttribut(_idObjetAttribut As Integer) As ObjetAttribut
        Dim oObjetAttribut As New ObjetAttribut
        Sql = "SELECT * FROM " & m_NomTableAttributItem & " WHERE `ID_ATTRIBUT` = @ID_ATTRIBUT"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' The id travels as a bound parameter rather than being concatenated into the SQL
            ' text.
            cmd.Parameters.AddWithValue("@ID_ATTRIBUT", _idObjetAttribut)
            ' Input is already the default direction of a parameter, so this line and its twins
            ' after each AddWithValue in the class restate it rather than change behaviour.
            cmd.Parameters("@ID_ATTRIBUT").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)
            'Recuperation Du resultat de la requete -> Creation de l'objet
            oObjetAttribut = CreateSingleObjetAttributItem(dr)

            Return oObjetAttribut
        Catch m_ErrSQL As MySql.Data.MySqlClient.MySqlException
            ' Gestion des erreurs de connexion renvoyé par SQL
            Throw New Exception("Error getObjetAttributById to Database: " & m_ErrSQL.Message)
        Finally
            CloseDataReader(dr)
            FermeConnection(conn)
        End Try
    End Function

    Public Shared Function GetObjetAttributItemListByFiltre(_filtre As ObjetAttributFiltre) As ObjetAttributList
        Dim oListeObjetAttribut As New ObjetAttributList

        ' GetSqlConditionsAttributItem returns either an empty string or text that begins with a
        ' space and WHERE, so it can be appended straight after the table name; the trailing ""
        ' adds nothing.
        Sql = "SELECT * FROM " & m_NomTableAttributItem & ""
        Sql = Sql + GetSqlConditionsAttributItem(_filtre)

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' All three parameters are bound whatever the filter holds, while the SQL refers only
            ' to those whose condition was added. Example: a filter restricted by item alone
            ' yields the condition on @ID_ITEM only, and @ID_ATTRIBUT and @ID_GROUPE_ATTRIBUT stay
            ' bound but unreferenced. The names here must match the ones
            ' GetSqlConditionsAttributItem writes.
            cmd.Parameters.AddWithValue("@ID_ATTRIBUT", _filtre.IdAttribut)
            cmd.Parameters("@ID_ATTRIBUT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_GROUPE_ATTRIBUT", _filtre.IdGroupeAttribut)
            cmd.Parameters("@ID_GROUPE_ATTRIBUT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ITEM", _filtre.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            ' Here the reader goes to CloseDataReader inside Try, just before Return, and Finally
            ' handles only the connection; the unfiltered list method does both in Finally.
            dr = ExecuteSelectRequete(cmd)
            'Recuperation Du resultat de la requete -> Creation de la Liste
            oListeObjetAttribut = CreateListObjetAttributItem(dr)
            ' Fermeture de la connection
            CloseDataReader(dr)
            Return oListeObjetAttribut
        Catch m_ErrSQL As MySql.Data.MySqlClient.MySqlException
            ' Gestion des erreurs de connexion renvoyé par SQL
            Throw New Exception("Error getacompteList to Database: " & m_ErrSQL.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Maps each row to an ObjetAttribut. NULL text columns become Nothing. The ids and both flags
    ''' are read directly, so a NULL in any of them throws. Any exception is passed on to the
    ''' caller, and no rows gives an empty list.
    ''' </summary>
    Private Shared Function CreateListObjetAttributItem(ByVal _dr As MySql.Data.MySqlClient.MySqlDataReader) As ObjetAttributList
        Try
            Dim oListObjetAttribut As New ObjetAttributList
            Dim oObjetAttribut As ObjetAttribut
            If (_dr IsNot Nothing) Then
                While _dr.Read()
                    ' A fresh object for each row; reusing one instance would leave every list
                    ' entry pointing at the same object, holding the values of the last row.
                    oObjetAttribut = New ObjetAttribut

                    oObjetAttribut.IdAttribut = _dr.GetInt32("ID_ATTRIBUT")
                    oObjetAttribut.IdGroupeAttribut = _dr.GetInt32("ID_GROUPE_ATTRIBUT")
                    oObjetAttribut.IdItem = _dr.GetInt32("ID_ITEM")

                    ' The indexer returns DBNull.Value for a NULL column, so each text column is
                    ' tested that way before GetString, which cannot hand back Nothing for a NULL.
                    If _dr("LIBELLE") IsNot DBNull.Value Then
                        oObjetAttribut.Libelle = _dr.GetString("LIBELLE")
                    Else
                        oObjetAttribut.Libelle = Nothing
                    End If

                    If _dr("VALEUR") IsNot DBNull.Value Then
                        oObjetAttribut.Valeur = _dr.GetString("VALEUR")
                    Else
                        oObjetAttribut.Valeur = Nothing
                    End If

                    If _dr("DESCRIPTION") IsNot DBNull.Value Then
                        oObjetAttribut.Description = _dr.GetString("DESCRIPTION")
                    Else
                        oObjetAttribut.Description = Nothing
                    End If

                    ' The two flags come back as Booleans here; InsertListAttributItem writes them
                    ' as the literals 1 and 0, and the parameterised inserts bind the Boolean
                    ' values.
                    oObjetAttribut.ShowInAnnonceInternet = _dr.GetBoolean("SHOW_IN_ANNONCE")
                    oObjetAttribut.ShowInDescriptionRapide = _dr.GetBoolean("SHOW_IN_DESC_RAPIDE")

                    oListObjetAttribut.Add(oObjetAttribut)
                End While
            End If
            Return oListObjetAttribut
        Catch ex As Exception
            'Gestion des erreurs de Type de Champs.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reads to the end of the reader. With no row the result is a new, blank ObjetAttribut rather
    ''' than Nothing, and with several rows the last one wins. Any mapping error is passed on.
    ''' </summary>
    Private Shared Function CreateSingleObjetAttributItem(ByVal _dr As MySql.Data.MySqlClient.MySqlDataReader) As ObjetAttribut
        Try
            Dim oObjetAttribut As New ObjetAttribut
            If (_dr IsNot Nothing) Then
                While _dr.Read()
                    ' Every property is assigned on each pass, so after the loop the object holds
                    ' exactly the last row read, with nothing carried over from earlier rows.
                    oObjetAttribut.IdAttribut = _dr.GetInt32("ID_ATTRIBUT")
                    oObjetAttribut.IdGroupeAttribut = _dr.GetInt32("ID_GROUPE_ATTRIBUT")
                    oObjetAttribut.IdItem = _dr.GetInt32("ID_ITEM")

                    If _dr("LIBELLE") IsNot DBNull.Value Then
                        oObjetAttribut.Libelle = _dr.GetString("LIBELLE")
                    Else
                        oObjetAttribut.Libelle = Nothing
                    End If

                    If _dr("VALEUR") IsNot DBNull.Value Then
                        oObjetAttribut.Valeur = _dr.GetString("VALEUR")
                    Else
                        oObjetAttribut.Valeur = Nothing
                    End If

                    If _dr("DESCRIPTION") IsNot DBNull.Value Then
                        oObjetAttribut.Description = _dr.GetString("DESCRIPTION")
                    Else
                        oObjetAttribut.Description = Nothing
                    End If

                    oObjetAttribut.ShowInAnnonceInternet = _dr.GetBoolean("SHOW_IN_ANNONCE")
                    oObjetAttribut.ShowInDescriptionRapide = _dr.GetBoolean("SHOW_IN_DESC_RAPIDE")
                End While
            End If
            Return oObjetAttribut
        Catch ex As Exception
            'Gestion des erreurs de Type de Champs.
            Throw
        End Try
    End Function


    ' Insert dans la table
    Public Shared Function InsertAttributItem(value As ObjetAttribut) As Integer

        ' VALUES has no column list, so the eight values must follow the table's own column order
        ' and count: ID_ATTRIBUT, ID_GROUPE_ATTRIBUT, ID_ITEM, LIBELLE, VALEUR, DESCRIPTION,
        ' SHOW_IN_ANNONCE, SHOW_IN_DESC_RAPIDE. A column added to the table would make this
        ' statement fail with a column count mismatch.
        Sql = "INSERT INTO " & m_NomTableAttributItem & " VALUES (@ID_ATTRIBUT,@ID_GROUPE_ATTRIBUT,@ID_ITEM,@LIBELLE,@VALEUR,@DESCRIPTION,@SHOW_IN_ANNONCE,@SHOW_IN_DESC_RAPIDE)"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' The id is bound as Nothing so that the database, not the caller, supplies
            ' ID_ATTRIBUT; whatever value.IdAttribut held beforehand is ignored and then replaced
            ' below.
            cmd.Parameters.AddWithValue("@ID_ATTRIBUT", Nothing)
            cmd.Parameters("@ID_ATTRIBUT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_GROUPE_ATTRIBUT", value.IdGroupeAttribut)
            cmd.Parameters("@ID_GROUPE_ATTRIBUT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@VALEUR", value.Valeur)
            cmd.Parameters("@VALEUR").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DESCRIPTION", value.Description)
            cmd.Parameters("@DESCRIPTION").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SHOW_IN_ANNONCE", value.ShowInAnnonceInternet)
            cmd.Parameters("@SHOW_IN_ANNONCE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SHOW_IN_DESC_RAPIDE", value.ShowInDescriptionRapide)
            cmd.Parameters("@SHOW_IN_DESC_RAPIDE").Direction = ParameterDirection.Input

            ' The row count from ExecuteNonQuery is not kept; the method's result is the new id,
            ' and failure shows only as an exception.
            cmd.ExecuteNonQuery()
            'recuperer l'id
            value.IdAttribut = GetLastInsertEnteteId(conn)

            Return value.IdAttribut
        Catch m_ErrSQL As MySql.Data.MySqlClient.MySqlException
            ' Gestion des erreurs de connexion renvoyé par SQL
            Throw New Exception("Error request inserting to Database: " & m_ErrSQL.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function


    ''' <summary>
    ''' Sends the list as multi-row INSERT statements written out as literal SQL text, at most
    ''' maxLines rows each, all on one connection. The result is 1 whenever no MySqlException is
    ''' raised, not a row count, and the ids the database gives the new rows are not read back into
    ''' the items.
    ''' </summary>
    Public Shared Function InsertListAttributItem(_lst As ObjetAttributList) As Integer
        Try
            ' The connection is obtained before the list is checked, so even a Nothing or empty
            ' list goes through InitialiseConnectionInXmlFile and FermeConnection, executes
            ' nothing and returns 1.
            conn = InitialiseConnectionInXmlFile(True)
            If Not _lst Is Nothing AndAlso _lst.Count > 0 Then
                ' compt counts the rows in the statement being built and returns to 0 after each
                ' one is sent. diviseur counts rows across the whole list and is never reset,
                ' which is what lets the last item flush a short final statement.
                Dim compt As Integer = 0
                Dim nbElements As Integer = _lst.Count
                Dim diviseur As Integer = 0
                Dim maxLines As Integer = 200
                Dim sqlStatement As String = ""

                Dim entete As String = "INSERT INTO " & m_NomTableAttributItem & " VALUES "
                For Each item As ObjetAttribut In _lst
                    ' compt = 0 marks the start of a statement, so sqlStatement is replaced by the
                    ' INSERT header, which also discards the text of the batch just sent.
                    If compt = 0 Then
                        sqlStatement = entete
                    End If
                    sqlStatement = sqlStatement & "("
                    ' The literal null takes the place of ID_ATTRIBUT, leaving the id to the
                    ' database as InsertAttributItem does. The values follow the table's column
                    ' order since there is no column list, and the two ids are Integers, so they
                    ' are appended as bare numbers.
                    sqlStatement = sqlStatement & "null,"
                    sqlStatement = sqlStatement & item.IdGroupeAttribut & ","
                    sqlStatement = sqlStatement & item.IdItem & ","
                    ' A Nothing text becomes an empty string through If(value, ""), so this path
                    ' stores '' where InsertList binds the property as it is. EscapeString escapes
                    ' characters such as quotes so the text stays inside its single quotes in the
                    ' statement.
                    sqlStatement = sqlStatement & "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(item.Libelle, "")) & "',"
                    sqlStatement = sqlStatement & "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(item.Valeur, "")) & "',"
                    sqlStatement = sqlStatement & "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(item.Description, "")) & "',"

                    ' The flags are written as the literals 1 and 0 rather than as bound Boolean
                    ' parameters; the last value gets no comma, since the row closes right after
                    ' it.
                    If item.ShowInAnnonceInternet Then
                        sqlStatement = sqlStatement & 1 & ","
                    Else
                        sqlStatement = sqlStatement & 0 & ","
                    End If

                    If item.ShowInDescriptionRapide Then
                        sqlStatement = sqlStatement & 1
                    Else
                        sqlStatement = sqlStatement & 0
                    End If

                    sqlStatement = sqlStatement & ")"

                    compt = compt + 1
                    diviseur = diviseur + 1

                    ' A comma follows the row only while the statement has room (compt below
                    ' maxLines) and items remain (diviseur below nbElements); otherwise the
                    ' statement is sent as it stands. Example with 450 items: rows 1 to 200 go out
                    ' when compt reaches 200, rows 201 to 400 the same way, and rows 401 to 450
                    ' when diviseur reaches 450. With 3 items the first two rows get commas and
                    ' the third sends one three-row statement.
                    If compt < maxLines And diviseur < nbElements Then
                        sqlStatement = sqlStatement & ","
                    Else
                        compt = 0
                        ' A new command for each batch on the same connection. Each batch is its
                        ' own statement, and this method opens no transaction around them.
                        cmd = CreateCommande(conn, sqlStatement)
                        cmd.ExecuteNonQuery()
                    End If
                Next
            End If
            Return 1

        Catch m_ErrSQL As MySql.Data.MySqlClient.MySqlException
            ' Gestion des erreurs de connexion renvoyé par SQL
            Throw New Exception("Error request inserting list attribut to Database: " & m_ErrSQL.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Inserts each item with its own parameterised INSERT on one connection. The result is the
    ''' count from the last ExecuteNonQuery only, not a total: five items give 1, since a one-row
    ''' INSERT reports 1, and a Nothing or empty list gives 0, the default of nbLignes. The new ids
    ''' are not written back into the items.
    ''' </summary>
    Public Shared Function InsertList(_LstAttribut As ObjetAttributList) As Integer
        Dim nbLignes As Integer
        Sql = "INSERT INTO " & m_NomTableAttributItem & " VALUES (@ID_ATTRIBUT,@ID_GROUPE_ATTRIBUT,@ID_ITEM,@LIBELLE,@VALEUR,@DESCRIPTION,@SHOW_IN_ANNONCE,@SHOW_IN_DESC_RAPIDE)"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            If Not _LstAttribut Is Nothing AndAlso _LstAttribut.Count > 0 Then
                For Each item As ObjetAttribut In _LstAttribut
                    ' A new command each pass, because calling AddWithValue on the previous
                    ' command would add the same parameter names a second time.
                    cmd = CreateCommande(conn, Sql)

                    ' As in InsertAttributItem, Nothing for the id leaves ID_ATTRIBUT to the
                    ' database.
                    cmd.Parameters.AddWithValue("@ID_ATTRIBUT", Nothing)
                    cmd.Parameters("@ID_ATTRIBUT").Direction = ParameterDirection.Input

                    cmd.Parameters.AddWithValue("@ID_GROUPE_ATTRIBUT", item.IdGroupeAttribut)
                    cmd.Parameters("@ID_GROUPE_ATTRIBUT").Direction = ParameterDirection.Input

                    cmd.Parameters.AddWithValue("@ID_ITEM", item.IdItem)
                    cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

                    cmd.Parameters.AddWithValue("@LIBELLE", item.Libelle)
                    cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

                    cmd.Parameters.AddWithValue("@VALEUR", item.Valeur)
                    cmd.Parameters("@VALEUR").Direction = ParameterDirection.Input

                    cmd.Parameters.AddWithValue("@DESCRIPTION", item.Description)
                    cmd.Parameters("@DESCRIPTION").Direction = ParameterDirection.Input

                    cmd.Parameters.AddWithValue("@SHOW_IN_ANNONCE", item.ShowInAnnonceInternet)
                    cmd.Parameters("@SHOW_IN_ANNONCE").Direction = ParameterDirection.Input

                    cmd.Parameters.AddWithValue("@SHOW_IN_DESC_RAPIDE", item.ShowInDescriptionRapide)
                    cmd.Parameters("@SHOW_IN_DESC_RAPIDE").Direction = ParameterDirection.Input

                    nbLignes = cmd.ExecuteNonQuery()
                Next
            End If
            Return nbLignes
        Catch m_ErrSQL As MySql.Data.MySqlClient.MySqlException
            ' Gestion des erreurs de connexion renvoyé par SQL
            Throw New Exception("Error request inserting list objAttribut to Database: " & m_ErrSQL.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ' Update dans la table
    Public Shared Function UpdateAttributItem(value As ObjetAttribut) As Integer

        ' @ID_ITEM is bound below but is not in the SET list, so an update never moves an
        ' attribute to another item; ID_ATTRIBUT only selects which row changes.
        Sql = "UPDATE " & m_NomTableAttributItem & " " &
              "SET `ID_GROUPE_ATTRIBUT` = @ID_GROUPE_ATTRIBUT," &
              "`LIBELLE` = @LIBELLE," &
              "`VALEUR` = @VALEUR," &
              "`DESCRIPTION` = @DESCRIPTION," &
              "`SHOW_IN_ANNONCE` = @SHOW_IN_ANNONCE," &
              "`SHOW_IN_DESC_RAPIDE` = @SHOW_IN_DESC_RAPIDE " &
              " WHERE `ID_ATTRIBUT` = @ID_ATTRIBUT"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_ATTRIBUT", value.IdAttribut)
            cmd.Parameters("@ID_ATTRIBUT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_GROUPE_ATTRIBUT", value.IdGroupeAttribut)
            cmd.Parameters("@ID_GROUPE_ATTRIBUT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@VALEUR", value.Valeur)
            cmd.Parameters("@VALEUR").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DESCRIPTION", value.Description)
            cmd.Parameters("@DESCRIPTION").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SHOW_IN_ANNONCE", value.ShowInAnnonceInternet)
            cmd.Parameters("@SHOW_IN_ANNONCE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SHOW_IN_DESC_RAPIDE", value.ShowInDescriptionRapide)
            cmd.Parameters("@SHOW_IN_DESC_RAPIDE").Direction = ParameterDirection.Input

            ' Returns the count from ExecuteNonQuery, which is 0 when nothing was updated, for
            ' example when no row has that ID_ATTRIBUT.
            Return cmd.ExecuteNonQuery()
        Catch m_ErrSQL As MySql.Data.MySqlClient.MySqlException
            ' Gestion des erreurs de connexion renvoyé par SQL
            Throw New Exception("Error request update to Database: " & m_ErrSQL.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function


    ''' <summary>
    ''' Only value.IdAttribut is read from value. The result is the number of rows deleted, 0 when
    ''' no row has that id.
    ''' </summary>
    Public Shared Function DeleteAttributItem(value As ObjetAttribut) As Integer

        ' A local Const named sql shadows the thread-static Sql field, since Visual Basic names
        ' ignore case, so this method leaves that field as it was.
        Const sql As String = "DELETE FROM " & m_NomTableAttributItem & " WHERE `ID_ATTRIBUT` = @ID_ATTRIBUT "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sql)

            cmd.Parameters.AddWithValue("@ID_ATTRIBUT", value.IdAttribut)
            cmd.Parameters("@ID_ATTRIBUT").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery()
        Catch m_ErrSQL As MySql.Data.MySqlClient.MySqlException
            ' Gestion des erreurs de connexion renvoyé par SQL
            Throw New Exception("Error request delete to Database: " & m_ErrSQL.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Removes every item attribute of one item, whatever its group, and returns how many went: an
    ''' item with four attributes gives 4, one with none gives 0.
    ''' </summary>
    Public Shared Function DeleteAttributItemByIdItem(_idItem As Integer) As Integer

        Const sql As String = "DELETE FROM " & m_NomTableAttributItem & " WHERE `ID_ITEM` = @ID_ITEM "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sql)

            cmd.Parameters.AddWithValue("@ID_ITEM", _idItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery()
        Catch m_ErrSQL As MySql.Data.MySqlClient.MySqlException
            ' Gestion des erreurs de connexion renvoyé par SQL
            Throw New Exception("Error request delete to Database: " & m_ErrSQL.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Deletes item attributes by group only; the group row and the base attributes of that group
    ''' stay. DeleteGroupe treats the same item rows differently: it moves them to group 1 instead
    ''' of deleting them.
    ''' </summary>
    Public Shared Function DeleteAttributItemByIdGroupeAttribut(_idGroupe As Integer) As Integer

        Const sql As String = "DELETE FROM " & m_NomTableAttributItem & " WHERE `ID_GROUPE_ATTRIBUT` = @ID_GROUPE_ATTRIBUT "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sql)

            cmd.Parameters.AddWithValue("@ID_GROUPE_ATTRIBUT", _idGroupe)
            cmd.Parameters("@ID_GROUPE_ATTRIBUT").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery()
        Catch m_ErrSQL As MySql.Data.MySqlClient.MySqlException
            ' Gestion des erreurs de connexion renvoyé par SQL
            Throw New Exception("Error request delete to Database: " & m_ErrSQL.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    Public Shared Function GetSqlConditionsAttributItem(_filtre As ObjetAttributFiltre) As String
        If _filtre.HasRestriction() Then
            Dim sql As New StringBuilder
            If _filtre.HasRestrictionByIdAttribut Then
                ' AddCondition returns the same builder it was given, so the assignment keeps sql
                ' pointing at the one StringBuilder.
                sql = AddCondition(sql, " `ID_ATTRIBUT` = @ID_ATTRIBUT ")
            End If

            If _filtre.HasRestrictionByGroupeAttribut Then
                sql = AddCondition(sql, " `ID_GROUPE_ATTRIBUT` = @ID_GROUPE_ATTRIBUT ")
            End If

            If _filtre.HasRestrictionByIdItem Then
                sql = AddCondition(sql, " `ID_ITEM` = @ID_ITEM ")
            End If

            Return sql.ToString()
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' MAX over an empty table gives one row whose value is NULL; the IsDBNull test skips it, so
    ''' the result is 0. With ids 3, 7 and 12 the result is 12. The local Sql shadows the
    ''' thread-static field, which stays as it was.
    ''' </summary>
    Public Shared Function GetMaxIdAttributItem() As Integer
        Dim Sql As String = "SELECT MAX(`ID_ATTRIBUT`) AS MAX_ID FROM " & m_NomTableAttributItem
        Dim m_Max As Integer
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)

            ' The aggregate query yields a single row, so the loop body runs once.
            While dr.Read
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
                    m_Max = dr.GetInt32("MAX_ID")
                End If
            End While
            Return m_Max
        Catch m_ErrSQL As MySql.Data.MySqlClient.MySqlException
            ' Gestion des erreurs de connexion renvoyé par SQL
            Throw New Exception("Error request getmaxid to Database: " & m_ErrSQL.ToString)
        Finally
            CloseDataReader(dr)
            FermeConnection(conn)
        End Try
    End Function
#End Region

#Region "Attribut Base Domaine"
    ' Renvoi une liste d'attributs Base

    Public Shared Function GetObjetAttributBaseList() As ObjetAttributList
        Dim oListeObjetAttribut As New ObjetAttributList
        Sql = "SELECT * FROM " & m_NomTableAttributBase
        ' Rows are sorted by ID_GROUPE_ATTRIBUT and then by LIBELLE inside each group, so the list
        ' reaches the caller in that order; the item list has no such ordering.
        Sql = Sql & " ORDER BY `ID_GROUPE_ATTRIBUT`,`LIBELLE`"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            'Recuperation Du resultat de la requete -> Creation de la Liste
            oListeObjetAttribut = CreateListObjetAttributBase(dr)
            Return oListeObjetAttribut
        Catch m_ErrSQL As MySql.Data.MySqlClient.MySqlException
            ' Gestion des erreurs de connexion renvoyé par SQL
            Throw New Exception("Error getObjetAttributList to Database: " & m_ErrSQL.Message)
        Finally
            CloseDataReader(dr)
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Same path as GetObjetAttributItemByIdAttribut but against the base table, mapped by
    ''' CreateSingleObjetAttributBase.
    ''' </summary>
    Public Shared Function GetObjetAttributBaseByIdAttribut(_idObjetAttribut As Integer) As ObjetAttribut
        Dim oObjetAttribut As New ObjetAttribut
        Sql = "SELECT * FROM " & m_NomTableAttributBase & " WHERE `ID_ATTRIBUT` = @ID_ATTRIBUT"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_ATTRIBUT", _idObjetAttribut)
            cmd.Parameters("@ID_ATTRIBUT").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)
            'Recuperation Du resultat de la requete -> Creation de l'objet
            oObjetAttribut = CreateSingleObjetAttributBase(dr)

            Return oObjetAttribut
        Catch m_ErrSQL As MySql.Data.MySqlClient.MySqlException
            ' Gestion des erreurs de connexion renvoyé par SQL
            Throw New Exception("Error getObjetAttributById to Database: " & m_ErrSQL.Message)
        Finally
            CloseDataReader(dr)
            FermeConnection(conn)
        End Try
    End Function

    Public Shared Function GetObjetAttributBaseListByFiltre(_filtre As ObjetAttributFiltre) As ObjetAttributList
        Dim oListeObjetAttribut As New ObjetAttributList

        Sql = "SELECT * FROM " & m_NomTableAttributBase & ""
        ' The conditions go in before ORDER BY, the order SQL requires. The ORDER BY text brings
        ' its own leading space, so it joins correctly whether the conditions are empty or not.
        Sql = Sql + GetSqlConditionsAttributBase(_filtre)
        Sql = Sql & " ORDER BY `ID_GROUPE_ATTRIBUT`,`LIBELLE`"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' As in the item filter, all three parameters are bound whatever conditions
            ' GetSqlConditionsAttributBase wrote.
            cmd.Parameters.AddWithValue("@ID_ATTRIBUT", _filtre.IdAttribut)
            cmd.Parameters("@ID_ATTRIBUT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_GROUPE_ATTRIBUT", _filtre.IdGroupeAttribut)
            cmd.Parameters("@ID_GROUPE_ATTRIBUT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ITEM", _filtre.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            ' As in the item filter method, the reader is handed to CloseDataReader inside Try,
            ' and Finally deals only with the connection.
            dr = ExecuteSelectRequete(cmd)
            'Recuperation Du resultat de la requete -> Creation de la Liste
            oListeObjetAttribut = CreateListObjetAttributBase(dr)
            ' Fermeture de la connection
            CloseDataReader(dr)
            Return oListeObjetAttribut
        Catch m_ErrSQL As MySql.Data.MySqlClient.MySqlException
            ' Gestion des erreurs de connexion renvoyé par SQL
            Throw New Exception("Error getacompteList to Database: " & m_ErrSQL.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Same mapping and the same error rule as CreateListObjetAttributItem, here for base rows.
    ''' </summary>
    Private Shared Function CreateListObjetAttributBase(ByVal _dr As MySql.Data.MySqlClient.MySqlDataReader) As ObjetAttributList
        Try
            Dim oListObjetAttribut As New ObjetAttributList
            Dim oObjetAttribut As ObjetAttribut
            If (_dr IsNot Nothing) Then
                While _dr.Read()
                    oObjetAttribut = New ObjetAttribut

                    ' The same column names are read as for item attributes, so both tables must
                    ' expose ID_ATTRIBUT, ID_GROUPE_ATTRIBUT, ID_ITEM, the three text columns and
                    ' the two flags.
                    oObjetAttribut.IdAttribut = _dr.GetInt32("ID_ATTRIBUT")
                    oObjetAttribut.IdGroupeAttribut = _dr.GetInt32("ID_GROUPE_ATTRIBUT")
                    oObjetAttribut.IdItem = _dr.GetInt32("ID_ITEM")

                    If _dr("LIBELLE") IsNot DBNull.Value Then
                        oObjetAttribut.Libelle = _dr.GetString("LIBELLE")
                    Else
                        oObjetAttribut.Libelle = Nothing
                    End If

                    If _dr("VALEUR") IsNot DBNull.Value Then
                        oObjetAttribut.Valeur = _dr.GetString("VALEUR")
                    Else
                        oObjetAttribut.Valeur = Nothing
                    End If

                    If _dr("DESCRIPTION") IsNot DBNull.Value Then
                        oObjetAttribut.Description = _dr.GetString("DESCRIPTION")
                    Else
                        oObjetAttribut.Description = Nothing
                    End If

                    oObjetAttribut.ShowInAnnonceInternet = _dr.GetBoolean("SHOW_IN_ANNONCE")
                    oObjetAttribut.ShowInDescriptionRapide = _dr.GetBoolean("SHOW_IN_DESC_RAPIDE")

                    oListObjetAttribut.Add(oObjetAttribut)
                End While
            End If
            Return oListObjetAttribut
        Catch ex As Exception
            'Gestion des erreurs de Type de Champs.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same as CreateSingleObjetAttributItem: a blank object when no row matches, an error on a
    ''' mapping error.
    ''' </summary>
    Private Shared Function CreateSingleObjetAttributBase(ByVal _dr As MySql.Data.MySqlClient.MySqlDataReader) As ObjetAttribut
        Try
            Dim oObjetAttribut As New ObjetAttribut
            If (_dr IsNot Nothing) Then
                While _dr.Read()
                    oObjetAttribut.IdAttribut = _dr.GetInt32("ID_ATTRIBUT")
                    oObjetAttribut.IdGroupeAttribut = _dr.GetInt32("ID_GROUPE_ATTRIBUT")
                    oObjetAttribut.IdItem = _dr.GetInt32("ID_ITEM")

                    If _dr("LIBELLE") IsNot DBNull.Value Then
                        oObjetAttribut.Libelle = _dr.GetString("LIBELLE")
                    Else
                        oObjetAttribut.Libelle = Nothing
                    End If

                    If _dr("VALEUR") IsNot DBNull.Value Then
                        oObjetAttribut.Valeur = _dr.GetString("VALEUR")
                    Else
                        oObjetAttribut.Valeur = Nothing
                    End If

                    If _dr("DESCRIPTION") IsNot DBNull.Value Then
                        oObjetAttribut.Description = _dr.GetString("DESCRIPTION")
                    Else
                        oObjetAttribut.Description = Nothing
                    End If

                    oObjetAttribut.ShowInAnnonceInternet = _dr.GetBoolean("SHOW_IN_ANNONCE")
                    oObjetAttribut.ShowInDescriptionRapide = _dr.GetBoolean("SHOW_IN_DESC_RAPIDE")
                End While
            End If
            Return oObjetAttribut
        Catch ex As Exception
            'Gestion des erreurs de Type de Champs.
            Throw
        End Try
    End Function


    ' Insert dans la table
    Public Shared Function InsertAttributBase(value As ObjetAttribut) As Integer

        ' Same eight-value INSERT with no column list as for item attributes, so it depends on the
        ' base table having the same column order and count.
        Sql = "INSERT INTO " & m_NomTableAttributBase & " VALUES (@ID_ATTRIBUT,@ID_GROUPE_ATTRIBUT,@ID_ITEM,@LIBELLE,@VALEUR,@DESCRIPTION,@SHOW_IN_ANNONCE,@SHOW_IN_DESC_RAPIDE)"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' Nothing for the id leaves ID_ATTRIBUT to the database; the new value is read back
            ' through GetLastInsertEnteteId below, on this same connection, and stored into
            ' value.IdAttribut.
            cmd.Parameters.AddWithValue("@ID_ATTRIBUT", Nothing)
            cmd.Parameters("@ID_ATTRIBUT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_GROUPE_ATTRIBUT", value.IdGroupeAttribut)
            cmd.Parameters("@ID_GROUPE_ATTRIBUT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@VALEUR", value.Valeur)
            cmd.Parameters("@VALEUR").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DESCRIPTION", value.Description)
            cmd.Parameters("@DESCRIPTION").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SHOW_IN_ANNONCE", value.ShowInAnnonceInternet)
            cmd.Parameters("@SHOW_IN_ANNONCE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SHOW_IN_DESC_RAPIDE", value.ShowInDescriptionRapide)
            cmd.Parameters("@SHOW_IN_DESC_RAPIDE").Direction = ParameterDirection.Input

            cmd.ExecuteNonQuery()
            'recuperer l'id
            value.IdAttribut = GetLastInsertEnteteId(conn)

            Return value.IdAttribut
        Catch m_ErrSQL As MySql.Data.MySqlClient.MySqlException
            ' Gestion des erreurs de connexion renvoyé par SQL
            Throw New Exception("Error request inserting to Database: " & m_ErrSQL.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Base-table twin of InsertList: one parameterised INSERT per item on one connection,
    ''' returning the last statement's count, or 0 for a Nothing or empty list, without writing ids
    ''' back.
    ''' </summary>
    Public Shared Function InsertAttributBaseList(_LstAttribut As ObjetAttributList) As Integer
        Dim nbLignes As Integer
        Sql = "INSERT INTO " & m_NomTableAttributBase & " VALUES (@ID_ATTRIBUT,@ID_GROUPE_ATTRIBUT,@ID_ITEM,@LIBELLE,@VALEUR,@DESCRIPTION,@SHOW_IN_ANNONCE,@SHOW_IN_DESC_RAPIDE)"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            If Not _LstAttribut Is Nothing AndAlso _LstAttribut.Count > 0 Then
                For Each item As ObjetAttribut In _LstAttribut
                    ' A fresh command each pass, for the same reason as in InsertList.
                    cmd = CreateCommande(conn, Sql)

                    cmd.Parameters.AddWithValue("@ID_ATTRIBUT", Nothing)
                    cmd.Parameters("@ID_ATTRIBUT").Direction = ParameterDirection.Input

                    cmd.Parameters.AddWithValue("@ID_GROUPE_ATTRIBUT", item.IdGroupeAttribut)
                    cmd.Parameters("@ID_GROUPE_ATTRIBUT").Direction = ParameterDirection.Input

                    cmd.Parameters.AddWithValue("@ID_ITEM", item.IdItem)
                    cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

                    cmd.Parameters.AddWithValue("@LIBELLE", item.Libelle)
                    cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

                    cmd.Parameters.AddWithValue("@VALEUR", item.Valeur)
                    cmd.Parameters("@VALEUR").Direction = ParameterDirection.Input

                    cmd.Parameters.AddWithValue("@DESCRIPTION", item.Description)
                    cmd.Parameters("@DESCRIPTION").Direction = ParameterDirection.Input

                    cmd.Parameters.AddWithValue("@SHOW_IN_ANNONCE", item.ShowInAnnonceInternet)
                    cmd.Parameters("@SHOW_IN_ANNONCE").Direction = ParameterDirection.Input

                    cmd.Parameters.AddWithValue("@SHOW_IN_DESC_RAPIDE", item.ShowInDescriptionRapide)
                    cmd.Parameters("@SHOW_IN_DESC_RAPIDE").Direction = ParameterDirection.Input

                    nbLignes = cmd.ExecuteNonQuery()
                Next
            End If
            Return nbLignes
        Catch m_ErrSQL As MySql.Data.MySqlClient.MySqlException
            ' Gestion des erreurs de connexion renvoyé par SQL
            Throw New Exception("Error request inserting list objAttribut to Database: " & m_ErrSQL.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ' Update dans la table
    Public Shared Function UpdateAttributBase(value As ObjetAttribut) As Integer

        ' As in UpdateAttributItem, @ID_ITEM is bound but absent from the SET list, so the row
        ' keeps its item.
        Sql = "UPDATE " & m_NomTableAttributBase & " " &
              "SET `ID_GROUPE_ATTRIBUT` = @ID_GROUPE_ATTRIBUT," &
              "`LIBELLE` = @LIBELLE," &
              "`VALEUR` = @VALEUR," &
              "`DESCRIPTION` = @DESCRIPTION," &
              "`SHOW_IN_ANNONCE` = @SHOW_IN_ANNONCE," &
              "`SHOW_IN_DESC_RAPIDE` = @SHOW_IN_DESC_RAPIDE " &
              " WHERE `ID_ATTRIBUT` = @ID_ATTRIBUT"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_ATTRIBUT", value.IdAttribut)
            cmd.Parameters("@ID_ATTRIBUT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_GROUPE_ATTRIBUT", value.IdGroupeAttribut)
            cmd.Parameters("@ID_GROUPE_ATTRIBUT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@VALEUR", value.Valeur)
            cmd.Parameters("@VALEUR").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DESCRIPTION", value.Description)
            cmd.Parameters("@DESCRIPTION").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SHOW_IN_ANNONCE", value.ShowInAnnonceInternet)
            cmd.Parameters("@SHOW_IN_ANNONCE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SHOW_IN_DESC_RAPIDE", value.ShowInDescriptionRapide)
            cmd.Parameters("@SHOW_IN_DESC_RAPIDE").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery()
        Catch m_ErrSQL As MySql.Data.MySqlClient.MySqlException
            ' Gestion des erreurs de connexion renvoyé par SQL
            Throw New Exception("Error request update to Database: " & m_ErrSQL.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Only value.IdAttribut is used; returns the number of base rows deleted, 0 when no row has
    ''' that id.
    ''' </summary>
    Public Shared Function DeleteAttributBase(value As ObjetAttribut) As Integer

        Const sql As String = "DELETE FROM " & m_NomTableAttributBase & " WHERE `ID_ATTRIBUT` = @ID_ATTRIBUT "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sql)

            cmd.Parameters.AddWithValue("@ID_ATTRIBUT", value.IdAttribut)
            cmd.Parameters("@ID_ATTRIBUT").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery()
        Catch m_ErrSQL As MySql.Data.MySqlClient.MySqlException
            ' Gestion des erreurs de connexion renvoyé par SQL
            Throw New Exception("Error request delete to Database: " & m_ErrSQL.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Removes every base attribute of one item and returns how many rows went.
    ''' </summary>
    Public Shared Function DeleteAttributBaseByIdItem(_idItem As Integer) As Integer

        Const sql As String = "DELETE FROM " & m_NomTableAttributBase & " WHERE `ID_ITEM` = @ID_ITEM "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sql)

            cmd.Parameters.AddWithValue("@ID_ITEM", _idItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery()
        Catch m_ErrSQL As MySql.Data.MySqlClient.MySqlException
            ' Gestion des erreurs de connexion renvoyé par SQL
            Throw New Exception("Error request delete to Database: " & m_ErrSQL.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Deletes the base attributes of one group without touching the group row or the item
    ''' attributes.
    ''' </summary>
    Public Shared Function DeleteAttributBaseByIdGroupeAttribut(_idGroupe As Integer) As Integer

        Const sql As String = "DELETE FROM " & m_NomTableAttributBase & " WHERE `ID_GROUPE_ATTRIBUT` = @ID_GROUPE_ATTRIBUT "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sql)

            cmd.Parameters.AddWithValue("@ID_GROUPE_ATTRIBUT", _idGroupe)
            cmd.Parameters("@ID_GROUPE_ATTRIBUT").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery()
        Catch m_ErrSQL As MySql.Data.MySqlClient.MySqlException
            ' Gestion des erreurs de connexion renvoyé par SQL
            Throw New Exception("Error request delete to Database: " & m_ErrSQL.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function
    ' Construction de la condition Sql
    Public Shared Function GetSqlConditionsAttributBase(_filtre As ObjetAttributFiltre) As String
        ' Same construction as GetSqlConditionsAttributItem. The two copies write the same
        ' parameter names, which must stay matched to the three parameters bound in
        ' GetObjetAttributBaseListByFiltre.
        If _filtre.HasRestriction() Then
            Dim sql As New StringBuilder

            If _filtre.HasRestrictionByIdAttribut Then
                sql = AddCondition(sql, " `ID_ATTRIBUT` = @ID_ATTRIBUT ")
            End If

            If _filtre.HasRestrictionByGroupeAttribut Then
                sql = AddCondition(sql, " `ID_GROUPE_ATTRIBUT` = @ID_GROUPE_ATTRIBUT ")
            End If

            If _filtre.HasRestrictionByIdItem Then
                sql = AddCondition(sql, " `ID_ITEM` = @ID_ITEM ")
            End If

            Return sql.ToString()
        Else
            Return String.Empty
        End If
    End Function

    Public Shared Function GetMaxIdAttributBase() As Integer
        ' Same rule as GetMaxIdAttributItem: 0 for an empty table, otherwise the largest
        ' ID_ATTRIBUT of the base table.
        Dim Sql As String = "SELECT MAX(`ID_ATTRIBUT`) AS MAX_ID FROM " & m_NomTableAttributBase
        Dim m_Max As Integer
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            dr = ExecuteSelectRequete(cmd)

            While dr.Read
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
                    m_Max = dr.GetInt32("MAX_ID")
                End If
            End While

            Return m_Max

        Catch m_ErrSQL As MySql.Data.MySqlClient.MySqlException
            ' Gestion des erreurs de connexion renvoyé par SQL
            Throw New Exception("Error request getmaxid to Database: " & m_ErrSQL.ToString)
        Finally
            CloseDataReader(dr)
            FermeConnection(conn)
        End Try
    End Function

#End Region

#Region "Groupe Attribut Domaine"
    ''' <summary>
    ''' Groups come back in the server's row order, with no ORDER BY, unlike the base list.
    ''' </summary>
    Public Shared Function GetObjetAttributGroupeList() As ObjetAttributGroupeList
        Dim oListObjGroup As New ObjetAttributGroupeList
        Sql = "SELECT * FROM " & m_NomTableAttributGroupe

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            oListObjGroup = CreateListObjetAttributGroupe(dr)

            Return oListObjGroup
        Catch m_ErrSQL As MySql.Data.MySqlClient.MySqlException
            ' Gestion des erreurs de connexion renvoyé par SQL
            Throw New Exception("Error CreateListGoupeObjetAttribut to Database: " & m_ErrSQL.Message)
        Finally
            CloseDataReader(dr)
            FermeConnection(conn)
        End Try
    End Function
    Public Shared Function GetObjetAttributGroupeByIdGroupe(_idGroupe As Integer) As ObjetAttributGroupe
        Dim oObjGroup As New ObjetAttributGroupe

        ' Groups are keyed on ID_GROUPE; the attribute tables refer to a group through
        ' ID_GROUPE_ATTRIBUT, as DeleteGroupe shows.
        Sql = "SELECT * FROM " & m_NomTableAttributGroupe & " WHERE `ID_GROUPE` = @ID_GROUPE"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_GROUPE", _idGroupe)
            cmd.Parameters("@ID_GROUPE").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)
            oObjGroup = CreateSingleObjetAttributGroupe(dr)

            Return oObjGroup
        Catch m_ErrSQL As MySql.Data.MySqlClient.MySqlException
            ' Gestion des erreurs de connexion renvoyé par SQL
            Throw New Exception("Error getObjetAttributById to Database: " & m_ErrSQL.Message)
        Finally
            CloseDataReader(dr)
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Maps groups. A NULL LIBELLE or DESCRIPTION becomes Nothing, and any exception is passed on
    ''' to the caller.
    ''' </summary>
    Private Shared Function CreateListObjetAttributGroupe(ByVal _dr As MySql.Data.MySqlClient.MySqlDataReader) As ObjetAttributGroupeList
        Try
            Dim oListObjGroupe As New ObjetAttributGroupeList
            Dim oObjGroupe As ObjetAttributGroupe
            If (_dr IsNot Nothing) Then
                While _dr.Read()
                    oObjGroupe = New ObjetAttributGroupe

                    ' ID_GROUPE is read without a DBNull test, so a NULL there throws, while the
                    ' two text columns are tested first.
                    oObjGroupe.IdGroupe = _dr.GetInt32("ID_GROUPE")

                    If _dr("LIBELLE") IsNot DBNull.Value Then
                        oObjGroupe.Libelle = _dr.GetString("LIBELLE")
                    Else
                        oObjGroupe.Libelle = Nothing
                    End If

                    If _dr("DESCRIPTION") IsNot DBNull.Value Then
                        oObjGroupe.Description = _dr.GetString("DESCRIPTION")
                    Else
                        oObjGroupe.Description = Nothing
                    End If

                    oListObjGroupe.Add(oObjGroupe)
                End While
            End If
            Return oListObjGroupe
        Catch ex As Exception
            'Gestion des erreurs de Type de Champs.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Works like the single attribute mappers. The object exists before the loop, so no row gives
    ''' a blank ObjetAttributGroupe rather than Nothing. With several rows, each pass overwrites all
    ''' three properties, leaving the last row's values. A NULL ID_GROUPE throws, and NULL text
    ''' becomes Nothing.
    ''' </summary>
    Private Shared Function CreateSingleObjetAttributGroupe(ByVal _dr As MySql.Data.MySqlClient.MySqlDataReader) As ObjetAttributGroupe
        Try
            Dim oObjGroupe As New ObjetAttributGroupe
            If (_dr IsNot Nothing) Then
                While _dr.Read()
                    oObjGroupe.IdGroupe = _dr.GetInt32("ID_GROUPE")

                    If _dr("LIBELLE") IsNot DBNull.Value Then
                        oObjGroupe.Libelle = _dr.GetString("LIBELLE")
                    Else
                        oObjGroupe.Libelle = Nothing
                    End If

                    If _dr("DESCRIPTION") IsNot DBNull.Value Then
                        oObjGroupe.Description = _dr.GetString("DESCRIPTION")
                    Else
                        oObjGroupe.Description = Nothing
                    End If
                End While
            End If
            Return oObjGroupe
        Catch ex As Exception
            'Gestion des erreurs de Type de Champs.
            Throw
        End Try
    End Function


    Public Shared Function InsertGroupe(value As ObjetAttributGroupe) As Integer

        ' Three values with no column list, in the table's order: ID_GROUPE, LIBELLE, DESCRIPTION.
        Sql = "INSERT INTO " & m_NomTableAttributGroupe & " VALUES (@ID_GROUPE,@LIBELLE,@DESCRIPTION)"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' Nothing for ID_GROUPE leaves the id to the database; GetLastInsertEnteteId then
            ' reads it on this connection, and it is written into value.IdGroupe.
            cmd.Parameters.AddWithValue("@ID_GROUPE", Nothing)
            cmd.Parameters("@ID_GROUPE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DESCRIPTION", value.Description)
            cmd.Parameters("@DESCRIPTION").Direction = ParameterDirection.Input

            cmd.ExecuteNonQuery()
            'recuperer l'id
            value.IdGroupe = GetLastInsertEnteteId(conn)

            Return value.IdGroupe
        Catch m_ErrSQL As MySql.Data.MySqlClient.MySqlException
            ' Gestion des erreurs de connexion renvoyé par SQL
            Throw New Exception("Error request inserting to Database: " & m_ErrSQL.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Inserts with the caller's IdGroupe instead of leaving the id to the database, and reads the
    ''' id back from the command's LastInsertedId rather than through GetLastInsertEnteteId, so this
    ''' insert makes a single FermeConnection call.
    ''' </summary>
    Public Shared Function InsertGroupeWithId(value As ObjetAttributGroupe) As Integer

        Sql = "INSERT INTO " & m_NomTableAttributGroupe & " VALUES (@ID_GROUPE,@LIBELLE,@DESCRIPTION)"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_GROUPE", value.IdGroupe)
            cmd.Parameters("@ID_GROUPE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DESCRIPTION", value.Description)
            cmd.Parameters("@DESCRIPTION").Direction = ParameterDirection.Input

            ' After the insert, IdGroupe is overwritten from LastInsertedId, a Long converted by
            ' CInt, which throws OverflowException for values above Integer.MaxValue.
            cmd.ExecuteNonQuery()
            'recuperer l'id
            value.IdGroupe = CInt(cmd.LastInsertedId)

            Return value.IdGroupe
        Catch m_ErrSQL As MySql.Data.MySqlClient.MySqlException
            ' Gestion des erreurs de connexion renvoyé par SQL
            Throw New Exception("Error request inserting to Database: " & m_ErrSQL.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ' Update dans la table
    Public Shared Function UpdateGroupe(value As ObjetAttributGroupe) As Integer

        ' Only LIBELLE and DESCRIPTION change; ID_GROUPE selects the row and cannot itself be
        ' changed by this method.
        Sql = "UPDATE " & m_NomTableAttributGroupe & " " &
              "SET `LIBELLE` = @LIBELLE," &
              "`DESCRIPTION` = @DESCRIPTION " &
              "WHERE `ID_GROUPE` = @ID_GROUPE"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_GROUPE", value.IdGroupe)
            cmd.Parameters("@ID_GROUPE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DESCRIPTION", value.Description)
            cmd.Parameters("@DESCRIPTION").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery()
        Catch m_ErrSQL As MySql.Data.MySqlClient.MySqlException
            ' Gestion des erreurs de connexion renvoyé par SQL
            Throw New Exception("Error request update to Database: " & m_ErrSQL.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Deletes a group and then deals with the rows that point at it, in three statements run one
    ''' after another on one connection, with no transaction opened here. The group row is deleted,
    ''' the item attributes of that group are moved to group 1, and the base attributes of that
    ''' group are deleted. Only value.IdGroupe is read.
    ''' </summary>
    Public Shared Function DeleteGroupe(value As ObjetAttributGroupe) As Integer

        Const Sql As String = "DELETE FROM " & m_NomTableAttributGroupe & " WHERE `ID_GROUPE` = @ID_GROUPE "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_GROUPE", value.IdGroupe)
            cmd.Parameters("@ID_GROUPE").Direction = ParameterDirection.Input

            Dim nbDeleteGroupe As Integer = cmd.ExecuteNonQuery()

            ' value.IdGroupe is an Integer joined into the text, so for group 4 the statement ends
            ' with WHERE `ID_GROUPE_ATTRIBUT` = 4. The target group 1 is fixed in the SQL text, so
            ' deleting group 1 itself leaves these item rows matching their own target.
            Dim sqlUpdateItem As String = "UPDATE " & m_NomTableAttributItem & " SET `ID_GROUPE_ATTRIBUT` =  1 WHERE `ID_GROUPE_ATTRIBUT` = " & value.IdGroupe
            ' cmd is replaced for each statement; these two statements carry their values in the
            ' text and bind no parameters.
            cmd = CreateCommande(conn, sqlUpdateItem)
            Dim updateItem As Integer = cmd.ExecuteNonQuery()

            Dim sqlDeleteBase As String = "DELETE FROM " & m_NomTableAttributBase & " WHERE `ID_GROUPE_ATTRIBUT` = " & value.IdGroupe
            cmd = CreateCommande(conn, sqlDeleteBase)
            Dim deleteBase As Integer = cmd.ExecuteNonQuery()

            ' The result adds three different counts. Example: deleting group 4, which has 3 item
            ' attributes and 2 base attributes, gives 1 + 3 + 2 = 6; an id with no rows anywhere
            ' gives 0.
            Return nbDeleteGroupe + updateItem + deleteBase
        Catch m_ErrSQL As MySql.Data.MySqlClient.MySqlException
            ' Gestion des erreurs de connexion renvoyé par SQL
            Throw New Exception("Error request delete to Database: " & m_ErrSQL.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Deletes the group row alone; item and base attributes keep their ID_GROUPE_ATTRIBUT, unlike
    ''' DeleteGroupe.
    ''' </summary>
    Public Shared Function DeleteGroupeById(_idGroupe As Integer) As Integer

        Const Sql As String = "DELETE FROM " & m_NomTableAttributGroupe & " WHERE `ID_GROUPE` = @ID_GROUPE "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_GROUPE", _idGroupe)
            cmd.Parameters("@ID_GROUPE").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery()
        Catch m_ErrSQL As MySql.Data.MySqlClient.MySqlException
            ' Gestion des erreurs de connexion renvoyé par SQL
            Throw New Exception("Error request delete to Database: " & m_ErrSQL.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    Public Shared Function GetMaxIdGroupeAttribut() As Integer
        ' The table name is written out here instead of taken from m_NomTableAttributGroupe. As
        ' with the other max queries, an empty table gives 0.
        Dim Sql As String = "SELECT MAX(`ID_GROUPE`) AS MAX_ID FROM `objet_attribut_groupe`"
        Dim m_Max As Integer
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)

            While dr.Read
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
                    m_Max = dr.GetInt32("MAX_ID")
                End If
            End While

            Return m_Max

        Catch m_ErrSQL As MySql.Data.MySqlClient.MySqlException
            ' Gestion des erreurs de connexion renvoyé par SQL
            Throw New Exception("Error request getmaxid to Database: " & m_ErrSQL.ToString)
        Finally
            CloseDataReader(dr)
            FermeConnection(conn)
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Appends the condition with WHERE when the builder is empty and with AND otherwise, then
    ''' returns the same builder it changed. Length is the only test, so any text already in the
    ''' builder counts as an earlier condition.
    ''' </summary>
    Private Shared Function AddCondition(sql As StringBuilder, condition As String) As StringBuilder
        If sql.Length > 0 Then
            sql.Append(" AND " & condition)
        Else
            sql.Append(" WHERE " & condition)
        End If
        Return sql
    End Function
    ''' <summary>
    ''' Reads the id generated by the last insert on _conn. LAST_INSERT_ID is tied to the
    ''' connection, so this helper serves the attribute and group inserts alike (read from no
    ''' table: with a FROM, an empty table gave no row and the id 0).
    ''' </summary>
    Private Shared Function GetLastInsertEnteteId(_conn As MySql.Data.MySqlClient.MySqlConnection) As Integer
        Dim Sql As String = "SELECT LAST_INSERT_ID() AS LAST_ID"
        Dim m_LastId As Integer
        Try
            ' With a Nothing connection no query runs and the result is 0.
            If _conn IsNot Nothing Then
                ' Replaces the thread-static cmd and dr, so after an insert calls this helper,
                ' those fields hold this SELECT and its reader rather than the INSERT.
                cmd = CreateCommande(_conn, Sql)
                dr = ExecuteSelectRequete(cmd)

                ' The query yields one row, so the loop sets m_LastId once.
                While dr.Read
                    m_LastId = dr.GetInt32("LAST_ID")
                End While
            End If
            Return m_LastId
        Catch m_ErrSQL As MySql.Data.MySqlClient.MySqlException
            ' Gestion des erreurs de connexion renvoyé par SQL
            Throw New Exception("Error request GetLastInsertEnteteId to Database: " & m_ErrSQL.ToString)
        Finally
            ' Hands over the shared conn field rather than _conn. When called from the insert
            ' methods these are the same object, which the caller then passes to FermeConnection
            ' again in its own Finally.
            FermeConnection(conn)
        End Try
    End Function

End Class
