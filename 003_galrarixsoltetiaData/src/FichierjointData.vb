' Reads and writes attachment rows of the `www_fichier_joint` MySQL table and maps each row to a
' FichierJoint object. Callers first register connection strings through the two Definit methods.
' Every query method then opens a connection on the principal string, builds a parameterised
' command, runs it and closes the connection in its Finally block. Filtered selects take their
' WHERE and ORDER BY text from GetSqlConditions, and the two row mappers turn the reader into one
' object or a list, optionally skipping the stored file content. The storage-mode list is stored
' as comma-separated text, converted by ConvertiListShortToString on write and
' RempliListShortFromString on read.
Imports galrarix.soltetia.CoreStd
Imports System.Text
Imports MySql.Data.MySqlClient



Public Class FichierjointData

    
    ''' <summary>
    ''' Table name kept as a constant; the SQL strings in the methods below spell the same name
    ''' inline, so renaming the table means editing every query as well as this value.
    ''' </summary>
    Private Const m_NomTable As String = "`www_fichier_joint`"


    '===========================================================================
    ' PROPRIETES
    '===========================================================================
    Private Shared m_ConnectionStringWWW_Principal As String
    Private Shared m_ConnectionStringWWW_Secondaire As String

    Private Shared m_HostBddWWW_Principal As String

    Private Shared m_HostBddWWW_Secondaire As String

    ''' <summary>
    ''' Each string accepted by either Definit method is appended here or to the read-only list
    ''' below, according to its writable flag. Nothing removes entries, so registering the same
    ''' string twice stores it twice.
    ''' </summary>
    Private Shared m_lstConnectionStringWWW_Writable As New List(Of String)
    Private Shared m_lstConnectionStringWWW_ReadOnly As New List(Of String)

    '===========================================================================
    ' MEMBRES
    '===========================================================================
    <System.ThreadStatic> Private Shared Sql As String
    ''' <summary>
    ''' ThreadStatic gives each thread its own SQL text, connection, command and reader, so two
    ''' threads calling these shared methods at the same time do not overwrite each other's objects;
    ''' the values stay on the thread between calls.
    ''' </summary>
    <System.ThreadStatic> Private Shared conn As MySqlConnection
    <System.ThreadStatic> Private Shared cmd As MySqlCommand

    ' Used for additionnal connexions
    Private Shared sql2 As String
    ''' <summary>
    ''' Unlike the ThreadStatic fields around them, these fields are a single copy shared by every
    ''' thread.
    ''' </summary>
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand

    Private Shared ad As MySqlDataAdapter
    Private Shared ds As System.Data.DataSet
    <System.ThreadStatic> Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader
    Private Shared InfoConn As New InfoConnection


    ''' <summary>
    ''' Registers the principal connection string and host. Returns False and changes nothing when
    ''' either argument is empty. Otherwise it overwrites both fields, so the last successful call
    ''' wins, and files the string under writable or read-only. Every query method connects with the
    ''' principal string, so this call has to come before them.
    ''' </summary>
    Public Shared Function DefinitConnectionStringWWW_FichierJoint_Principal(_connectionStringWWW As String, _hostBddWWW As String, _estWritable As Boolean) As Boolean

        If Not (_connectionStringWWW = "") AndAlso Not (_hostBddWWW = "") Then
            m_ConnectionStringWWW_Principal = _connectionStringWWW
            m_HostBddWWW_Principal = _hostBddWWW


            If _estWritable Then
                m_lstConnectionStringWWW_Writable.Add(_connectionStringWWW)
            Else
                m_lstConnectionStringWWW_ReadOnly.Add(_connectionStringWWW)
            End If

            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Same rules as the principal setter, but it stores the secondary string and host; both
    ''' setters append to the same writable and read-only lists.
    ''' </summary>
    Public Shared Function DefinitConnectionStringWWW_FichoerJoint_Secondaire(_connectionStringWWW As String, _hostBddWWW As String, _estWritable As Boolean) As Boolean

        If Not (_connectionStringWWW = "") AndAlso Not (_hostBddWWW = "") Then
            m_ConnectionStringWWW_Secondaire = _connectionStringWWW
            m_HostBddWWW_Secondaire = _hostBddWWW


            If _estWritable Then
                m_lstConnectionStringWWW_Writable.Add(_connectionStringWWW)
            Else
                m_lstConnectionStringWWW_ReadOnly.Add(_connectionStringWWW)
            End If

            Return True
        Else
            Return False
        End If

    End Function

    '=============================================================================================
    ' Sélectionne une liste fichier joint suivant critère de filtre
    '
    '============================================================================================
    Public Shared Function GetfichierjointListByFiltre(_filtre As FichierJointFiltre) As FichierJointList
        ' SELECT * also returns the content columns FILE_BASE64, FILE_BLOB and FILE_BLOB_SIZE,
        ' which is why the mapper below is called with False.
        Sql = "SELECT * FROM `www_fichier_joint`"
        ' Each fragment from GetSqlConditions starts with a space (" WHERE ..." or " ORDER BY
        ' ..."), so the table name needs no trailing space; with no restriction nothing is added
        ' and every row is returned.
        Sql += GetSqlConditions(_filtre)
        Dim fichierjointList As FichierJointList = New FichierJointList()

        Try
            ' Only the principal connection string is offered to InitialiseConnection; the
            ' connection goes into this thread's conn field, which the Finally block closes.
            conn = InitialiseConnection(New List(Of String) From {m_ConnectionStringWWW_Principal}, False)

            cmd = CreateCommande(conn, Sql)

            ' Every filter value is bound whether or not its restriction is active; the query uses
            ' only the names that GetSqlConditions wrote into the SQL text.
            cmd.Parameters.AddWithValue("@ID_FICHIER", _filtre.IdFichierjoint)
            cmd.Parameters("@ID_FICHIER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_USER_REGISTER", _filtre.IdUserRegister)
            cmd.Parameters("@ID_USER_REGISTER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ITEM", _filtre.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_CLIENT", _filtre.IdClient)
            cmd.Parameters("@ID_CLIENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_EVT", _filtre.IdEvt)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TYPE_UTILISATION", _filtre.TypeUtilisation)
            cmd.Parameters("@TYPE_UTILISATION").Direction = ParameterDirection.Input

            ' The storage-mode restriction is not read through this parameter: GetSqlConditions
            ' writes the modes into the SQL as literal FIND_IN_SET terms.
            cmd.Parameters.AddWithValue("@MODE_STOCKAGE", _filtre.ListModeStockage)
            cmd.Parameters("@MODE_STOCKAGE").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)

            ' False makes the mapper read the content columns as well, which SELECT * provides.
            Dim ListfichierJoint As FichierJointList = CreateListObjfichierjoint(dr, False)

            ' The reader is closed before the return, and the Finally still runs afterwards,
            ' closing the connection whether mapping succeeded or threw.
            CloseDataReader(dr)
            Return ListfichierJoint

        Catch ex As MySqlException
            ' Only MySqlException is wrapped, keeping just its message; any other exception, for
            ' example one raised while mapping a row, passes up unchanged.
            Throw New Exception("Error getfichierjointList to Database: " & ex.Message)

        Finally
            If (conn IsNot Nothing) Then
                FermeConnection(conn)
            End If

        End Try

    End Function

    '=============================================================================================
    ' Sélectionne une liste fichier joint suivant critère de filtre
    ' et sans les fichiers base64
    '============================================================================================
    Public Shared Function GetfichierjointListWithoutFileContentByFiltre(_filtre As FichierJointFiltre) As FichierJointList
        ' The column list leaves out FILE_BASE64, FILE_BLOB and FILE_BLOB_SIZE, so no file content
        ' is transferred. Any column the mapper reads outside its content branch must stay in this
        ' list.
        Sql = "SELECT `ID_FICHIER`,`LIBELLE`,`ID_USER_REGISTER`,`ID_ITEM`,`ID_CLIENT`,`ID_EVT`,`TYPE_UTILISATION`,`DATE_DEPOT`, "
        Sql += " `MODE_STOCKAGE`,`URL`,`HTTP_HOST`,`LOCAL_PATH`,`FTP_HOST`,`FTP_PATH`,`FTP_FILENAME`,`FTP_LOGIN`,`FTP_PASSWORD`"
        Sql += " FROM `www_fichier_joint`"
        Sql += GetSqlConditions(_filtre)
        Dim fichierjointList As FichierJointList = New FichierJointList()

        Try
            conn = InitialiseConnection(New List(Of String) From {m_ConnectionStringWWW_Principal}, False)

            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_FICHIER", _filtre.IdFichierjoint)
            cmd.Parameters("@ID_FICHIER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_USER_REGISTER", _filtre.IdUserRegister)
            cmd.Parameters("@ID_USER_REGISTER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ITEM", _filtre.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_CLIENT", _filtre.IdClient)
            cmd.Parameters("@ID_CLIENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_EVT", _filtre.IdEvt)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input

            ' No @MODE_STOCKAGE parameter is bound here; a storage-mode restriction still works
            ' because GetSqlConditions inlines those values.
            cmd.Parameters.AddWithValue("@TYPE_UTILISATION", _filtre.TypeUtilisation)
            cmd.Parameters("@TYPE_UTILISATION").Direction = ParameterDirection.Input


            dr = ExecuteSelectRequete(cmd)

            ' True is required here: with False the mapper would ask the reader for the content
            ' columns this SELECT does not return, and the reader rejects an unknown column name.
            Dim ListfichierJoint As FichierJointList = CreateListObjfichierjoint(dr, True)

            CloseDataReader(dr)
            Return ListfichierJoint

        Catch ex As MySqlException
            Throw New Exception("Error getfichierjointList to Database: " & ex.Message)

        Finally
            If (conn IsNot Nothing) Then
                FermeConnection(conn)
            End If

        End Try

    End Function

    '=============================================================================================
    ' Sélectionne une fichier joint par son Id
    '============================================================================================
    Public Shared Function GetfichierjointById(_idfichierjoint As Integer) As FichierJoint

        Sql = "SELECT * FROM `www_fichier_joint`" & _
        "WHERE `ID_FICHIER` = @ID_FICHIER "
        ' The object created here is not the one returned; the mapper builds its own.
        Dim fichierjoint As FichierJoint = New FichierJoint()

        Try
            conn = InitialiseConnection(New List(Of String) From {m_ConnectionStringWWW_Principal}, False)

            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_FICHIER", _idfichierjoint)
            cmd.Parameters("@ID_FICHIER").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)

            ' When no row matches, the mapper returns a fresh FichierJoint with its default
            ' property values rather than Nothing, so callers have to inspect the returned id to
            ' tell a miss from a hit.
            Dim fichierjointResult As FichierJoint = CreateSingleObjfichierjoint(dr, False)

            CloseDataReader(dr)
            Return fichierjointResult

        Catch ex As MySqlException
            Throw New Exception("Error getfichierjointList to Database: " & ex.Message)

        Finally
            If (conn IsNot Nothing) Then
                FermeConnection(conn)
            End If

        End Try

    End Function


    '============================================================================================
    ' Remplit une list d'objet Fichier joint depuis le SQL result jeu d'enregistrement
    '===========================================================================================
    Private Shared Function CreateListObjfichierjoint(_dr As MySqlDataReader, SansFileContenu As Boolean) As FichierJointList
        ' Each row read becomes a new FichierJoint appended in reader order. A Nothing reader or a
        ' result with no rows gives an empty list, never Nothing.
        Try
            Dim FichierjointList As New FichierJointList()

            If Not _dr Is Nothing Then

                While _dr.Read()
                    Dim Fichierjoint As New FichierJoint()
                    ' The id columns and TYPE_UTILISATION are read without a DBNull test, so every
                    ' row must hold a value in them; TYPE_UTILISATION is read as a 16-bit integer.
                    Fichierjoint.IdFichierJoint = _dr.GetInt32("ID_FICHIER")
                    If (_dr("LIBELLE") IsNot DBNull.Value) Then
                        Fichierjoint.Libelle = _dr.GetString("LIBELLE")
                    Else
                        Fichierjoint.Libelle = Nothing
                    End If
                    Fichierjoint.IdUserRegister = _dr.GetInt32("ID_USER_REGISTER")
                    Fichierjoint.IdItem = _dr.GetInt32("ID_ITEM")
                    Fichierjoint.IdClient = _dr.GetInt32("ID_CLIENT")
                    Fichierjoint.IdEvt = _dr.GetInt32("ID_EVT")
                    Fichierjoint.TypeUtilisation = _dr.GetInt16("TYPE_UTILISATION")
                    ' A NULL deposit date sets DateDepot to Nothing, which is the default value of
                    ' the property's type.
                    If (_dr("DATE_DEPOT") IsNot DBNull.Value) Then
                        Fichierjoint.DateDepot = _dr.GetDateTime("DATE_DEPOT")
                    Else
                        Fichierjoint.DateDepot = Nothing
                    End If
                    If (_dr("URL") IsNot DBNull.Value) Then
                        Fichierjoint.Url = _dr.GetString("URL")
                    Else
                        Fichierjoint.Url = Nothing
                    End If
                    If (_dr("HTTP_HOST") IsNot DBNull.Value) Then
                        Fichierjoint.HttpHost = _dr.GetString("HTTP_HOST")
                    Else
                        Fichierjoint.HttpHost = Nothing
                    End If
                    ' MODE_STOCKAGE holds comma-separated numbers: "1,3" adds 1 and 3 to
                    ' ListModeStockage. A NULL column leaves the list as the FichierJoint
                    ' constructor created it.
                    If (_dr("MODE_STOCKAGE") IsNot DBNull.Value) Then
                        RempliListShortFromString(_dr.GetString("MODE_STOCKAGE"), Fichierjoint.ListModeStockage)
                    End If

                    ' With SansFileContenu the content columns are never touched, because the
                    ' calling SELECT may not contain them; the properties are blanked explicitly
                    ' and the size is set to 0.
                    If SansFileContenu Then
                        Fichierjoint.FileInBase64 = Nothing
                        Fichierjoint.FileInBinary = Nothing
                        Fichierjoint.FileInBinarySize = 0
                    Else
                        If (_dr("FILE_BASE64") IsNot DBNull.Value) Then
                            Fichierjoint.FileInBase64 = _dr.GetString("FILE_BASE64")
                        Else
                            Fichierjoint.FileInBase64 = Nothing
                        End If
                        ' FILE_BLOB and FILE_BLOB_SIZE have no Else branch: a NULL leaves
                        ' FileInBinary and FileInBinarySize at whatever the constructor set. The
                        ' size is read as a 64-bit integer.
                        If (_dr("FILE_BLOB") IsNot DBNull.Value) Then
                            Fichierjoint.FileInBinary = CType(_dr("FILE_BLOB"), Byte())
                        End If
                        If (_dr("FILE_BLOB_SIZE") IsNot DBNull.Value) Then
                            Fichierjoint.FileInBinarySize = _dr.GetInt64("FILE_BLOB_SIZE")
                        End If
                    End If
                    ' LOCAL_PATH also has no Else branch, so a NULL leaves FileLocalPath at its
                    ' constructor value instead of forcing Nothing.
                    If (_dr("LOCAL_PATH") IsNot DBNull.Value) Then
                        Fichierjoint.FileLocalPath = _dr.GetString("LOCAL_PATH")
                    End If

                    ' Each FTP column maps to Nothing when NULL and is read as text otherwise.
                    If (_dr("FTP_HOST") IsNot DBNull.Value) Then
                        Fichierjoint.FTPHost = _dr.GetString("FTP_HOST")
                    Else
                        Fichierjoint.FTPHost = Nothing
                    End If
                    If (_dr("FTP_PATH") IsNot DBNull.Value) Then
                        Fichierjoint.FtpDirectoryPath = _dr.GetString("FTP_PATH")
                    Else
                        Fichierjoint.FtpDirectoryPath = Nothing
                    End If
                    If (_dr("FTP_FILENAME") IsNot DBNull.Value) Then
                        Fichierjoint.FtpFileName = _dr.GetString("FTP_FILENAME")
                    Else
                        Fichierjoint.FtpFileName = Nothing
                    End If
                    If (_dr("FTP_LOGIN") IsNot DBNull.Value) Then
                        Fichierjoint.FTPLogin = _dr.GetString("FTP_LOGIN")
                    Else
                        Fichierjoint.FTPLogin = Nothing
                    End If
                    If (_dr("FTP_PASSWORD") IsNot DBNull.Value) Then
                        Fichierjoint.FTPPassword = _dr.GetString("FTP_PASSWORD")
                    Else
                        Fichierjoint.FTPPassword = Nothing
                    End If
                    FichierjointList.Add(Fichierjoint)
                End While
            End If

            Return FichierjointList

        Catch ex As Exception
            ' A bare Throw rethrows the same exception with its original stack trace; callers
            ' decide whether to wrap it.
            Throw
        End Try
    End Function

    '============================================================================================
    ' Remplit un objet Fichierjoint depuis le SQL result jeu d'enregistrement
    '===========================================================================================
    Private Shared Function CreateSingleObjfichierjoint(_dr As MySqlDataReader, SansFileContenu As Boolean) As FichierJoint
        ' Every row read overwrites the same object, so if the query matched several rows the
        ' scalar properties come from the last one. ListModeStockage instead collects the modes of
        ' every row, because RempliListShortFromString only appends.
        Try
            Dim Fichierjoint As New FichierJoint()

            ' A Nothing reader or an empty result skips the loop, and the untouched new object is
            ' returned.
            If Not _dr Is Nothing Then

                While _dr.Read()
                    Fichierjoint.IdFichierJoint = _dr.GetInt32("ID_FICHIER")
                    If (_dr("LIBELLE") IsNot DBNull.Value) Then
                        Fichierjoint.Libelle = _dr.GetString("LIBELLE")
                    Else
                        Fichierjoint.Libelle = Nothing
                    End If
                    Fichierjoint.IdUserRegister = _dr.GetInt32("ID_USER_REGISTER")
                    Fichierjoint.IdItem = _dr.GetInt32("ID_ITEM")
                    Fichierjoint.IdClient = _dr.GetInt32("ID_CLIENT")
                    Fichierjoint.IdEvt = _dr.GetInt32("ID_EVT")
                    Fichierjoint.TypeUtilisation = _dr.GetInt16("TYPE_UTILISATION")
                    If (_dr("DATE_DEPOT") IsNot DBNull.Value) Then
                        Fichierjoint.DateDepot = _dr.GetDateTime("DATE_DEPOT")
                    Else
                        Fichierjoint.DateDepot = Nothing
                    End If
                    If (_dr("URL") IsNot DBNull.Value) Then
                        Fichierjoint.Url = _dr.GetString("URL")
                    Else
                        Fichierjoint.Url = Nothing
                    End If
                    If (_dr("HTTP_HOST") IsNot DBNull.Value) Then
                        Fichierjoint.HttpHost = _dr.GetString("HTTP_HOST")
                    Else
                        Fichierjoint.HttpHost = Nothing
                    End If
                    If (_dr("MODE_STOCKAGE") IsNot DBNull.Value) Then
                        RempliListShortFromString(_dr.GetString("MODE_STOCKAGE"), Fichierjoint.ListModeStockage)
                    End If

                    ' Same content rule as the list mapper: skip the content columns entirely when
                    ' they may be absent from the SELECT.
                    If SansFileContenu Then
                        Fichierjoint.FileInBase64 = Nothing
                        Fichierjoint.FileInBinary = Nothing
                        Fichierjoint.FileInBinarySize = 0
                    Else
                        If (_dr("FILE_BASE64") IsNot DBNull.Value) Then
                            Fichierjoint.FileInBase64 = _dr.GetString("FILE_BASE64")
                        Else
                            Fichierjoint.FileInBase64 = Nothing
                        End If
                        If (_dr("FILE_BLOB") IsNot DBNull.Value) Then
                            Fichierjoint.FileInBinary = CType(_dr("FILE_BLOB"), Byte())
                        End If
                        If (_dr("FILE_BLOB_SIZE") IsNot DBNull.Value) Then
                            Fichierjoint.FileInBinarySize = _dr.GetInt64("FILE_BLOB_SIZE")
                        End If
                    End If

                    ' As in the list mapper, a NULL LOCAL_PATH leaves FileLocalPath at its
                    ' constructor value.
                    If (_dr("LOCAL_PATH") IsNot DBNull.Value) Then
                        Fichierjoint.FileLocalPath = _dr.GetString("LOCAL_PATH")
                    End If

                    If (_dr("FTP_HOST") IsNot DBNull.Value) Then
                        Fichierjoint.FTPHost = _dr.GetString("FTP_HOST")
                    Else
                        Fichierjoint.FTPHost = Nothing
                    End If
                    If (_dr("FTP_PATH") IsNot DBNull.Value) Then
                        Fichierjoint.FtpDirectoryPath = _dr.GetString("FTP_PATH")
                    Else
                        Fichierjoint.FtpDirectoryPath = Nothing
                    End If
                    If (_dr("FTP_FILENAME") IsNot DBNull.Value) Then
                        Fichierjoint.FtpFileName = _dr.GetString("FTP_FILENAME")
                    Else
                        Fichierjoint.FtpFileName = Nothing
                    End If
                    If (_dr("FTP_LOGIN") IsNot DBNull.Value) Then
                        Fichierjoint.FTPLogin = _dr.GetString("FTP_LOGIN")
                    Else
                        Fichierjoint.FTPLogin = Nothing
                    End If
                    If (_dr("FTP_PASSWORD") IsNot DBNull.Value) Then
                        Fichierjoint.FTPPassword = _dr.GetString("FTP_PASSWORD")
                    Else
                        Fichierjoint.FTPPassword = Nothing
                    End If


                End While

            End If

            Return Fichierjoint


        Catch ex As Exception
            Throw
        End Try
    End Function

    '=============================================================================================
    ' Insert une Fichier joint
    '============================================================================================
    Public Shared Function Insert(value As FichierJoint) As Integer
        ' The VALUES clause has no column list, so the table matches its columns to the
        ' placeholders by position. The placeholder order here must follow the table's column
        ' order exactly, while the order of the AddWithValue calls below does not matter.
        Sql = "INSERT INTO `www_fichier_joint` VALUES (@ID_FICHIER,@LIBELLE,@ID_USER_REGISTER,@ID_ITEM,@ID_CLIENT,@ID_EVT,@TYPE_UTILISATION,@DATE_DEPOT,@MODE_STOCKAGE,@FILE_BASE64,@FILE_BLOB,@FILE_BLOB_SIZE,@URL,@HTTP_HOST,@LOCAL_PATH,@FTP_HOST,@FTP_PATH,@FTP_FILENAME,@FTP_LOGIN,@FTP_PASSWORD)"
        Try
            conn = InitialiseConnection(New List(Of String) From {m_ConnectionStringWWW_Principal}, False)

            cmd = CreateCommande(conn, Sql)

            ' The key is bound as Nothing so the database supplies the auto-increment value, which
            ' is read back after the insert.
            cmd.Parameters.AddWithValue("@ID_FICHIER", Nothing)
            cmd.Parameters("@ID_FICHIER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_USER_REGISTER", value.IdUserRegister)
            cmd.Parameters("@ID_USER_REGISTER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_CLIENT", value.IdClient)
            cmd.Parameters("@ID_CLIENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_EVT", value.IdEvt)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TYPE_UTILISATION", value.TypeUtilisation)
            cmd.Parameters("@TYPE_UTILISATION").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_DEPOT", value.DateDepot)
            cmd.Parameters("@DATE_DEPOT").Direction = ParameterDirection.Input

            ' The mode list is stored as text: {1,3} becomes "1,3", and an empty or Nothing list
            ' becomes an empty string.
            cmd.Parameters.AddWithValue("@MODE_STOCKAGE", ConvertiListShortToString(value.ListModeStockage))
            cmd.Parameters("@MODE_STOCKAGE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FILE_BASE64", value.FileInBase64)
            cmd.Parameters("@FILE_BASE64").Direction = ParameterDirection.Input

            ' Both content forms are written as given, together with the size the caller set; no
            ' consistency between them is checked here.
            cmd.Parameters.AddWithValue("@FILE_BLOB", value.FileInBinary)
            cmd.Parameters("@FILE_BLOB").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FILE_BLOB_SIZE", value.FileInBinarySize)
            cmd.Parameters("@FILE_BLOB_SIZE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LOCAL_PATH", value.FileLocalPath)
            cmd.Parameters("@LOCAL_PATH").Direction = ParameterDirection.Input


            cmd.Parameters.AddWithValue("@URL", value.Url)
            cmd.Parameters("@URL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@HTTP_HOST", value.HttpHost)
            cmd.Parameters("@HTTP_HOST").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FTP_HOST", value.FTPHost)
            cmd.Parameters("@FTP_HOST").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FTP_PATH", value.FtpDirectoryPath)
            cmd.Parameters("@FTP_PATH").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FTP_FILENAME", value.FtpFileName)
            cmd.Parameters("@FTP_FILENAME").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FTP_LOGIN", value.FTPLogin)
            cmd.Parameters("@FTP_LOGIN").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FTP_PASSWORD", value.FTPPassword)
            cmd.Parameters("@FTP_PASSWORD").Direction = ParameterDirection.Input

            cmd.ExecuteNonQuery()

            ' LAST_INSERT_ID is tracked per connection, so the same open connection has to be
            ' passed before the Finally closes it. The returned key is also written back into the
            ' caller's object.
            value.IdFichierJoint = GetLastInsertEnteteId(conn)

            Return value.IdFichierJoint

        Catch ex As MySqlException
            Throw New Exception("Error request inserting to Database: " & ex.Message)
        Finally
            If (conn IsNot Nothing) Then
                FermeConnection(conn)
            End If
        End Try

    End Function

    '=============================================================================================
    ' Update Fichier joint
    '============================================================================================
    Public Shared Function Update(value As FichierJoint) As Integer
        ' Every column except the key is overwritten from the object. A FichierJoint loaded
        ' without content (content Nothing, size 0) therefore writes those empty values back to
        ' the row.
        Sql = "UPDATE `www_fichier_joint` " &
        "SET `LIBELLE` = @LIBELLE,`ID_USER_REGISTER` = @ID_USER_REGISTER, `ID_ITEM` = @ID_ITEM,`ID_CLIENT` = @ID_CLIENT,`ID_EVT` = @ID_EVT,`TYPE_UTILISATION` = @TYPE_UTILISATION,`DATE_DEPOT` = @DATE_DEPOT,`MODE_STOCKAGE` = @MODE_STOCKAGE,`FILE_BASE64` = @FILE_BASE64,`FILE_BLOB` = @FILE_BLOB,`FILE_BLOB_SIZE` = @FILE_BLOB_SIZE,`LOCAL_PATH` = @LOCAL_PATH,`URL` = @URL,`HTTP_HOST` = @HTTP_HOST,`FTP_HOST` = @FTP_HOST,`FTP_PATH` = @FTP_PATH,`FTP_FILENAME` = @FTP_FILENAME,`FTP_LOGIN` = @FTP_LOGIN,`FTP_PASSWORD` = @FTP_PASSWORD " &
        "WHERE `ID_FICHIER` = @ID_FICHIER"
        Try
            conn = InitialiseConnection(New List(Of String) From {m_ConnectionStringWWW_Principal}, False)

            cmd = CreateCommande(conn, Sql)

            ' ID_FICHIER appears only in the WHERE clause, so the key itself is never changed by
            ' this update.
            cmd.Parameters.AddWithValue("@ID_FICHIER", value.IdFichierJoint)
            cmd.Parameters("@ID_FICHIER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_USER_REGISTER", value.IdUserRegister)
            cmd.Parameters("@ID_USER_REGISTER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_CLIENT", value.IdClient)
            cmd.Parameters("@ID_CLIENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_EVT", value.IdEvt)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TYPE_UTILISATION", value.TypeUtilisation)
            cmd.Parameters("@TYPE_UTILISATION").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_DEPOT", value.DateDepot)
            cmd.Parameters("@DATE_DEPOT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@MODE_STOCKAGE", ConvertiListShortToString(value.ListModeStockage))
            cmd.Parameters("@MODE_STOCKAGE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FILE_BASE64", value.FileInBase64)
            cmd.Parameters("@FILE_BASE64").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FILE_BLOB", value.FileInBinary)
            cmd.Parameters("@FILE_BLOB").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FILE_BLOB_SIZE", value.FileInBinarySize)
            cmd.Parameters("@FILE_BLOB_SIZE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LOCAL_PATH", value.FileLocalPath)
            cmd.Parameters("@LOCAL_PATH").Direction = ParameterDirection.Input


            cmd.Parameters.AddWithValue("@URL", value.Url)
            cmd.Parameters("@URL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@HTTP_HOST", value.HttpHost)
            cmd.Parameters("@HTTP_HOST").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FTP_HOST", value.FTPHost)
            cmd.Parameters("@FTP_HOST").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FTP_PATH", value.FtpDirectoryPath)
            cmd.Parameters("@FTP_PATH").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FTP_FILENAME", value.FtpFileName)
            cmd.Parameters("@FTP_FILENAME").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FTP_LOGIN", value.FTPLogin)
            cmd.Parameters("@FTP_LOGIN").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FTP_PASSWORD", value.FTPPassword)
            cmd.Parameters("@FTP_PASSWORD").Direction = ParameterDirection.Input

            ' Returns the row count that ExecuteNonQuery reports for this UPDATE.
            Return cmd.ExecuteNonQuery()

        Catch ex As MySqlException
            ' Unlike the selects and the insert, this wraps ex.ToString, so the message also
            ' carries the exception type and stack trace.
            Throw New Exception("Error request update to Database: " & ex.ToString)
        Finally
            If (conn IsNot Nothing) Then
                FermeConnection(conn)
            End If
        End Try

    End Function

    '=============================================================================================
    ' Delete une Fichierjoint
    '============================================================================================
    Public Shared Function Delete(value As FichierJoint) As Integer
        ' This local Sql hides the ThreadStatic field of the same name, so the thread's shared SQL
        ' text is left untouched. Only the object's IdFichierJoint is used.
        Dim Sql As String = "DELETE FROM `www_fichier_joint` WHERE `ID_FICHIER` = @ID_FICHIER "
        Try
            conn = InitialiseConnection(New List(Of String) From {m_ConnectionStringWWW_Principal}, False)

            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_FICHIER", value.IdFichierJoint)
            cmd.Parameters("@ID_FICHIER").Direction = ParameterDirection.Input

            ' Returns the number of rows deleted: 0 when no row has that key.
            Return cmd.ExecuteNonQuery()

        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " & ex.ToString)

        Finally
            If (conn IsNot Nothing) Then
                FermeConnection(conn)
            End If
        End Try

    End Function

    '=============================================================================================
    ' Retourne le plus grand index possible pour une Fichierjoint
    '============================================================================================
    Public Shared Function GetMaxId() As Integer
        ' The local Sql again hides the ThreadStatic field.
        Dim Sql As String = "SELECT MAX(`ID_FICHIER`) AS MAX_ID FROM `www_fichier_joint`"
        Dim vMaxId As Integer

        Try
            conn = InitialiseConnection(New List(Of String) From {m_ConnectionStringWWW_Principal}, False)

            cmd = CreateCommande(conn, Sql)

            dr = ExecuteSelectRequete(cmd)

            ' MAX over an empty table yields a single NULL, so vMaxId keeps its default of 0. With
            ' keys 3, 7 and 12 the result is 12.
            While dr.Read()
                If (dr("MAX_ID") IsNot DBNull.Value) Then
                    vMaxId = dr.GetInt32("MAX_ID")
                End If
            End While

            Return vMaxId
        Catch ex As MySqlException
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString)

        Finally
            If (conn IsNot Nothing) Then
                FermeConnection(conn)
            End If

        End Try

    End Function

    '=======================================================================================
    ' Construit une chaine contenant les conditions SQL optionnelles
    '=======================================================================================
    Public Shared Function GetSqlConditions(_filtre As FichierJointFiltre) As String

        ' Without any restriction an empty string is returned, and the caller's SELECT then has
        ' neither a WHERE nor an ORDER BY.
        If _filtre.HasRestriction Then
            ' Des conditions sont requises
            Dim sqlConditions As New StringBuilder


            ' condition pour IdFichierJoint
            If _filtre.HasRestrictionByIdFichierjoint Then
                ' Each active restriction adds its own comparison in this fixed order;
                ' AddCondition inserts WHERE before the first and AND before the others.
                AddCondition(sqlConditions, " `ID_FICHIER` = @ID_FICHIER ")
            End If

            ' condition pour IdUserRegister
            If _filtre.HasRestrictionByIdUserRegister Then
                AddCondition(sqlConditions, " `ID_USER_REGISTER` = @ID_USER_REGISTER ")
            End If

            ' condition pour IdItem
            If _filtre.HasRestrictionByIdItem Then
                AddCondition(sqlConditions, " `ID_ITEM` = @ID_ITEM ")
            End If

            ' condition pour IdClient
            If _filtre.HasRestrictionByIdClient Then
                AddCondition(sqlConditions, " `ID_CLIENT` = @ID_CLIENT ")
            End If

            ' condition pour IdEvt
            If _filtre.HasRestrictionIdEvt Then
                AddCondition(sqlConditions, " `ID_EVT` = @ID_EVT ")
            End If

            ' condition pour TypeUtilisation
            If _filtre.HasRestrictionByTypeUtilisation Then
                AddCondition(sqlConditions, " `TYPE_UTILISATION` = @TYPE_UTILISATION ")
            End If

            ' condition pour ModeStockage
            If _filtre.HasRestrictionByModeStockage Then

                ' An active storage-mode restriction with an empty list adds nothing. For modes
                ' {1,3} the fragment is " ( (FIND_IN_SET (1, `MODE_STOCKAGE`) > 0)  OR
                ' (FIND_IN_SET (3, `MODE_STOCKAGE`) > 0) ) ", which matches rows whose stored list
                ' contains any of the modes.
                If _filtre.ListModeStockage.Count > 0 Then
                    Dim x As Integer = 0
                    Dim StrInSet As String = " ("
                    For Each Mode As Short In _filtre.ListModeStockage
                        ' Mode is a Short, so the concatenation inserts only digits and an
                        ' optional minus sign into the SQL text.
                        StrInSet += " (FIND_IN_SET (" & Mode & ", `MODE_STOCKAGE`) > 0) "
                        ' x counts the terms already written; OR is added after every term except
                        ' the last, so two modes give exactly one OR.
                        If x < _filtre.ListModeStockage.Count - 1 Then
                            StrInSet += " OR "
                        End If
                        x += 1
                    Next

                    StrInSet += ") "

                    ' The whole OR group is wrapped in parentheses so it combines with the other
                    ' conditions as one AND operand.
                    AddCondition(sqlConditions, StrInSet)
                End If
               
            End If

            ' ORDER BY is appended directly rather than through AddCondition and has to stay last:
            ' AddCondition only checks whether the builder is empty, so a condition added after it
            ' would produce " ORDER BY ... AND ...". With ordering as the only restriction the
            ' result is just " ORDER BY `DATE_DEPOT` ...", with no WHERE.
            If _filtre.HasRestrictionByOrderBy Then
                If _filtre.OrdeyByDESC Then
                    sqlConditions.Append(" ORDER BY `DATE_DEPOT` DESC")
                Else
                    sqlConditions.Append(" ORDER BY `DATE_DEPOT` ASC")
                End If

            End If




            Return sqlConditions.ToString
        Else
            Return String.Empty
        End If

    End Function

    ''' <summary>
    ''' The first call finds the builder empty and prefixes WHERE; every later call prefixes AND.
    ''' This relies on the builder holding nothing but conditions when it is called.
    ''' </summary>
    Private Shared Function AddCondition(sql As System.Text.StringBuilder, condition As String) As System.Text.StringBuilder

        If sql.Length > 0 Then
            sql.Append(" AND " & condition)
        Else
            sql.Append(" WHERE " & condition)
        End If

        Return sql
    End Function

    '=============================================================================================
    ' Retourne la dernière clé auto-increment généerée (utilisé lors du dernier INSERT) 
    '============================================================================================
    Public Shared Function GetLastInsertEnteteId(_conn As MySqlConnection) As Integer
        ' LAST_INSERT_ID is scoped to the connection, so this must run on the connection that
        ' performed the insert. FROM the table returns one row per table row, all with the same
        ' value; with three rows and a new key of 42 the loop reads 42 three times.
        Dim Sql As String = "SELECT LAST_INSERT_ID() AS LAST_ID FROM `www_fichier_joint`"
        Dim LastId As Integer

        Try
            ' With a Nothing connection nothing runs and 0 is returned.
            If Not _conn Is Nothing Then
                cmd = CreateCommande(_conn, Sql)

                dr = ExecuteSelectRequete(cmd)

                While dr.Read()
                    LastId = dr.GetInt32("LAST_ID")
                End While
            End If

            Return LastId
        Catch ex As MySqlException
            Throw New Exception("Error request GetLastInsertEnteteId to Database: " & ex.ToString)

        Finally
            ' The Finally closes this thread's conn field, which is the connection Insert passed
            ' in; Insert's own Finally then calls FermeConnection on it again.
            FermeConnection(conn)

        End Try

    End Function

    '=============================================================================================
    ' Convertit une List(of short) en Chaine de caractères 
    '============================================================================================
    Private Shared Function ConvertiListShortToString(_readOnlyListOfShort As List(Of Short)) As Object
        ' Builds the comma-separated form: for {1,3,5}, x goes 1, 2, 3 and a comma follows only
        ' the first two values, giving "1,3,5". A Nothing or empty list gives "". The declared
        ' return type is Object, but the value is always a String.
        Dim str As String = ""

        If Not _readOnlyListOfShort Is Nothing AndAlso _readOnlyListOfShort.Count > 0 Then
            Dim x As Integer = 1
            For Each Mode As Short In _readOnlyListOfShort
                str &= Mode
                If x < _readOnlyListOfShort.Count Then
                    str += ","
                End If
                x += 1
            Next

        End If

        Return str
    End Function

    '=============================================================================================
    ' Convertit une Chaine de caractères en List(Short)
    '============================================================================================
    Private Shared Sub RempliListShortFromString(_str As String, _readOnlyListOfShort As List(Of Short))
        ' Appends to the given list without clearing it first, so "2,4" adds 2 and 4 after any
        ' existing values. A Nothing list, a Nothing string or an empty string leaves the list
        ' unchanged.
        If Not (_readOnlyListOfShort Is Nothing) AndAlso Not (_str Is Nothing) AndAlso Not (_str = "") Then

            Dim stringArray = _str.Split(",")
            For Each s In stringArray
                ' Each piece must parse as a Short: surrounding spaces are accepted, but an empty
                ' piece such as the middle of "1,,3" or a value above 32767 makes Short.Parse
                ' throw, which aborts the mapping of the whole row.
                _readOnlyListOfShort.Add(Short.Parse(s))
            Next

        End If
    End Sub

End Class
