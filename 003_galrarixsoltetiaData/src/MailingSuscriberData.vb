Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.CoreStd.Utilities.Utilities
Imports MySql.Data.MySqlClient
Imports System.Text
''' <summary>
''' Data access for the mailing_suscriber table, which links e-mail addresses to clients. As in
''' PeriodeNonFacturableData, every field is Shared and used by all calls.
''' </summary>
Public Class MailingSuscriberData


#Region "attribut"
    Private Const m_NomTable As String = "`mailing_suscriber`"          'Constante qui comtiendra le nom de la table
    <System.ThreadStatic> Private Shared Sql As String                                         'variable qui contiendra les instructions Sql
    <System.ThreadStatic> Private Shared conn As MySqlConnection
    <System.ThreadStatic> Private Shared cmd As MySqlCommand
    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand
    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet
    <System.ThreadStatic> Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader
    Private Shared InfoConn As New InfoConnection
#End Region

#Region "select"

#Region "personnalisé"


#End Region

#Region "génération automatique"

    ''' <summary>
    ''' Description: charge la liste complète des abonnés 
    ''' </summary>
    ''' <returns>Return MailingSuscriberList</returns>
    Public Shared Function GetMailingSuscriberList() As MailingSuscriberList


        ' No filter: subscribers of every client are returned.
        Sql = "SELECT * FROM " & m_NomTable



        'Initialisation de l'objet à retourner
        Dim oListAtFilter As New MailingSuscriberList
        Try

            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)


            dr = ExecuteSelectRequete(cmd)

            ' An error while reading is passed on to the caller.
            oListAtFilter = CreateListObjMailingSuscriber(dr)

            'ferme le dataread.
            CloseDataReader(dr)
            'retourne  la liste 
            Return oListAtFilter

        Catch ex As MySqlException
            Throw New Exception("Error getMailingSuscriberList to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Description: charge un objet abonné par son Id 
    ''' </summary>
    ''' <returns>Return MailingSuscriber</returns>
    Public Shared Function GetMailingSuscriberById(_idMailingSuscriber As Integer) As MailingSuscriber

        Sql = "SELECT * FROM " & m_NomTable
        ' The leading space keeps WHERE apart from the table name.
        Sql += " WHERE `ID_SUSCRIBER` = @ID_SUSCRIBER"

        Dim oMailingSuscriber As New MailingSuscriber 'Initialisation de l'objet à retourner

        Try

            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_SUSCRIBER", _idMailingSuscriber)
            cmd.Parameters("@ID_SUSCRIBER").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)

            ' When no row has this id, the result is a MailingSuscriber with default values, not
            ' Nothing.
            oMailingSuscriber = CreateSingleObjMailingSuscriber(dr)

            'ferme le dataread.
            CloseDataReader(dr)

            'retourne  l'objet 
            Return oMailingSuscriber

        Catch ex As MySqlException
            Throw New Exception("Error getMailingSuscriberById to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try

    End Function


    ''' <summary>
    ''' Description: créer une liste d'abonnés 
    ''' </summary>
    ''' <param name="_dr">Contient le datareader</param>
    ''' <returns>Return MailingSuscriberList</returns>
    Private Shared Function CreateListObjMailingSuscriber(_dr As MySqlDataReader) As MailingSuscriberList

        ' MAIL accepts NULL. ID_SUSCRIBER and ID_CLIENT are read with GetInt32, which cannot read
        ' a NULL. Such an error is caught below and passed on to the caller.
        Try
            Dim newMailingSuscriberList As New MailingSuscriberList
            If _dr IsNot Nothing Then

                While _dr.Read

                    Dim newMailingSuscriber As New MailingSuscriber()


                    newMailingSuscriber.IdSuscriber = _dr.GetInt32("ID_SUSCRIBER")
                    If _dr("MAIL") IsNot DBNull.Value Then
                        newMailingSuscriber.AdresseEmail = _dr.GetString("MAIL")
                    Else
                        newMailingSuscriber.AdresseEmail = Nothing
                    End If
                    newMailingSuscriber.IdClient = _dr.GetInt32("ID_CLIENT")


                    'Ajoute à la liste
                    newMailingSuscriberList.Add(newMailingSuscriber)

                End While

            End If

            'retourne  la liste 
            Return newMailingSuscriberList

        Catch ex As Exception
            Throw
        End Try

    End Function


    ''' <summary>
    ''' Description: créer un seul objet abonné 
    ''' </summary>
    ''' <param name="_dr">Contient le datareader</param>
    ''' <returns>Return MailingSuscriber</returns>
    Private Shared Function CreateSingleObjMailingSuscriber(_dr As MySqlDataReader) As MailingSuscriber

        Try
            Dim newMailingSuscriber As New MailingSuscriber
            If _dr IsNot Nothing Then

                ' Every row goes into the same object, so the last row read wins.
                While _dr.Read

                    newMailingSuscriber.IdSuscriber = _dr.GetInt32("ID_SUSCRIBER")
                    If _dr("MAIL") IsNot DBNull.Value Then
                        newMailingSuscriber.AdresseEmail = _dr.GetString("MAIL")
                    Else
                        newMailingSuscriber.AdresseEmail = Nothing
                    End If
                    newMailingSuscriber.IdClient = _dr.GetInt32("ID_CLIENT")

                End While
            End If

            'retourne  l'objet 
            Return newMailingSuscriber

        Catch ex As Exception
            ' A read error is passed on, while a missing row gives an empty object.
            Throw
        End Try

    End Function


#End Region

#End Region

#Region "Insert"
    ''' <summary>
    ''' Description: insert un abonné dans la base de données
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns>Id du nouvel abonné</returns>
    Public Shared Function Insert(value As MailingSuscriber) As Integer

        'L'Sql doit etre de cette forme : " INSERT INTO `acompte` VALUES (@ID_COMPTE,@DATE_COMPTE,...) 
        Sql = "INSERT INTO " & m_NomTable & " VALUES (@ID_SUSCRIBER,@MAIL,@ID_CLIENT)"

        Try

            conn = InitialiseConnectionInXmlFile(True)

            ' ID_SUSCRIBER is bound to Nothing, so the key is left to the database and read back
            ' below.
            cmd = CreateCommande(conn, Sql)

            'On ajoute les Parameters Initiaux
            cmd.Parameters.AddWithValue("@ID_SUSCRIBER", Nothing)
            cmd.Parameters("@ID_SUSCRIBER").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MAIL", value.AdresseEmail)
            cmd.Parameters("@MAIL").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_CLIENT", value.IdClient)
            cmd.Parameters("@ID_CLIENT").Direction = ParameterDirection.Input

            cmd.ExecuteNonQuery()

            ' The new id is the one generated by this insert. It is also stored back into
            ' value.
            value.IdSuscriber = CInt(cmd.LastInsertedId)

            'on retourne le nouvel Id de l'abonné
            Return value.IdSuscriber


        Catch ex As MySqlException
            Throw New Exception("Error request inserting to Database: " & ex.Message)
        Finally
            'On s'assure que la connection est fermée 
            'c'est pour ça qui est dans finally et non dans try
            FermeConnection(conn)
        End Try

    End Function
#End Region

#Region "update"
    ''' <summary>
    ''' Description: update un abonné
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns>number of modification</returns>
    Public Shared Function Update(value As MailingSuscriber) As Integer
        ' MAIL and ID_CLIENT are both overwritten, so value must carry both. Returns the affected
        ' row count, 0 when the id is unknown.
        Sql = "UPDATE " & m_NomTable
        Sql += " SET `MAIL` = @MAIL,`ID_CLIENT` = @ID_CLIENT"
        Sql += " WHERE `ID_SUSCRIBER` = @ID_SUSCRIBER"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_SUSCRIBER", value.IdSuscriber)
            cmd.Parameters("@ID_SUSCRIBER").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MAIL", value.AdresseEmail)
            cmd.Parameters("@MAIL").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_CLIENT", value.IdClient)
            cmd.Parameters("@ID_CLIENT").Direction = ParameterDirection.Input


            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request update to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function
#End Region

#Region "delete"
    ''' <summary>
    ''' Description: supprime dans la table des abonnés
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns>number of delete</returns>
    Public Shared Function Delete(value As MailingSuscriber) As Integer

        ' Only value.IdSuscriber is used to pick the row.
        Dim Sql = "DELETE FROM " & m_NomTable
        Sql += " WHERE `ID_SUSCRIBER` = @ID_SUSCRIBER "
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)


            cmd.Parameters.AddWithValue("@ID_SUSCRIBER", value.IdSuscriber)
            cmd.Parameters("@ID_SUSCRIBER").Direction = ParameterDirection.Input


            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function
#End Region

#Region "utilities"
    ''' <summary>
    ''' Description: Charge l'id max des abonnés
    ''' </summary>
    ''' <returns>Return  Integer</returns>
    Public Shared Function GetMaxId() As Integer

        ' MAX over an empty table yields NULL, and 0 is returned.
        Dim Sql As String = "SELECT MAX(`ID_SUSCRIBER`) AS MAX_ID FROM " & m_NomTable

        Try
            Dim _id As Integer

            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            While dr.Read()
                If dr("MAX_ID") IsNot DBNull.Value Then
                    _id = dr.GetInt32("MAX_ID")
                End If
            End While
            CloseDataReader(dr)
            'retourne l'id max
            Return _id
        Catch ex As MySqlException
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

#End Region

End Class
