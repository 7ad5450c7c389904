' Reads, inserts, updates and deletes rows of the master_location table through the MySQL
' connector, mapping each row to a MasterLocation object and back. Each public method follows the
' same sequence: open a connection with InitialiseConnectionInXmlFile, build a command with
' CreateCommande, bind named parameters, execute, and close the connection with FermeConnection in
' a Finally block. The two read methods pass their open reader to a private mapper, which walks it
' with Read and copies columns by name. It turns DBNull into Nothing for text columns and into the
' current time for the date. Any MySqlException is rewrapped in a plain Exception with a message
' naming the operation, while other exceptions pass through as thrown.
Imports galrarix.soltetia.CoreStd
Imports MySql.Data.MySqlClient

''' <summary>
''' Every member is Shared, so callers use the class without creating an instance.
''' </summary>
Public Class MasterLocationData


#Region "Champs"

    Private Shared InfoConn As New InfoConnection
    Private Const m_NomTable As String = "`master_location`"
    ''' <summary>
    ''' ThreadStatic gives each thread its own copy, which starts as Nothing on every thread. A
    ''' method that appends to Sql with += must therefore assign it first, as the select methods do,
    ''' or the appended text would follow the previous query run on that thread.
    ''' </summary>
    <System.ThreadStatic> Private Shared Sql As String

    ''' <summary>
    ''' conn, cmd and dr are reassigned by every method call. A method that calls another method
    ''' here finds them replaced after that call returns.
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


#Region "SELECT"

    ''' <summary>
    ''' Returns every row of master_location in the order the server gives them. A table with no
    ''' rows gives an empty list, and a mapping failure passes its exception to the caller.
    ''' </summary>
    Public Shared Function GetMasterEvenementList() As MasterLocationList
        '---------------------------------------------------------------
        'But :              Récupère la liste des MasterEvenement
        '---------------------------------------------------------------
        Sql = "SELECT * FROM `master_location`"

        ' This empty list is replaced by the mapper's result. If the mapper throws, nothing is
        ' returned and the exception reaches the caller.
        Dim _MasterEvenementList As New MasterLocationList

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' The mapper treats a Nothing reader like a reader with no rows, so either case gives
            ' an empty list rather than an error.
            dr = ExecuteSelectRequete(cmd)

            _MasterEvenementList = CreateListObjMasterEvenement(dr)
            ' The reader is closed before the Finally closes the connection. If the mapping function
            ' throws, this line is skipped and the Finally still closes the connection.
            CloseDataReader(dr)
            ' The Return sits inside the Try, so FermeConnection in the Finally still runs before
            ' control goes back to the caller.
            Return _MasterEvenementList
        Catch mySqlExcept As MySqlException
            ' Only MySqlException is caught here, and only its Message is kept. The new Exception
            ' carries no inner exception, so callers cannot catch MySqlException from this method
            ' or read its error number. Mapping errors such as an invalid cast are not caught and
            ' pass up unchanged.
            Throw New Exception("Error getMasterEvenementList to Database: " + mySqlExcept.Message)
        Finally
            ' The Finally runs in every case: on success, after a wrapped MySqlException, and
            ' after a mapper exception. It closes the conn value that this thread assigned above.
            FermeConnection(conn)
        End Try

    End Function

    Public Shared Function GetMasterEvenementByIdMaster(ByVal _idMasterEvt As Integer) As MasterLocation
        '---------------------------------------------------------------
        'But :              Récupère un masterevenement à partir de son id
        '---------------------------------------------------------------
        Sql = "SELECT * FROM `master_location`"
        ' The id is supplied through a parameter rather than joined into the text, so no quoting
        ' or escaping of the number is needed.
        Sql += " WHERE `ID_MASTER` = @ID_MASTER"

        Dim _MasterEvenement As New MasterLocation

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_MASTER", _idMasterEvt)
            cmd.Parameters("@ID_MASTER").Direction = ParameterDirection.Input
            dr = ExecuteSelectRequete(cmd)

            ' The mapper assigns every property on each row it reads, so if several rows matched,
            ' the fields of the last row read are the ones returned.
            _MasterEvenement = CreateSingleObjMasterEvenement(dr)
            CloseDataReader(dr)
            Return _MasterEvenement
        Catch mySqlExcept As MySqlException
            Throw New Exception("Error GetMasterEvenementById to Database: " + mySqlExcept.Message)
        Finally
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' The list mapper used by GetMasterEvenementList reads the reader to its end and adds one
    ''' MasterLocation per row, so N rows give N items in the order the server sent them. It neither
    ''' closes the reader nor the connection; the caller does both.
    ''' </summary>
    Private Shared Function CreateListObjMasterEvenement(ByVal _dr As MySqlDataReader) As MasterLocationList
        '---------------------------------------------------------------
        'But :              Récupère une liste de MasterEvenement
        '---------------------------------------------------------------
        Try
            Dim _lstMasterEvenement As New MasterLocationList
            If _dr IsNot Nothing Then
                While _dr.Read()
                    ' A new object is needed for each row. Reusing one instance would make every
                    ' list entry the same object, holding the values of the last row.
                    Dim _MasterEvenement As New MasterLocation

                    ' ID_MASTER, ID_TARIFICATION_GLOBAL, ID_AGENCE_CONTRAT, both Int16 fields and
                    ' the four flags are read without a DBNull check. A NULL in any of them makes
                    ' the whole call throw.
                    _MasterEvenement.IdMasterLoc = _dr.GetInt32("ID_MASTER")
                    _MasterEvenement.IdTarification2018Globale = _dr.GetInt32("ID_TARIFICATION_GLOBAL")
                    ' Text columns map NULL to Nothing, so callers must expect Nothing in
                    ' ContratLoc_Titre and the other string properties.
                    If _dr("TITRE_CONTRAT") IsNot DBNull.Value Then _MasterEvenement.ContratLoc_Titre = _dr.GetString("TITRE_CONTRAT") Else _MasterEvenement.ContratLoc_Titre = Nothing
                    ' A NULL DATE_CONTRAT becomes the time of reading, not a fixed value. Two
                    ' reads of the same row therefore give different dates, and passing the object
                    ' back to Update or Insert stores that read time in the column.
                    If _dr("DATE_CONTRAT") IsNot DBNull.Value Then _MasterEvenement.ContratLoc_Date = _dr.GetDateTime("DATE_CONTRAT") Else _MasterEvenement.ContratLoc_Date = Date.Now
                    If _dr("REMARQUE_CONTRAT") IsNot DBNull.Value Then _MasterEvenement.ContratLoc_Remarque = _dr.GetString("REMARQUE_CONTRAT") Else _MasterEvenement.ContratLoc_Remarque = Nothing
                    If _dr("COORDONNEE_CLI_CONTRAT") IsNot DBNull.Value Then _MasterEvenement.ContratLoc_CoordonneesClient = _dr.GetString("COORDONNEE_CLI_CONTRAT") Else _MasterEvenement.ContratLoc_CoordonneesClient = Nothing
                    If _dr("COORDONNEE_AG_CONTRAT") IsNot DBNull.Value Then _MasterEvenement.ContratLoc_CoordonneesAgence = _dr.GetString("COORDONNEE_AG_CONTRAT") Else _MasterEvenement.ContratLoc_CoordonneesAgence = Nothing
                    _MasterEvenement.ContratLoc_IdAgence = _dr.GetInt32("ID_AGENCE_CONTRAT")
                    ' MODE_NUM_CONTRAT and TYPE_LOYER_LLD_CONTRAT are read as Int16. Their stored
                    ' values must fit that type or GetInt16 fails and the call throws.
                    _MasterEvenement.ContratLoc_ModeNumerotation = _dr.GetInt16("MODE_NUM_CONTRAT")
                    _MasterEvenement.ContratLoc_TypeLoyerLLD = _dr.GetInt16("TYPE_LOYER_LLD_CONTRAT")
                    If _dr("NUM_CONTRAT") IsNot DBNull.Value Then _MasterEvenement.ContratLoc_Numero = _dr.GetString("NUM_CONTRAT") Else _MasterEvenement.ContratLoc_Numero = Nothing

                    ' The four footer titles follow the same NULL-to-Nothing rule, each on its
                    ' own, so any subset of them may be Nothing.
                    If _dr("PIED_TITRE1_CONTRAT") IsNot DBNull.Value Then _MasterEvenement.ContratLoc_PiedTitre1 = _dr.GetString("PIED_TITRE1_CONTRAT") Else _MasterEvenement.ContratLoc_PiedTitre1 = Nothing
                    If _dr("PIED_TITRE2_CONTRAT") IsNot DBNull.Value Then _MasterEvenement.ContratLoc_PiedTitre2 = _dr.GetString("PIED_TITRE2_CONTRAT") Else _MasterEvenement.ContratLoc_PiedTitre2 = Nothing
                    If _dr("PIED_TITRE3_CONTRAT") IsNot DBNull.Value Then _MasterEvenement.ContratLoc_PiedTitre3 = _dr.GetString("PIED_TITRE3_CONTRAT") Else _MasterEvenement.ContratLoc_PiedTitre3 = Nothing
                    If _dr("PIED_TITRE4_CONTRAT") IsNot DBNull.Value Then _MasterEvenement.ContratLoc_PiedTitre4 = _dr.GetString("PIED_TITRE4_CONTRAT") Else _MasterEvenement.ContratLoc_PiedTitre4 = Nothing

                    _MasterEvenement.ContratLoc_RegroupeLignesLivraison = _dr.GetBoolean("REGROUP_LIGNE_LIVR")
                    _MasterEvenement.ContratLoc_ForcerQtyJourLoc1 = _dr.GetBoolean("FORCE_QTY_1")
                    _MasterEvenement.ContratLoc_AfficherTarif = _dr.GetBoolean("AFFICHER_TARIF")
                    _MasterEvenement.ContratLoc_AfficherPageCG = _dr.GetBoolean("AFFICHER_CG")

                    _lstMasterEvenement.Add(_MasterEvenement)
                End While
            End If
            ' The list is empty when the reader was Nothing or had no rows.
            Return _lstMasterEvenement
        Catch ex As Exception
            ' Any exception while mapping, such as a NULL in a column read without a DBNull check,
            ' is passed on to the caller instead of returning a partial list.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The single-row mapper used by GetMasterEvenementByIdMaster fills one object, overwriting
    ''' each mapped property on every row the reader yields.
    ''' </summary>
    Private Shared Function CreateSingleObjMasterEvenement(ByVal _dr As MySqlDataReader) As MasterLocation
        '---------------------------------------------------------------
        'But :              Récupère un MasterEvenement
        '---------------------------------------------------------------
        Try
            ' Unlike the list mapper, this one creates the object once, before the loop, and
            ' reuses it for every row.
            Dim _MasterEvenement As New MasterLocation
            If _dr IsNot Nothing Then
                While _dr.Read()

                    _MasterEvenement.IdMasterLoc = _dr.GetInt32("ID_MASTER")
                    _MasterEvenement.IdTarification2018Globale = _dr.GetInt32("ID_TARIFICATION_GLOBAL")
                    If _dr("TITRE_CONTRAT") IsNot DBNull.Value Then _MasterEvenement.ContratLoc_Titre = _dr.GetString("TITRE_CONTRAT") Else _MasterEvenement.ContratLoc_Titre = Nothing
                    ' This uses the same NULL-to-Date.Now rule as the list mapper, so both read
                    ' methods give the same result for a row with no date.
                    If _dr("DATE_CONTRAT") IsNot DBNull.Value Then _MasterEvenement.ContratLoc_Date = _dr.GetDateTime("DATE_CONTRAT") Else _MasterEvenement.ContratLoc_Date = Date.Now
                    If _dr("REMARQUE_CONTRAT") IsNot DBNull.Value Then _MasterEvenement.ContratLoc_Remarque = _dr.GetString("REMARQUE_CONTRAT") Else _MasterEvenement.ContratLoc_Remarque = Nothing
                    If _dr("COORDONNEE_CLI_CONTRAT") IsNot DBNull.Value Then _MasterEvenement.ContratLoc_CoordonneesClient = _dr.GetString("COORDONNEE_CLI_CONTRAT") Else _MasterEvenement.ContratLoc_CoordonneesClient = Nothing
                    If _dr("COORDONNEE_AG_CONTRAT") IsNot DBNull.Value Then _MasterEvenement.ContratLoc_CoordonneesAgence = _dr.GetString("COORDONNEE_AG_CONTRAT") Else _MasterEvenement.ContratLoc_CoordonneesAgence = Nothing
                    _MasterEvenement.ContratLoc_IdAgence = _dr.GetInt32("ID_AGENCE_CONTRAT")
                    ' TYPE_LOYER_LLD_CONTRAT is read before MODE_NUM_CONTRAT here, the reverse of
                    ' the list mapper. The order has no effect because each column is looked up by
                    ' name.
                    _MasterEvenement.ContratLoc_TypeLoyerLLD = _dr.GetInt16("TYPE_LOYER_LLD_CONTRAT")
                    _MasterEvenement.ContratLoc_ModeNumerotation = _dr.GetInt16("MODE_NUM_CONTRAT")
                    If _dr("NUM_CONTRAT") IsNot DBNull.Value Then _MasterEvenement.ContratLoc_Numero = _dr.GetString("NUM_CONTRAT") Else _MasterEvenement.ContratLoc_Numero = Nothing

                    If _dr("PIED_TITRE1_CONTRAT") IsNot DBNull.Value Then _MasterEvenement.ContratLoc_PiedTitre1 = _dr.GetString("PIED_TITRE1_CONTRAT") Else _MasterEvenement.ContratLoc_PiedTitre1 = Nothing
                    If _dr("PIED_TITRE2_CONTRAT") IsNot DBNull.Value Then _MasterEvenement.ContratLoc_PiedTitre2 = _dr.GetString("PIED_TITRE2_CONTRAT") Else _MasterEvenement.ContratLoc_PiedTitre2 = Nothing
                    If _dr("PIED_TITRE3_CONTRAT") IsNot DBNull.Value Then _MasterEvenement.ContratLoc_PiedTitre3 = _dr.GetString("PIED_TITRE3_CONTRAT") Else _MasterEvenement.ContratLoc_PiedTitre3 = Nothing
                    If _dr("PIED_TITRE4_CONTRAT") IsNot DBNull.Value Then _MasterEvenement.ContratLoc_PiedTitre4 = _dr.GetString("PIED_TITRE4_CONTRAT") Else _MasterEvenement.ContratLoc_PiedTitre4 = Nothing

                    _MasterEvenement.ContratLoc_RegroupeLignesLivraison = _dr.GetBoolean("REGROUP_LIGNE_LIVR")
                    _MasterEvenement.ContratLoc_ForcerQtyJourLoc1 = _dr.GetBoolean("FORCE_QTY_1")
                    _MasterEvenement.ContratLoc_AfficherTarif = _dr.GetBoolean("AFFICHER_TARIF")
                    _MasterEvenement.ContratLoc_AfficherPageCG = _dr.GetBoolean("AFFICHER_CG")

                End While
            End If
            Return _MasterEvenement
        Catch ex As Exception
            ' Any mapping exception is passed on to the caller. A reader with no rows yields a
            ' default MasterLocation instead, so the two cases differ for the caller.
            Throw
        End Try
    End Function

#End Region

#Region "INSERT & UPDATE"

    ''' <summary>
    ''' Binds every property of value except IdMasterLoc and returns the new id. The id is not
    ''' written back into value, so the caller must take it from the return value.
    ''' </summary>
    Public Shared Function Insert(ByVal value As MasterLocation) As Integer
        ' Sert à insérer une entrée dans la table master_location
        ' L'id de la nouvelle entrée est donné par l'AUTO_INCREMENT du serveur
        Sql = "INSERT INTO `master_location` VALUES (" & _
                                "@ID_MASTER," & _
                                "@ID_TARIFICATION_GLOBAL," & _
                                "@TITRE_CONTRAT, " & _
                                "@DATE_CONTRAT, " & _
                                "@REMARQUE_CONTRAT," & _
                                "@COORDONNEE_CLI_CONTRAT," & _
                                "@COORDONNEE_AG_CONTRAT," & _
                                "@ID_AGENCE_CONTRAT," & _
                                "@TYPE_LOYER_LLD_CONTRAT," & _
                                "@MODE_NUM_CONTRAT," & _
                                "@NUM_CONTRAT," & _
                                "@PIED_TITRE1_CONTRAT, " & _
                                "@PIED_TITRE2_CONTRAT," & _
                                "@PIED_TITRE3_CONTRAT," & _
                                "@PIED_TITRE4_CONTRAT," & _
                                "@REGROUP_LIGNE_LIVR," & _
                                "@FORCE_QTY_1," & _
                                "@AFFICHER_TARIF," & _
                                "@AFFICHER_CG" & _
                                ")"

        ' A VALUES list with no column names fills columns by position. The 19 placeholders must
        ' match the table's column order exactly, and adding, dropping or reordering a table
        ' column breaks this statement, while the mappers, which read by name, keep working.
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' NULL lets the server give ID_MASTER its AUTO_INCREMENT value, which this insert
            ' reads back on its own connection, so an insert by another user cannot take it.
            cmd.Parameters.AddWithValue("@ID_MASTER", DBNull.Value)
            cmd.Parameters("@ID_MASTER").Direction = ParameterDirection.Input
            ' AddWithValue infers each parameter's type from the runtime value of the property
            ' passed to it.
            cmd.Parameters.AddWithValue("@ID_TARIFICATION_GLOBAL", value.IdTarification2018Globale)
            cmd.Parameters("@ID_TARIFICATION_GLOBAL").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TITRE_CONTRAT", value.ContratLoc_Titre)
            cmd.Parameters("@TITRE_CONTRAT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_CONTRAT", value.ContratLoc_Date)
            cmd.Parameters("@DATE_CONTRAT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REMARQUE_CONTRAT", value.ContratLoc_Remarque)
            cmd.Parameters("@REMARQUE_CONTRAT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@COORDONNEE_CLI_CONTRAT", value.ContratLoc_CoordonneesClient)
            cmd.Parameters("@COORDONNEE_CLI_CONTRAT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@COORDONNEE_AG_CONTRAT", value.ContratLoc_CoordonneesAgence)
            cmd.Parameters("@COORDONNEE_AG_CONTRAT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_AGENCE_CONTRAT", value.ContratLoc_IdAgence)
            cmd.Parameters("@ID_AGENCE_CONTRAT").Direction = ParameterDirection.Input
            ' TYPE_LOYER_LLD_CONTRAT comes before MODE_NUM_CONTRAT here to match the placeholder
            ' order in the VALUES list above.
            cmd.Parameters.AddWithValue("@TYPE_LOYER_LLD_CONTRAT", value.ContratLoc_TypeLoyerLLD)
            cmd.Parameters("@TYPE_LOYER_LLD_CONTRAT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MODE_NUM_CONTRAT", value.ContratLoc_ModeNumerotation)
            cmd.Parameters("@MODE_NUM_CONTRAT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NUM_CONTRAT", value.ContratLoc_Numero)
            cmd.Parameters("@NUM_CONTRAT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PIED_TITRE1_CONTRAT", value.ContratLoc_PiedTitre1)
            cmd.Parameters("@PIED_TITRE1_CONTRAT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PIED_TITRE2_CONTRAT", value.ContratLoc_PiedTitre2)
            cmd.Parameters("@PIED_TITRE2_CONTRAT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PIED_TITRE3_CONTRAT", value.ContratLoc_PiedTitre3)
            cmd.Parameters("@PIED_TITRE3_CONTRAT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PIED_TITRE4_CONTRAT", value.ContratLoc_PiedTitre4)
            cmd.Parameters("@PIED_TITRE4_CONTRAT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REGROUP_LIGNE_LIVR", value.ContratLoc_RegroupeLignesLivraison)
            cmd.Parameters("@REGROUP_LIGNE_LIVR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FORCE_QTY_1", value.ContratLoc_ForcerQtyJourLoc1)
            cmd.Parameters("@FORCE_QTY_1").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@AFFICHER_TARIF", value.ContratLoc_AfficherTarif)
            cmd.Parameters("@AFFICHER_TARIF").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@AFFICHER_CG", value.ContratLoc_AfficherPageCG)
            cmd.Parameters("@AFFICHER_CG").Direction = ParameterDirection.Input
            ' If the insert raises a MySqlException, no id is read and the caller receives the
            ' wrapped Exception instead.
            cmd.ExecuteNonQuery()
            ' LastInsertedId is a Long, and CInt throws OverflowException for values above
            ' 2147483647. That exception is not a MySqlException, so it passes up unwrapped, and
            ' the Finally still closes the connection.
            Return CInt(cmd.LastInsertedId)
        Catch mySqlExcept As MySqlException
            Throw New Exception("Error request inserting to Database: " + mySqlExcept.Message)
        Finally
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Overwrites every listed column of the row whose ID_MASTER equals value.IdMasterLoc with the
    ''' properties of value. A partly filled object therefore replaces the stored columns it leaves
    ''' empty. Returns the row count that ExecuteNonQuery reports, which is 0 when the WHERE finds
    ''' no row.
    ''' </summary>
    Public Shared Function Update(ByVal value As MasterLocation) As Integer
        Sql = "UPDATE `master_location` SET " & _
            "`ID_TARIFICATION_GLOBAL` = @ID_TARIFICATION_GLOBAL," & _
            "`TITRE_CONTRAT` = @TITRE_CONTRAT, " & _
            "`DATE_CONTRAT` = @DATE_CONTRAT," & _
            "`REMARQUE_CONTRAT` = @REMARQUE_CONTRAT," & _
            "`COORDONNEE_CLI_CONTRAT` = @COORDONNEE_CLI_CONTRAT," & _
            "`COORDONNEE_AG_CONTRAT` = @COORDONNEE_AG_CONTRAT," & _
            "`ID_AGENCE_CONTRAT` = @ID_AGENCE_CONTRAT," & _
            "`TYPE_LOYER_LLD_CONTRAT` = @TYPE_LOYER_LLD_CONTRAT," & _
            "`MODE_NUM_CONTRAT` = @MODE_NUM_CONTRAT," & _
            "`NUM_CONTRAT` = @NUM_CONTRAT," & _
            "`PIED_TITRE1_CONTRAT` = @PIED_TITRE1_CONTRAT," & _
            "`PIED_TITRE2_CONTRAT` = @PIED_TITRE2_CONTRAT," & _
            "`PIED_TITRE3_CONTRAT` = @PIED_TITRE3_CONTRAT," & _
            "`PIED_TITRE4_CONTRAT` = @PIED_TITRE4_CONTRAT," & _
            "`REGROUP_LIGNE_LIVR` = @REGROUP_LIGNE_LIVR," & _
            "`FORCE_QTY_1` = @FORCE_QTY_1," & _
            "`AFFICHER_TARIF` = @AFFICHER_TARIF," & _
            "`AFFICHER_CG` = @AFFICHER_CG " & _
     "WHERE `ID_MASTER` = @ID_MASTER;"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' ID_MASTER appears only in the WHERE clause and never in the SET list, so the key of
            ' a row cannot be changed through this method.
            cmd.Parameters.AddWithValue("@ID_MASTER", value.IdMasterLoc)
            cmd.Parameters("@ID_MASTER").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_TARIFICATION_GLOBAL", value.IdTarification2018Globale)
            cmd.Parameters("@ID_TARIFICATION_GLOBAL").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TITRE_CONTRAT", value.ContratLoc_Titre)
            cmd.Parameters("@TITRE_CONTRAT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_CONTRAT", value.ContratLoc_Date)
            cmd.Parameters("@DATE_CONTRAT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REMARQUE_CONTRAT", value.ContratLoc_Remarque)
            cmd.Parameters("@REMARQUE_CONTRAT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@COORDONNEE_CLI_CONTRAT", value.ContratLoc_CoordonneesClient)
            cmd.Parameters("@COORDONNEE_CLI_CONTRAT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@COORDONNEE_AG_CONTRAT", value.ContratLoc_CoordonneesAgence)
            cmd.Parameters("@COORDONNEE_AG_CONTRAT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_AGENCE_CONTRAT", value.ContratLoc_IdAgence)
            cmd.Parameters("@ID_AGENCE_CONTRAT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TYPE_LOYER_LLD_CONTRAT", value.ContratLoc_TypeLoyerLLD)
            cmd.Parameters("@TYPE_LOYER_LLD_CONTRAT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MODE_NUM_CONTRAT", value.ContratLoc_ModeNumerotation)
            cmd.Parameters("@MODE_NUM_CONTRAT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NUM_CONTRAT", value.ContratLoc_Numero)
            cmd.Parameters("@NUM_CONTRAT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PIED_TITRE1_CONTRAT", value.ContratLoc_PiedTitre1)
            cmd.Parameters("@PIED_TITRE1_CONTRAT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PIED_TITRE2_CONTRAT", value.ContratLoc_PiedTitre2)
            cmd.Parameters("@PIED_TITRE2_CONTRAT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PIED_TITRE3_CONTRAT", value.ContratLoc_PiedTitre3)
            cmd.Parameters("@PIED_TITRE3_CONTRAT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PIED_TITRE4_CONTRAT", value.ContratLoc_PiedTitre4)
            cmd.Parameters("@PIED_TITRE4_CONTRAT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REGROUP_LIGNE_LIVR", value.ContratLoc_RegroupeLignesLivraison)
            cmd.Parameters("@REGROUP_LIGNE_LIVR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FORCE_QTY_1", value.ContratLoc_ForcerQtyJourLoc1)
            cmd.Parameters("@FORCE_QTY_1").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@AFFICHER_TARIF", value.ContratLoc_AfficherTarif)
            cmd.Parameters("@AFFICHER_TARIF").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@AFFICHER_CG", value.ContratLoc_AfficherPageCG)
            cmd.Parameters("@AFFICHER_CG").Direction = ParameterDirection.Input
            Return cmd.ExecuteNonQuery()
        Catch mySqlExcept As MySqlException
            ' Unlike the read and insert methods, Update, Delete and GetMaxId put
            ' mySqlExcept.ToString() in the message, which adds the exception type and stack trace
            ' to the Message text.
            Throw New Exception("Error request update to Database: " + mySqlExcept.ToString())
        Finally
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Only value.IdMasterLoc is used; every other property is ignored. Returns the number of rows
    ''' removed, which is 0 when no row had that id.
    ''' </summary>
    Public Shared Function Delete(ByVal value As MasterLocation) As Integer
        ' This local Sql hides the thread-static field, so the field keeps whatever text the last
        ' select, insert or update on this thread put there.
        Dim Sql As String = "DELETE FROM `master_location` WHERE `ID_MASTER` = @ID_MASTER; "
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' The id is bound as a parameter, as in the select by id, so the statement text never
            ' changes.
            cmd.Parameters.AddWithValue("@ID_MASTER", value.IdMasterLoc)
            cmd.Parameters("@ID_MASTER").Direction = ParameterDirection.Input
            Return cmd.ExecuteNonQuery()
        Catch mySqlExcept As MySqlException
            Throw New Exception("Error request delete to Database: " + mySqlExcept.ToString())
        Finally
            ' The connection is closed whether the delete succeeds or throws.
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Returns the largest ID_MASTER stored when the query runs. For example, rows with ids 3, 7
    ''' and 12 give 12. It runs separately from Insert, so it only reflects rows present at the
    ''' moment it executes.
    ''' </summary>
    Public Shared Function GetMaxId() As Integer
        Dim retMax As Integer
        ' Sql is declared locally here, so this method does not overwrite the shared Sql text.
        Dim Sql As String = "SELECT MAX(`ID_MASTER`) AS MAX_ID FROM `master_location`"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            ' An aggregate with no GROUP BY yields exactly one row, so the loop body runs once.
            While dr.Read()
                ' MAX over an empty table returns one row holding NULL, so retMax keeps its
                ' default of 0.
                If dr("MAX_ID") IsNot DBNull.Value Then retMax = dr.GetInt32("MAX_ID")
            End While
            ' The Return is inside the Try, so FermeConnection in the Finally runs before the
            ' value reaches the caller.
            Return retMax
        Catch mySqlExcept As MySqlException
            Throw New Exception("Error request getmaxid to Database: " + mySqlExcept.ToString())
        Finally
            ' The Finally closes the connection held in this thread's conn field, the same field
            ' every other method here uses.
            FermeConnection(conn)
        End Try
    End Function

#End Region

End Class
