' Reads and writes rows of the `user_droit` table, each holding an ID_KEY, an ID_USER and a set of
' boolean permission flags, and maps them to UtilisateurDroit objects. Every public method follows
' the same path: build the SQL text, get a connection from InitialiseConnectionInXmlFile(True),
' build a command with CreateCommande, bind any values by name with AddWithValue, execute, then
' release the reader and the connection in Finally. Reads hand the reader to one of two mapping
' functions, which copy columns into objects by column name. The per-thread Shared fields conn,
' cmd and dr carry state between those steps, so on one thread each method must finish before
' another one starts. Each public method rewraps only MySqlException as a plain Exception; other
' exceptions reach the caller unchanged.
Imports galrarix.soltetia.CoreStd
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.Core

''' <summary>
''' Every member is Shared, so the class is used without instances and keeps state only in its
''' Shared fields.
''' </summary>
Public Class UtilisateurDroitData
    Shared InfoConn As New InfoConnection

    ''' <summary>
    ''' The table name, with its backticks, is concatenated into every statement as text, while only
    ''' the values go through @ parameters.
    ''' </summary>
    Const m_NomTable As String = "`user_droit`"

    ''' <summary>
    ''' Every method reuses these Shared fields for its connection, command and reader. Each
    ''' thread has its own set, so calls on different threads do not overwrite each other's conn
    ''' and cmd.
    ''' </summary>
    <System.ThreadStatic> Private Shared Sql As String
    <System.ThreadStatic> Private Shared conn As MySqlConnection
    <System.ThreadStatic> Private Shared cmd As MySqlCommand

    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand

    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet
    ''' <summary>
    ''' dr is also per-thread, so the Finally block of a read closes the reader that the same call
    ''' stored on this thread. Only GetDroitList, GetDroitByIdKey, GetDroitByIdUser and GetMaxId
    ''' assign it.
    ''' </summary>
    <System.ThreadStatic> Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader

#Region "CRUD"
    ''' <summary>
    ''' Selection all records utilisateurDroit in base
    ''' </summary>
    ''' <returns>List of utilisateurDroit</returns>
    Public Shared Function GetDroitList() As UtilisateurDroitList
        ' An unfiltered SELECT * with no ORDER BY returns every row in whatever order the server
        ' gives. The mapper reads columns by name, so column order does not matter here.
        Sql = "SELECT * FROM " & m_NomTable
        ' The mapper's list replaces this empty list. Any failure before that assignment throws,
        ' so the caller never receives this instance.
        Dim m_listCateg As New UtilisateurDroitList

        Try
            ' Every method in this class calls this with True. The connection it returns is kept
            ' in the per-thread conn so that Finally can pass it to FermeConnection.
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' Keeping the reader in dr lets the Finally block close it even when the mapper throws
            ' partway through the rows.
            dr = ExecuteSelectRequete(cmd)

            ' Create object
            m_listCateg = CreateListObjUtilisateurDroit(dr)

            ' A Return inside Try still runs Finally first, so the reader and the connection are
            ' released before the caller gets the list. The list holds plain property values, not
            ' the reader.
            Return m_listCateg

        Catch myerror As MySqlException
            ' Only the message text of the MySqlException is kept. Its type, error number and
            ' stack trace are not attached as InnerException, so callers see a plain Exception.
            Throw New Exception("Error getUtilisateurDroitList to Database: " & myerror.Message)
        Finally
            CloseDataReader(dr)
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Returns the rights record whose ID_KEY equals _idkey. When no row has that key, the result
    ''' is a new UtilisateurDroit with default values. When mapping fails, the error reaches the
    ''' caller.
    ''' </summary>
    Public Shared Function GetDroitByIdKey(_idkey As Integer) As UtilisateurDroit
        ' The mapper keeps the last row it reads, so if this filter matched several rows, only the
        ' last would survive in the result.
        Sql = "SELECT * FROM " & m_NomTable & " WHERE `ID_KEY` = @ID_KEY"

        ' CreateSingleObjUtilisateurDroit starts from its own fresh UtilisateurDroit and writes to
        ' it only inside its Read loop, which is how an unmatched key ends up as a default object.
        Dim m_objSing As New UtilisateurDroit

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' Add parameters
            cmd.Parameters.AddWithValue("@ID_KEY", _idkey)
            ' Input is already the default direction of a new parameter, so this line leaves the
            ' parameter as AddWithValue made it. Every parameter in this class follows the same
            ' two-line pattern.
            cmd.Parameters("@ID_KEY").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)

            ' Create object
            m_objSing = CreateSingleObjUtilisateurDroit(dr)

            Return m_objSing

        Catch myerror As MySqlException
            Throw New Exception("Error getUtilisateurDroitById to Database: " & myerror.Message)
        Finally
            CloseDataReader(dr)
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Retourne un droit pour un utilisateur 
    ''' </summary>
    Public Shared Function GetDroitByIdUser(_iduser As Short) As UtilisateurDroit
        ' This filters on ID_USER rather than the key. A user with several rights rows yields only
        ' the last row read.
        Sql = "SELECT * FROM " & m_NomTable & " WHERE `ID_USER` = @ID_USER"

        Dim m_objSing As New UtilisateurDroit

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' Add parameters
            cmd.Parameters.AddWithValue("@ID_USER", _iduser)
            ' _iduser is a Short, matching the GetInt16 read of ID_USER in the mappers, so ids
            ' above 32767 cannot be passed here.
            cmd.Parameters("@ID_USER").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)

            ' Create object
            m_objSing = CreateSingleObjUtilisateurDroit(dr)

            ' The caller gets a default object when the user has no row, and an error when mapping
            ' failed.
            Return m_objSing

        Catch myerror As MySqlException
            Throw New Exception("Error getUtilisateurDroitById to Database: " & myerror.Message)
        Finally
            CloseDataReader(dr)
            FermeConnection(conn)
        End Try
    End Function

#End Region

#Region "Create Object from DataReader"
    ''' <summary>
    ''' Create list of utilisateurDroit from data
    ''' </summary>
    Private Shared Function CreateListObjUtilisateurDroit(_dr As MySqlDataReader) As UtilisateurDroitList
        ' Builds one UtilisateurDroit per row, in reader order. A Nothing reader yields an empty
        ' list rather than an error.
        Try
            Dim ml_objSingle As New UtilisateurDroitList
            ' With a reader that has no rows, Read returns False at once and the list stays empty.
            ' For example, an empty table gives Count = 0.
            If _dr IsNot Nothing Then
                While _dr.Read()
                    ' A new object is needed for each row. Reusing one instance would make every
                    ' list entry point at the last row's values.
                    Dim md_objSingle As New UtilisateurDroit

                    ' Columns are read by name through the MySqlDataReader overloads. A NULL in
                    ' any of these columns makes its Get call throw, which ends the whole list.
                    md_objSingle.IdKey = _dr.GetInt32("ID_KEY")
                    ' ID_USER is read as a 16-bit value, the same width as the Short taken by
                    ' GetDroitByIdUser and DeleteByIdUser.
                    md_objSingle.IdUtilisateur = _dr.GetInt16("ID_USER")
                    md_objSingle.IsUserRegister = _dr.GetBoolean("IS_USER_REGISTER")
                    md_objSingle.IsAdmin = _dr.GetBoolean("IS_ADMIN")
                    md_objSingle.CanShow = _dr.GetBoolean("CAN_SHOW")
                    md_objSingle.CanCreate = _dr.GetBoolean("CAN_CREATE")
                    md_objSingle.CanUpdate = _dr.GetBoolean("CAN_UPDATE")
                    md_objSingle.CanDelete = _dr.GetBoolean("CAN_DELETE")
                    md_objSingle.CanParam = _dr.GetBoolean("CAN_PARAM")
                    md_objSingle.CanPrint = _dr.GetBoolean("CAN_PRINT")
                    ' CAN_FACT is a separate column from the narrower CAN_FACT_* flags read near
                    ' the end. Each flag is read on its own and none is derived from another.
                    md_objSingle.CanFact = _dr.GetBoolean("CAN_FACT")
                    md_objSingle.CanShowEvt = _dr.GetBoolean("CAN_SHOW_EVT")
                    md_objSingle.CanCreateEvt = _dr.GetBoolean("CAN_CREATE_EVT")
                    md_objSingle.CanUpdateEvt = _dr.GetBoolean("CAN_UPDATE_EVT")
                    md_objSingle.CanDeleteEvt = _dr.GetBoolean("CAN_DELETE_EVT")
                    md_objSingle.CanShowItem = _dr.GetBoolean("CAN_SHOW_ITEM")
                    md_objSingle.CanCreateItem = _dr.GetBoolean("CAN_CREATE_ITEM")
                    md_objSingle.CanUpdateItem = _dr.GetBoolean("CAN_UPDATE_ITEM")
                    md_objSingle.CanDeleteItem = _dr.GetBoolean("CAN_DELETE_ITEM")
                    md_objSingle.CanShowClient = _dr.GetBoolean("CAN_SHOW_CLIENT")
                    md_objSingle.CanCreateClient = _dr.GetBoolean("CAN_CREATE_CLIENT")
                    md_objSingle.CanUpdateClient = _dr.GetBoolean("CAN_UPDATE_CLIENT")
                    md_objSingle.CanDeleteClient = _dr.GetBoolean("CAN_DELETE_CLIENT")
                    md_objSingle.CanShowChantier = _dr.GetBoolean("CAN_SHOW_CHANTIER")
                    md_objSingle.CanCreateChantier = _dr.GetBoolean("CAN_CREATE_CHANTIER")
                    md_objSingle.CanUpdateChantier = _dr.GetBoolean("CAN_UPDATE_CHANTIER")
                    md_objSingle.CanDeleteChantier = _dr.GetBoolean("CAN_DELETE_CHANTIER")
                    ' From here on, column names differ from property names: CAN_PRINT_CONTRAT
                    ' feeds CanPrintContratLoc, CAN_FACT_ITEM feeds CanFactTarifItem, and so on.
                    ' Insert and Update bind parameters with the same pairing.
                    md_objSingle.CanPrintContratLoc = _dr.GetBoolean("CAN_PRINT_CONTRAT")
                    md_objSingle.CanPrintPlanning = _dr.GetBoolean("CAN_PRINT_PLANNING")
                    md_objSingle.CanPrintRapport = _dr.GetBoolean("CAN_PRINT_RAPPORT")
                    md_objSingle.CanFactTarifItem = _dr.GetBoolean("CAN_FACT_ITEM")
                    md_objSingle.CanFactTarifEvt = _dr.GetBoolean("CAN_FACT_EVT")
                    md_objSingle.CanFactLigneManuelle = _dr.GetBoolean("CAN_FACT_LIGNE_MANU")
                    md_objSingle.CanFactPeriodeNonFacturee = _dr.GetBoolean("CAN_FACT_NON_FACTU")
                    md_objSingle.CanFactCaution = _dr.GetBoolean("CAN_FACT_CAUTION")

                    ml_objSingle.Add(md_objSingle)
                End While
            End If

            ' An empty result gives an empty list, never Nothing.
            Return ml_objSingle
        Catch ex As Exception
            ' On any exception the rows already read are discarded and the error is passed on, not a
            ' partial list.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Create single utilisateurDroit from data
    ''' </summary>
    Private Shared Function CreateSingleObjUtilisateurDroit(_dr As MySqlDataReader) As UtilisateurDroit
        Try
            ' This uses the same column mapping as the list version, but every row overwrites one
            ' object. For rows A then B, all fields end with B's values; with no rows, every
            ' property keeps its UtilisateurDroit default.
            Dim m_objSingle As New UtilisateurDroit
            If _dr IsNot Nothing Then
                ' The loop reads to the end of the result rather than stopping after the first
                ' row, so the reader is exhausted before the caller closes it.
                While _dr.Read()

                    ' Each assignment replaces the previous row's value; no field is combined
                    ' across rows.
                    m_objSingle.IdKey = _dr.GetInt32("ID_KEY")
                    m_objSingle.IdUtilisateur = _dr.GetInt16("ID_USER")
                    m_objSingle.IsUserRegister = _dr.GetBoolean("IS_USER_REGISTER")
                    m_objSingle.IsAdmin = _dr.GetBoolean("IS_ADMIN")
                    m_objSingle.CanShow = _dr.GetBoolean("CAN_SHOW")
                    m_objSingle.CanCreate = _dr.GetBoolean("CAN_CREATE")
                    m_objSingle.CanUpdate = _dr.GetBoolean("CAN_UPDATE")
                    m_objSingle.CanDelete = _dr.GetBoolean("CAN_DELETE")
                    m_objSingle.CanParam = _dr.GetBoolean("CAN_PARAM")
                    m_objSingle.CanPrint = _dr.GetBoolean("CAN_PRINT")
                    m_objSingle.CanFact = _dr.GetBoolean("CAN_FACT")
                    m_objSingle.CanShowEvt = _dr.GetBoolean("CAN_SHOW_EVT")
                    m_objSingle.CanCreateEvt = _dr.GetBoolean("CAN_CREATE_EVT")
                    m_objSingle.CanUpdateEvt = _dr.GetBoolean("CAN_UPDATE_EVT")
                    m_objSingle.CanDeleteEvt = _dr.GetBoolean("CAN_DELETE_EVT")
                    m_objSingle.CanShowItem = _dr.GetBoolean("CAN_SHOW_ITEM")
                    m_objSingle.CanCreateItem = _dr.GetBoolean("CAN_CREATE_ITEM")
                    m_objSingle.CanUpdateItem = _dr.GetBoolean("CAN_UPDATE_ITEM")
                    m_objSingle.CanDeleteItem = _dr.GetBoolean("CAN_DELETE_ITEM")
                    m_objSingle.CanShowClient = _dr.GetBoolean("CAN_SHOW_CLIENT")
                    m_objSingle.CanCreateClient = _dr.GetBoolean("CAN_CREATE_CLIENT")
                    m_objSingle.CanUpdateClient = _dr.GetBoolean("CAN_UPDATE_CLIENT")
                    m_objSingle.CanDeleteClient = _dr.GetBoolean("CAN_DELETE_CLIENT")
                    m_objSingle.CanShowChantier = _dr.GetBoolean("CAN_SHOW_CHANTIER")
                    m_objSingle.CanCreateChantier = _dr.GetBoolean("CAN_CREATE_CHANTIER")
                    m_objSingle.CanUpdateChantier = _dr.GetBoolean("CAN_UPDATE_CHANTIER")
                    m_objSingle.CanDeleteChantier = _dr.GetBoolean("CAN_DELETE_CHANTIER")
                    m_objSingle.CanPrintContratLoc = _dr.GetBoolean("CAN_PRINT_CONTRAT")
                    m_objSingle.CanPrintPlanning = _dr.GetBoolean("CAN_PRINT_PLANNING")
                    m_objSingle.CanPrintRapport = _dr.GetBoolean("CAN_PRINT_RAPPORT")
                    m_objSingle.CanFactTarifItem = _dr.GetBoolean("CAN_FACT_ITEM")
                    m_objSingle.CanFactTarifEvt = _dr.GetBoolean("CAN_FACT_EVT")
                    m_objSingle.CanFactLigneManuelle = _dr.GetBoolean("CAN_FACT_LIGNE_MANU")
                    m_objSingle.CanFactPeriodeNonFacturee = _dr.GetBoolean("CAN_FACT_NON_FACTU")
                    m_objSingle.CanFactCaution = _dr.GetBoolean("CAN_FACT_CAUTION")

                End While
            End If

            Return m_objSingle
        Catch ex As Exception
            ' Any failure while mapping, such as a missing column or a value GetBoolean or
            ' GetInt16 cannot convert, is passed on to the caller.
            Throw
        End Try
    End Function
#End Region

#Region "Insert - Update methode"
    ''' <summary>
    ''' Insert new utilisateurDroit in db
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns>Id key of the new record</returns>
    Public Shared Function Insert(value As UtilisateurDroit) As Integer
        ' This is a positional INSERT with no column list. Its 35 placeholders fill the table's
        ' columns in the table's defined order, so the table must have exactly that many columns
        ' in that order. Values are matched to placeholders by parameter name, not by the order of
        ' the AddWithValue calls below.
        Sql = "INSERT INTO " & m_NomTable & " VALUES (@ID_KEY,@ID_USER,@IS_USER_REGISTER,@IS_ADMIN,@CAN_SHOW,@CAN_CREATE,@CAN_UPDATE,@CAN_DELETE,@CAN_PRINT,@CAN_PARAM,@CAN_FACT,@CAN_SHOW_EVT,@CAN_CREATE_EVT,@CAN_UPDATE_EVT,@CAN_DELETE_EVT,@CAN_SHOW_ITEM,@CAN_CREATE_ITEM,@CAN_UPDATE_ITEM,@CAN_DELETE_ITEM,@CAN_SHOW_CLIENT,@CAN_CREATE_CLIENT,@CAN_UPDATE_CLIENT,@CAN_DELETE_CLIENT,@CAN_SHOW_CHANTIER,@CAN_CREATE_CHANTIER,@CAN_UPDATE_CHANTIER,@CAN_DELETE_CHANTIER,@CAN_PRINT_CONTRAT,@CAN_PRINT_PLANNING,@CAN_PRINT_RAPPORT,@CAN_FACT_ITEM,@CAN_FACT_EVT,@CAN_FACT_LIGNE_MANU,@CAN_FACT_NON_FACTU,@CAN_FACT_CAUTION)"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' Add parameters
            cmd.Parameters.AddWithValue("@ID_KEY", Nothing)
            ' ID_KEY was bound to Nothing just above, so the row is sent with a NULL key. The key
            ' the row actually gets is read back from this command after the insert.
            cmd.Parameters("@ID_KEY").Direction = ParameterDirection.Input

            ' Only value's properties are sent. value.IdKey is ignored on the way in and
            ' overwritten on success.
            cmd.Parameters.AddWithValue("@ID_USER", value.IdUtilisateur)
            cmd.Parameters("@ID_USER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@IS_USER_REGISTER", value.IsUserRegister)
            cmd.Parameters("@IS_USER_REGISTER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@IS_ADMIN", value.IsAdmin)
            cmd.Parameters("@IS_ADMIN").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_SHOW", value.CanShow)
            cmd.Parameters("@CAN_SHOW").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_CREATE", value.CanCreate)
            cmd.Parameters("@CAN_CREATE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_UPDATE", value.CanUpdate)
            cmd.Parameters("@CAN_UPDATE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_DELETE", value.CanDelete)
            cmd.Parameters("@CAN_DELETE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_PARAM", value.CanParam)
            cmd.Parameters("@CAN_PARAM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_PRINT", value.CanPrint)
            cmd.Parameters("@CAN_PRINT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_FACT", value.CanFact)
            cmd.Parameters("@CAN_FACT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_SHOW_EVT", value.CanShowEvt)
            cmd.Parameters("@CAN_SHOW_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_CREATE_EVT", value.CanCreateEvt)
            cmd.Parameters("@CAN_CREATE_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_UPDATE_EVT", value.CanUpdateEvt)
            cmd.Parameters("@CAN_UPDATE_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_DELETE_EVT", value.CanDeleteEvt)
            cmd.Parameters("@CAN_DELETE_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_SHOW_ITEM", value.CanShowItem)
            cmd.Parameters("@CAN_SHOW_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_CREATE_ITEM", value.CanCreateItem)
            cmd.Parameters("@CAN_CREATE_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_UPDATE_ITEM", value.CanUpdateItem)
            cmd.Parameters("@CAN_UPDATE_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_DELETE_ITEM", value.CanDeleteItem)
            cmd.Parameters("@CAN_DELETE_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_SHOW_CLIENT", value.CanShowClient)
            cmd.Parameters("@CAN_SHOW_CLIENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_CREATE_CLIENT", value.CanCreateClient)
            cmd.Parameters("@CAN_CREATE_CLIENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_UPDATE_CLIENT", value.CanUpdateClient)
            cmd.Parameters("@CAN_UPDATE_CLIENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_DELETE_CLIENT", value.CanDeleteClient)
            cmd.Parameters("@CAN_DELETE_CLIENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_SHOW_CHANTIER", value.CanShowChantier)
            cmd.Parameters("@CAN_SHOW_CHANTIER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_CREATE_CHANTIER", value.CanCreateChantier)
            cmd.Parameters("@CAN_CREATE_CHANTIER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_UPDATE_CHANTIER", value.CanUpdateChantier)
            cmd.Parameters("@CAN_UPDATE_CHANTIER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_DELETE_CHANTIER", value.CanDeleteChantier)
            cmd.Parameters("@CAN_DELETE_CHANTIER").Direction = ParameterDirection.Input

            ' Property and parameter names differ for these flags. Each parameter name must equal
            ' its placeholder in the SQL text, because a placeholder with no matching parameter
            ' makes execution fail.
            cmd.Parameters.AddWithValue("@CAN_PRINT_CONTRAT", value.CanPrintContratLoc)
            cmd.Parameters("@CAN_PRINT_CONTRAT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_PRINT_PLANNING", value.CanPrintPlanning)
            cmd.Parameters("@CAN_PRINT_PLANNING").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_PRINT_RAPPORT", value.CanPrintRapport)
            cmd.Parameters("@CAN_PRINT_RAPPORT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_FACT_ITEM", value.CanFactTarifItem)
            cmd.Parameters("@CAN_FACT_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_FACT_EVT", value.CanFactTarifEvt)
            cmd.Parameters("@CAN_FACT_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_FACT_LIGNE_MANU", value.CanFactLigneManuelle)
            cmd.Parameters("@CAN_FACT_LIGNE_MANU").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_FACT_NON_FACTU", value.CanFactPeriodeNonFacturee)
            cmd.Parameters("@CAN_FACT_NON_FACTU").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_FACT_CAUTION", value.CanFactCaution)
            cmd.Parameters("@CAN_FACT_CAUTION").Direction = ParameterDirection.Input


            ' A MySqlException here skips the line below, so value.IdKey keeps whatever it held
            ' before the call.
            cmd.ExecuteNonQuery()

            ' The new key is the one the database assigned to this command's insert.
            value.IdKey = CInt(cmd.LastInsertedId)

            ' The same key is stored in value and returned, so the caller's object and the result
            ' agree. For example, an assigned key of 42 gives value.IdKey = 42 and a result of 42.
            ' LastInsertedId is a Long, so CInt throws OverflowException for a key above
            ' Integer.MaxValue; that exception is not a MySqlException and passes on unwrapped.
            Return value.IdKey
        Catch myerror As MySqlException
            ' The wrapped message uses only myerror.Message. Update, Delete and DeleteByIdUser use
            ' ToString instead, which also carries the stack trace.
            Throw New Exception("Error request inserting to Database: " & myerror.Message)
        Finally
            ' This closes the connection opened above.
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Update an register utilisateurDroit in db
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns>Nombre of row update or 0 if nothing</returns>
    Public Shared Function Update(value As UtilisateurDroit) As Integer
        ' Every column except ID_KEY is overwritten from value. A caller changing one flag must
        ' therefore pass an object that holds all the other current values, such as one loaded by
        ' GetDroitByIdKey. ID_KEY only selects the row.
        Sql = "UPDATE " & m_NomTable & " SET `ID_USER` = @ID_USER,`IS_USER_REGISTER` = @IS_USER_REGISTER,`IS_ADMIN` = @IS_ADMIN, " &
                                    "`CAN_SHOW` = @CAN_SHOW,`CAN_CREATE` = @CAN_CREATE, " &
                                    " `CAN_UPDATE` = @CAN_UPDATE,`CAN_DELETE` = @CAN_DELETE,`CAN_PARAM` = @CAN_PARAM," &
                                    "`CAN_PRINT` = @CAN_PRINT,`CAN_FACT` = @CAN_FACT, " &
                                    " `CAN_SHOW_EVT` = @CAN_SHOW_EVT,`CAN_CREATE_EVT` = @CAN_CREATE_EVT,`CAN_UPDATE_EVT` = @CAN_UPDATE_EVT," &
                                    " `CAN_DELETE_EVT` = @CAN_DELETE_EVT, " &
                                    " `CAN_SHOW_ITEM` = @CAN_SHOW_ITEM,`CAN_CREATE_ITEM` = @CAN_CREATE_ITEM,`CAN_UPDATE_ITEM` = @CAN_UPDATE_ITEM," &
                                    " `CAN_DELETE_ITEM` = @CAN_DELETE_ITEM, `CAN_SHOW_CLIENT` = @CAN_SHOW_CLIENT,`CAN_CREATE_CLIENT` = @CAN_CREATE_CLIENT,`CAN_UPDATE_CLIENT` = @CAN_UPDATE_CLIENT," &
                                    " `CAN_DELETE_CLIENT` = @CAN_DELETE_CLIENT, `CAN_SHOW_CHANTIER` = @CAN_SHOW_CHANTIER,`CAN_CREATE_CHANTIER` = @CAN_CREATE_CHANTIER,`CAN_UPDATE_CHANTIER` = @CAN_UPDATE_CHANTIER," &
                                    " `CAN_DELETE_CHANTIER` = @CAN_DELETE_CHANTIER, `CAN_PRINT_CONTRAT` = @CAN_PRINT_CONTRAT,`CAN_PRINT_PLANNING` = @CAN_PRINT_PLANNING,`CAN_PRINT_RAPPORT` = @CAN_PRINT_RAPPORT," &
                                    " `CAN_FACT_ITEM` = @CAN_FACT_ITEM,`CAN_FACT_EVT` = @CAN_FACT_EVT,`CAN_FACT_LIGNE_MANU` = @CAN_FACT_LIGNE_MANU," &
                                    " `CAN_FACT_NON_FACTU` = @CAN_FACT_NON_FACTU,`CAN_FACT_CAUTION` = @CAN_FACT_CAUTION " &
                                    "WHERE `ID_KEY` = @ID_KEY"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' Add parameters
            cmd.Parameters.AddWithValue("@ID_KEY", value.IdKey)
            ' The key is the only filter. A value whose IdKey matches no row leaves the table
            ' unchanged, and the call returns 0 instead of throwing.
            cmd.Parameters("@ID_KEY").Direction = ParameterDirection.Input

            ' ID_USER is in the SET list, so an update can move a rights row to another user.
            cmd.Parameters.AddWithValue("@ID_USER", value.IdUtilisateur)
            cmd.Parameters("@ID_USER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@IS_USER_REGISTER", value.IsUserRegister)
            cmd.Parameters("@IS_USER_REGISTER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@IS_ADMIN", value.IsAdmin)
            cmd.Parameters("@IS_ADMIN").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_SHOW", value.CanShow)
            cmd.Parameters("@CAN_SHOW").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_CREATE", value.CanCreate)
            cmd.Parameters("@CAN_CREATE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_UPDATE", value.CanUpdate)
            cmd.Parameters("@CAN_UPDATE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_DELETE", value.CanDelete)
            cmd.Parameters("@CAN_DELETE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_PARAM", value.CanParam)
            cmd.Parameters("@CAN_PARAM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_PRINT", value.CanPrint)
            cmd.Parameters("@CAN_PRINT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_FACT", value.CanFact)
            cmd.Parameters("@CAN_FACT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_SHOW_EVT", value.CanShowEvt)
            cmd.Parameters("@CAN_SHOW_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_CREATE_EVT", value.CanCreateEvt)
            cmd.Parameters("@CAN_CREATE_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_UPDATE_EVT", value.CanUpdateEvt)
            cmd.Parameters("@CAN_UPDATE_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_DELETE_EVT", value.CanDeleteEvt)
            cmd.Parameters("@CAN_DELETE_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_SHOW_ITEM", value.CanShowItem)
            cmd.Parameters("@CAN_SHOW_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_CREATE_ITEM", value.CanCreateItem)
            cmd.Parameters("@CAN_CREATE_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_UPDATE_ITEM", value.CanUpdateItem)
            cmd.Parameters("@CAN_UPDATE_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_DELETE_ITEM", value.CanDeleteItem)
            cmd.Parameters("@CAN_DELETE_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_SHOW_CLIENT", value.CanShowClient)
            cmd.Parameters("@CAN_SHOW_CLIENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_CREATE_CLIENT", value.CanCreateClient)
            cmd.Parameters("@CAN_CREATE_CLIENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_UPDATE_CLIENT", value.CanUpdateClient)
            cmd.Parameters("@CAN_UPDATE_CLIENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_DELETE_CLIENT", value.CanDeleteClient)
            cmd.Parameters("@CAN_DELETE_CLIENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_SHOW_CHANTIER", value.CanShowChantier)
            cmd.Parameters("@CAN_SHOW_CHANTIER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_CREATE_CHANTIER", value.CanCreateChantier)
            cmd.Parameters("@CAN_CREATE_CHANTIER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_UPDATE_CHANTIER", value.CanUpdateChantier)
            cmd.Parameters("@CAN_UPDATE_CHANTIER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_DELETE_CHANTIER", value.CanDeleteChantier)
            cmd.Parameters("@CAN_DELETE_CHANTIER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_PRINT_CONTRAT", value.CanPrintContratLoc)
            cmd.Parameters("@CAN_PRINT_CONTRAT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_PRINT_PLANNING", value.CanPrintPlanning)
            cmd.Parameters("@CAN_PRINT_PLANNING").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_PRINT_RAPPORT", value.CanPrintRapport)
            cmd.Parameters("@CAN_PRINT_RAPPORT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_FACT_ITEM", value.CanFactTarifItem)
            cmd.Parameters("@CAN_FACT_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_FACT_EVT", value.CanFactTarifEvt)
            cmd.Parameters("@CAN_FACT_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_FACT_LIGNE_MANU", value.CanFactLigneManuelle)
            cmd.Parameters("@CAN_FACT_LIGNE_MANU").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_FACT_NON_FACTU", value.CanFactPeriodeNonFacturee)
            cmd.Parameters("@CAN_FACT_NON_FACTU").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CAN_FACT_CAUTION", value.CanFactCaution)
            cmd.Parameters("@CAN_FACT_CAUTION").Direction = ParameterDirection.Input


            ' The count ExecuteNonQuery reports for the UPDATE is passed back unchanged. For
            ' example, an IdKey of 5 that matches one row gives 1.
            Return cmd.ExecuteNonQuery()
        Catch myerror As MySqlException
            Throw New Exception("Error request update to Database: " & myerror.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Delete an register utilisateurDroit in db
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns>Nombre of row deleted or 0 if nothing</returns>
    Public Shared Function Delete(value As UtilisateurDroit) As Integer
        ' A local SQL string is used here, so Delete, DeleteByIdUser and GetMaxId leave the
        ' per-thread Sql field untouched.
        Dim sqlDelete As String = "DELETE FROM " & m_NomTable & " WHERE `ID_KEY` = @ID_KEY "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sqlDelete)

            ' Add parameters
            cmd.Parameters.AddWithValue("@ID_KEY", value.IdKey)
            ' Only value.IdKey is used. Any object carrying the right key deletes that row,
            ' whatever its other properties hold.
            cmd.Parameters("@ID_KEY").Direction = ParameterDirection.Input

            ' The result is the number of deleted rows: 1 for an existing key, 0 for an unknown
            ' one. value is not modified, so it still holds the deleted key afterwards.
            Return cmd.ExecuteNonQuery()
        Catch myerror As MySqlException
            Throw New Exception("Error request delete to Database: " & myerror.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Delete all le droit d'un user 
    ''' </summary>
    Public Shared Function DeleteByIdUser(_iduser As Short) As Integer
        ' This removes every rights row of the user, so the count can exceed one. For example, a
        ' user with two rows gives 2.
        Dim sqlDelete As String = "DELETE FROM " & m_NomTable & " WHERE `ID_USER` = @ID_USER "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sqlDelete)

            ' Add parameters
            cmd.Parameters.AddWithValue("@ID_USER", _iduser)
            cmd.Parameters("@ID_USER").Direction = ParameterDirection.Input

            ' The result is 0 when the user has no rows; that is not treated as an error.
            Return cmd.ExecuteNonQuery()
        Catch myerror As MySqlException
            Throw New Exception("Error request delete to Database: " & myerror.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Get the max Id in base
    ''' </summary>
    Public Shared Function GetMaxId() As Short
        ' The value is accumulated as an Integer and narrowed to Short only on return.
        Dim maxId As Integer
        ' On an empty table MAX returns one row whose MAX_ID is NULL, and maxId stays 0.
        Dim sqlMax As String = "SELECT MAX(`ID_KEY`) AS MAX_ID FROM " & m_NomTable

        Try
            conn = InitialiseConnectionInXmlFile(True)
            ' An aggregate without GROUP BY always returns exactly one row, so the While loop
            ' below runs once.
            cmd = CreateCommande(conn, sqlMax)
            ' The reader is taken from cmd, which was just reassigned.
            dr = ExecuteSelectRequete(cmd)

            ' Create object
            While dr.Read
                ' IsDBNull guards the NULL that MAX yields on an empty table; without it, GetInt32
                ' would throw.
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
                    maxId = dr.GetInt32("MAX_ID")
                End If
            End While

            ' CShort throws OverflowException when the maximum key is above 32767. That exception
            ' is not a MySqlException, so it reaches the caller unwrapped after Finally has run.
            ' For example, keys 3, 7 and 12 give MAX_ID 12 and a result of 12.
            Return CShort(maxId)

        Catch myerror As MySqlException
            Throw New Exception("Error request getmaxid to Database: " & myerror.ToString)
        Finally
            ' The reader and connection are released here as in the other reads, including when
            ' CShort throws.
            CloseDataReader(dr)
            FermeConnection(conn)
        End Try
    End Function

End Class
