Imports System.Collections.Generic
Imports System.Linq
Imports System.Text
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd

''' <summary>
''' Reads and writes rows of the `arrhes` table. Every public method opens its own connection and
''' closes it in its Finally block, so callers hold no connection between calls.
''' </summary>
Public Class ArrhesData

#Region "Fields"

    Private Const m_NomTable As String = "`arrhes`"
    ''' <summary>
    ''' All the fields below are Shared. Every call to every method in this class writes the same
    ''' Sql, conn, cmd and dr.
    ''' </summary>
    <System.ThreadStatic> Private Shared Sql As String

#Region "Connection"

    Private Shared InfoConn As New InfoConnection()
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

#End Region

#Region "Get"

    ''' <summary>
    ''' Get List Table complete Arrhes
    ''' the table in sql command : `arrhes`
    ''' the Where clause : none
    ''' </summary>
    ''' <returns>List Object Arrhes</returns>
    ''' <remarks></remarks>
    Public Shared Function GetArrhesList() As ArrhesList
        Sql = "SELECT * FROM " & m_NomTable
        Dim ArrhesListe As New ArrhesList()
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            ' CreateListObjArrhes passes on any error while reading a row, so this method returns a
            ' list, which may be empty.
            ArrhesListe = CreateListObjArrhes(dr)
            ' The reader is closed here, before the Finally block closes its connection. The
            ' Finally block still runs after the Return.
            CloseDataReader(dr)
            Return ArrhesListe
        Catch ex As MySqlException
            ' Only MySqlException is wrapped, and only its message is kept. Any other exception
            ' reaches the caller unchanged.
            Throw New Exception("Error getLocationList to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    '''Method to Get Arrhes in Database by IDArrhes
    ''' the table in sql command : `arrhes`
    ''' the Where clause : " WHERE " & " `ID_ARRHES` = @ID_ARRHES"
    ''' </summary>
    ''' <param name="_idArrhes">Integer</param>
    ''' <returns>Object Arrhes</returns>
    ''' <remarks></remarks>
    Public Shared Function GetArrhesByIdArrhes(_idArrhes As Integer) As Arrhes
        ' The backquotes in m_NomTable end the table name, so the text reads correctly with no
        ' space before WHERE. It depends on those backquotes staying.
        Sql = "SELECT * FROM " & m_NomTable & _
           "WHERE " & _
           "`ID_ARRHES` = @ID_ARRHES "

        Dim arrhesToGet As New Arrhes()
        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_ARRHES", _idArrhes)
            cmd.Parameters("@ID_ARRHES").Direction = ParameterDirection.Input
            dr = ExecuteSelectRequete(cmd)

            ' If no row has this id, the result is a new Arrhes with default values, not Nothing.
            ' An error while reading the row reaches the caller.
            arrhesToGet = CreateSingleObjArrhes(dr)
            CloseDataReader(dr)
            Return arrhesToGet
        Catch ex As MySqlException
            Throw New Exception("Error getARRHESList to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Builds one Arrhes per row. A Nothing reader gives an empty list, while any exception while
    ''' reading is passed on to the caller.
    ''' </summary>
    Private Shared Function CreateListObjArrhes(_dr As MySqlDataReader) As ArrhesList
        Try
            Dim results As New ArrhesList()
            If _dr IsNot Nothing Then
                While _dr.Read()
                    Dim unArrhes As New Arrhes()
                    unArrhes.IdArrhes = _dr.GetInt32("ID_ARRHES")
                    unArrhes.TypeArrhes = _dr.GetInt16("TYPE_ARRHES")
                    unArrhes.Montant = _dr.GetDecimal("MONTANT")
                    unArrhes.ArrhesRendu = _dr.GetBoolean("ARRHES_RENDU")

                    ' A NULL date or remark becomes Nothing on the object rather than causing a
                    ' read error.
                    If _dr("DATE_RENDU_ARRHES") IsNot DBNull.Value Then
                        unArrhes.DateRenduArrhes = CType(_dr.GetMySqlDateTime("DATE_RENDU_ARRHES"), DateTime)
                    Else
                        unArrhes.DateRenduArrhes = Nothing
                    End If

                    If _dr("REMARQUE") IsNot DBNull.Value Then
                        unArrhes.Remarque = _dr.GetString("REMARQUE")
                    Else
                        unArrhes.Remarque = Nothing
                    End If
                    results.Add(unArrhes)
                End While
            End If
            Return results
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Reads every row but keeps only the values of the last one read. With no rows, the defaults
    ''' of a new Arrhes are returned.
    ''' </summary>
    Private Shared Function CreateSingleObjArrhes(_dr As MySqlDataReader) As Arrhes
        Try
            Dim uneArrhes As New Arrhes()
            If _dr IsNot Nothing Then
                While _dr.Read()

                    uneArrhes.IdArrhes = _dr.GetInt32("ID_ARRHES")
                    uneArrhes.TypeArrhes = _dr.GetInt16("TYPE_ARRHES")
                    uneArrhes.Montant = _dr.GetDecimal("MONTANT")
                    uneArrhes.ArrhesRendu = _dr.GetBoolean("ARRHES_RENDU")
                    If _dr("DATE_RENDU_ARRHES") IsNot DBNull.Value Then
                        uneArrhes.DateRenduArrhes = CType(_dr.GetMySqlDateTime("DATE_RENDU_ARRHES"), DateTime)
                    Else
                        uneArrhes.DateRenduArrhes = Nothing
                    End If
                    If _dr("REMARQUE") IsNot DBNull.Value Then
                        uneArrhes.Remarque = _dr.GetString("REMARQUE")
                    Else
                        uneArrhes.Remarque = Nothing
                    End If
                End While
            End If
            Return uneArrhes
        Catch ex As Exception
            Throw
        End Try

    End Function

#End Region

#Region "Insertion"

    ''' <summary>
    ''' Insertion d'un Arrhes
    ''' the table in sql command : `arrhes`
    ''' the Where clause : none
    ''' </summary>
    ''' <param name="value">L'objet Arrhes à insérer</param>
    ''' <returns>Un integer</returns>
    ''' <remarks></remarks>
    Public Shared Function Insert(value As Arrhes) As Integer

        ' VALUES has no column list, so the six values must follow the column order of the table.
        ' Adding, removing or reordering a column breaks this insert.
        Sql = "INSERT INTO " & m_NomTable & _
          " VALUES (@ID_ARRHES,@TYPE_ARRHES,@MONTANT,@ARRHES_RENDU,@DATE_RENDU_ARRHES,@REMARQUE)"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' No id comes from the caller. Whatever value.IdArrhes holds is ignored here.
            cmd.Parameters.AddWithValue("@ID_ARRHES", Nothing)
            cmd.Parameters("@ID_ARRHES").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TYPE_ARRHES", value.TypeArrhes)
            cmd.Parameters("@TYPE_ARRHES").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MONTANT", value.Montant)
            cmd.Parameters("@MONTANT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ARRHES_RENDU", value.ArrhesRendu)
            cmd.Parameters("@ARRHES_RENDU").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_RENDU_ARRHES", value.DateRenduArrhes)
            cmd.Parameters("@DATE_RENDU_ARRHES").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input
            cmd.ExecuteNonQuery()
            ' The id given back is the one generated for this insert, taken from this command.
            value.IdArrhes = CInt(cmd.LastInsertedId)
            Return value.IdArrhes

        Catch ex As MySqlException
            Throw New Exception("Error request inserting to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

#End Region

#Region "Update"

    ''' <summary>
    ''' Update an Arrhes
    ''' the table in sql command : `arrhes`
    ''' the Where clause : " WHERE " & " `ID_ARRHES` = @ID_ARRHES"
    ''' </summary>
    ''' <param name="value">Object Arrhes</param>
    ''' <returns>an Integer</returns>
    ''' <remarks></remarks>
    Public Shared Function Update(value As Arrhes) As Integer
        Sql = "UPDATE " & m_NomTable & " SET " & _
         "`TYPE_ARRHES` = @TYPE_ARRHES,`MONTANT` = @MONTANT, `ARRHES_RENDU` = @ARRHES_RENDU,`DATE_RENDU_ARRHES` = @DATE_RENDU_ARRHES,`REMARQUE` = @REMARQUE  " & _
         "WHERE `ID_ARRHES` = @ID_ARRHES"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_ARRHES", value.IdArrhes)
            cmd.Parameters("@ID_ARRHES").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TYPE_ARRHES", value.TypeArrhes)
            cmd.Parameters("@TYPE_ARRHES").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MONTANT", value.Montant)
            cmd.Parameters("@MONTANT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ARRHES_RENDU", value.ArrhesRendu)
            cmd.Parameters("@ARRHES_RENDU").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_RENDU_ARRHES", value.DateRenduArrhes)
            cmd.Parameters("@DATE_RENDU_ARRHES").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input

            ' Returns the number of rows changed, which is 0 when no row has value.IdArrhes.
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request update to Database: " & ex.ToString())
        Finally
            FermeConnection(conn)
        End Try

    End Function

#End Region

#Region "Delete"

    ''' <summary>
    ''' Delete an Arrhes
    ''' the table in sql command : `arrhes`
    ''' the Where clause : " WHERE " & " `ID_ARRHES` = @ID_ARRHES"
    ''' </summary>
    ''' <param name="value">Object Arrhes</param>
    ''' <returns>Un Integer</returns>
    ''' <remarks></remarks>
    Public Shared Function Delete(value As Arrhes) As Integer
        Dim reponse As Integer
        ' This local Sql hides the shared field, so this method leaves the shared Sql untouched.
        Dim Sql As String = "DELETE FROM " & m_NomTable & _
         " WHERE " & _
         "`ID_ARRHES` = @ID_ARRHES "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_ARRHES", value.IdArrhes)
            cmd.Parameters("@ID_ARRHES").Direction = ParameterDirection.Input
            ' Returns 0 when no row has value.IdArrhes, and 1 when the row is deleted.
            reponse = cmd.ExecuteNonQuery()
            Return reponse
        Catch ex As MySqlException
            ' ToString keeps the full exception text, unlike the Get and Insert methods, which
            ' keep only the message.
            Throw New Exception("Error request delete to Database: " & ex.ToString())
        Finally
            FermeConnection(conn)
        End Try
    End Function

#End Region


#Region "Max"


    ''' <summary>
    ''' Get the Id max in database
    ''' the table in sql command : `arrhes`
    ''' the Where clause : none
    ''' </summary>
    ''' <returns>Integer</returns>
    ''' <remarks></remarks>
    Public Shared Function GetMaxId() As Integer
        Dim resultat As Integer
        ' MAX always yields exactly one row. On an empty table its value is NULL.
        Dim sql As String = "SELECT MAX(`ID_ARRHES`) AS MAX_ID " & _
                            "FROM " & m_NomTable
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sql)
            dr = ExecuteSelectRequete(cmd)
            ' The loop reads that single row. resultat stays 0 if no row is read or the maximum is NULL.
            While dr.Read()
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
                    resultat = dr.GetInt32("MAX_ID")
                End If
            End While
            Return resultat
        Catch ex As MySqlException
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString())
        Finally
            FermeConnection(conn)
        End Try
    End Function

#End Region

End Class
