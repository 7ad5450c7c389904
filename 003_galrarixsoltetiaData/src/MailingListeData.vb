Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd


''' <summary>
''' Data access for the `mailing_list` table. Every method opens its own connection through
''' InitialiseConnectionInXmlFile.
''' </summary>
Public Class MailingListeData
    Private Const m_NomTable As String = "`mailing_list`"
    Private Shared Sql As String

    ''' <summary>
    ''' These fields are Shared by every method, and each call reassigns conn, cmd and dr, so their
    ''' values only hold for the call in progress.
    ''' </summary>
    Private Shared conn As MySqlConnection
    Private Shared cmd As MySqlCommand
    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand
    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet
    Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader
    Private Shared InfoConn As New CoreStd.InfoConnection

    Public Shared Function GetMailingListeList() As MailingListeList

        Sql = "SELECT * FROM " & m_NomTable
        Dim list As New MailingListeList
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            Dim LArticle As MailingListeList = CreateListObjMailingListe(dr)
            CloseDataReader(dr)
            Return LArticle
        Catch E As MySqlException
            Throw New Exception("Error getMailingListList to Database: " & E.Message)
        End Try

    End Function
    ''' <summary>
    ''' If no list has this id, the result is a new MailingListe with default values, not Nothing.
    ''' </summary>
    Public Shared Function GetMailingListeById(ByVal _idMailingList As Integer) As MailingListe
        Sql = "SELECT * FROM " & m_NomTable & " WHERE `ID_LIST` = @ID_LIST"
        Dim entities As New MailingListe
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_LIST", _idMailingList)
            cmd.Parameters("@ID_LIST").Direction = ParameterDirection.Input
            dr = ExecuteSelectRequete(cmd)
            Dim LArticle As MailingListe = CreateSingleObjMailingListe(dr)
            CloseDataReader(dr)
            Return LArticle
        Catch E As MySqlException
            Throw New Exception("Error getMailingListById to Database: " & E.Message)
        End Try
    End Function

    ''' <summary>
    ''' Maps every row to a MailingListe, and a null reader gives an empty list. Any exception while
    ''' reading is swallowed, so the caller gets Nothing instead of an exception.
    ''' </summary>
    Private Shared Function CreateListObjMailingListe(ByVal _dr As MySqlDataReader) As MailingListeList

        Try
            Dim LEntities As New MailingListeList
            If ((_dr Is Nothing) = False) Then
                While _dr.Read()
                    Dim entites As New MailingListe
                    entites.IdList = _dr.GetInt32("ID_LIST")
                    If (_dr("LIBELLE") Is DBNull.Value = False) Then entites.Libelle = _dr.GetString("LIBELLE") Else entites.Libelle = Nothing
                    LEntities.Add(entites)
                End While
            End If
            Return LEntities
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Reads all rows into one object, so with several rows the last one wins. With no row the
    ''' caller gets the new object with default values.
    ''' </summary>
    Private Shared Function CreateSingleObjMailingListe(ByVal _dr As MySqlDataReader) As MailingListe
        Try
            Dim entites As New MailingListe
            If ((_dr Is Nothing) = False) Then
                While _dr.Read()
                    entites.IdList = _dr.GetInt32("ID_LIST")
                    If (_dr("LIBELLE") Is DBNull.Value = False) Then entites.Libelle = _dr.GetString("LIBELLE") Else entites.Libelle = Nothing
                End While
            End If
            Return entites
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Shared Function Insert(ByVal value As MailingListe) As Integer
        ' VALUES has no column list, so the values bind to the table's columns by position. Adding
        ' or reordering a column in the table breaks this statement.
        Sql = "INSERT INTO " & m_NomTable & " VALUES (@ID_LIST,@LIBELLE)"


        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' The caller's IdList is not used. ID_LIST is bound to NULL, and the new id is taken
            ' afterwards as the highest ID_LIST in the table.
            cmd.Parameters.AddWithValue("@ID_LIST", Nothing)
            cmd.Parameters("@ID_LIST").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input


            cmd.ExecuteNonQuery()
            value.IdList = GetMaxId()
            Return value.IdList
        Catch ex As MySqlException
            Throw New Exception("Error request inserting to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function


    ''' <summary>
    ''' Returns the number of rows changed, and 0 means no list has this IdList.
    ''' </summary>
    Public Shared Function Update(ByVal value As MailingListe) As Integer
        Sql = "UPDATE " & m_NomTable & " SET `LIBELLE` = @LIBELLE WHERE `ID_LIST` = @ID_LIST"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_LIST", value.IdList)
            cmd.Parameters("@ID_LIST").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request update to Database: " & ex.ToString())
        Finally
            FermeConnection(conn)
        End Try
    End Function

    Public Shared Function Delete(ByVal value As MailingListe) As Integer
        Dim sqlRequete As String
        sqlRequete = "DELETE FROM " & m_NomTable & " WHERE `ID_LIST` = @ID_LIST "
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sqlRequete)

            cmd.Parameters.AddWithValue("@ID_LIST", value.IdList)
            cmd.Parameters("@ID_LIST").Direction = ParameterDirection.Input
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " & ex.ToString())
        Finally
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' MAX returns a single row, so the loop reads one value.
    ''' </summary>
    Public Shared Function GetMaxId() As Integer
        Dim sqlRequete As String
        Dim maxid As Integer
        sqlRequete = "SELECT MAX(`ID_LIST`) AS MAX_ID FROM " & m_NomTable
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sqlRequete)
            dr = ExecuteSelectRequete(cmd)
            While dr.Read()
                maxid = dr.GetInt32("MAX_ID")
            End While
            Return maxid

        Catch ex As MySqlException
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString())
        End Try
    End Function

End Class
