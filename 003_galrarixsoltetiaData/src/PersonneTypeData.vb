Imports galrarix.soltetia.CoreStd
Imports MySql.Data.MySqlClient


''' <summary>
''' alias INSERT, UPDATE, DELETE in the database
''' <para>Table : personne_type</para>
''' </summary>
Public Class PersonneTypeData

#Region "Variables & Properties"

    'Name of the database table
    Private Const m_NomTable As String = "`personne_type`"

    ''' <summary>
    ''' Each public method reassigns conn, cmd and dr before using them, so they carry no state from
    ''' one call to the next.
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
    ''' Returns all personne_types from the database
    ''' </summary>
    ''' <returns>Returns List(Of PersonneType)</returns>
    Public Shared Function GetPersonneTypeList() As PersonneTypeList

        ' The query sorts by label ascending, and the list keeps that order.
        Sql = "SELECT * FROM `personne_type` ORDER BY `LIBELLE` ASC"
        Dim PersonneTypeList As New PersonneTypeList

        ' Only a MySqlException is rewrapped, and only its message is kept. The Finally closes the
        ' connection after both Return and Throw.
        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)

            'Create the list of objects
            Dim TmpList As PersonneTypeList = CreateListObjPersonneType(dr)
            ' The reader is closed before the connection, which is closed in the Finally block.
            CloseDataReader(dr)

            ' This is an empty list for an empty table. A read error reaches the caller.
            Return TmpList

        Catch ex As MySqlException
            Throw New Exception("Error getPersonneTypeList to Database: " + ex.Message)
        Finally
            'Ferme la connection
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Returns  personne_types for IdPersonneType
    ''' </summary>
    ''' <returns>Returns PersonneType</returns>
    Public Shared Function GetPersonneTypeByIdType(ByVal _idPersonneType As Int16) As PersonneType


        ' The fields are read by column name, so the column order of SELECT * does not matter
        ' here.
        Sql = "SELECT * FROM `personne_type` WHERE `ID_TYPE` = @ID_TYPE "

        Try
            'Ouvre la connection
            conn = InitialiseConnectionInXmlFile(True)

            'Creer la commande
            cmd = CreateCommande(conn, Sql)
            '@IdType
            cmd.Parameters.AddWithValue("@ID_TYPE", _idPersonneType)
            cmd.Parameters("@ID_TYPE").Direction = ParameterDirection.Input

            'execute la commande
            dr = ExecuteSelectRequete(cmd)

            'Create the object
            Dim TmpPersonneType As PersonneType = CreateSingleObjPersonneType(dr)
            CloseDataReader(dr)

            ' An unknown id gives a PersonneType with default fields rather than Nothing.
            Return TmpPersonneType

        Catch ex As MySqlException
            Throw New Exception("Error getPersonneTypeList to Database: " + ex.Message)
        Finally
            'Ferme la connection
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Creates the PersonneType list with a reader
    ''' </summary>
    ''' <param name="_dr">Reader MySqlDataReader</param>  
    ''' <returns>PersonneType List</returns>
    Private Shared Function CreateListObjPersonneType(_dr As MySqlDataReader) As PersonneTypeList
        ' Every exception raised while reading is passed on to the caller.
        Try
            Dim MyList As New PersonneTypeList
            Dim MyPersonneType As PersonneType

            'Create the list of objects
            If Not _dr Is Nothing Then
                While _dr.Read
                    MyPersonneType = New PersonneType

                    ' ID_TYPE is read as Int16, limiting readable ids to -32768 to 32767.
                    MyPersonneType.IdType = _dr.GetInt16("ID_TYPE")


                    ' A NULL LIBELLE becomes Nothing, because GetString cannot read a NULL value.
                    If Not _dr.Item("LIBELLE") Is DBNull.Value Then MyPersonneType.Libelle = _dr.GetString("LIBELLE") Else MyPersonneType.Libelle = Nothing

                    MyList.Add(MyPersonneType)
                End While
            End If

            Return MyList

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Creates a single PersonneType with a reader
    ''' </summary>
    ''' <param name="_dr">Reader MySqlDataReader</param>  
    ''' <returns>PersonneType</returns>
    Private Shared Function CreateSingleObjPersonneType(_dr As MySqlDataReader) As PersonneType
        Try
            Dim MyPersonneType As New PersonneType

            'Fill the object
            If Not _dr Is Nothing Then
                ' Each row overwrites the same object, so the last row read is the one kept.
                While _dr.Read
                    MyPersonneType.IdType = _dr.GetInt16("ID_TYPE")


                    If Not _dr.Item("LIBELLE") Is DBNull.Value Then MyPersonneType.Libelle = _dr.GetString("LIBELLE") Else MyPersonneType.Libelle = Nothing

                End While
            End If

            Return MyPersonneType

        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Inserts a PersonneType into the database
    ''' </summary>
    ''' <param name="value">The PersonneType to insert</param>
    ''' <returns>The number of rows affected</returns>
    Public Shared Function Insert(ByVal value As PersonneType) As Integer

        '***************************************************************************************
        '           Copy / Paste update from here to var sql declaration
        '***************************************************************************************
        Sql = "INSERT INTO `personne_type` VALUES " +
                            "(@ID_TYPE,@LIBELLE)"

        ' Without a column list, the table must hold exactly two columns, the id first and LIBELLE
        ' second.
        Try
            conn = InitialiseConnectionInXmlFile(True)

            '------------- Create the command -------------
            cmd = CreateCommande(conn, Sql)

            '------------- Add the parameters for the IdType and Libelle -------------

            '@IdType
            cmd.Parameters.AddWithValue("@ID_TYPE", Nothing)
            cmd.Parameters("@ID_TYPE").Direction = ParameterDirection.Input

            '@Libelle
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            'execute la commande
            Dim nbLignes As Integer = cmd.ExecuteNonQuery

            ' This is the affected row count from ExecuteNonQuery, 1 for one inserted row, not the
            ' id.
            Return nbLignes

        Catch ex As MySqlException
            Throw New Exception("Error request inserting to Database: " + ex.Message)
        Finally
            'ferme la connection
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Updates a PersonneType into the database
    ''' </summary>
    ''' <param name="value">The PersonneType to update</param>
    ''' <returns>The number of rows affected</returns>
    Public Shared Function Update(ByVal value As PersonneType) As Integer


        ' Only LIBELLE is written. value.IdType selects the row.
        Sql = "UPDATE `personne_type` SET " +
                "`LIBELLE` = @LIBELLE WHERE `ID_TYPE` = @ID_TYPE"


        Try
            'Ouvre la connection
            conn = InitialiseConnectionInXmlFile(True)

            'Creer la commande
            cmd = CreateCommande(conn, Sql)


            '@IdType
            cmd.Parameters.AddWithValue("@ID_TYPE", value.IdType)
            cmd.Parameters("@ID_TYPE").Direction = ParameterDirection.Input

            '@Libelle
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input


            'execute la commande
            Dim nbLignes As Integer = cmd.ExecuteNonQuery

            ' This is 0 if no row matched the id.
            Return nbLignes

        Catch ex As MySqlException
            Throw New Exception("Error request update to Database: " + ex.ToString)
        Finally
            'ferme la connection
            FermeConnection(conn)
        End Try

    End Function


    ''' <summary>
    ''' Deletes a PersonneType from the database
    '''  </summary>
    ''' <param name="value">The PersonneType to delete</param>
    ''' <returns>The number of rows affected</returns>
    Public Shared Function Delete(ByVal value As PersonneType) As Integer
        ' This local Sql hides the shared field, so the shared Sql is left unchanged.
        Dim Sql As String

        Sql = "DELETE FROM `personne_type` WHERE `ID_TYPE` = @ID_TYPE"

        ' A missing id results in 0 deleted rows, not an exception.
        Try
            'Ouvre la connection
            conn = InitialiseConnectionInXmlFile(True)

            'Creer la commande
            cmd = CreateCommande(conn, Sql)

            '@IdType
            cmd.Parameters.AddWithValue("@ID_TYPE", value.IdType)
            cmd.Parameters("@ID_TYPE").Direction = ParameterDirection.Input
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
        ' MonId stays 0 unless a row with a non-NULL maximum is read.
        Dim MonId As Int16
        Dim Sql As String
        Sql = "SELECT MAX(`ID_TYPE`) AS MAX_ID FROM `personne_type`"

        Try
            'Ouvre la connection
            conn = InitialiseConnectionInXmlFile(True)
            'Creer la commande
            cmd = CreateCommande(conn, Sql)
            'execute la requete
            dr = ExecuteSelectRequete(cmd)

            ' get
            While dr.Read
                ' MAX yields one row, and its value is read as Int16 like the ids.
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
