Imports galrarix.soltetia.CoreStd
Imports MySql.Data
Imports MySql.Data.MySqlClient
Public Class LigneComplementFactureData

    Private Const m_NomTable As String = "`ligne_complement_facture`"
    ''' <summary>
    ''' Sql, conn, cmd and dr are Shared per thread, so every call on a thread reuses the same
    ''' connection, command and reader fields, and calls from different threads do not share them.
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

    'methode get 
    Public Shared Function GetLigneComplementFactureList() As LigneComplementFactureList

        Sql = "SELECT * FROM `ligne_complement_facture`"
        Try
            'etablie la connection
            conn = InitialiseConnectionInXmlFile(True)
            'on prepare la comande
            cmd = CreateCommande(conn, Sql)
            'on execute la requette
            dr = ExecuteSelectRequete(cmd)
            'on formate la liste retournée
            Dim ret = CreateListObjLigneComplementFacture(dr)
            'on ferme le dataReader
            CloseDataReader(dr)
            ' The reader is closed before returning; the Finally block then closes the connection.
            Return ret
        Catch ex As MySqlException
            ' Only MySqlException is wrapped, and only its message is kept. Other exceptions pass
            ' through unchanged.
            Throw New System.Exception("Error getLigneComplementFactureList to Database: " & ex.Message)
        Finally
            'on ferme la base de donnée
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' An event with no lines gives an empty list.
    ''' </summary>
    Public Shared Function GetLigneComplementFactureListByIdEvt(ByVal _idEvt As Integer) As LigneComplementFactureList

        ' The closing backtick ends the table name, so WHERE needs no leading space. If the
        ' backticks are removed, a space must be added.
        Sql = "SELECT * FROM `ligne_complement_facture`" & _
         "WHERE `NUM_EVT_LIER` = @NUM_EVT_LIER "
        Try
            'etablie la connection
            conn = InitialiseConnectionInXmlFile(True)
            'on prepare la comande
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@NUM_EVT_LIER", _idEvt)
            cmd.Parameters("@NUM_EVT_LIER").Direction = ParameterDirection.Input
            'on execute la requette
            dr = ExecuteSelectRequete(cmd)
            'on formate la liste retournée
            Dim ret = CreateListObjLigneComplementFacture(dr)
            'on ferme le dataReader
            CloseDataReader(dr)
            Return ret
        Catch ex As MySqlException
            Throw New System.Exception("Error getLigneComplementFactureList to Database: " & ex.Message)
        Finally
            'on ferme la base de donnée
            FermeConnection(conn)
        End Try
    End Function

    Public Shared Function GetLigneComplementFactureByNumLigne(ByVal _NumLigne As Integer) As LigneComplementFacture

        Sql = "SELECT * FROM `ligne_complement_facture`" & _
         "WHERE `NUM_LIGNE` = @NUM_LIGNE "
        Try
            'etablie la connection
            conn = InitialiseConnectionInXmlFile(True)
            'on prepare la comande
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@NUM_LIGNE", _NumLigne)
            cmd.Parameters("@NUM_LIGNE").Direction = ParameterDirection.Input
            'on execute la requette
            dr = ExecuteSelectRequete(cmd)
            'on formate l'objet retourné
            Dim ret = CreateSingleObjLigneComplementFacture(dr)
            'on ferme le dataReader
            CloseDataReader(dr)
            Return ret
        Catch ex As MySqlException
            Throw New System.Exception("Error getLigneComplementFactureByNumLigne to Database: " & ex.Message)
        Finally
            'on ferme la base de donnée
            FermeConnection(conn)
        End Try
    End Function

    Private Shared Function CreateListObjLigneComplementFacture(ByVal _dr As MySqlDataReader) As LigneComplementFactureList
        Try
            ' The list is created before the Nothing check, so a Nothing reader gives an empty
            ' list.
            Dim _list As New LigneComplementFactureList
            'si le reader est non null
            If _dr IsNot Nothing Then

                'on boucle sur le reader
                While _dr.Read

                    'on creer un objet
                    Dim _obj As New LigneComplementFacture

                    _obj.NumLigne = _dr.GetInt32("NUM_LIGNE")

                    _obj.NumEvtLier = _dr.GetInt32("NUM_EVT_LIER")

                    _obj.Qty = _dr.GetDecimal("QTY")

                    _obj.MontantUnitaireHT = _dr.GetDecimal("MONTANT_UNITAIRE_HT")

                    _obj.TotalHT = _dr.GetDecimal("TOTAL_HT")

                    ' EST_REDUCTION must convert to Boolean and TYPE_LIGNE to Int16, or the read
                    ' fails and an exception is thrown.
                    _obj.EstReduction = _dr.GetBoolean("EST_REDUCTION")

                    _obj.TypeLigne = _dr.GetInt16("TYPE_LIGNE")

                    ' LIBELLE may be NULL. GetString on NULL would throw.
                    If _dr.Item("LIBELLE") IsNot DBNull.Value Then

                        _obj.Libelle = _dr.GetString("LIBELLE")

                    Else

                        _obj.Libelle = Nothing

                    End If

                    'on ajoute l'objet dans la liste
                    _list.Add(_obj)

                End While
            End If
            Return _list
        Catch ex As Exception
            ' Any error while reading, including a MySqlException, is passed on to the caller.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Every row is read and the last one wins. When NUM_LIGNE matches no row, the caller gets a
    ''' new LigneComplementFacture that no row filled, not Nothing.
    ''' </summary>
    Private Shared Function CreateSingleObjLigneComplementFacture(ByVal _dr As MySqlDataReader) As LigneComplementFacture
        Try
            Dim _obj As New LigneComplementFacture
            'si le reader est non null
            If _dr IsNot Nothing Then

                'on boucle sur le reader
                While _dr.Read

                    _obj.NumLigne = _dr.GetInt32("NUM_LIGNE")

                    _obj.NumEvtLier = _dr.GetInt32("NUM_EVT_LIER")

                    _obj.Qty = _dr.GetDecimal("QTY")

                    _obj.MontantUnitaireHT = _dr.GetDecimal("MONTANT_UNITAIRE_HT")

                    _obj.TotalHT = _dr.GetDecimal("TOTAL_HT")

                    _obj.EstReduction = _dr.GetBoolean("EST_REDUCTION")

                    _obj.TypeLigne = _dr.GetInt16("TYPE_LIGNE")

                    If _dr.Item("LIBELLE") IsNot DBNull.Value Then

                        _obj.Libelle = _dr.GetString("LIBELLE")

                    Else

                        _obj.Libelle = Nothing

                    End If

                End While
            End If
            Return _obj
        Catch ex As Exception
            ' As in the list version, a read error is passed on to the caller.
            Throw
        End Try
    End Function



    'methode de persistance insert

    Public Shared Function Insert(ByVal value As LigneComplementFacture) As Integer

        Sql = "INSERT INTO `ligne_complement_facture` VALUES " & _
        "(@NUM_LIGNE,@NUM_EVT_LIER,@LIBELLE,@QTY,@MONTANT_UNITAIRE_HT,@TOTAL_HT,@EST_REDUCTION,@TYPE_LIGNE)"
        Try
            'etablie la connection
            conn = InitialiseConnectionInXmlFile(True)
            'on prepare la comande
            cmd = CreateCommande(conn, Sql)
            ' NUM_LIGNE is sent as Nothing so the database assigns the number. The INSERT names no
            ' columns, so the values must stay in the table's column order; a column added to the
            ' table breaks this statement.
            cmd.Parameters.AddWithValue("@NUM_LIGNE", Nothing)
            cmd.Parameters("@NUM_LIGNE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NUM_EVT_LIER", value.NumEvtLier)
            cmd.Parameters("@NUM_EVT_LIER").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@QTY", value.Qty)
            cmd.Parameters("@QTY").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MONTANT_UNITAIRE_HT", value.MontantUnitaireHT)
            cmd.Parameters("@MONTANT_UNITAIRE_HT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TOTAL_HT", value.TotalHT)
            cmd.Parameters("@TOTAL_HT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EST_REDUCTION", value.EstReduction)
            cmd.Parameters("@EST_REDUCTION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TYPE_LIGNE", value.TypeLigne)
            cmd.Parameters("@TYPE_LIGNE").Direction = ParameterDirection.Input

            'on execute la comande
            cmd.ExecuteNonQuery()
            'on assigne une valeur a id
            value.NumLigne = CInt(cmd.LastInsertedId)
            'on retourne la valeur de la clé primaire
            Return value.NumLigne
        Catch ex As MySqlException
            Throw New System.Exception("Error request inserting LigneComplementFacture to Database: " & ex.Message)
        Finally
            'on ferme la base de donnée
            FermeConnection(conn)
        End Try
    End Function

    'methode de persistance Update
    Public Shared Function Update(ByVal value As LigneComplementFacture) As Integer


        ' NUM_LIGNE is only the key here and is never changed.
        Sql = "UPDATE `ligne_complement_facture` SET `NUM_EVT_LIER` = @NUM_EVT_LIER,`LIBELLE` = @LIBELLE, `EST_REDUCTION` = @EST_REDUCTION,`QTY` = @QTY,`MONTANT_UNITAIRE_HT` = @MONTANT_UNITAIRE_HT,`TOTAL_HT` = @TOTAL_HT,`TYPE_LIGNE` = @TYPE_LIGNE " & _
            " WHERE `NUM_LIGNE` = @NUM_LIGNE"
        Try
            'etablie la connection
            conn = InitialiseConnectionInXmlFile(True)
            'on prepare la comande
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@NUM_LIGNE", value.NumLigne)
            cmd.Parameters("@NUM_LIGNE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NUM_EVT_LIER", value.NumEvtLier)
            cmd.Parameters("@NUM_EVT_LIER").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@QTY", value.Qty)
            cmd.Parameters("@QTY").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MONTANT_UNITAIRE_HT", value.MontantUnitaireHT)
            cmd.Parameters("@MONTANT_UNITAIRE_HT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TOTAL_HT", value.TotalHT)
            cmd.Parameters("@TOTAL_HT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EST_REDUCTION", value.EstReduction)
            cmd.Parameters("@EST_REDUCTION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TYPE_LIGNE", value.TypeLigne)
            cmd.Parameters("@TYPE_LIGNE").Direction = ParameterDirection.Input


            'on execute la comande
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            ' ex.ToString keeps the stack trace in the message, unlike the select methods.
            Throw New System.Exception("Error request update LigneComplementFacture to Database: " & ex.ToString)
        Finally
            'on ferme la base de donnée
            FermeConnection(conn)
        End Try
    End Function

    'methode de persistance delete
    Public Shared Function Delete(ByVal value As LigneComplementFacture) As Integer

        ' Only value.NumLigne is used to pick the row.
        Dim requete As String = "DELETE FROM `ligne_complement_facture` WHERE `NUM_LIGNE` = @NUM_LIGNE "

        Try
            'etablie la connection
            conn = InitialiseConnectionInXmlFile(True)
            'on prepare la comande
            cmd = CreateCommande(conn, requete)
            cmd.Parameters.AddWithValue("@NUM_LIGNE", value.NumLigne)
            cmd.Parameters("@NUM_LIGNE").Direction = ParameterDirection.Input


            'on execute
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New System.Exception("Error request delete LigneComplementFacture to Database: " & ex.ToString)
        Finally
            'on ferme la base de donnée
            FermeConnection(conn)
        End Try
    End Function

    'methode qui retourne l'id max
    Public Shared Function GetMaxId() As Integer

        Dim requete As String = "SELECT MAX(`NUM_LIGNE`) AS MAX_ID FROM `ligne_complement_facture`"
        Dim maxId As Integer
        Try
            'etablie la connection
            conn = InitialiseConnectionInXmlFile(True)
            'on prepare la comande
            cmd = CreateCommande(conn, requete)
            'on execute la requete
            dr = ExecuteSelectRequete(cmd)
            'on lit le dr
            While dr.Read

                ' MAX returns NULL when the table has no rows, and maxId then stays 0.
                If dr("MAX_ID") IsNot DBNull.Value Then
                    maxId = dr.GetInt32("MAX_ID")
                End If

            End While
            Return maxId


        Catch ex As MySqlException
            Throw New System.Exception("Error request getmaxid LigneComplementFacture to Database: " & ex.ToString)
        Finally
            'on ferme la base de donnée
            FermeConnection(conn)
        End Try
    End Function


End Class
