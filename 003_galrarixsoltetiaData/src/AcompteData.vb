' Maps rows of the `acompte` table to Acompte objects and back, using shared helpers that open a
' connection, build a command and run it. Each public method puts its connection, command and
' reader in thread-static fields and runs one parameterised statement. It then closes the
' connection in Finally, whether the call succeeds or fails. The two read methods pass the open
' reader to a private builder that copies columns into properties, then close the reader before
' returning. Only MySqlException is caught and rewrapped as a plain Exception; any other error,
' such as a failed column conversion, reaches the caller unchanged.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.CoreStd.AcompteList

Imports MySql.Data.MySqlClient

Public Class AcompteData
    'Déclaration des variables
    Private Const m_NomTable As String = "`acompte`"
    'Déclaration des variables 
    <System.ThreadStatic> Private Shared Sql As String
    ''' <summary>
    ''' Shared across all calls on a thread and overwritten by each one. GetMaxId replaces conn, cmd and dr
    ''' when it is called.
    ''' </summary>
    <System.ThreadStatic> Private Shared conn As MySqlConnection
    <System.ThreadStatic> Private Shared cmd As MySqlCommand
    ''' <summary>
    ''' Unlike Sql, conn, cmd and dr, the fields from here on carry no ThreadStatic attribute, so a
    ''' single value is shared by every thread.
    ''' </summary>
    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand
    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet
    <System.ThreadStatic> Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader
    Private Shared InfoConn As New InfoConnection

    Public Shared Function GetAcompteList() As AcompteList
        ' SELECT * is safe here because the builders read each column by name, so the table's
        ' column order does not matter for reads.
        Sql = "SELECT * FROM `acompte`"
        Dim objListAcompte As New AcompteList

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            ' Throws if reading any column fails.
            objListAcompte = CreateListObjAcompte(dr)

            ' The reader is closed before Return, and the Finally block then closes the
            ' connection.
            CloseDataReader(dr)
            Return objListAcompte
        Catch ex As MySqlException
            ' The new Exception keeps only the MySqlException's Message; the original exception is
            ' not attached as InnerException.
            Throw New Exception("Error getacompteList to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' An unknown ID gives an Acompte with default values. A failed column read raises an
    ''' exception.
    ''' </summary>
    Public Shared Function GetAcompteByIdAcompte(_idAcompte As Integer) As Acompte

        ' The ID is bound as a parameter rather than concatenated into the text, so its value
        ' cannot change the SQL.
        Sql = "SELECT * FROM `acompte`" & _
        "WHERE `ID_ACOMPTE` = @ID_ACOMPTE "
        Dim objAcompte As New Acompte

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_ACOMPTE", _idAcompte)
            cmd.Parameters("@ID_ACOMPTE").Direction = ParameterDirection.Input
            dr = ExecuteSelectRequete(cmd)
            ' The builder reads every row the reader yields, not just the first.
            objAcompte = CreateSingleObjAcompte(dr)

            CloseDataReader(dr)
            Return objAcompte
        Catch ex As MySqlException
            Throw New Exception("Error getAcompteList to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' A Nothing reader returns an empty list. One failing row raises an exception, not a
    ''' partial list.
    ''' </summary>
    Private Shared Function CreateListObjAcompte(_dr As MySqlDataReader) As AcompteList
        ' The Catch only rethrows with a bare Throw, which keeps the original stack trace; it does
        ' not change which errors escape.
        Try
            Dim listAcompte As New AcompteList
            If _dr IsNot Nothing Then
                ' Example: three matching rows give a list of three Acompte objects in reader
                ' order, and zero rows give an empty list, not Nothing.
                While _dr.Read()
                    Dim obj As New Acompte

                    ' Columns are looked up by name, so each of these names must exist in the
                    ' result set or the call throws.
                    obj.IdAcompte = _dr.GetInt32("ID_ACOMPTE")
                    obj.TypeAcompte = _dr.GetInt16("TYPE_ACOMPTE")
                    obj.Montant = _dr.GetDecimal("MONTANT")
                    obj.AcompteRendu = _dr.GetBoolean("ACOMPTE_RENDU")

                    ' Only the return date and the remark may be NULL; they map to Nothing.
                    ' NULL in ID, type, amount or flag throws.
                    If Not _dr("DATE_RENDU_ACOMPTE") Is System.DBNull.Value Then
                        obj.DateRenduAcompte = _dr.GetMySqlDateTime("DATE_RENDU_ACOMPTE")
                    Else
                        obj.DateRenduAcompte = Nothing
                    End If
                    If Not _dr("REMARQUE") Is System.DBNull.Value Then
                        obj.Remarque = _dr.GetString("REMARQUE")
                    Else
                        obj.Remarque = Nothing
                    End If

                    listAcompte.Add(obj)
                End While

            End If
            Return listAcompte
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Unlike the list builder, every row read writes into the same object, so when several rows
    ''' come back the last one read wins.
    ''' </summary>
    Private Shared Function CreateSingleObjAcompte(_dr As MySqlDataReader) As Acompte
        Try
            Dim obj As New Acompte
            If _dr IsNot Nothing Then
                While _dr.Read()
                    obj.IdAcompte = _dr.GetInt32("ID_ACOMPTE")
                    obj.TypeAcompte = _dr.GetInt16("TYPE_ACOMPTE")
                    obj.Montant = _dr.GetDecimal("MONTANT")
                    obj.AcompteRendu = _dr.GetBoolean("ACOMPTE_RENDU")

                    If Not _dr("DATE_RENDU_ACOMPTE") Is System.DBNull.Value Then
                        obj.DateRenduAcompte = _dr.GetMySqlDateTime("DATE_RENDU_ACOMPTE")
                    Else
                        obj.DateRenduAcompte = Nothing
                    End If
                    If Not _dr("REMARQUE") Is System.DBNull.Value Then
                        obj.Remarque = _dr.GetString("REMARQUE")
                    Else
                        obj.Remarque = Nothing
                    End If

                End While

            End If
            Return obj
        Catch ex As Exception
            Throw
        End Try

    End Function

    Public Shared Function Insert(value As Acompte) As Integer
        ' VALUES has no column list, so the six parameters must follow the table's column order
        ' exactly, and a table with a different number of columns makes this statement fail.
        Sql = "INSERT INTO `acompte` VALUES (@ID_ACOMPTE,@TYPE_ACOMPTE,@MONTANT,@ACOMPTE_RENDU,@DATE_RENDU_ACOMPTE,@REMARQUE)"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' The ID is sent as Nothing so the database supplies the key, which is read back from
            ' LastInsertedId after the insert.
            cmd.Parameters.AddWithValue("@ID_ACOMPTE", Nothing)
            cmd.Parameters("@ID_ACOMPTE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TYPE_ACOMPTE", value.TypeAcompte)
            cmd.Parameters("@TYPE_ACOMPTE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MONTANT", value.Montant)
            cmd.Parameters("@MONTANT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ACOMPTE_RENDU", value.AcompteRendu)
            cmd.Parameters("@ACOMPTE_RENDU").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_RENDU_ACOMPTE", value.DateRenduAcompte)
            cmd.Parameters("@DATE_RENDU_ACOMPTE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input

            ' ExecuteNonQuery must run before LastInsertedId is read, because the key exists only
            ' once the row has been inserted.
            cmd.ExecuteNonQuery()
            ' The ID given back is the one generated by this insert on this connection.
            value.IdAcompte = CInt(cmd.LastInsertedId)

            ' CInt narrows the Long from LastInsertedId. An ID above 2147483647 raises
            ' OverflowException, which is not a MySqlException, so it leaves the method without
            ' being wrapped.
            Return value.IdAcompte

        Catch ex As MySqlException
            Throw New Exception("Error request inserting to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    Public Shared Function Update(value As Acompte) As Integer
        ' Every column except the ID is overwritten from value, so the caller must fill all
        ' fields, not only the changed ones; the ID only selects the row.
        Sql = "UPDATE `acompte` SET `TYPE_Acompte` = @TYPE_Acompte,`MONTANT` = @MONTANT, `Acompte_RENDU` = @Acompte_RENDU,`DATE_RENDU_Acompte` = @DATE_RENDU_Acompte,`REMARQUE` = @REMARQUE " & _
        " WHERE `ID_Acompte` = @ID_Acompte"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_ACOMPTE", value.IdAcompte)
            cmd.Parameters("@ID_ACOMPTE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TYPE_ACOMPTE", value.TypeAcompte)
            cmd.Parameters("@TYPE_ACOMPTE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MONTANT", value.Montant)
            cmd.Parameters("@MONTANT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ACOMPTE_RENDU", value.AcompteRendu)
            cmd.Parameters("@ACOMPTE_RENDU").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_RENDU_ACOMPTE", value.DateRenduAcompte)
            cmd.Parameters("@DATE_RENDU_ACOMPTE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input

            ' Returns the row count reported for the statement. It is 0 when no row has that ID,
            ' and that case raises no exception.
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            ' Update, Delete and GetMaxId put ex.ToString in the message, so it carries the type
            ' and stack trace, while the read and insert methods keep only ex.Message.
            Throw New Exception("Error request update to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    Public Shared Function Delete(value As Acompte) As Integer
        Dim sqlDelete = "DELETE FROM `acompte` WHERE `ID_ACOMPTE` = @ID_ACOMPTE "
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sqlDelete)
            ' Only IdAcompte is used from value; the other properties play no part in the delete.
            cmd.Parameters.AddWithValue("@ID_ACOMPTE", value.IdAcompte)
            cmd.Parameters("@ID_ACOMPTE").Direction = ParameterDirection.Input
            ' 0 means no row had that ID; the call still succeeds.
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' MAX of no rows is NULL, and the result is then 0.
    ''' </summary>
    Public Shared Function GetMaxId() As Integer
        Dim retour As Integer
        ' Example: with IDs 3, 7 and 12 in the table, the query returns one row with MAX_ID 12, so
        ' the method returns 12.
        Dim sqlMax = "SELECT MAX(`ID_ACOMPTE`) AS MAX_ID FROM `acompte`"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sqlMax)
            dr = ExecuteSelectRequete(cmd)
            ' An aggregate without GROUP BY always yields exactly one row, so this loop body runs
            ' once.
            While dr.Read
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
                    retour = dr.GetInt32("MAX_ID")
                End If
            End While
            Return retour
        Catch ex As MySqlException
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

End Class
