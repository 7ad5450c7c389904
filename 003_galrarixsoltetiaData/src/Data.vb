Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Text
Imports galrarix.soltetia.CoreStd

Partial Public Class MaterielTPData

    ''' <summary>
    ''' Every method here reassigns these shared fields and then closes conn in its Finally block,
    ''' so the fields only hold the objects of the most recent call on the current thread.
    ''' </summary>
    <System.ThreadStatic> Private Shared conn As MySqlConnection
    <System.ThreadStatic> Private Shared cmd As MySqlCommand
    <System.ThreadStatic> Private Shared dr As MySqlDataReader



    ''' <summary>
    ''' Returns 0 without touching the database when value is Nothing or its IdItem is not positive.
    ''' Otherwise it returns the item, base-rate and detail row counts added together. For example,
    ''' 1 + 1 + 0 gives 2.
    ''' </summary>
    Public Shared Function Delete(value As MaterielTP) As Integer
        Try
            Dim nbRetour As Integer = 0
            If value IsNot Nothing Then
                ' MaterielTP converts to Item without a cast, so this reads the same object
                ' through its Item view.
                Dim it As Item = value
                If it IsNot Nothing Then
                    If it.IdItem > 0 Then
                        ' The three deletes run in this order and each one commits on its own. If
                        ' a later step fails, the earlier deletes stay done.
                        Dim nb1 As Integer = ItemData.Delete(it)
                        Dim nb2 As Integer = DeleteTarifBase(value)
                        Dim nb3 As Integer = DeleteDetail(value)
                        nbRetour = nb1 + nb2 + nb3
                    End If
                End If
            End If
            Return nbRetour
        Catch ex As MySqlException
            ' Only MySqlException is wrapped here. Any other exception from the three deletes
            ' propagates unchanged.
            Throw New Exception("Error request inserting it to Database: " & ex.Message)
        Finally
            ' Nettoyage
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Returns 0 when there is no base rate or its id is not positive. A Nothing value throws
    ''' NullReferenceException.
    ''' </summary>
    Public Shared Function DeleteTarifBase(value As MaterielTP) As Integer
        If value.TarifBaseItem IsNot Nothing Then
            If value.TarifBaseItem.IdTarifsBaseItem > 0 Then
                Return TarifBaseItemData.DeleteTarifBase(value.TarifBaseItem)
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Returns the number of `item` rows that match the Item id of value.
    ''' </summary>
    Public Shared Function DeleteDetail(value As MaterielTP) As Integer
        Dim Sql As String
        Sql = "DELETE FROM `item` WHERE `ID_ITEM` = @ID_ITEM "
        Try
            ' Initialisation de la connexion
            conn = InitialiseConnectionInXmlFile(True)
            ' initialisation de cmd
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery
        Catch ex As MySqlException
            Throw New Exception("Error request delete detail to Database: " & ex.ToString)
        Finally
            ' Nettoyage
            FermeConnection(conn)
        End Try
    End Function


    ''' <summary>
    ''' Returns 0 when `item` is empty.
    ''' </summary>
    Public Shared Function GetMaxId() As Integer
        Dim id As Integer = 0
        Dim Sql As String
        Sql = "SELECT MAX(`ID_ITEM`) AS MAX_ID FROM `item`"

        Try
            ' Initialisation de la connexion
            conn = InitialiseConnectionInXmlFile(True)
            ' initialisation de cmd
            cmd = CreateCommande(conn, Sql)

            dr = ExecuteSelectRequete(cmd)
            ' On an empty table MAX gives NULL, so GetInt32 throws. This inner Try swallows that
            ' and id stays 0. Any other read error is swallowed the same way.
            Try
                ' An aggregate without GROUP BY yields exactly one row, so this loop runs once.
                ' For example, ids 3, 7 and 12 give 12.
                While dr.Read
                    id = dr.GetInt32("MAX_ID")
                End While
            Catch ex As Exception

            End Try

            Return id
        Catch ex As MySqlException
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString)
        Finally
            ' Nettoyage
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Returns the highest display order in `item`, or 0 when the table is empty or the value is
    ''' NULL.
    ''' </summary>
    Public Shared Function GetMaxOrdreAffichage() As Integer
        Dim id As Integer = 0
        Dim Sql As String
        Sql = "SELECT MAX(`ORDRE_AFFICHAGE`) AS MAX_ORDRE FROM `item`"

        Try
            ' Initialisation de la connexion
            conn = InitialiseConnectionInXmlFile(True)
            ' initialisation de cmd
            cmd = CreateCommande(conn, Sql)

            dr = ExecuteSelectRequete(cmd)
            Try
                While dr.Read
                    id = dr.GetInt32("MAX_ORDRE")
                End While
            Catch ex As Exception

            End Try

            Return id
        Catch ex As MySqlException
            Throw New Exception("Error request getmaxordre to Database: " & ex.ToString)
        Finally
            ' Nettoyage
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' LAST_INSERT_ID is kept per connection, so the caller must pass the same connection that did
    ''' the insert. Returns 0 when _conn is Nothing.
    ''' </summary>
    Private Shared Function GetLastInsertItemId(_conn As MySqlConnection) As Integer
        Dim id As Integer
        Dim Sql As String
        ' With FROM `item`, one row comes back per row of the table, all with the same value. If
        ' `item` is empty, no row comes back and id stays 0.
        Sql = "SELECT LAST_INSERT_ID() AS LAST_ID FROM `item`"

        Try
            If _conn IsNot Nothing Then
                ' initialisation de cmd
                cmd = CreateCommande(_conn, Sql)

                dr = ExecuteSelectRequete(cmd)
                While dr.Read
                    id = dr.GetInt32("LAST_ID")
                End While

            End If
            Return id
        Catch ex As MySqlException
            Throw New Exception("Error request GetLastInsertItemId to Database: " & ex.ToString)
        Finally
            ' Nettoyage
            FermeConnection(conn)
        End Try
    End Function

End Class

''' <summary>
''' Reads and writes public holidays in `jour_ferie`. Every method shares the static connection,
''' command and reader fields below.
''' </summary>
Public Class JourFerieData

#Region "Attributes"

    Private Const m_NomTable As String = "`jour_ferie`"

    <System.ThreadStatic> Private Shared Sql As String

    Shared InfoConn As New InfoConnection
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

#Region "select"
    Public Shared Function GetJourFerieList() As JourFerieList
        Sql = "SELECT * FROM `jour_ferie` ORDER BY `DATE_JOUR` "
        Dim List As New JourFerieList

        Try

            ' Initialisation de la connexion
            conn = InitialiseConnectionInXmlFile(True)
            ' initialisation de cmd
            cmd = CreateCommande(conn, Sql)
            ' Execute et récupération du DataReader
            dr = ExecuteSelectRequete(cmd)

            ' Création de la liste
            List = CreateListObjJourFerie(dr)

            'Fermeture du DataReader avant fermeture connection
            CloseDataReader(dr)

            ' Retour de la Liste 
            Return List

        Catch ex As MySqlException
            Throw New Exception("Error getJourFerieList to Database: " & ex.Message)
        Finally
            ' Nettoyage
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Returns an empty JourFerie with default fields when no row matches, not Nothing. An error
    ''' while reading a row is passed on to the caller.
    ''' </summary>
    Public Shared Function GetJourFerieById(_idJourFerie As Integer) As JourFerie

        Sql = "SELECT * FROM `jour_ferie`WHERE `ID` = @ID "
        Dim oJourFerie As New JourFerie

        Try

            ' Initialisation de la connexion
            conn = InitialiseConnectionInXmlFile(True)
            ' initialisation de cmd
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID", _idJourFerie)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input
            ' Execute et récupération du DataReader
            dr = ExecuteSelectRequete(cmd)

            ' Création de l'objet
            oJourFerie = CreateSingleObjJourFerie(dr)

            'Fermeture du DataReader avant fermeture connection
            CloseDataReader(dr)

            ' Retour de l'objet
            Return oJourFerie

        Catch ex As MySqlException
            Throw New Exception("Error getLocationList to Database: " & ex.Message)
        Finally
            ' Nettoyage
            FermeConnection(conn)
        End Try

    End Function
    ''' <summary>
    ''' If several rows share the same date, the last one read wins.
    ''' </summary>
    Public Shared Function GetJourFerieByDate(_date As Date) As JourFerie

        Sql = "SELECT * FROM `jour_ferie`WHERE `DATE_JOUR` = @DATE_JOUR "
        Dim oJourFerie As New JourFerie

        Try

            ' Initialisation de la connexion
            conn = InitialiseConnectionInXmlFile(True)
            ' initialisation de cmd
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@DATE_JOUR", _date)
            cmd.Parameters("@DATE_JOUR").Direction = ParameterDirection.Input
            ' Execute et récupération du DataReader
            dr = ExecuteSelectRequete(cmd)

            ' Création de l'objet
            oJourFerie = CreateSingleObjJourFerie(dr)

            'Fermeture du DataReader avant fermeture connection
            CloseDataReader(dr)

            ' Retour de l'objet
            Return oJourFerie

        Catch ex As MySqlException
            Throw New Exception("Error getLocationList to Database: " & ex.Message)
        Finally
            ' Nettoyage
            FermeConnection(conn)
        End Try

    End Function


    ''' <summary>
    ''' Both bounds are inclusive. When _date1 is after _date2, the list comes back empty.
    ''' </summary>
    Public Shared Function GetJourFerieByPlageDate(_date1 As Date, _date2 As Date) As JourFerieList
        Sql = "SELECT * FROM `jour_ferie`WHERE `DATE_JOUR` >= @DATE1 AND `DATE_JOUR` <= @DATE2 ORDER BY `DATE_JOUR` "

        Try

            ' Initialisation de la connexion
            conn = InitialiseConnectionInXmlFile(True)
            ' initialisation de cmd
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@DATE1", _date1)
            cmd.Parameters("@DATE1").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE2", _date2)
            cmd.Parameters("@DATE2").Direction = ParameterDirection.Input
            ' Execute et récupération du DataReader
            dr = ExecuteSelectRequete(cmd)

            ' Création de la liste
            Return CreateListObjJourFerie(dr)

        Catch ex As MySqlException
            Throw New Exception("Error getJourFerieList to Database: " & ex.Message)
        Finally
            ' Nettoyage
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Returns an empty list when the reader is Nothing or has no rows. If any row fails to map,
    ''' such as a NULL ID or DATE_JOUR, the error is passed on rather than a partial list.
    ''' </summary>
    Private Shared Function CreateListObjJourFerie(_dr As MySqlDataReader) As JourFerieList
        Try

            ' Declaration de la List
            Dim oJourFerieList As New JourFerieList

            If Not _dr Is Nothing Then
                'Boucle de lecture 
                While _dr.Read

                    Dim oJourFerie As New JourFerie

                    oJourFerie.Id = _dr.GetInt32("ID")

                    oJourFerie.DateJourFerie = _dr.GetDateTime("DATE_JOUR")

                    ' LIBELLE is the only column that may be NULL here. Its NULL becomes Nothing.
                    If _dr("LIBELLE") IsNot DBNull.Value Then
                        oJourFerie.Libelle = _dr.GetString("LIBELLE")
                    Else
                        oJourFerie.Libelle = Nothing
                    End If

                    ' NUM_JF_DANS_ANNEE is read as a 16-bit value. A larger stored value makes the
                    ' row fail to map.
                    oJourFerie.NumJourFerieDansAnnee = _dr.GetInt16("NUM_JF_DANS_ANNEE")

                    oJourFerieList.Add(oJourFerie)


                End While

            End If

            Return oJourFerieList
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Every matching row overwrites the same object, so the last row read is the one returned.
    ''' </summary>
    Private Shared Function CreateSingleObjJourFerie(_dr As MySqlDataReader) As JourFerie
        Try

            ' Declaration de l'objet
            Dim oJourFerie As New JourFerie

            If Not _dr Is Nothing Then
                'Boucle de lecture 
                While _dr.Read


                    oJourFerie.Id = _dr.GetInt32("ID")

                    oJourFerie.DateJourFerie = _dr.GetDateTime("DATE_JOUR")

                    If _dr("LIBELLE") IsNot DBNull.Value Then
                        oJourFerie.Libelle = _dr.GetString("LIBELLE")
                    Else
                        oJourFerie.Libelle = Nothing
                    End If

                    oJourFerie.NumJourFerieDansAnnee = _dr.GetInt16("NUM_JF_DANS_ANNEE")

                End While

            End If

            Return oJourFerie
        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

#Region "Crud"

    Public Shared Function Insert(value As JourFerie) As Integer

        ' No column list is given, so the table's columns must stay in exactly this order: ID,
        ' DATE_JOUR, LIBELLE, NUM_JF_DANS_ANNEE.
        Sql = "INSERT INTO `jour_ferie` VALUES (@ID,@DATE_JOUR,@LIBELLE,@NUM_JF_DANS_ANNEE)"

        Try
            ' Initialisation de la connexion
            conn = InitialiseConnectionInXmlFile(True)
            ' initialisation de cmd
            cmd = CreateCommande(conn, Sql)

            ' ID is sent as Nothing, so the row's id is not chosen here.
            cmd.Parameters.AddWithValue("@ID", Nothing)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_JOUR", value.DateJourFerie)
            cmd.Parameters("@DATE_JOUR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NUM_JF_DANS_ANNEE", value.NumJourFerieDansAnnee)
            cmd.Parameters("@NUM_JF_DANS_ANNEE").Direction = ParameterDirection.Input

            cmd.ExecuteNonQuery()

            ' The new id is the one generated by this insert, read from the same command and
            ' connection. value.Id is updated as well as returned.
            value.Id = CInt(cmd.LastInsertedId)

            Return value.Id

        Catch ex As MySqlException
            Throw New Exception("Error request inserting to Database: " & ex.Message)
        Finally
            ' Nettoyage
            FermeConnection(conn)
        End Try

    End Function


    ''' <summary>
    ''' Returns the count reported for the statement. That count is 0 when no row has value.Id.
    ''' </summary>
    Public Shared Function Update(value As JourFerie) As Integer
        Sql = "UPDATE `jour_ferie` SET `DATE_JOUR` = @DATE_JOUR,`LIBELLE` = @LIBELLE,`NUM_JF_DANS_ANNEE` = @NUM_JF_DANS_ANNEE  WHERE `ID` = @ID"

        Try
            ' Initialisation de la connexion
            conn = InitialiseConnectionInXmlFile(True)
            ' initialisation de cmd
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID", value.Id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_JOUR", value.DateJourFerie)
            cmd.Parameters("@DATE_JOUR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NUM_JF_DANS_ANNEE", value.NumJourFerieDansAnnee)
            cmd.Parameters("@NUM_JF_DANS_ANNEE").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery

        Catch ex As MySqlException
            Throw New Exception("Error request update to Database: " & ex.ToString)
        Finally
            ' Nettoyage
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Returns the number of rows deleted, which is 0 when the id is not found. A Nothing value
    ''' throws NullReferenceException, and that exception is not wrapped.
    ''' </summary>
    Public Shared Function Delete(value As JourFerie) As Integer
        Dim Sql As String
        Sql = "DELETE FROM `jour_ferie` WHERE `ID` = @ID "
        Try
            ' Initialisation de la connexion
            conn = InitialiseConnectionInXmlFile(True)
            ' initialisation de cmd
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID", value.Id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery

        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " & ex.ToString)
        Finally
            ' Nettoyage
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' There is no inner Try here, unlike the item version. On an empty table the NULL maximum
    ''' is skipped and 0 is returned.
    ''' </summary>
    Public Shared Function GetMaxId() As Integer
        Dim id As Integer
        ' This local Sql shadows the shared field, so calling this method from Insert leaves the
        ' shared Sql unchanged.
        Dim Sql As String
        Sql = "SELECT MAX(`ID`) AS MAX_ID FROM `jour_ferie`"

        Try
            ' Initialisation de la connexion
            conn = InitialiseConnectionInXmlFile(True)
            ' initialisation de cmd
            cmd = CreateCommande(conn, Sql)

            dr = ExecuteSelectRequete(cmd)
            While dr.Read
                If dr("MAX_ID") IsNot DBNull.Value Then
                    id = dr.GetInt32("MAX_ID")
                End If
            End While

            Return id
        Catch ex As MySqlException
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString)
        Finally
            ' Nettoyage
            FermeConnection(conn)
        End Try
    End Function

#End Region

End Class
