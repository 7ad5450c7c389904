Imports galrarix.soltetia.CoreStd
Imports MySql.Data.MySqlClient
''' <summary>
''' Insert - Update - Delete - ... - reqûete sur la base de données.
''' </summary>
Public Class SuiviSoftData
    ''' <summary>
    ''' These fields are shared by every method on one thread. Each call replaces conn, cmd and dr,
    ''' so their contents only mean something for the call in progress.
    ''' </summary>
    Private Shared InfoConn As New InfoConnection
    Private Const m_NomTable As String = "`suivi_soft`"
    <System.ThreadStatic> Private Shared Sql As String
    <System.ThreadStatic> Private Shared conn As MySqlConnection
    <System.ThreadStatic> Private Shared cmd As MySqlCommand 'requete
    'Pour la requete 2
    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand
    'raccourci:
    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet
   
    <System.ThreadStatic> Private Shared dr As MySqlDataReader 'jeu d'enregistrement (dataTable) Pour contenir les résultats de la requete
    Private Shared dr2 As MySqlDataReader 'jeu d'enregistrement (dataTable)

    Public Shared Function GetSuiviSoftList() As SuiviSoftList

        Sql = "SELECT * FROM `suivi_soft`"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            Dim list As SuiviSoftList = CreateListObjSuiviSoft(dr)
            ' The list is fully built before the reader is closed, because a closed reader cannot
            ' be read. The connection is closed only afterwards, in Finally.
            CloseDataReader(dr)
            Return list

        Catch myerror As MySqlException
            ' Only MySqlException is wrapped, and only its message is kept, without the original
            ' as inner exception. Any other exception reaches the caller unchanged.
            Throw New Exception("Error getSuiviSoftList to Database: " & myerror.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function
    Public Shared Function GetSuiviSoftById(ByVal _idSuiviSoft As Integer) As SuiviSoft
        Sql = "SELECT * FROM `suivi_soft` WHERE `ID_SUIVI` = @ID_SUIVI "
        Dim suiviSoft As New SuiviSoft
        Try

            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' The id is bound as a parameter, so it never becomes part of the SQL text.
            cmd.Parameters.AddWithValue("@ID_SUIVI", _idSuiviSoft)
            cmd.Parameters("@ID_SUIVI").Direction = ParameterDirection.Input
            dr = ExecuteSelectRequete(cmd)
            Dim leSuiviSoft As SuiviSoft = CreateSingleObjSuiviSoft(dr)
            CloseDataReader(dr)
            Return leSuiviSoft
        Catch myerror As MySqlException
            Throw New Exception("Error getSuiviSoftById to Database: " & myerror.Message)
        Finally
            FermeConnection(conn)
        End Try


    End Function
    ''' <summary>
    ''' Lit les résultats d'une requete Select qui doit retourner une liste de table suiviSoft ou vide  .
    ''' </summary>
    ''' <param name="_dr">Jeu d'enregistrement issu d'un requete select.</param>
    ''' <returns>Retourne une liste de type SuiviSofts</returns>
    Private Shared Function CreateListObjSuiviSoft(ByVal _dr As MySqlDataReader) As SuiviSoftList
        Try
            Dim list As New SuiviSoftList
            ' A Nothing reader gives an empty list rather than Nothing.
            If Not _dr Is Nothing Then
                While _dr.Read()
                    Dim suiviSoft As New SuiviSoft
                    suiviSoft.Id = _dr.GetInt32("ID_SUIVI")
                    ' CATEGORIE and ETAT are read as Int16, so their stored values must fit in
                    ' that range or the row read fails.
                    suiviSoft.Categorie = _dr.GetInt16("CATEGORIE")
                    suiviSoft.Etat = _dr.GetInt16("ETAT")
                    ' A NULL label becomes Nothing, which callers can tell apart from an empty
                    ' string.
                    If _dr.Item("LIBELLE") IsNot DBNull.Value Then
                        suiviSoft.Libelle = _dr.GetString("LIBELLE")
                    Else
                        suiviSoft.Libelle = Nothing
                    End If
                    If _dr.Item("DESCRIPTIF") IsNot DBNull.Value Then
                        suiviSoft.Descriptif = _dr.GetString("DESCRIPTIF")
                    Else
                        suiviSoft.Descriptif = Nothing
                    End If


                    If Not (_dr.Item("DATE_SAISIE")) Is DBNull.Value Then
                        suiviSoft.DateSaisie = _dr.GetMySqlDateTime("DATE_SAISIE")
                    Else
                        ' A NULL date becomes Date.MinValue, so code above this layer tests for
                        ' Date.MinValue to spot a missing date. Insert and Update send the
                        ' property as it is, so that value goes back to the table rather than
                        ' NULL.
                        suiviSoft.DateSaisie = Date.MinValue
                    End If
                    If Not (_dr.Item("DATE_FIN_TRAVAUX")) Is DBNull.Value Then
                        suiviSoft.DateFinTravaux = _dr.GetMySqlDateTime("DATE_FIN_TRAVAUX")
                    Else
                        suiviSoft.DateFinTravaux = Date.MinValue
                    End If
                    If Not (_dr.Item("DATE_PREVISION_DEB")) Is DBNull.Value Then
                        suiviSoft.DatePrevisionDebutTravaux = _dr.GetMySqlDateTime("DATE_PREVISION_DEB")
                    Else
                        suiviSoft.DatePrevisionDebutTravaux = Date.MinValue
                    End If
                    If Not (_dr.Item("DATE_PREVISION_FIN")) Is DBNull.Value Then
                        suiviSoft.DatePrevisionFinTravaux = _dr.GetMySqlDateTime("DATE_PREVISION_FIN")
                    Else
                        suiviSoft.DatePrevisionFinTravaux = Date.MinValue
                    End If


                    ' REALISER_PAR is read without a DBNull test, so a NULL there fails the read
                    ' and the error reaches the caller.
                    suiviSoft.RealisePar = _dr.GetInt32("REALISER_PAR")

                    If _dr.Item("REMARQUE") IsNot DBNull.Value Then
                        suiviSoft.Remarque = _dr.GetString("REMARQUE")
                    Else
                        suiviSoft.Remarque = Nothing
                    End If

                    list.Add(suiviSoft)
                End While
            End If
            Return list
        Catch ex As Exception
            ' Any failure, even on the last row, is passed on to the caller.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Lit les résultats d'une requete Select qui doit retourner un objet Suivi_soft ou vide .
    ''' </summary>
    ''' <param name="_dr">Jeu d'enregistrement issu d'un requete select.</param>
    ''' <returns>Retourne le Suivi_soft trouvé</returns>
    Private Shared Function CreateSingleObjSuiviSoft(ByVal _dr As MySqlDataReader) As SuiviSoft
        Try
            Dim suiviSoft As New SuiviSoft
            If Not _dr Is Nothing Then
                ' If no row matches, the loop never runs and a new SuiviSoft with its default
                ' values is returned, not Nothing. If several rows came back, the last one would
                ' win.
                While _dr.Read()
                    suiviSoft.Id = _dr.GetInt32("ID_SUIVI")
                    suiviSoft.Categorie = _dr.GetInt16("CATEGORIE")
                    suiviSoft.Etat = _dr.GetInt16("ETAT")
                    If _dr.Item("LIBELLE") IsNot DBNull.Value Then
                        suiviSoft.Libelle = _dr.GetString("LIBELLE")
                    Else
                        suiviSoft.Libelle = Nothing
                    End If
                    If _dr.Item("DESCRIPTIF") IsNot DBNull.Value Then
                        suiviSoft.Descriptif = _dr.GetString("DESCRIPTIF")
                    Else
                        suiviSoft.Descriptif = Nothing
                    End If

                    If Not (_dr.Item("DATE_SAISIE")) Is DBNull.Value Then
                        suiviSoft.DateSaisie = _dr.GetMySqlDateTime("DATE_SAISIE")
                    Else
                        suiviSoft.DateSaisie = Date.MinValue
                    End If
                    If Not (_dr.Item("DATE_FIN_TRAVAUX")) Is DBNull.Value Then
                        suiviSoft.DateFinTravaux = _dr.GetMySqlDateTime("DATE_FIN_TRAVAUX")
                    Else
                        suiviSoft.DateFinTravaux = Date.MinValue
                    End If
                    If Not (_dr.Item("DATE_PREVISION_DEB")) Is DBNull.Value Then
                        suiviSoft.DatePrevisionDebutTravaux = _dr.GetMySqlDateTime("DATE_PREVISION_DEB")
                    Else
                        suiviSoft.DatePrevisionDebutTravaux = Date.MinValue
                    End If
                    If Not (_dr.Item("DATE_PREVISION_FIN")) Is DBNull.Value Then
                        suiviSoft.DatePrevisionFinTravaux = _dr.GetMySqlDateTime("DATE_PREVISION_FIN")
                    Else
                        suiviSoft.DatePrevisionFinTravaux = Date.MinValue
                    End If
                    suiviSoft.RealisePar = _dr.GetInt32("REALISER_PAR")

                    If _dr.Item("REMARQUE") IsNot DBNull.Value Then
                        suiviSoft.Remarque = _dr.GetString("REMARQUE")
                    Else
                        suiviSoft.Remarque = Nothing
                    End If
                End While
            End If
            Return suiviSoft
        Catch ex As Exception
            ' Any failure while reading is passed on to the caller.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Insert - créer un nouvelle enregistrement dans la table SuiviSoft - Ajoute une derniere ligne.
    ''' </summary>
    ''' <param name="value">objet SuiviSoft contenant les nouvelles valeurs</param>
    ''' <returns>retourne l'id du nouvel enregistrement</returns>
    ''' <remarks>Envoie une exeption la requete n'a pu etre effectuée</remarks>
    Public Shared Function Insert(ByVal value As SuiviSoft) As Integer
       
        ' The INSERT names no columns, so the eleven values bind by position and must follow the
        ' table's column order exactly. ID_SUIVI is sent with no value and value.Id is ignored, so
        ' the database supplies the id.
        Sql = "INSERT INTO `suivi_soft` VALUES (@ID_SUIVI,@CATEGORIE,@ETAT,@LIBELLE,@DESCRIPTIF, @DATE_SAISIE,@DATE_FIN_TRAVAUX,@DATE_PREVISION_DEB,@DATE_PREVISION_FIN,@REALISER_PAR,@REMARQUE)"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_SUIVI", Nothing)
            cmd.Parameters("@ID_SUIVI").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CATEGORIE", value.Categorie)
            cmd.Parameters("@CATEGORIE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ETAT", value.Etat)
            cmd.Parameters("@ETAT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DESCRIPTIF", value.Descriptif)
            cmd.Parameters("@DESCRIPTIF").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_SAISIE", value.DateSaisie)
            cmd.Parameters("@DATE_SAISIE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_FIN_TRAVAUX", value.DateFinTravaux)
            cmd.Parameters("@DATE_FIN_TRAVAUX").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_PREVISION_DEB", value.DatePrevisionDebutTravaux)
            cmd.Parameters("@DATE_PREVISION_DEB").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_PREVISION_FIN", value.DatePrevisionFinTravaux)
            cmd.Parameters("@DATE_PREVISION_FIN").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@REALISER_PAR", value.RealisePar)
            cmd.Parameters("@REALISER_PAR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input

            cmd.ExecuteNonQuery()
            ' The new id is the one the database assigned to this command's insert. It is also
            ' written back into the caller's object, so the SuiviSoft passed in leaves with its Id
            ' set.
            value.Id = CInt(cmd.LastInsertedId)
            Return value.Id
        Catch myerror As MySqlException
            Throw New Exception("Error request inserting suivisoft to Database: " & myerror.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Update - modifie une enregistrement dans la table SuiviSoft.
    ''' </summary>
    ''' <param name="value">objet SuiviSoft contenant les nouvelles valeurs</param>
    ''' <returns>retourne 1 si ok et 0 si erreur </returns>
    ''' <remarks>Envoie une exeption la requete n'a pu etre effectuée</remarks>
    Public Shared Function Update(ByVal value As SuiviSoft) As Integer
        Sql = "UPDATE `suivi_soft` SET `CATEGORIE` = @CATEGORIE,`ETAT` = @ETAT,`LIBELLE` = @LIBELLE, `DESCRIPTIF` = @DESCRIPTIF,`DATE_SAISIE` = @DATE_SAISIE,`DATE_FIN_TRAVAUX` = @DATE_FIN_TRAVAUX,  `DATE_PREVISION_DEB` = @DATE_PREVISION_DEB,`DATE_PREVISION_FIN` = @DATE_PREVISION_FIN, `REALISER_PAR` = @REALISER_PAR,`REMARQUE` = @REMARQUE  WHERE `ID_SUIVI` = @ID_SUIVI"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_SUIVI", value.Id)
            cmd.Parameters("@ID_SUIVI").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CATEGORIE", value.Categorie)
            cmd.Parameters("@CATEGORIE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ETAT", value.Etat)
            cmd.Parameters("@ETAT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DESCRIPTIF", value.Descriptif)
            cmd.Parameters("@DESCRIPTIF").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_SAISIE", value.DateSaisie)
            cmd.Parameters("@DATE_SAISIE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_FIN_TRAVAUX", value.DateFinTravaux)
            cmd.Parameters("@DATE_FIN_TRAVAUX").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_PREVISION_DEB", value.DatePrevisionDebutTravaux)
            cmd.Parameters("@DATE_PREVISION_DEB").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_PREVISION_FIN", value.DatePrevisionFinTravaux)
            cmd.Parameters("@DATE_PREVISION_FIN").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REALISER_PAR", value.RealisePar)
            cmd.Parameters("@REALISER_PAR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input

            ' Returns the affected row count, which is 0 when no row has value.Id. Every column is
            ' overwritten from the object, so unset properties overwrite stored values too.
            Return cmd.ExecuteNonQuery()


        Catch myerror As MySqlException
            ' Unlike the select methods, the message here carries the full ToString, stack trace
            ' included.
            Throw New Exception("Error request update suivisoft to Database: " & myerror.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Delete - supprime un enregistrement dans la table SuiviSoft.
    ''' </summary>
    ''' <param name="value">objet SuiviSoft à supprimer</param>
    ''' <returns>retourne 1 si ok et 0 si erreur </returns>
    ''' <remarks>Envoie une exeption la requete n'a pu etre effectuée</remarks>
    Public Shared Function Delete(ByVal value As SuiviSoft) As Integer
        ' A local string is used here instead of the shared Sql field.
        Dim sqlDel As String = "DELETE FROM `suivi_soft` WHERE `ID_SUIVI` = @ID_SUIVI "
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sqlDel)
            cmd.Parameters.AddWithValue("@ID_SUIVI", value.Id)
            cmd.Parameters("@ID_SUIVI").Direction = ParameterDirection.Input
            ' Only value.Id is used. The result is the number of rows removed, 0 when the id does
            ' not exist.
            Return cmd.ExecuteNonQuery()


        Catch myerror As MySqlException
            Throw New Exception("Error request delete suivi soft to Database: " & myerror.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Requete Select qui retourne le dernier id de suivi soft.
    ''' </summary>
    ''' <returns>Retourne l'id voulu</returns>
    Public Shared Function GetMaxId() As Integer

        Dim maxid As Integer
        Dim sqlmax As String = "SELECT MAX(`ID_SUIVI`) AS MAX_ID FROM `suivi_soft`"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sqlmax)
            dr = ExecuteSelectRequete(cmd)
            ' The MAX aggregate yields a single row, so this loop reads at most one value. maxid
            ' stays 0 if no row is read or the table is empty.
            While dr.Read
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
                    maxid = dr.GetInt32("MAX_ID")
                End If
            End While

            Return maxid
        Catch myerror As MySqlException
            Throw New Exception("Error request suivisoft getmaxid to Database: " & myerror.ToString)
        Finally
            FermeConnection(conn)
        End Try

    End Function


End Class
