' Reads and writes rows of the accessoire table through MySQL Connector/NET, turning each row into
' an Accessoire object. Each public method opens a connection with InitialiseConnectionInXmlFile
' and builds a parameterised command with CreateCommande. It runs that command, then hands the
' reader and connection to CloseDataReader and FermeConnection in its Finally block. Select
' results flow from ExecuteSelectRequete into two private mapping functions that apply the same
' per-column null rules. Only MySqlException is wrapped in a new System.Exception; any other
' exception, such as a cast failure while mapping, reaches the caller unchanged.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd

''' <summary>
''' Data access for the `accessoire` table. Every method shares the Shared conn, cmd and dr fields,
''' which are per thread, so calls on different threads do not touch each other's connection and reader.
''' </summary>
Public Class AccessoireData
    Const m_NomTable As String = "`accessoire`"
    ''' <summary>
    ''' Holds the statement text for the current thread; Delete and GetMaxId declare a local of the
    ''' same name instead, so they leave this field untouched.
    ''' </summary>
    <System.ThreadStatic> Private Shared Sql As String
    <System.ThreadStatic> Shared conn As MySqlConnection
    <System.ThreadStatic> Shared cmd As MySqlCommand
    Private Shared sql2 As String
    Shared conn2 As MySqlConnection
    Shared cmd2 As MySqlCommand
    Shared ad As MySqlDataAdapter
    Shared ds As DataSet
    <System.ThreadStatic> Shared dr As MySqlDataReader
    Shared dr2 As MySqlDataReader
    Private Shared InfoConn As InfoConnection = New InfoConnection

#Region "Méthodes ACCESSOIRE"

    ''' <summary>
    ''' Returns every row of the table as an AccessoireList, empty when the table has no rows.
    ''' </summary>
    Public Shared Function GetAccessoireList() As AccessoireList

        Sql = "SELECT * FROM `accessoire`"

        Dim accessoirelist = New AccessoireList

        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)

            ' CreateListObjAccessoire rethrows if mapping fails.
            accessoirelist = CreateListObjAccessoire(dr)

            GetAccessoireList = accessoirelist

        Catch ex As MySqlException

            ' Only the driver message is kept here, so the stack of the MySqlException is lost,
            ' unlike Update, Delete and GetMaxId, which use ToString.
            Throw New System.Exception("Error getAccessoireList to Database: " & ex.Message)

        Finally
            CloseDataReader(dr)
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Returns an Accessoire for the given id; when no row matches, the caller gets a freshly
    ''' constructed Accessoire whose fields were never set from the database, not Nothing.
    ''' </summary>
    Public Shared Function GetAccessoireById(_idAccessoire As Integer) As Accessoire

        Sql = "SELECT * FROM `accessoire` WHERE `ID_ACCESSOIRE` = @ID_ACCESSOIRE"

        Dim accessoire = New Accessoire

        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            ' The id is bound as a parameter rather than concatenated into the text, so the value
            ' cannot alter the statement.
            cmd.Parameters.AddWithValue("@ID_ACCESSOIRE", _idAccessoire)
            cmd.Parameters("@ID_ACCESSOIRE").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)

            accessoire = CreateSingleObjAccessoire(dr)

            GetAccessoireById = accessoire

        Catch ex As MySqlException

            Throw New System.Exception("Error getAccessoireById to Database: " & ex.Message)

        Finally
            CloseDataReader(dr)
            FermeConnection(conn)
        End Try

    End Function

    '-------------------------------------
    Private Shared Function CreateListObjAccessoire(_dr As MySqlDataReader) As AccessoireList

        ' Reads columns by name, so the mapping keeps working if the table's column order changes,
        ' but fails if a column is renamed.
        Try
            Dim accessoireList As New AccessoireList
            If Not _dr Is Nothing Then

                Do While _dr.Read

                    Dim accessoire As New Accessoire

                    ' ID_ACCESSOIRE is read without a null check, so it must never be NULL in the
                    ' table.
                    accessoire.idAcccessoire = _dr.GetInt32("ID_ACCESSOIRE")

                    If Not _dr.Item("LIBELLE") Is DBNull.Value Then
                        accessoire.Libelle = _dr.GetString("LIBELLE")
                    Else
                        accessoire.Libelle = Nothing
                    End If
                    If Not _dr.Item("REFERENCE") Is DBNull.Value Then
                        accessoire.Reference = _dr.GetString("REFERENCE")
                    Else
                        accessoire.Reference = Nothing
                    End If
                    If Not _dr.Item("ETAT_LOC") Is DBNull.Value Then
                        accessoire.Fonctionnel = _dr.GetBoolean("ETAT_LOC")
                    Else
                        ' A NULL ETAT_LOC is treated as functional, so an accessory with no
                        ' recorded state shows as usable.
                        accessoire.Fonctionnel = True
                    End If
                    If Not _dr.Item("REMARQUE") Is DBNull.Value Then
                        accessoire.Remarque = _dr.GetString("REMARQUE")
                    Else
                        accessoire.Remarque = Nothing
                    End If
                    accessoireList.Add(accessoire)
                Loop
            End If
            CreateListObjAccessoire = accessoireList
        Catch ex As System.Exception
            Throw
        End Try

    End Function
    '-------------------------------------
    Private Shared Function CreateSingleObjAccessoire(_dr As MySqlDataReader) As Accessoire

        Try
            Dim accessoire As New Accessoire
            If Not _dr Is Nothing Then

                ' Loops over every row and overwrites the same object, so if several rows came
                ' back the last one read would win; with the primary-key query at most one row
                ' arrives.
                Do While _dr.Read

                    accessoire.idAcccessoire = _dr.GetInt32("ID_ACCESSOIRE")

                    If Not _dr.Item("LIBELLE") Is DBNull.Value Then
                        accessoire.Libelle = _dr.GetString("LIBELLE")
                    Else
                        accessoire.Libelle = Nothing
                    End If
                    If Not _dr.Item("REFERENCE") Is DBNull.Value Then
                        accessoire.Reference = _dr.GetString("REFERENCE")
                    Else
                        accessoire.Reference = Nothing
                    End If
                    If Not _dr.Item("ETAT_LOC") Is DBNull.Value Then
                        accessoire.Fonctionnel = _dr.GetBoolean("ETAT_LOC")
                    Else
                        accessoire.Fonctionnel = True
                    End If
                    If Not _dr.Item("REMARQUE") Is DBNull.Value Then
                        accessoire.Remarque = _dr.GetString("REMARQUE")
                    Else
                        accessoire.Remarque = Nothing
                    End If

                Loop
            End If
            CreateSingleObjAccessoire = accessoire
        Catch ex As System.Exception
            Throw
        End Try

    End Function
    '-------------------------------------

    Public Shared Function Insert(value As Accessoire) As Integer

        ' VALUES is positional, so the table's columns must be, in order, ID_ACCESSOIRE, LIBELLE,
        ' REFERENCE, ETAT_LOC and REMARQUE, and no others.
        Sql = "INSERT INTO `accessoire` VALUES (@ID_ACCESSOIRE,@LIBELLE,@REFERENCE,@ETAT_LOC,@REMARQUE)"

        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            ' No id value is sent, leaving the database to generate it; any id already in value is
            ' ignored and then replaced.
            cmd.Parameters.AddWithValue("@ID_ACCESSOIRE", Nothing)
            cmd.Parameters("@ID_ACCESSOIRE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REFERENCE", value.Reference)
            cmd.Parameters("@REFERENCE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ETAT_LOC", value.Fonctionnel)
            cmd.Parameters("@ETAT_LOC").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input

            ' Returns the number of inserted rows, which is discarded because the method returns
            ' the new id instead.
            cmd.ExecuteNonQuery()

            ' The new id is the one the database assigned to this command's insert.
            value.idAcccessoire = CInt(cmd.LastInsertedId)

            ' LastInsertedId is a Long, so CInt above throws OverflowException once ids pass
            ' Integer.MaxValue.
            Insert = value.idAcccessoire

        Catch ex As MySqlException

            Throw New System.Exception("Error request inserting to Database: " & ex.Message)

        Finally
            FermeConnection(conn)
        End Try

    End Function
    '-------------------------------------
    Public Shared Function Update(value As Accessoire) As Integer

        ' Writes every editable column, so a property left as Nothing in value sets its column to
        ' NULL; the row is chosen by idAcccessoire, which must already be set.
        Sql = "UPDATE `accessoire` SET `LIBELLE` = @LIBELLE,`ETAT_LOC` = @ETAT_LOC,`REFERENCE` = @REFERENCE,`REMARQUE` = @REMARQUE  WHERE `ID_ACCESSOIRE` = @ID_ACCESSOIRE"

        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_ACCESSOIRE", value.idAcccessoire)
            cmd.Parameters("@ID_ACCESSOIRE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REFERENCE", value.Reference)
            cmd.Parameters("@REFERENCE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ETAT_LOC", value.Fonctionnel)
            cmd.Parameters("@ETAT_LOC").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input

            ' Returns the row count reported by ExecuteNonQuery, 0 when no row has that id, so
            ' callers can tell a missing row from a success.
            Update = cmd.ExecuteNonQuery()

        Catch ex As MySqlException

            ' ToString keeps the stack trace and inner details of the MySqlException in the new
            ' message.
            Throw New System.Exception("Error request update to Database: " & ex.ToString)

        Finally
            FermeConnection(conn)

        End Try

    End Function
    '-------------------------------------
    Public Shared Function Delete(value As Accessoire) As Integer

        ' Only idAcccessoire of value is used; the other properties have no effect on which row is
        ' removed.
        Dim Sql As String = "DELETE FROM `accessoire` WHERE `ID_ACCESSOIRE` = @ID_ACCESSOIRE "

        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_ACCESSOIRE", value.idAcccessoire)
            cmd.Parameters("@ID_ACCESSOIRE").Direction = ParameterDirection.Input

            ' Returns 0 when the id does not exist, 1 when the row was deleted.
            Delete = cmd.ExecuteNonQuery()

        Catch ex As MySqlException

            Throw New System.Exception("Error request delete to Database: " & ex.ToString)

        Finally
            FermeConnection(conn)

        End Try

    End Function

    '-------------------------------------
    Public Shared Function GetMaxId() As Integer

        ' MAX over an empty table yields one row with a NULL MAX_ID, which the loop below skips.
        Dim sql As String = "SELECT MAX(`ID_ACCESSOIRE`) AS MAX_ID FROM `accessoire`"

        Dim newId As Integer

        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, sql)

            dr = ExecuteSelectRequete(cmd)

            While dr.Read()
                ' With ids 3, 7 and 12 in the table, MAX_ID is 12 and newId becomes 12; on an
                ' empty table the check fails and newId keeps its default of 0.
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
                    newId = dr.GetInt32("MAX_ID")
                End If
            End While

            ' The result is the current highest id, not a reserved one, so two callers can read
            ' the same value before either inserts.
            GetMaxId = newId

        Catch ex As MySqlException

            Throw New System.Exception("Error request getmaxid to Database: " & ex.ToString)

        Finally
            CloseDataReader(dr)
            FermeConnection(conn)
        End Try

    End Function
#End Region

End Class
