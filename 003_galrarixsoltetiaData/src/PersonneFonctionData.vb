Imports galrarix.soltetia.CoreStd
Imports MySql.Data.MySqlClient


''' <summary>
''' alias INSERT, UPDATE, DELETE in the database
''' <para>Table : personne_fonction</para>
''' </summary>
Public Class PersonneFonctionData


#Region "Variables & Properties"

    'Name of the database table
    Private Const m_NomTable As String = "`personne_fonction`"

    ''' <summary>
    ''' Each public method reassigns conn, cmd and dr at its start, so their values only matter
    ''' within a single call.
    ''' </summary>
    Private Shared InfoConn As New InfoConnection
    <System.ThreadStatic> Private Shared Sql As String
    <System.ThreadStatic> Private Shared conn As MySqlConnection
    <System.ThreadStatic> Private Shared cmd As MySqlCommand
    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand
    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet
    <System.ThreadStatic> Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader

#End Region


#Region "Public Methods"

    ''' <summary>
    ''' Returns all personne_fonctions from the database
    ''' </summary>
    ''' <returns>Returns List(Of PersonneFonction)</returns>
    Public Shared Function GetPersonneFonctionList() As PersonneFonctionList

        ' The list comes back in the order set here, by label ascending.
        Sql = "SELECT * FROM `personne_fonction` ORDER BY `LIBELLE` ASC"
        Dim PersonneFonctionList As New PersonneFonctionList

        ' Only a MySqlException is rewrapped, and only its message is kept; any other exception
        ' passes through unchanged. The Finally closes the connection on every path, including
        ' after Return.
        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)

            'Create the list of objects
            Dim TmpList As PersonneFonctionList = CreateListObjPersonneFonction(dr)
            ' The reader is closed here, before the connection is closed in the Finally block.
            CloseDataReader(dr)

            ' This is an empty list when the table has no rows. A read error reaches the caller.
            Return TmpList

        Catch ex As MySqlException
            Throw New Exception("Error getPersonneFonctionList to Database: " + ex.Message)
        Finally
            'Ferme la connection
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Returns  personne_fonctions for IdPersonneFonction
    ''' </summary>
    ''' <returns>Returns PersonneFonction</returns>
    Public Shared Function GetPersonneFonctionByIdFonction(ByVal _idPersonneFonction As Int16) As PersonneFonction


        ' Columns are read by name afterwards, so SELECT * does not depend on the column order
        ' here.
        Sql = "SELECT * FROM `personne_fonction` WHERE `ID_FONCTION` = @ID_FONCTION "

        Try
            'Ouvre la connection
            conn = InitialiseConnectionInXmlFile(True)

            'Creer la commande
            cmd = CreateCommande(conn, Sql)
            '@IdFonction
            cmd.Parameters.AddWithValue("@ID_FONCTION", _idPersonneFonction)
            cmd.Parameters("@ID_FONCTION").Direction = ParameterDirection.Input

            'execute la commande
            dr = ExecuteSelectRequete(cmd)

            'Create the object
            Dim TmpPersonneFonction As PersonneFonction = CreateSingleObjPersonneFonction(dr)
            CloseDataReader(dr)

            ' When no row has this id, the result is a PersonneFonction with default fields, not
            ' Nothing.
            Return TmpPersonneFonction

        Catch ex As MySqlException
            Throw New Exception("Error getPersonneFonctionList to Database: " + ex.Message)
        Finally
            'Ferme la connection
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Creates the PersonneFonction list with a reader
    ''' </summary>
    ''' <param name="_dr">Reader MySqlDataReader</param>  
    ''' <returns>PersonneFonction List</returns>
    Private Shared Function CreateListObjPersonneFonction(_dr As MySqlDataReader) As PersonneFonctionList
        ' Any exception while reading is passed on to the caller.
        Try
            Dim MyList As New PersonneFonctionList
            Dim MyPersonneFonction As PersonneFonction

            'Create the list of objects
            If Not _dr Is Nothing Then
                While _dr.Read
                    MyPersonneFonction = New PersonneFonction

                    ' ID_FONCTION is read as Int16, so only ids from -32768 to 32767 can be read.
                    MyPersonneFonction.IdFonction = _dr.GetInt16("ID_FONCTION")


                    ' GetString cannot read a NULL column, so a NULL LIBELLE is mapped to Nothing
                    ' first.
                    If Not _dr.Item("LIBELLE") Is DBNull.Value Then MyPersonneFonction.Libelle = _dr.GetString("LIBELLE") Else MyPersonneFonction.Libelle = Nothing

                    MyList.Add(MyPersonneFonction)
                End While
            End If

            Return MyList

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Creates a single PersonneFonction with a reader
    ''' </summary>
    ''' <param name="_dr">Reader MySqlDataReader</param>  
    ''' <returns>PersonneFonction</returns>
    Private Shared Function CreateSingleObjPersonneFonction(_dr As MySqlDataReader) As PersonneFonction
        Try
            Dim MyPersonneFonction As New PersonneFonction

            'Fill the object
            If Not _dr Is Nothing Then
                ' Every row overwrites the same object, so if several rows are returned the last
                ' one read is kept.
                While _dr.Read
                    MyPersonneFonction.IdFonction = _dr.GetInt16("ID_FONCTION")


                    If Not _dr.Item("LIBELLE") Is DBNull.Value Then MyPersonneFonction.Libelle = _dr.GetString("LIBELLE") Else MyPersonneFonction.Libelle = Nothing

                End While
            End If

            Return MyPersonneFonction

        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Inserts a PersonneFonction into the database
    ''' </summary>
    ''' <param name="value">The PersonneFonction to insert</param>
    ''' <returns>The number of rows affected</returns>
    Public Shared Function Insert(ByVal value As PersonneFonction) As Integer

        '***************************************************************************************
        '           Copy / Paste update from here to var sql declaration
        '***************************************************************************************
        Sql = "INSERT INTO `personne_fonction` VALUES " +
                            "(@ID_FONCTION,@LIBELLE)"

        ' The INSERT has no column list, so the table must have exactly two columns: the id first,
        ' then LIBELLE.
        Try
            conn = InitialiseConnectionInXmlFile(True)

            '------------- Create the command -------------
            cmd = CreateCommande(conn, Sql)

            '------------- Add the parameters for the IdFonction and Libelle -------------

            '@IdFonction
            cmd.Parameters.AddWithValue("@ID_FONCTION", Nothing)
            ' The id parameter is always Nothing. value.IdFonction is never sent on insert.
            cmd.Parameters("@ID_FONCTION").Direction = ParameterDirection.Input

            '@Libelle
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            'execute la commande
            Dim nbLignes As Integer = cmd.ExecuteNonQuery

            ' ExecuteNonQuery returns the number of affected rows, so this is 1 for a single
            ' inserted row, not the new id.
            Return nbLignes

        Catch ex As MySqlException
            Throw New Exception("Error request inserting to Database: " + ex.Message)
        Finally
            'ferme la connection
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Updates a PersonneFonction into the database
    ''' </summary>
    ''' <param name="value">The PersonneFonction to update</param>
    ''' <returns>The number of rows affected</returns>
    Public Shared Function Update(ByVal value As PersonneFonction) As Integer


        ' Only LIBELLE changes. The row is chosen by value.IdFonction.
        Sql = "UPDATE `personne_fonction` SET " +
                "`LIBELLE` = @LIBELLE WHERE `ID_FONCTION` = @ID_FONCTION"


        Try
            'Ouvre la connection
            conn = InitialiseConnectionInXmlFile(True)

            'Creer la commande
            cmd = CreateCommande(conn, Sql)


            '@IdFonction
            cmd.Parameters.AddWithValue("@ID_FONCTION", value.IdFonction)
            cmd.Parameters("@ID_FONCTION").Direction = ParameterDirection.Input

            '@Libelle
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input


            'execute la commande
            Dim nbLignes As Integer = cmd.ExecuteNonQuery

            ' This is 0 when no row has that id.
            Return nbLignes

        Catch ex As MySqlException
            Throw New Exception("Error request update to Database: " + ex.ToString)
        Finally
            'ferme la connection
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Deletes a PersonneFonction from the database
    '''  </summary>
    ''' <param name="value">The PersonneFonction to delete</param>
    ''' <returns>The number of rows affected</returns>
    Public Shared Function Delete(ByVal value As PersonneFonction) As Integer
        ' This local Sql hides the shared field of the same name, which keeps its previous value.
        Dim Sql As String

        Sql = "DELETE FROM `personne_fonction` WHERE `ID_FONCTION` = @ID_FONCTION"

        ' Deleting an id that does not exist returns 0 rather than raising an error.
        Try
            'Ouvre la connection
            conn = InitialiseConnectionInXmlFile(True)

            'Creer la commande
            cmd = CreateCommande(conn, Sql)

            '@IdFonction
            cmd.Parameters.AddWithValue("@ID_FONCTION", value.IdFonction)
            cmd.Parameters("@ID_FONCTION").Direction = ParameterDirection.Input
            'execute la commande
            Return cmd.ExecuteNonQuery

        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " + ex.ToString)
        Finally
            'ferme la connection
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Get the MaxId  in database
    '''  </summary>
    ''' <returns>The id number</returns>
    Public Shared Function GetMaxId() As Int16
        ' MonId starts at 0 and only changes when a row with a non-NULL maximum is read.
        Dim MonId As Int16
        Dim Sql As String
        Sql = "SELECT MAX(`ID_FONCTION`) AS MAX_ID FROM `personne_fonction`"

        Try
            'Ouvre la connection
            conn = InitialiseConnectionInXmlFile(True)
            'Creer la commande
            cmd = CreateCommande(conn, Sql)
            'execute la requete
            dr = ExecuteSelectRequete(cmd)

            ' get
            While dr.Read
                ' MAX gives a single row, read as Int16 like the ids themselves.
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
                    MonId = dr.GetInt16("MAX_ID")
                End If
            End While
            'return value
            Return MonId
        Catch ex As MySqlException
            Throw New Exception("Error request getmaxid to Database: " + ex.ToString)
        Finally
            'ferme la connection
            FermeConnection(conn)
        End Try

    End Function

#End Region

End Class
