Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd

Public Class LienEvenementData

    ''' <summary>
    ''' The backquotes are part of the constant because it is concatenated directly into every
    ''' statement.
    ''' </summary>
    Private Const m_NomTable As String = "`lien_entre_evt`" 'nom de la table MYSQL
    Private Shared InfoConn As New InfoConnection 'info de connection a la base

    <ThreadStatic> Private Shared Sql As String
    <ThreadStatic> Private Shared conn As MySqlConnection
    <ThreadStatic> Private Shared cmd As MySqlCommand

    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand
    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet

    <ThreadStatic> Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader

    ''' <summary>
    ''' On lit tous les lien
    ''' </summary>
    Public Shared Function GetLienEvenementList() As LienEvenementList
        Dim objList As New LienEvenementList

        'on créé l'instruction sql
        Sql = "SELECT * FROM " & m_NomTable

        ' Only MySqlException is wrapped; the reader is closed only when the read succeeds, the
        ' connection in every case.
        Try
            'on cree une nouvelle connection
            conn = InitialiseConnectionInXmlFile(True)
            'on cree un nouvelle command à qui on donne sql et connection
            cmd = CreateCommande(conn, Sql)

            'on execute le select
            dr = ExecuteSelectRequete(cmd)

            'permet de creer une liste d'objet LienEvenement
            objList = CreateListObjLienEvenement(dr)

            'on ferme le datareader
            CloseDataReader(dr)
        Catch ex As MySqlException
            Throw New Exception("Error getLienEvenementList to Database: " & ex.Message)
        Finally
            'on ferme la connection
            FermeConnection(conn)
        End Try

        Return objList
    End Function

    ''' <summary>
    ''' fonction qui renvoie une liste de lien avec l'id du parent
    ''' </summary>
    Public Shared Function GetListLienEvenementByIdParent(_IdParent As Integer) As LienEvenementList

        'on créé l'instruction sql
        Sql = "SELECT * FROM " & m_NomTable
        ' The leading space keeps the WHERE clause separate from the table name.
        Sql += " WHERE `EVT_PARENT` = @EVT_PARENT"

        Dim objList As New LienEvenementList

        Try
            'on cree une nouvelle connection
            conn = InitialiseConnectionInXmlFile(True)
            'on cree un nouvelle command à qui on donne sql et connection
            cmd = CreateCommande(conn, Sql)

            'param _IdParent
            cmd.Parameters.AddWithValue("@EVT_PARENT", _IdParent)
            ' Input is already the default direction; this line only makes it explicit.
            cmd.Parameters("@EVT_PARENT").Direction = ParameterDirection.Input

            'on execute le select
            dr = ExecuteSelectRequete(cmd)

            'permet de creer une liste d'objet LienEvenement
            objList = CreateListObjLienEvenement(dr)

            'on ferme le datareader
            CloseDataReader(dr)
        Catch ex As MySqlException
            Throw New Exception("Error getLienEvenementList to Database: " & ex.Message)
        Finally
            'on ferme la connection
            FermeConnection(conn)
        End Try

        ' Empty when no link has this parent.
        Return objList
    End Function

    ''' <summary>
    ''' fonction qui renvoie une liste de lien avec l'id de l'enfant
    ''' </summary>
    Public Shared Function GetListLienEvenementByIdEnfant(_IdEnfant As Integer) As LienEvenementList

        'on créé l'instruction sql
        Sql = "SELECT * FROM " & m_NomTable
        Sql += " WHERE `EVT_ENFANT` = @EVT_ENFANT "

        Dim objList As New LienEvenementList

        Try
            'on cree une nouvelle connection
            conn = InitialiseConnectionInXmlFile(True)
            'on cree un nouvelle command à qui on donne sql et connection
            cmd = CreateCommande(conn, Sql)

            'param _IdEnfant
            cmd.Parameters.AddWithValue("@EVT_ENFANT", _IdEnfant)
            cmd.Parameters("@EVT_ENFANT").Direction = ParameterDirection.Input

            'on execute le select
            dr = ExecuteSelectRequete(cmd)

            'permet de creer une liste d'objet LienEvenement
            objList = CreateListObjLienEvenement(dr)

            'on ferme le datareader
            CloseDataReader(dr)
        Catch ex As MySqlException
            Throw New Exception("Error getLienEvenementList to Database: " & ex.Message)
        Finally
            'on ferme la connection
            FermeConnection(conn)
        End Try

        ' Empty when no link has this child.
        Return objList
    End Function


    ''' <summary>
    ''' Fonction qui créé une liste de LienEvenement
    ''' </summary>
    ''' <returns> Retourne une liste de LienEvenement </returns>
    Private Shared Function CreateListObjLienEvenement(_dr As MySqlDataReader) As LienEvenementList
        Try
            Dim objList As New LienEvenementList

            ' A Nothing reader gives an empty list rather than an error.
            If _dr IsNot Nothing Then
                While _dr.Read() 'loop through the results Base
                    Dim obj As New LienEvenement
                    ' Columns are read by name, so renaming ID_LIEN, EVT_PARENT or EVT_ENFANT in
                    ' the table breaks this mapping.
                    obj.IdLien = _dr.GetInt32("ID_LIEN")
                    obj.EvtParent = _dr.GetInt32("EVT_PARENT")
                    obj.EvtEnfant = _dr.GetInt32("EVT_ENFANT")

                    objList.Add(obj)
                End While
            End If

            Return objList
        Catch ex As Exception
            ' Any read or conversion failure, such as a missing column or a NULL value, is passed
            ' on to the caller instead of a partial list.
            Throw
        End Try
    End Function


    ''' <summary>
    ''' ajouter en base de données
    ''' </summary>
    Public Shared Function Insert(_evtParent As Evenement, _evtEnfant As Evenement) As Integer

        'on créé l'instruction sql
        Sql = "INSERT INTO " & m_NomTable & " VALUES (@ID_LIEN,@EVT_PARENT,@EVT_ENFANT)"

        ' The result is the affected row count from ExecuteNonQuery, not the new ID_LIEN; the
        ' Finally block still closes the connection after the Return.
        Try
            'on cree une nouvelle connection
            conn = InitialiseConnectionInXmlFile(True)
            'on cree un nouvelle command à qui on donne sql et connection
            cmd = CreateCommande(conn, Sql)

            'param Id
            cmd.Parameters.AddWithValue("@ID_LIEN", Nothing)
            ' The VALUES list names no columns, so the table columns must stay in the order
            ' ID_LIEN, EVT_PARENT, EVT_ENFANT for each value to land in the right column.
            cmd.Parameters("@ID_LIEN").Direction = ParameterDirection.Input

            'param parent
            cmd.Parameters.AddWithValue("@EVT_PARENT", _evtParent.IdEvenement)
            cmd.Parameters("@EVT_PARENT").Direction = ParameterDirection.Input

            'param enfant
            cmd.Parameters.AddWithValue("@EVT_ENFANT", _evtEnfant.IdEvenement)
            cmd.Parameters("@EVT_ENFANT").Direction = ParameterDirection.Input

            'on execute la requete
            Return cmd.ExecuteNonQuery
        Catch ex As MySqlException
            ' Only MySqlException is rewrapped; other errors, such as a Nothing event reaching
            ' IdEvenement, propagate unchanged.
            Throw New Exception("Error request inserting to Database: " & ex.Message)
        Finally
            'on ferme la connection
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Update un lien par son id
    ''' </summary>
    Public Shared Function Update(_idLien As Integer, _evtParent As Evenement, _evtEnfant As Evenement) As Integer

        'on créé l'instruction sql
        Sql = "UPDATE " & m_NomTable & " SET `EVT_PARENT` = @EVT_PARENT,`EVT_ENFANT` = @EVT_ENFANT  WHERE `ID_LIEN` = @ID_LIEN"

        ' Returns 0 when no link has this id.
        Try
            'on cree une nouvelle connection
            conn = InitialiseConnectionInXmlFile(True)
            'on cree un nouvelle command à qui on donne sql et connection
            cmd = CreateCommande(conn, Sql)

            'param Id
            cmd.Parameters.AddWithValue("@ID_LIEN", _idLien)
            cmd.Parameters("@ID_LIEN").Direction = ParameterDirection.Input

            'param parent
            cmd.Parameters.AddWithValue("@EVT_PARENT", _evtParent.IdEvenement)
            cmd.Parameters("@EVT_PARENT").Direction = ParameterDirection.Input

            'param enfant
            cmd.Parameters.AddWithValue("@EVT_ENFANT", _evtEnfant.IdEvenement)
            cmd.Parameters("@EVT_ENFANT").Direction = ParameterDirection.Input

            'on execute le requete
            Return cmd.ExecuteNonQuery
        Catch ex As MySqlException
            ' ToString puts the stack trace into the message, whereas the select methods keep only
            ' Message.
            Throw New Exception("Error request update to Database: " & ex.ToString)
        Finally
            'on ferme la connection
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' supprime un lien par son id
    ''' </summary>
    Public Shared Function Delete(value As LienEvenement) As Integer

        'on créé l'instruction sql
        Dim SqlDelete As String = "DELETE FROM " & m_NomTable & " WHERE `ID_LIEN` = @ID_LIEN "

        ' The link is matched on IdLien alone; its parent and child values are not checked.
        Try
            'on cree une nouvelle connection
            conn = InitialiseConnectionInXmlFile(True)
            'on cree un nouvelle command a qui on donne sql et connection
            cmd = CreateCommande(conn, SqlDelete)

            'param Id
            cmd.Parameters.AddWithValue("@ID_LIEN", value.IdLien)
            cmd.Parameters("@ID_LIEN").Direction = ParameterDirection.Input

            'on execute la requete
            Return cmd.ExecuteNonQuery
        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " & ex.ToString)
        Finally
            'on ferme la connection
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' supprimer un lien par l'id du parent
    ''' </summary>
    Public Shared Function DeleteByIdEvtParent(_idParent As Integer) As Integer
        'on créé l'instruction sql
        Dim SqlDelete As String = "DELETE FROM " & m_NomTable & " WHERE `EVT_PARENT` = @EVT_PARENT "

        ' Removes every link with this parent, not just one; the result is the number of rows
        ' deleted, 0 if none.
        Try
            'on cree une nouvelle connection
            conn = InitialiseConnectionInXmlFile(True)
            'on cree un nouvelle command a qui on donne sql et connection
            cmd = CreateCommande(conn, SqlDelete)

            'param parent
            cmd.Parameters.AddWithValue("@EVT_PARENT", _idParent)
            cmd.Parameters("@EVT_PARENT").Direction = ParameterDirection.Input

            'on execute la requete
            Return cmd.ExecuteNonQuery
        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " & ex.ToString)
        Finally
            'on ferme la connection
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' supprimer un lien par l'id de l'enfant
    ''' </summary>
    Public Shared Function DeleteByIdEvtEnfant(_idEnfant As Integer) As Integer
        'on créé l'instruction sql
        Dim SqlDelete As String = "DELETE FROM " & m_NomTable & " WHERE `EVT_ENFANT` = @EVT_ENFANT "

        ' Removes every link with this child, not just one; the result is the number of rows
        ' deleted, 0 if none.
        Try
            'on cree une nouvelle connection
            conn = InitialiseConnectionInXmlFile(True)
            'on cree un nouvelle command a qui on donne sql et connection
            cmd = CreateCommande(conn, SqlDelete)

            'param enfant
            cmd.Parameters.AddWithValue("@EVT_ENFANT", _idEnfant)
            cmd.Parameters("@EVT_ENFANT").Direction = ParameterDirection.Input

            'on execute la requete
            Return cmd.ExecuteNonQuery
        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " & ex.ToString)
        Finally
            'on ferme la connection
            FermeConnection(conn)
        End Try
    End Function


    ''' <summary>
    ''' Reads the highest ID_LIEN currently stored in the table.
    ''' </summary>
    Public Shared Function GetMaxId() As Integer
        Dim ID As Integer
        Dim RequeteMax As String = "SELECT MAX(`ID_LIEN`) AS MAX_ID FROM " & m_NomTable

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, RequeteMax)
            dr = ExecuteSelectRequete(cmd)

            ' MAX gives a single row, so this loop runs at most once; ID stays 0 if no row is
            ' read.
            While dr.Read
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
                    ID = dr.GetInt32("MAX_ID") 'Lecture de lindice existant le plus élevé
                End If
            End While
            Return ID
        Catch ex As MySqlException
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function
End Class
