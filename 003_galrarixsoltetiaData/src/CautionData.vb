' Loads, inserts, updates and deletes rows of the `caution` table as Caution objects, mirroring
' AcompteData column for column. A public method opens a connection through the shared helpers,
' binds its values as parameters and runs one statement. The Finally block closes the connection
' on success and failure alike. Reads go through two private builders that turn reader rows into a
' CautionList or a single Caution. A MySqlException becomes a plain Exception with a
' method-specific message, while other exceptions pass through as they are.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.CoreStd.CautionList

Imports MySql.Data.MySqlClient

Public Class CautionData
    'Déclaration des variables
    Private Const m_NomTable As String = "`caution`"
    'Déclaration des variables 
    <System.ThreadStatic> Private Shared Sql As String
    ''' <summary>
    ''' These shared fields are reassigned by every call. A method's conn, cmd and dr are valid
    ''' only until the next call into this class on the same thread.
    ''' </summary>
    <System.ThreadStatic> Private Shared conn As MySqlConnection
    <System.ThreadStatic> Private Shared cmd As MySqlCommand
    ''' <summary>
    ''' These fields have no ThreadStatic attribute, unlike Sql, conn, cmd and dr, so all threads
    ''' see the same value.
    ''' </summary>
    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand
    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet
    <System.ThreadStatic> Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader
    Private Shared InfoConn As New InfoConnection

    Public Shared Function GetCautionList() As CautionList
        ' Because SELECT * is read back by column name in the builders, the order of the table's
        ' columns does not affect this query.
        Sql = "SELECT * FROM `caution`"
        Dim objListCaution As New CautionList

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            ' Throws if any column fails to read.
            objListCaution = CreateListObjCaution(dr)

            ' The reader is closed before returning, and the Finally block closes the connection
            ' afterwards.
            CloseDataReader(dr)
            Return objListCaution
        Catch ex As MySqlException
            ' Only the Message of the MySqlException is carried over; the original exception is
            ' not kept as InnerException.
            Throw New Exception("Error getLocationList to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' An ID with no matching row returns a Caution holding default values, and a column that
    ''' cannot be read raises an exception.
    ''' </summary>
    Public Shared Function GetCautionByIdCaution(_idCaution As Integer) As Caution

        Sql = "SELECT * FROM `caution`" & _
        "WHERE `ID_CAUTION` = @ID_CAUTION "
        Dim objCaution As New Caution

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' Binding the ID as a parameter keeps its value out of the SQL text.
            cmd.Parameters.AddWithValue("@ID_CAUTION", _idCaution)
            cmd.Parameters("@ID_CAUTION").Direction = ParameterDirection.Input
            dr = ExecuteSelectRequete(cmd)
            objCaution = CreateSingleObjCaution(dr)

            CloseDataReader(dr)
            Return objCaution
        Catch ex As MySqlException
            Throw New Exception("Error getLocationList to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' A Nothing reader gives an empty list. Any read error throws away the rows already built
    ''' and is passed on to the caller.
    ''' </summary>
    Private Shared Function CreateListObjCaution(_dr As MySqlDataReader) As CautionList
        Try
            Dim listCaution As New CautionList
            If _dr IsNot Nothing Then
                While _dr.Read()
                    Dim obj As New Caution

                    ' Each Get call looks up its column by name and throws if that name is missing
                    ' from the result.
                    obj.IdCaution = _dr.GetInt32("ID_CAUTION")
                    obj.TypeCaution = _dr.GetInt16("TYPE_CAUTION")
                    obj.Montant = _dr.GetDecimal("MONTANT")
                    obj.CautionRendu = _dr.GetBoolean("CAUTION_RENDU")

                    ' Only DATE_RENDU_CAUTION and REMARQUE are tested for NULL and set to Nothing.
                    ' A NULL in any of the other four columns makes its Get call throw.
                    If Not _dr("DATE_RENDU_CAUTION") Is System.DBNull.Value Then
                        obj.DateRenduCaution = _dr.GetMySqlDateTime("DATE_RENDU_CAUTION")
                    Else
                        obj.DateRenduCaution = Nothing
                    End If
                    If Not _dr("REMARQUE") Is System.DBNull.Value Then
                        obj.Remarque = _dr.GetString("REMARQUE")
                    Else
                        obj.Remarque = Nothing
                    End If

                    listCaution.Add(obj)
                End While

            End If
            Return listCaution
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' All rows read are written into one Caution, so if several rows match, the values of the last
    ''' row read are the ones returned.
    ''' </summary>
    Private Shared Function CreateSingleObjCaution(_dr As MySqlDataReader) As Caution
        Try
            Dim obj As New Caution
            If _dr IsNot Nothing Then
                While _dr.Read()
                    obj.IdCaution = _dr.GetInt32("ID_CAUTION")
                    obj.TypeCaution = _dr.GetInt16("TYPE_CAUTION")
                    obj.Montant = _dr.GetDecimal("MONTANT")
                    obj.CautionRendu = _dr.GetBoolean("CAUTION_RENDU")

                    If Not _dr("DATE_RENDU_CAUTION") Is System.DBNull.Value Then
                        obj.DateRenduCaution = _dr.GetMySqlDateTime("DATE_RENDU_CAUTION")
                    Else
                        obj.DateRenduCaution = Nothing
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

    Public Shared Function Insert(value As Caution) As Integer
        ' With no column list, the parameters must line up with the table's column order, and the
        ' table must have exactly these six columns.
        Sql = "INSERT INTO `caution` VALUES (@ID_CAUTION,@TYPE_CAUTION,@MONTANT,@CAUTION_RENDU,@DATE_RENDU_CAUTION,@REMARQUE)"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' Nothing is bound for the ID so that the database generates it, and the generated
            ' value is then taken from LastInsertedId.
            cmd.Parameters.AddWithValue("@ID_CAUTION", Nothing)
            cmd.Parameters("@ID_CAUTION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TYPE_CAUTION", value.TypeCaution)
            cmd.Parameters("@TYPE_CAUTION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MONTANT", value.Montant)
            cmd.Parameters("@MONTANT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CAUTION_RENDU", value.CautionRendu)
            cmd.Parameters("@CAUTION_RENDU").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_RENDU_CAUTION", value.DateRenduCaution)
            cmd.Parameters("@DATE_RENDU_CAUTION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input

            ' The statement must have run before LastInsertedId holds the new key.
            cmd.ExecuteNonQuery()
            ' The returned ID is the one generated for this insert on this connection.
            value.IdCaution = CInt(cmd.LastInsertedId)

            ' The Long from LastInsertedId is narrowed by CInt above. A value past 2147483647
            ' throws OverflowException, which the MySqlException Catch does not wrap.
            Return value.IdCaution

        Catch ex As MySqlException
            Throw New Exception("Error request inserting to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    Public Shared Function Update(value As Caution) As Integer
        ' The statement replaces every non-key column with the values in value, so unset
        ' properties overwrite stored data; ID_CAUTION only picks the row.
        Sql = "UPDATE `caution` SET `TYPE_CAUTION` = @TYPE_CAUTION,`MONTANT` = @MONTANT, `CAUTION_RENDU` = @CAUTION_RENDU,`DATE_RENDU_CAUTION` = @DATE_RENDU_CAUTION,`REMARQUE` = @REMARQUE " & _
        " WHERE `ID_CAUTION` = @ID_CAUTION"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_CAUTION", value.IdCaution)
            cmd.Parameters("@ID_CAUTION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TYPE_CAUTION", value.TypeCaution)
            cmd.Parameters("@TYPE_CAUTION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MONTANT", value.Montant)
            cmd.Parameters("@MONTANT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CAUTION_RENDU", value.CautionRendu)
            cmd.Parameters("@CAUTION_RENDU").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_RENDU_CAUTION", value.DateRenduCaution)
            cmd.Parameters("@DATE_RENDU_CAUTION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input

            ' The row count is returned to the caller, and 0 signals that no row had that ID
            ' rather than an error.
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            ' ex.ToString puts the exception type and stack trace into the message, unlike the
            ' ex.Message used by the read and insert methods.
            Throw New Exception("Error request update to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    Public Shared Function Delete(value As Caution) As Integer
        Dim sqlDelete = "DELETE FROM `caution` WHERE `ID_CAUTION` = @ID_CAUTION "
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sqlDelete)
            ' Only IdCaution is taken from value.
            cmd.Parameters.AddWithValue("@ID_CAUTION", value.IdCaution)
            cmd.Parameters("@ID_CAUTION").Direction = ParameterDirection.Input
            ' No matching row gives 0, not an exception.
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' MAX over an empty table gives NULL, and the result is then 0.
    ''' </summary>
    Public Shared Function GetMaxId() As Integer
        Dim retour As Integer
        ' Example: IDs 4, 9 and 15 give a single row with MAX_ID 15, so 15 is returned.
        Dim sqlMax = "SELECT MAX(`ID_CAUTION`) AS MAX_ID FROM `caution`"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sqlMax)
            dr = ExecuteSelectRequete(cmd)
            ' MAX without GROUP BY returns exactly one row, so the loop body runs once.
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
