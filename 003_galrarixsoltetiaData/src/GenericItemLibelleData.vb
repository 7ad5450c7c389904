' Maps the generic_item_libelle table to GenericItemLibelle objects: reading the labels of one
' configuration, inserting a row, updating or deleting by configuration, deleting by key, and
' reading the highest key. Each public method builds its SQL, takes a connection from
' InitialiseConnectionInXmlFile(True), binds named parameters with AddWithValue and runs the
' command. A MySqlException is rethrown as a plain Exception whose text is built from the
' original. Insert writes the generated key back onto the object, and Delete later reads that same
' idKey to find the row.
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd

Public Class GenericItemLibelleData
    ''' <summary>
    ''' The table name is backticked here, but only the read by configuration uses this constant;
    ''' the other queries spell the table name out, so renaming the table means editing each query.
    ''' </summary>
    Private Const m_NomTable As String = "`generic_item_libelle`"
    ''' <summary>
    ''' ThreadStatic gives each thread its own Sql, conn, cmd and dr, so calls on different threads
    ''' do not overwrite each other's; each method assigns conn and cmd before using them, so
    ''' nothing carries over from one call to the next.
    ''' </summary>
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
    Private Shared InfoConn As New InfoConnection()

    ''' <summary>
    ''' Returns the labels of one configuration. The result is an empty object when no row matches;
    ''' an error while reading is passed on to the caller.
    ''' </summary>
    Public Shared Function GetGenericItemLibelleByIdConfig(ByVal _idConfig As Integer) As GenericItemLibelle
        ' SELECT * takes whatever columns the table has, and CreateSingleObjGenericItemLibelle
        ' reads them by name, so column order does not matter for this read.
        Sql = "SELECT * FROM " & m_NomTable & "WHERE `ID_CONFIG` = @ID_CONFIG"
        Dim value As New GenericItemLibelle
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_CONFIG", _idConfig)
            cmd.Parameters("@ID_CONFIG").Direction = ParameterDirection.Input
            dr = ExecuteSelectRequete(cmd)
            ' All rows the reader returns are folded into this one object.
            value = CreateSingleObjGenericItemLibelle(dr)

            CloseDataReader(dr)
            Return value
        Catch ex As MySqlException
            ' The new Exception carries only the message text and not the original exception;
            ' errors of any other type pass through unchanged.
            Throw New Exception("Error getGenericItemLibelleByIdConfig to Database: " & ex.Message.ToString)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Create unique GenericItemLibelle
    ''' </summary>
    ''' <param name="_dr">The datareader returned</param>
    ''' <returns>
    ''' A GenericItemLibelle
    ''' </returns>
    Private Shared Function CreateSingleObjGenericItemLibelle(ByVal _dr As MySqlDataReader) As GenericItemLibelle
        ' Any failure while reading, such as a missing column or a value that does not fit the Get
        ' call, is passed on to the caller.
        Try
            ' The object starts blank and is returned as it is when the reader is Nothing or
            ' yields no rows, so a missing configuration gives default fields rather than Nothing.
            Dim value As New GenericItemLibelle()

            If Not (_dr Is Nothing) Then
                ' Each row overwrites the same fields, so if two rows share a configuration, the
                ' values of the last row read are the ones returned.
                While _dr.Read()
                    value.idKey = _dr.GetInt32("ID_KEY")
                    ' ID_CONFIG is read as a 16-bit value, matching the Short taken by
                    ' DeleteByIdConfig, though the lookup itself takes an Integer.
                    value.IdConfig = _dr.GetInt16("ID_CONFIG")
                    ' The DBNull check comes first because GetString throws on a NULL column; a
                    ' NULL label becomes Nothing on the object. The same pattern repeats for each
                    ' CHAMPn_LIBELLE column.
                    If _dr("NOM_ITEM") IsNot DBNull.Value Then
                        value.NomGenericItem = _dr.GetString("NOM_ITEM")
                    Else
                        value.NomGenericItem = Nothing
                    End If
                    If _dr("CHAMP1_LIBELLE") IsNot DBNull.Value Then
                        value.Champ1Libelle = _dr.GetString("CHAMP1_LIBELLE")
                    Else
                        value.Champ1Libelle = Nothing
                    End If
                    If _dr("CHAMP2_LIBELLE") IsNot DBNull.Value Then
                        value.Champ2Libelle = _dr.GetString("CHAMP2_LIBELLE")
                    Else
                        value.Champ2Libelle = Nothing
                    End If
                    If _dr("CHAMP3_LIBELLE") IsNot DBNull.Value Then
                        value.Champ3Libelle = _dr.GetString("CHAMP3_LIBELLE")
                    Else
                        value.Champ3Libelle = Nothing
                    End If
                    If _dr("CHAMP4_LIBELLE") IsNot DBNull.Value Then
                        value.Champ4Libelle = _dr.GetString("CHAMP4_LIBELLE")
                    Else
                        value.Champ4Libelle = Nothing
                    End If
                    If _dr("CHAMP5_LIBELLE") IsNot DBNull.Value Then
                        value.Champ5Libelle = _dr.GetString("CHAMP5_LIBELLE")
                    Else
                        value.Champ5Libelle = Nothing
                    End If
                    If _dr("CHAMP6_LIBELLE") IsNot DBNull.Value Then
                        value.Champ6Libelle = _dr.GetString("CHAMP6_LIBELLE")
                    Else
                        value.Champ6Libelle = Nothing
                    End If
                    If _dr("CHAMP7_LIBELLE") IsNot DBNull.Value Then
                        value.Champ7Libelle = _dr.GetString("CHAMP7_LIBELLE")
                    Else
                        value.Champ7Libelle = Nothing
                    End If
                    If _dr("CHAMP8_LIBELLE") IsNot DBNull.Value Then
                        value.Champ8Libelle = _dr.GetString("CHAMP8_LIBELLE")
                    Else
                        value.Champ8Libelle = Nothing
                    End If
                End While
            End If
            Return value
        Catch ex As Exception
            ' A bare Throw rethrows the same exception with its stack trace intact.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Adds one row from the object and returns the key the server generated for it.
    ''' </summary>
    Public Shared Function Insert(ByVal value As GenericItemLibelle) As Integer
        'QUERY INSERT
        Sql = "INSERT INTO `generic_item_libelle` " &
                "VALUES (@ID_KEY,@ID_CONFIG,@NOM_ITEM,@CHAMP1_LIBELLE," &
                "@CHAMP2_LIBELLE,@CHAMP3_LIBELLE,@CHAMP4_LIBELLE, " &
                " @CHAMP5_LIBELLE,@CHAMP6_LIBELLE,@CHAMP7_LIBELLE,@CHAMP8_LIBELLE )"

        Try

            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' ID_KEY gets no value from the object. The key on the object only comes from the
            ' command after the insert.
            cmd.Parameters.AddWithValue("@ID_KEY", Nothing)
            cmd.Parameters("@ID_KEY").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_CONFIG", value.IdConfig)
            cmd.Parameters("@ID_CONFIG").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NOM_ITEM", value.NomGenericItem)
            cmd.Parameters("@NOM_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP1_LIBELLE", value.Champ1Libelle)
            cmd.Parameters("@CHAMP1_LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP2_LIBELLE", value.Champ2Libelle)
            cmd.Parameters("@CHAMP2_LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP3_LIBELLE", value.Champ3Libelle)
            cmd.Parameters("@CHAMP3_LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP4_LIBELLE", value.Champ4Libelle)
            cmd.Parameters("@CHAMP4_LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP5_LIBELLE", value.Champ5Libelle)
            cmd.Parameters("@CHAMP5_LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP6_LIBELLE", value.Champ6Libelle)
            cmd.Parameters("@CHAMP6_LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP7_LIBELLE", value.Champ7Libelle)
            cmd.Parameters("@CHAMP7_LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP8_LIBELLE", value.Champ8Libelle)
            cmd.Parameters("@CHAMP8_LIBELLE").Direction = ParameterDirection.Input

            ' Once the statement has run, CInt narrows the Long LastInsertedId; a key above
            ' 2,147,483,647 raises OverflowException, which is not a MySqlException and so reaches
            ' the caller unwrapped.
            cmd.ExecuteNonQuery()
            ' The new key is the id generated by this INSERT on this connection, and is stored on
            ' the passed object as well as returned.
            value.idKey = CInt(cmd.LastInsertedId)

            Return value.idKey
        Catch ex As MySqlException
            Throw New Exception("Error request inserting to Database: " & ex.Message)
        Finally
            ' The Finally block hands conn to FermeConnection whether the insert succeeded or
            ' threw.
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Rewrites NOM_ITEM and all eight labels on every row whose ID_CONFIG equals the object's;
    ''' ID_KEY and ID_CONFIG are left unchanged. The result is the count ExecuteNonQuery reports,
    ''' which is 0 when no row has that configuration.
    ''' </summary>
    Public Shared Function Update(ByVal value As GenericItemLibelle) As Integer
        'QUERY UPDATE
        Sql = "UPDATE `generic_item_libelle` SET" &
                    " `CHAMP1_LIBELLE` = @CHAMP1_LIBELLE," &
                    "`CHAMP2_LIBELLE` = @CHAMP2_LIBELLE," &
                    "`CHAMP3_LIBELLE` = @CHAMP3_LIBELLE," &
                    "`CHAMP4_LIBELLE` = @CHAMP4_LIBELLE," &
                    "`CHAMP5_LIBELLE` = @CHAMP5_LIBELLE," &
                    "`CHAMP6_LIBELLE` = @CHAMP6_LIBELLE," &
                    "`CHAMP7_LIBELLE` = @CHAMP7_LIBELLE," &
                    "`CHAMP8_LIBELLE` = @CHAMP8_LIBELLE, " &
                    " `NOM_ITEM` = @NOM_ITEM" &
                " WHERE `ID_CONFIG` = @ID_CONFIG"

        Try

            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' Parameters are matched by name, so the order of these bindings does not need to
            ' follow the SET list.
            cmd.Parameters.AddWithValue("@ID_CONFIG", value.IdConfig)
            cmd.Parameters("@ID_CONFIG").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NOM_ITEM", value.NomGenericItem)
            cmd.Parameters("@NOM_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP1_LIBELLE", value.Champ1Libelle)
            cmd.Parameters("@CHAMP1_LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP2_LIBELLE", value.Champ2Libelle)
            cmd.Parameters("@CHAMP2_LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP3_LIBELLE", value.Champ3Libelle)
            cmd.Parameters("@CHAMP3_LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP4_LIBELLE", value.Champ4Libelle)
            cmd.Parameters("@CHAMP4_LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP5_LIBELLE", value.Champ5Libelle)
            cmd.Parameters("@CHAMP5_LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP6_LIBELLE", value.Champ6Libelle)
            cmd.Parameters("@CHAMP6_LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP7_LIBELLE", value.Champ7Libelle)
            cmd.Parameters("@CHAMP7_LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHAMP8_LIBELLE", value.Champ8Libelle)
            cmd.Parameters("@CHAMP8_LIBELLE").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            ' ex.ToString puts the exception type and stack trace into the text, whereas Insert
            ' uses only ex.Message.
            Throw New Exception("Error request update to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Removes every row of one configuration and returns the count from ExecuteNonQuery; for
    ''' example, three rows sharing ID_CONFIG 5 give 3.
    ''' </summary>
    Public Shared Function DeleteByIdConfig(ByVal _idConfig As Short) As Integer

        Dim requete As String
        requete = "DELETE FROM `generic_item_libelle` " &
                    "WHERE `ID_CONFIG` = @ID_CONFIG "
        Try

            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, requete)

            cmd.Parameters.AddWithValue("@ID_CONFIG", _idConfig)
            cmd.Parameters("@ID_CONFIG").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Removes the rows whose ID_KEY equals value.idKey, such as the key Insert stored on the
    ''' object, and returns the count.
    ''' </summary>
    Public Shared Function Delete(ByVal value As GenericItemLibelle) As Integer

        Dim requete As String
        requete = "DELETE FROM `generic_item_libelle` " &
                    "WHERE `ID_KEY` = @ID_KEY "
        Try

            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, requete)

            cmd.Parameters.AddWithValue("@ID_KEY", value.idKey)
            cmd.Parameters("@ID_KEY").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    Public Shared Function GetMaxId() As Integer
        Dim idMax As Integer
        ' This local Sql hides the shared thread-static field, so that field keeps whatever an
        ' earlier call left in it.
        Dim Sql As String = "SELECT MAX(`ID_KEY`) AS MAX_ID FROM `generic_item_libelle`"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            ' An aggregate without GROUP BY yields exactly one row, so this loop body runs once.
            While dr.Read
                ' MAX over an empty table is NULL, so idMax keeps its default of 0; with keys 3
                ' and 7 the result is 7.
                If dr("MAX_ID") IsNot DBNull.Value Then
                    idMax = dr.GetInt32("MAX_ID")
                End If

            End While
            Return idMax
        Catch ex As MySqlException
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString)
        Finally
            ' The connection is handed to FermeConnection on both success and failure.
            FermeConnection(conn)
        End Try
    End Function
End Class
