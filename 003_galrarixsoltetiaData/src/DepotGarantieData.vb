' Reads and writes rows of the `depot_garantie` table as DepotGarantie objects through shared
' methods. Each public method builds its SQL and gets a connection from
' InitialiseConnectionInXmlFile. It then makes a command with CreateCommande, binds input
' parameters, runs the command and calls FermeConnection in a Finally block, whether the call
' succeeded or failed. The two select methods hand their reader to private builders that map
' columns to properties, either as one object per row or onto a single object. The connection,
' command and reader sit in ThreadStatic fields, so concurrent threads don't overwrite each
' other's, but each call on a thread replaces the objects left by that thread's previous call.
Imports System.Collections.Generic
Imports System.Linq
Imports System.Text
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd

Public Class DepotGarantieData

#Region "Fields"

    Private Const m_NomTable As String = "`depot_garantie`"
    ''' <summary>
    ''' Holds the SQL text for the current thread and is reassigned at the start of the list, get,
    ''' insert and update calls. Delete and GetMaxId declare a local of the same name that hides
    ''' this field.
    ''' </summary>
    <System.ThreadStatic> Private Shared Sql As String

#Region "Connection"

    Private Shared InfoConn As New InfoConnection()
    ''' <summary>
    ''' ThreadStatic gives each thread its own conn, cmd and dr, each starting as Nothing. The
    ''' fields without the attribute are shared by every thread.
    ''' </summary>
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
    ''' Get List Table complete DepotGarantie
    ''' the table in sql command : `depot_garantie`
    ''' the Where clause : none
    ''' </summary>
    ''' <returns>List Object DepotGarantie</returns>
    ''' <remarks></remarks>
    Public Shared Function GetDepotGarantieList() As DepotGarantieList
        Sql = "SELECT * FROM " & m_NomTable
        Dim DepotGarantieListe As New DepotGarantieList()
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            ' When a row fails to read, CreateListObjDepotGarantie passes the exception on, so
            ' callers receive either a list or that exception.
            DepotGarantieListe = CreateListObjDepotGarantie(dr)
            CloseDataReader(dr)
            Return DepotGarantieListe
        Catch ex As MySqlException
            ' Only the message text of the MySqlException is kept, not the exception itself.
            ' Exceptions of other types skip this Catch and reach the caller unchanged.
            Throw New Exception("Error getLocationList to Database: " & ex.Message)
        Finally
            ' Runs after the Return value is computed, on success and on failure alike.
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    '''Method to Get DepotGarantie in Database by IDDepotGarantie
    ''' the table in sql command : `depot_garantie`
    ''' the Where clause : " WHERE " & " `ID_DEPOT_GARANTIE` = @ID_DEPOT_GARANTIE"
    ''' </summary>
    ''' <param name="_idDepotGarantie">Integer</param>
    ''' <returns>Object DepotGarantie</returns>
    ''' <remarks></remarks>
    Public Shared Function GetDepotGarantieByIdDepotGarantie(_idDepotGarantie As Integer) As DepotGarantie
        Sql = "SELECT * FROM " & m_NomTable & _
           "WHERE " & _
           "`ID_DEPOT_GARANTIE` = @ID_DEPOT_GARANTIE "

        Dim DepotGarantieToGet As New DepotGarantie()
        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)
            ' The id is bound as a parameter, so its value never becomes part of the SQL text.
            cmd.Parameters.AddWithValue("@ID_DEPOT_GARANTIE", _idDepotGarantie)
            cmd.Parameters("@ID_DEPOT_GARANTIE").Direction = ParameterDirection.Input
            dr = ExecuteSelectRequete(cmd)

            ' When no row matches, the result is a new DepotGarantie with default values, not
            ' Nothing.
            DepotGarantieToGet = CreateSingleObjDepotGarantie(dr)
            CloseDataReader(dr)
            Return DepotGarantieToGet
        Catch ex As MySqlException
            Throw New Exception("Error getdepotgarantieList to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' One DepotGarantie per row. A Nothing reader yields an empty list, and an exception during
    ''' reading is passed on to the caller, discarding rows already built.
    ''' </summary>
    Private Shared Function CreateListObjDepotGarantie(_dr As MySqlDataReader) As DepotGarantieList
        Try
            Dim results As New DepotGarantieList()
            If _dr IsNot Nothing Then
                ' Each pass builds a fresh object, so no row's values carry over into the next
                ' one.
                While _dr.Read()
                    Dim unDepotGarantie As New DepotGarantie()
                    unDepotGarantie.IdDepotGarantie = _dr.GetInt32("ID_DEPOT_GARANTIE")
                    unDepotGarantie.TypeDepotGarantie = _dr.GetInt16("TYPE_DEPOT_GARANTIE")
                    unDepotGarantie.Montant = _dr.GetDecimal("MONTANT")
                    unDepotGarantie.DepotGarantieRendu = _dr.GetBoolean("DEPOT_GARANTIE_RENDU")

                    ' The return date and the remark can be NULL. Each is checked against DBNull
                    ' before its typed getter is called, and a NULL becomes Nothing on the object.
                    If _dr("DATE_RENDU_DEPOT_GARANTIE") IsNot DBNull.Value Then
                        ' GetMySqlDateTime returns a MySqlDateTime, which CType converts to
                        ' DateTime here.
                        unDepotGarantie.DateRenduDepotGarantie = CType(_dr.GetMySqlDateTime("DATE_RENDU_DEPOT_GARANTIE"), DateTime)
                    Else
                        unDepotGarantie.DateRenduDepotGarantie = Nothing
                    End If

                    If _dr("REMARQUE") IsNot DBNull.Value Then
                        unDepotGarantie.Remarque = _dr.GetString("REMARQUE")
                    Else
                        unDepotGarantie.Remarque = Nothing
                    End If
                    results.Add(unDepotGarantie)
                End While
            End If
            Return results
        Catch ex As Exception
            Throw
        End Try

    End Function

    Private Shared Function CreateSingleObjDepotGarantie(_dr As MySqlDataReader) As DepotGarantie
        Try
            Dim uneDepotGarantie As New DepotGarantie()
            If _dr IsNot Nothing Then
                ' Every row read overwrites the same object, so with several rows the last one
                ' wins, and with none the defaults stay.
                While _dr.Read()

                    uneDepotGarantie.IdDepotGarantie = _dr.GetInt32("ID_DEPOT_GARANTIE")
                    uneDepotGarantie.TypeDepotGarantie = _dr.GetInt16("TYPE_DEPOT_GARANTIE")
                    uneDepotGarantie.Montant = _dr.GetDecimal("MONTANT")
                    uneDepotGarantie.DepotGarantieRendu = _dr.GetBoolean("DEPOT_GARANTIE_RENDU")
                    If _dr("DATE_RENDU_DEPOT_GARANTIE") IsNot DBNull.Value Then
                        uneDepotGarantie.DateRenduDepotGarantie = CType(_dr.GetMySqlDateTime("DATE_RENDU_DEPOT_GARANTIE"), DateTime)
                    Else
                        uneDepotGarantie.DateRenduDepotGarantie = Nothing
                    End If
                    If _dr("REMARQUE") IsNot DBNull.Value Then
                        uneDepotGarantie.Remarque = _dr.GetString("REMARQUE")
                    Else
                        uneDepotGarantie.Remarque = Nothing
                    End If
                End While
            End If
            Return uneDepotGarantie
        Catch ex As Exception
            Throw
        End Try

    End Function

#End Region

#Region "Insertion"

    ''' <summary>
    ''' Insertion d'un Depot Garantie
    ''' the table in sql command : `depot_garantie`
    ''' the Where clause : none
    ''' </summary>
    ''' <param name="value">L'objet DepotGarantie à insérer</param>
    ''' <returns>Un integer</returns>
    ''' <remarks></remarks>
    Public Shared Function Insert(value As DepotGarantie) As Integer

        ' The VALUES list names no columns, so its six parameters must follow the table's column
        ' order exactly, starting with the id.
        Sql = "INSERT INTO " & m_NomTable & _
          " VALUES (@ID_DEPOT_GARANTIE,@TYPE_DEPOT_GARANTIE,@MONTANT,@DEPOT_GARANTIE_RENDU,@DATE_RENDU_DEPOT_GARANTIE,@REMARQUE)"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' The id is sent as Nothing instead of value.IdDepotGarantie, leaving the new row's id
            ' to the database. The caller's id is overwritten from LastInsertedId below.
            cmd.Parameters.AddWithValue("@ID_DEPOT_GARANTIE", Nothing)
            cmd.Parameters("@ID_DEPOT_GARANTIE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TYPE_DEPOT_GARANTIE", value.TypeDepotGarantie)
            cmd.Parameters("@TYPE_DEPOT_GARANTIE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MONTANT", value.Montant)
            cmd.Parameters("@MONTANT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DEPOT_GARANTIE_RENDU", value.DepotGarantieRendu)
            cmd.Parameters("@DEPOT_GARANTIE_RENDU").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_RENDU_DEPOT_GARANTIE", value.DateRenduDepotGarantie)
            cmd.Parameters("@DATE_RENDU_DEPOT_GARANTIE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input
            cmd.ExecuteNonQuery()
            ' The returned id is the one generated for the row added by this insert command.
            value.IdDepotGarantie = CInt(cmd.LastInsertedId)
            ' LastInsertedId is a Long, and CInt throws OverflowException above 2147483647. That
            ' is not a MySqlException, so it skips the Catch below. For example, a generated id of
            ' 42 ends up both in value and as the result.
            Return value.IdDepotGarantie

        Catch ex As MySqlException
            Throw New Exception("Error request inserting to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

#End Region

#Region "Update"

    ''' <summary>
    ''' Update an DepotGarantie
    ''' the table in sql command : `depot_garantie`
    ''' the Where clause : " WHERE " & " `ID_DEPOT_GARANTIE` = @ID_DEPOT_GARANTIE"
    ''' </summary>
    ''' <param name="value">Object DepotGarantie</param>
    ''' <returns>an Integer</returns>
    ''' <remarks></remarks>
    Public Shared Function Update(value As DepotGarantie) As Integer
        ' Every column except the id is overwritten from value, so the caller must pass the full
        ' object, not only the changed fields. The id only selects the row.
        Sql = "UPDATE " & m_NomTable & " SET " & _
         "`TYPE_DEPOT_GARANTIE` = @TYPE_DEPOT_GARANTIE,`MONTANT` = @MONTANT, `DEPOT_GARANTIE_RENDU` = @DEPOT_GARANTIE_RENDU,`DATE_RENDU_DEPOT_GARANTIE` = @DATE_RENDU_DEPOT_GARANTIE,`REMARQUE` = @REMARQUE  " & _
         "WHERE `ID_DEPOT_GARANTIE` = @ID_DEPOT_GARANTIE"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_DEPOT_GARANTIE", value.IdDepotGarantie)
            cmd.Parameters("@ID_DEPOT_GARANTIE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TYPE_DEPOT_GARANTIE", value.TypeDepotGarantie)
            cmd.Parameters("@TYPE_DEPOT_GARANTIE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MONTANT", value.Montant)
            cmd.Parameters("@MONTANT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DEPOT_GARANTIE_RENDU", value.DepotGarantieRendu)
            cmd.Parameters("@DEPOT_GARANTIE_RENDU").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_RENDU_DEPOT_GARANTIE", value.DateRenduDepotGarantie)
            cmd.Parameters("@DATE_RENDU_DEPOT_GARANTIE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input

            ' Returns the row count from ExecuteNonQuery, which is 0 when no row has this id.
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            ' Unlike the select and insert methods, this message uses ex.ToString(), so it also
            ' carries the stack trace.
            Throw New Exception("Error request update to Database: " & ex.ToString())
        Finally
            FermeConnection(conn)
        End Try

    End Function

#End Region

#Region "Delete"

    ''' <summary>
    ''' Delete an DepotGarantie
    ''' the table in sql command : `depot_garantie`
    ''' the Where clause : " WHERE " & " `ID_DEPOT_GARANTIE` = @ID_DEPOT_GARANTIE"
    ''' </summary>
    ''' <param name="value">Object DepotGarantie</param>
    ''' <returns>Un Integer</returns>
    ''' <remarks></remarks>
    Public Shared Function Delete(value As DepotGarantie) As Integer
        Dim reponse As Integer
        Dim Sql As String = "DELETE FROM " & m_NomTable & _
         " WHERE " & _
         "`ID_DEPOT_GARANTIE` = @ID_DEPOT_GARANTIE "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' Only IdDepotGarantie is read from value. The other properties play no part in
            ' choosing the row to delete.
            cmd.Parameters.AddWithValue("@ID_DEPOT_GARANTIE", value.IdDepotGarantie)
            cmd.Parameters("@ID_DEPOT_GARANTIE").Direction = ParameterDirection.Input
            reponse = cmd.ExecuteNonQuery()
            ' The count is 0 when no row had that id.
            Return reponse
        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " & ex.ToString())
        Finally
            FermeConnection(conn)
        End Try
    End Function

#End Region


#Region "Max"


    ''' <summary>
    ''' Get the Id max in database
    ''' the table in sql command : `depot_garantie`
    ''' the Where clause : none
    ''' </summary>
    ''' <returns>Integer</returns>
    ''' <remarks></remarks>
    Public Shared Function GetMaxId() As Integer
        Dim resultat As Integer
        ' MAX over an empty table yields one row holding NULL, which the check below turns into 0.
        ' With ids 3, 7 and 12 the result is 12.
        Dim sql As String = "SELECT MAX(`ID_DEPOT_GARANTIE`) AS MAX_ID " & _
                            "FROM " & m_NomTable
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sql)
            dr = ExecuteSelectRequete(cmd)
            While dr.Read()
                ' Indexing by name returns DBNull for NULL, so GetInt32 is called only on a real
                ' value.
                If dr("MAX_ID") IsNot DBNull.Value Then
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
