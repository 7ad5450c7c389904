' Maps rows of the `bien_immo_type` table to BienImmobilierType objects and writes such objects
' back. Each public method opens a connection with InitialiseConnectionInXmlFile, builds a command
' with CreateCommande and runs it. It then closes the connection with FermeConnection in a Finally
' block, so the connection is closed whether the call succeeds or fails. The two read methods pass
' their reader to a private mapper that turns rows into objects. A MySqlException is rethrown as a
' plain Exception with a message naming the operation; any other exception passes through
' unchanged.
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd

Public Class BienImmobilierTypeData


#Region "*** Attributs ***"

    Private Shared InfoConn As New InfoConnection()

    ''' <summary>
    ''' The backticks are part of the constant, so it can be concatenated straight into every SQL
    ''' string below.
    ''' </summary>
    Private Const m_NomTable As String = "`bien_immo_type`"

    ''' <summary>
    ''' With ThreadStatic, each thread gets its own copy of these fields, and each call on a thread
    ''' overwrites the values left by the previous call on that thread.
    ''' </summary>
    <ThreadStatic> Private Shared Sql, sql2 As String

    <ThreadStatic> Private Shared conn, conn2 As MySqlConnection

    <ThreadStatic> Private Shared cmd, cmd2 As MySqlCommand

    Private Shared ad As MySqlDataAdapter

    Private Shared ds As DataSet

    <ThreadStatic> Private Shared dr, dr2 As MySqlDataReader

#End Region

#Region "*** Fonctions CRUD ***"

    ''' <summary>
    ''' Récupère  la liste de tous les TypePropriete
    ''' </summary>
    Public Shared Function GetBienImmobilierTypeList() As BienImmobilierTypeList


        ' Rows arrive sorted by LIBELLE, so the returned list is in label order as the database
        ' collates it.
        Sql = "SELECT * FROM " & m_NomTable & " ORDER BY `LIBELLE` ASC"

        Dim value As New BienImmobilierTypeList()

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            'Pour chaque enregistement je remplis l'objet et j'ajoute dans le résultat
            value = CreateListObjBienImmobilierType(dr)
            ' On success the reader is closed here, and then the Finally block closes the
            ' connection.
            CloseDataReader(dr)


        Catch ex As MySqlException

            ' Only the message text of the MySqlException is carried into the new Exception.
            Throw New Exception("Error getBienImmobilierTypeList to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try

        Return value
    End Function

    ''' <summary>
    ''' If no row has the given id, the mapper's loop never runs, so the result is a new
    ''' BienImmobilierType with default fields rather than Nothing.
    ''' </summary>
    Public Shared Function GetBienImmobilierTypeByIdType(_idBienImmobilierType As Int16) As BienImmobilierType
        Sql = "SELECT * FROM " & m_NomTable & " WHERE `ID_TYPE` = @ID_TYPE "
        Dim value As New BienImmobilierType()
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            'Parametres
            cmd.Parameters.AddWithValue("@ID_TYPE", _idBienImmobilierType)
            cmd.Parameters("@ID_TYPE").Direction = ParameterDirection.Input
            dr = ExecuteSelectRequete(cmd)
            value = CreateSingleObjBienImmobilierType(dr)
            CloseDataReader(dr)
        Catch ex As MySqlException

            Throw New Exception("Error getBienImmobilierTypeList to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try

        Return value
    End Function


    ''' <summary>
    ''' Create a ListObjPropertyGroupeType lisitng ObjPropertyGroupeType
    ''' </summary>
    ''' <returns>BienImmobilierTypeList</returns>
    Private Shared Function CreateListObjBienImmobilierType(_dr As MySqlDataReader) As BienImmobilierTypeList
        Try
            Dim value As New BienImmobilierTypeList()

            ' A Nothing reader yields an empty list instead of an error.
            If _dr IsNot Nothing Then

                While _dr.Read()

                    Dim objPropertyGroupeType As New BienImmobilierType()

                    ' ID_TYPE is read with no DBNull check, unlike LIBELLE below.
                    objPropertyGroupeType.IdType = _dr.GetInt16("ID_TYPE")

                    ' GetString throws on a NULL column, so a NULL label is checked first and
                    ' mapped to Nothing.
                    If _dr("LIBELLE") IsNot DBNull.Value Then
                        objPropertyGroupeType.Libelle = _dr.GetString("LIBELLE")
                    Else
                        objPropertyGroupeType.Libelle = Nothing
                    End If

                    value.Add(objPropertyGroupeType)

                End While
            End If
            Return value
        Catch e As Exception
            ' Any error while mapping rows is passed on to the caller.
            Throw
        End Try

    End Function

    Private Shared Function CreateSingleObjBienImmobilierType(_dr As MySqlDataReader) As BienImmobilierType
        Try
            Dim value As New BienImmobilierType()

            If _dr IsNot Nothing Then

                ' Every returned row is copied onto the same object, so with several rows the last
                ' one read wins. For example, if rows with ids 2 and 5 are returned in that order,
                ' the result carries id 5 and its label.
                While _dr.Read()


                    value.IdType = _dr.GetInt16("ID_TYPE")

                    If _dr("LIBELLE") IsNot DBNull.Value Then
                        value.Libelle = _dr.GetString("LIBELLE")
                    Else
                        value.Libelle = Nothing
                    End If


                End While
            End If
            Return value
        Catch e As Exception
            ' Same rule as the list mapper: a mapping error is passed on.
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Insert a objPropertyGroupeType to Database
    ''' </summary>
    ''' <returns>integer</returns>
    Public Shared Function Insert(value As BienImmobilierType) As Integer

        ' VALUES has no column list, so this relies on the table having exactly two columns in the
        ' order ID_TYPE, LIBELLE.
        Sql = "INSERT INTO " & m_NomTable & " VALUES (@ID_TYPE,@LIBELLE)"

        Try

            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' The object's IdType is not sent; the id parameter is given Nothing, so the stored id
            ' depends on how the database treats that value.
            cmd.Parameters.AddWithValue("@ID_TYPE", Nothing)
            cmd.Parameters("@ID_TYPE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            ' ExecuteNonQuery returns the number of rows affected, which is 1 for a single
            ' inserted row.
            Return cmd.ExecuteNonQuery()

        Catch ex As MySqlException

            Throw New Exception("Error request inserting to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try

    End Function


    ''' <summary>
    ''' Update a objPropertyGroupeType to Database 
    ''' </summary>
    ''' <param name="value">Objet objPropertyGroupeType </param>
    ''' <returns>integer</returns>
    Public Shared Function Update(value As BienImmobilierType) As Integer

        'Req Update
        Sql = "UPDATE " & m_NomTable & " SET " &
              "`LIBELLE` = @LIBELLE WHERE `ID_TYPE` = @ID_TYPE"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_TYPE", value.IdType)
            cmd.Parameters("@ID_TYPE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            ' If no row matches value.IdType, nothing changes and 0 is returned.
            Return cmd.ExecuteNonQuery()

        Catch ex As MySqlException

            ' ToString keeps the full exception text, including the stack trace, whereas the read
            ' and insert paths keep only the message.
            Throw New Exception("Error request update to Database: " & ex.ToString())
        Finally
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Delete objPropertyGroupeType to Database
    ''' </summary>
    ''' <param name="value">Objet objPropertyGroupeType </param>
    ''' <returns>integer</returns>
    Public Shared Function Delete(value As BienImmobilierType) As Integer

        Dim requete As String = "DELETE FROM " & m_NomTable & " WHERE `ID_TYPE` = @ID_TYPE"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, requete)
            cmd.Parameters.AddWithValue("@ID_TYPE", value.IdType)
            cmd.Parameters("@ID_TYPE").Direction = ParameterDirection.Input

            ' Returns the number of deleted rows, which is 0 when the id is absent.
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException

            Throw New Exception("Error request delete to Database: " & ex.ToString())

        Finally
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Returns the largest ID_TYPE, or 0 for an empty table. For example, with ids 1, 4 and 7 it
    ''' returns 7.
    ''' </summary>
    Public Shared Function GetMaxId() As Int16

        Dim returnValue As Int16 = 0

        Dim requete As String = "SELECT MAX(`ID_TYPE`) AS MAX_ID FROM " & m_NomTable
        Try

            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, requete)
            dr = ExecuteSelectRequete(cmd)

            While dr.Read()
                ' MAX over an empty table still returns one row, but with a NULL value; this check
                ' keeps returnValue at 0 in that case.
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
                    returnValue = dr.GetInt16("MAX_ID")
                End If
            End While

        Catch ex As MySqlException

            Throw New Exception("Error request getmaxid to Database: " & ex.ToString())

        Finally
            FermeConnection(conn)
        End Try

        Return returnValue

    End Function

#End Region

End Class
