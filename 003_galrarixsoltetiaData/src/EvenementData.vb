' Reads and writes rows of the `evenement` MySQL table and maps them to Evenement objects and
' EvenementList collections. Each method that touches the database opens a connection, binds named
' parameters on a command, and then takes one of two paths. It either maps a reader through
' CreateListObjEvenement or CreateSingleObjEvenement, or it runs a non-query; either way the
' connection is closed in Finally. Filtered searches get their WHERE and ORDER BY text from
' GetSqlConditions, which chains conditions through AddCondition. The linked item and accessory id
' lists are stored as comma-separated text: ConvertiListShortToString writes it and
' RempliListShortFromString parses it back.
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd
Imports System.Text

Public Class EvenementData

    Private Const m_NomTable As String = "`evenement`"

    ''' <summary>
    ''' ThreadStatic gives each thread its own copy, so calls on different threads do not overwrite
    ''' each other's SQL text. Within one thread, a method must finish with Sql before another
    ''' method of this class reassigns it.
    ''' </summary>
    <System.ThreadStatic> Private Shared Sql As String

    ''' <summary>
    ''' Thread-local like Sql; every database method reassigns conn before use and passes it to
    ''' FermeConnection in its Finally block.
    ''' </summary>
    <System.ThreadStatic> Private Shared conn As MySqlConnection
    <System.ThreadStatic> Private Shared cmd As MySqlCommand
    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand
    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet
    ''' <summary>
    ''' Thread-local reader slot used by the methods that read rows, apart from
    ''' GetEvenementByFiltre, which keeps its reader in a local.
    ''' </summary>
    <System.ThreadStatic> Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader

    Private Shared InfoConn As InfoConnection = New InfoConnection
    ''' <summary>
    ''' Lists every event, latest start first. An error while mapping a row is passed on to the
    ''' caller.
    ''' </summary>
    Public Shared Function GetEvenementList() As EvenementList
        Sql = "SELECT * FROM `evenement`"

        '------------ tri par ordre décroissant
        Sql += " ORDER BY `DATE_DEBUT` DESC"

        Dim lst As EvenementList = New EvenementList()
        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            dr = ExecuteSelectRequete(cmd)

            ' The whole result set is mapped before the reader is closed, so a mapping error
            ' leaves no partial list for the caller.
            lst = CreateListObjEvenement(dr)

            CloseDataReader(dr)

            Return lst

        Catch myerror As MySqlException
            ' Only MySqlException is wrapped here, keeping just its message text; exceptions of
            ' any other type reach the caller unchanged.
            Throw New System.Exception("Error getEvenementList to Database: " & myerror.Message)
        Finally
            ' Finally also runs after the Return above, so the connection is closed on success as
            ' well as on failure.
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Lists the events of one type, latest start first; a type id with no events yields an empty
    ''' list rather than Nothing.
    ''' </summary>
    Public Shared Function GetEvenementListByIdTypeEvt(_IdTypeEvenement As Short) As EvenementList
        Sql = "SELECT * FROM `evenement` WHERE `ID_TYPE_EVT` = @ID_TYPE_EVT "

        Sql += " ORDER BY `DATE_DEBUT` DESC"

        Dim lst As EvenementList = New EvenementList()
        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            ' @ID_TYPE_EVT
            cmd.Parameters.AddWithValue("@ID_TYPE_EVT", _IdTypeEvenement)
            cmd.Parameters("@ID_TYPE_EVT").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)

            lst = CreateListObjEvenement(dr)

            CloseDataReader(dr)

            Return lst

        Catch myerror As MySqlException
            Throw New System.Exception("Error getEvenementList to Database: " & myerror.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Lists events of one type whose period overlaps the range from _dateDebut to _dateFin, with
    ''' both bounds inclusive, latest start first.
    ''' </summary>
    Public Shared Function GetEvenementListByTypeAndDates(_IdTypeEvt As Short,
                                                          _dateDebut As Date,
                                                          _dateFin As Date) As EvenementList

        Sql = "SELECT * FROM `evenement` WHERE `ID_TYPE_EVT` = @ID_TYPE_EVT "

        Sql += " AND "
        ' The three OR clauses together accept any overlap. This first one accepts an event that
        ' starts inside the range; with range 10 to 20, an event 15 to 25 matches here.
        Sql += " ((`DATE_DEBUT` >= @DATE_DEBUT AND `DATE_DEBUT` <= @DATE_FIN ) "
        ' Accepts an event that ends inside the range; with range 10 to 20, an event 5 to 15
        ' matches here and not in the first clause.
        Sql += " OR (`DATE_FIN` >= @DATE_DEBUT AND `DATE_FIN` <= @DATE_FIN ) "
        ' Accepts an event that spans the whole range; with range 10 to 20, an event 5 to 25
        ' matches only through this clause.
        Sql += " OR (`DATE_DEBUT` < @DATE_DEBUT AND `DATE_FIN` > @DATE_FIN ) "
        Sql += " )"

        Sql += " ORDER BY `DATE_DEBUT` DESC"

        Dim lst As EvenementList = New EvenementList()
        Try

            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' @ID_TYPE_EVT
            cmd.Parameters.AddWithValue("@ID_TYPE_EVT", _IdTypeEvt)
            cmd.Parameters("@ID_TYPE_EVT").Direction = ParameterDirection.Input

            ' @DATE_DEBUT
            cmd.Parameters.AddWithValue("@DATE_DEBUT", _dateDebut)
            cmd.Parameters("@DATE_DEBUT").Direction = ParameterDirection.Input

            ' @DATE_FIN
            cmd.Parameters.AddWithValue("@DATE_FIN", _dateFin)
            cmd.Parameters("@DATE_FIN").Direction = ParameterDirection.Input
            dr = ExecuteSelectRequete(cmd)

            lst = CreateListObjEvenement(dr)

            CloseDataReader(dr)

            Return lst

        Catch myerror As MySqlException
            Throw New System.Exception("Error getEvenementListbytypeAndDate to Database: " & myerror.Message.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Runs a SELECT whose WHERE and ORDER BY text comes from GetSqlConditions; with no restriction
    ''' in the filter it returns every row in the database's own order.
    ''' </summary>
    Public Shared Function GetEvenementByFiltre(_filtre As EvenementFiltre, _connectionString As String) As EvenementList

        Sql = "SELECT * FROM `evenement`"
        Sql += GetSqlConditions(_filtre)

        Dim lst As New EvenementList()
        Dim connexion As MySqlConnection = Nothing

        Try

            ' A Nothing or empty connection string falls back to the XML-configured connection
            ' used by the other methods.
            If _connectionString IsNot Nothing AndAlso _connectionString <> "" Then
                connexion = InitialiseConnection(_connectionString, False, True)
            Else
                connexion = InitialiseConnectionInXmlFile(True)
            End If

            ' Every filter parameter is bound whatever conditions GetSqlConditions emitted, so the
            ' names here must stay identical to the placeholders written there.
            Dim _cmd = CreateCommande(connexion, Sql)
            ' @ID_EVT
            _cmd.Parameters.AddWithValue("@ID_EVT", _filtre.IdEvenement)
            _cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input

            ' @ID_TYPE_EVT
            _cmd.Parameters.AddWithValue("@ID_TYPE_EVT", _filtre.IdTypeEvenement)
            _cmd.Parameters("@ID_TYPE_EVT").Direction = ParameterDirection.Input

            ' @ID_CLIENT_FACTURER
            _cmd.Parameters.AddWithValue("@ID_CLIENT_FACTURER", _filtre.IdClient)
            _cmd.Parameters("@ID_CLIENT_FACTURER").Direction = ParameterDirection.Input

            ' @DATE_DEBUT
            _cmd.Parameters.AddWithValue("@DATE_DEBUT", _filtre.DateDebut)
            _cmd.Parameters("@DATE_DEBUT").Direction = ParameterDirection.Input

            ' @DATE_FIN
            _cmd.Parameters.AddWithValue("@DATE_FIN", _filtre.DateFin)
            _cmd.Parameters("@DATE_FIN").Direction = ParameterDirection.Input

            ' @ID_CHANTIER
            _cmd.Parameters.AddWithValue("@ID_CHANTIER", _filtre.IdChantier)
            _cmd.Parameters("@ID_CHANTIER").Direction = ParameterDirection.Input

            ' @ID_AGENCE_DEPART
            _cmd.Parameters.AddWithValue("@ID_AGENCE_DEPART", _filtre.IdAgenceDepart)
            _cmd.Parameters("@ID_AGENCE_DEPART").Direction = ParameterDirection.Input

            ' @ID_AGENCE_RETOUR
            _cmd.Parameters.AddWithValue("@ID_AGENCE_RETOUR", _filtre.IdAgenceRetour)
            _cmd.Parameters("@ID_AGENCE_RETOUR").Direction = ParameterDirection.Input

            ' @ITEMS_LIER
            _cmd.Parameters.AddWithValue("@ITEMS_LIER", _filtre.ListIdItemsLier)
            _cmd.Parameters("@ITEMS_LIER").Direction = ParameterDirection.Input


            ' Execute request
            Dim reader As MySqlDataReader = ExecuteSelectRequete(_cmd)

            ' Mapping finishes before the command and reader are closed; on an exception these two
            ' close calls are skipped and only the Finally block runs.
            lst = CreateListObjEvenement(reader)

            CloseMysqlCommand(_cmd)
            CloseDataReader(reader)

            Return lst
        Catch myerror As MySqlException
            Throw New System.Exception("Error getEvenementListbytypeAndDate to Database: " & myerror.Message.ToString)
        Finally
            FermeConnection(connexion)
        End Try

    End Function
    ''' <summary>
    ''' Maps every row of the reader into a new list. Any exception while reading, such as a NULL in
    ''' an Int32 column, discards the rows already read and is passed on. A Nothing reader yields
    ''' an empty list.
    ''' </summary>
    Private Shared Function CreateListObjEvenement(_dr As MySqlDataReader) As EvenementList
        ' The bare Throw rethrows the same exception with its original stack trace, so this Try
        ' adds nothing to the error itself.
        Try
            Dim list As EvenementList = New EvenementList()
            Dim _Evenement As Evenement

            If Not _dr Is Nothing Then
                ' Each row becomes a new Evenement; columns are read by name, so their order in
                ' the table does not matter here.
                Do While _dr.Read()
                    _Evenement = New Evenement()

                    ' ID_EVT
                    _Evenement.IdEvenement = _dr.GetInt32("ID_EVT")

                    ' LIBELLE
                    If _dr("LIBELLE") IsNot DBNull.Value Then
                        _Evenement.Libelle = _dr.GetString("LIBELLE")
                    Else
                        _Evenement.Libelle = Nothing
                    End If

                    ' ID_TYPE_EVT
                    _Evenement.IdTypeEvenement = _dr.GetInt16("ID_TYPE_EVT")

                    ' DATE_DEBUT
                    _Evenement.DateDebut = _dr.GetDateTime("DATE_DEBUT")

                    ' DATE_FIN
                    _Evenement.DateFin = _dr.GetDateTime("DATE_FIN")

                    ' ID_CLIENT_FACTURER
                    _Evenement.IdClientAFacturer = _dr.GetInt32("ID_CLIENT_FACTURER")

                    ' COULEUR_FOND
                    If _dr("COULEUR_FOND") IsNot DBNull.Value Then
                        _Evenement.CouleurFond = _dr.GetString("COULEUR_FOND")
                    Else
                        _Evenement.CouleurFond = Nothing
                    End If

                    ' ID_CHANTIER
                    _Evenement.IdChantier = _dr.GetInt32("ID_CHANTIER")

                    '' ID_AGENCE_DEPART
                    _Evenement.IdAgenceDepart = _dr.GetInt32("ID_AGENCE_DEPART")

                    '' ID_AGENCE_RETOUR
                    _Evenement.IdAgenceRetour = _dr.GetInt32("ID_AGENCE_RETOUR")

                    '' ITEMS_LIER
                    If _dr("ITEMS_LIER") IsNot DBNull.Value Then
                        ' The ids are appended to the list object the new Evenement already holds;
                        ' if that list is Nothing, RempliListShortFromString adds nothing and it
                        ' stays Nothing.
                        RempliListShortFromString(_dr.GetString("ITEMS_LIER"), _Evenement.ListIdItemsLier)
                    Else
                        ' A NULL column gets a fresh empty list, so callers see no ids rather than
                        ' Nothing.
                        _Evenement.ListIdItemsLier = New List(Of Integer)
                    End If

                    '' ACC_LIER
                    If _dr("ACC_LIER") IsNot DBNull.Value Then
                        RempliListShortFromString(_dr.GetString("ACC_LIER"), _Evenement.ListIdAccessoiresLier)
                    Else
                        _Evenement.ListIdAccessoiresLier = New List(Of Integer)
                    End If

                    ' POPUP_INFO
                    If _dr("POPUP_INFO") IsNot DBNull.Value Then
                        _Evenement.PopupInfo = _dr.GetString("POPUP_INFO")
                    Else
                        _Evenement.PopupInfo = Nothing
                    End If

                    list.Add(_Evenement)
                Loop
            End If
            Return list
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' When no row has this id, the result is a new Evenement with default field values, not
    ''' Nothing. A mapping failure is passed on to the caller.
    ''' </summary>
    Public Shared Function GetEvenementById(_idEvt As Integer) As Evenement
        Sql = "SELECT * FROM `evenement`"
        Sql += " WHERE `ID_EVT` = @ID_EVT"

        ' This default object is what the caller receives unless CreateSingleObjEvenement returns
        ' another one.
        Dim _Evenement As New Evenement()
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' @ID_EVT
            cmd.Parameters.AddWithValue("@ID_EVT", _idEvt)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input
            dr = ExecuteSelectRequete(cmd)
            ' CreateSingleObjEvenement returns a new Evenement even when no row matched, so the
            ' result is never Nothing here.
            _Evenement = CreateSingleObjEvenement(dr)
            CloseDataReader(dr)
            Return _Evenement
        Catch myerror As MySqlException
            ' The wrapped message carries only the MySqlException text; a mapping error is not a
            ' MySqlException and passes through unchanged.
            Throw New System.Exception("Error getLocationList to Database: " & myerror.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function


    ''' <summary>
    ''' Maps the reader onto a single Evenement. Each row read overwrites its fields, so with
    ''' several rows the scalar fields end up holding the last row's values. With no rows, or a
    ''' Nothing reader, the result is a new Evenement with default values.
    ''' </summary>
    Private Shared Function CreateSingleObjEvenement(_dr As MySqlDataReader) As Evenement
        Try
            Dim _Evenement As Evenement = New Evenement()
            If Not _dr Is Nothing Then


                ' The loop has no early exit, so every row the query returns is read before the
                ' object is returned.
                Do While _dr.Read()

                    ' ID_EVT
                    _Evenement.IdEvenement = _dr.GetInt32("ID_EVT")

                    ' LIBELLE
                    If _dr("LIBELLE") IsNot DBNull.Value Then
                        _Evenement.Libelle = _dr.GetString("LIBELLE")
                    Else
                        _Evenement.Libelle = Nothing
                    End If


                    ' ID_TYPE_EVT
                    _Evenement.IdTypeEvenement = _dr.GetInt16("ID_TYPE_EVT")

                    ' DATE_DEBUT
                    _Evenement.DateDebut = _dr.GetDateTime("DATE_DEBUT")

                    ' DATE_FIN
                    _Evenement.DateFin = _dr.GetDateTime("DATE_FIN")

                    ' ID_CLIENT_FACTURER
                    _Evenement.IdClientAFacturer = _dr.GetInt32("ID_CLIENT_FACTURER")

                    ' COULEUR_FOND
                    If _dr("COULEUR_FOND") IsNot DBNull.Value Then
                        _Evenement.CouleurFond = _dr.GetString("COULEUR_FOND")
                    Else
                        _Evenement.CouleurFond = Nothing
                    End If

                    ' ID_CHANTIER
                    _Evenement.IdChantier = _dr.GetInt32("ID_CHANTIER")

                    '' ID_AGENCE_DEPART
                    _Evenement.IdAgenceDepart = _dr.GetInt32("ID_AGENCE_DEPART")

                    '' ID_AGENCE_RETOUR
                    _Evenement.IdAgenceRetour = _dr.GetInt32("ID_AGENCE_RETOUR")

                    '' ITEMS_LIER
                    If _dr("ITEMS_LIER") IsNot DBNull.Value Then
                        RempliListShortFromString(_dr.GetString("ITEMS_LIER"), _Evenement.ListIdItemsLier)
                    Else
                        _Evenement.ListIdItemsLier = New List(Of Integer)
                    End If

                    '' ACC_LIER
                    If _dr("ACC_LIER") IsNot DBNull.Value Then
                        RempliListShortFromString(_dr.GetString("ACC_LIER"), _Evenement.ListIdAccessoiresLier)
                    Else
                        _Evenement.ListIdAccessoiresLier = New List(Of Integer)
                    End If

                    ' POPUP_INFO
                    If _dr("POPUP_INFO") IsNot DBNull.Value Then
                        _Evenement.PopupInfo = _dr.GetString("POPUP_INFO")
                    Else
                        _Evenement.PopupInfo = Nothing
                    End If

                Loop

            End If
            Return _Evenement
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The VALUES list has no column names. It must list all 13 columns in the exact table order,
    ''' so adding or reordering a table column breaks this statement. The return value is the
    ''' affected-row count, 1 on success, not the new id, which is written to value.IdEvenement.
    ''' </summary>
    Public Shared Function Insert(value As Evenement) As Integer
        Sql = "INSERT INTO `evenement` VALUES (@ID_EVT,@LIBELLE,@ID_TYPE_EVT,@DATE_DEBUT,@DATE_FIN,@ID_CLIENT_FACTURER,@COULEUR_FOND,@ID_CHANTIER,@ID_AGENCE_DEPART,@ID_AGENCE_RETOUR, @ITEMS_LIER, @ACC_LIER,@POPUP_INFO)"
        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            ' @ID_EVT
            cmd.Parameters.AddWithValue("@ID_EVT", Nothing)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input

            ' @LIBELLE
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            ' @ID_TYPE_EVT
            cmd.Parameters.AddWithValue("@ID_TYPE_EVT", value.IdTypeEvenement)
            cmd.Parameters("@ID_TYPE_EVT").Direction = ParameterDirection.Input

            ' @DATE_DEBUT
            cmd.Parameters.AddWithValue("@DATE_DEBUT", value.DateDebut)
            cmd.Parameters("@DATE_DEBUT").Direction = ParameterDirection.Input

            ' @DATE_FIN
            cmd.Parameters.AddWithValue("@DATE_FIN", value.DateFin)
            cmd.Parameters("@DATE_FIN").Direction = ParameterDirection.Input

            '' @ID_CLIENT_FACTURER
            cmd.Parameters.AddWithValue("@ID_CLIENT_FACTURER", value.IdClientAFacturer)
            cmd.Parameters("@ID_CLIENT_FACTURER").Direction = ParameterDirection.Input

            ' @COULEUR_FOND
            cmd.Parameters.AddWithValue("@COULEUR_FOND", value.CouleurFond)
            cmd.Parameters("@COULEUR_FOND").Direction = ParameterDirection.Input

            ' @ID_CHANTIER
            cmd.Parameters.AddWithValue("@ID_CHANTIER", value.IdChantier)
            cmd.Parameters("@ID_CHANTIER").Direction = ParameterDirection.Input

            ' @ID_AGENCE_DEPART
            cmd.Parameters.AddWithValue("@ID_AGENCE_DEPART", value.IdAgenceDepart)
            cmd.Parameters("@ID_AGENCE_DEPART").Direction = ParameterDirection.Input

            ' @ID_AGENCE_RETOUR
            cmd.Parameters.AddWithValue("@ID_AGENCE_RETOUR", value.IdAgenceRetour)
            cmd.Parameters("@ID_AGENCE_RETOUR").Direction = ParameterDirection.Input

            ' @ITEMS_LIER
            cmd.Parameters.AddWithValue("@ITEMS_LIER", ConvertiListShortToString(value.ListIdItemsLier))
            cmd.Parameters("@ITEMS_LIER").Direction = ParameterDirection.Input

            ' @ACC_LIER
            cmd.Parameters.AddWithValue("@ACC_LIER", ConvertiListShortToString(value.ListIdAccessoiresLier))
            cmd.Parameters("@ACC_LIER").Direction = ParameterDirection.Input

            ' @POPUP_INFO
            cmd.Parameters.AddWithValue("@POPUP_INFO", value.PopupInfo)
            cmd.Parameters("@POPUP_INFO").Direction = ParameterDirection.Input

            ' ExecuteNonQuery must run before LastInsertedId is read, because that id belongs to
            ' this command's insert.
            Dim nbLignes As Integer = cmd.ExecuteNonQuery()
            ' The new id is the one the database assigned to this command's insert.
            value.IdEvenement = CInt(cmd.LastInsertedId)
            Return nbLignes
        Catch myerror As MySqlException
            Throw New System.Exception("Error request inserting to Database: " & myerror.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Rewrites every column except ID_EVT on the row whose id is value.IdEvenement. Returns the
    ''' affected-row count, which is 0 when no row has that id.
    ''' </summary>
    Public Shared Function Update(value As Evenement) As Integer
        Sql = "UPDATE `evenement` SET `LIBELLE` = @LIBELLE,`ID_TYPE_EVT` = @ID_TYPE_EVT,`DATE_DEBUT` = @DATE_DEBUT,`DATE_FIN` = @DATE_FIN,`ID_CLIENT_FACTURER` = @ID_CLIENT_FACTURER,`COULEUR_FOND` = @COULEUR_FOND , `ID_CHANTIER` = @ID_CHANTIER,`ID_AGENCE_DEPART` = @ID_AGENCE_DEPART,`ID_AGENCE_RETOUR` = @ID_AGENCE_RETOUR,`ITEMS_LIER` = @ITEMS_LIER, `ACC_LIER` = @ACC_LIER,`POPUP_INFO` = @POPUP_INFO  WHERE `ID_EVT` = @ID_EVT"

        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            ' @ID_EVT
            cmd.Parameters.AddWithValue("@ID_EVT", value.IdEvenement)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input

            ' @LIBELLE
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            ' @ID_TYPE_EVT
            cmd.Parameters.AddWithValue("@ID_TYPE_EVT", value.IdTypeEvenement)
            cmd.Parameters("@ID_TYPE_EVT").Direction = ParameterDirection.Input

            ' @DATE_DEBUT
            cmd.Parameters.AddWithValue("@DATE_DEBUT", value.DateDebut)
            cmd.Parameters("@DATE_DEBUT").Direction = ParameterDirection.Input

            ' @DATE_FIN
            cmd.Parameters.AddWithValue("@DATE_FIN", value.DateFin)
            cmd.Parameters("@DATE_FIN").Direction = ParameterDirection.Input

            '' @ID_CLIENT_FACTURER
            cmd.Parameters.AddWithValue("@ID_CLIENT_FACTURER", value.IdClientAFacturer)
            cmd.Parameters("@ID_CLIENT_FACTURER").Direction = ParameterDirection.Input

            ' @COULEUR_FOND
            cmd.Parameters.AddWithValue("@COULEUR_FOND", value.CouleurFond)
            cmd.Parameters("@COULEUR_FOND").Direction = ParameterDirection.Input

            ' @ID_CHANTIER
            cmd.Parameters.AddWithValue("@ID_CHANTIER", value.IdChantier)
            cmd.Parameters("@ID_CHANTIER").Direction = ParameterDirection.Input

            ' @ID_AGENCE_DEPART
            cmd.Parameters.AddWithValue("@ID_AGENCE_DEPART", value.IdAgenceDepart)
            cmd.Parameters("@ID_AGENCE_DEPART").Direction = ParameterDirection.Input

            ' @ID_AGENCE_RETOUR
            cmd.Parameters.AddWithValue("@ID_AGENCE_RETOUR", value.IdAgenceRetour)
            cmd.Parameters("@ID_AGENCE_RETOUR").Direction = ParameterDirection.Input

            ' @ITEMS_LIER
            cmd.Parameters.AddWithValue("@ITEMS_LIER", ConvertiListShortToString(value.ListIdItemsLier))
            cmd.Parameters("@ITEMS_LIER").Direction = ParameterDirection.Input

            ' @ACC_LIER
            cmd.Parameters.AddWithValue("@ACC_LIER", ConvertiListShortToString(value.ListIdAccessoiresLier))
            cmd.Parameters("@ACC_LIER").Direction = ParameterDirection.Input

            '' @POPUP_INFO
            cmd.Parameters.AddWithValue("@POPUP_INFO", value.PopupInfo)
            cmd.Parameters("@POPUP_INFO").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery()
        Catch myerror As MySqlException
            ' Unlike the read methods, this wraps the full ToString of the MySqlException,
            ' including its stack trace, not only the message.
            Throw New System.Exception("Error request update to Database: " & myerror.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Moves every event that departs from or returns to the given agency over to agency id 1, as
    ''' two separate UPDATE statements. The result is the sum of both row counts. For example, 3
    ''' events departing from and 2 returning to the agency, one of them doing both, give 5 for 4
    ''' distinct events.
    ''' </summary>
    Public Shared Function UpdateAgenceDepartRetourSuiteDeleteAgence(_idAgenceSupprimer As Integer) As Integer
        Try
            Sql = "UPDATE `evenement` SET `ID_AGENCE_DEPART` = 1 WHERE `ID_AGENCE_DEPART` = @ID_AGENCE_SUPPRIMER"
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_AGENCE_SUPPRIMER", _idAgenceSupprimer)
            cmd.Parameters("@ID_AGENCE_SUPPRIMER").Direction = ParameterDirection.Input
            Dim retour1 As Integer = cmd.ExecuteNonQuery()
            ' The second statement reuses the connection already open; if it throws, the first
            ' update has already been executed.
            Sql = "UPDATE `evenement` SET `ID_AGENCE_RETOUR` = 1 WHERE `ID_AGENCE_RETOUR` = @ID_AGENCE_SUPPRIMER"
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_AGENCE_SUPPRIMER", _idAgenceSupprimer)
            cmd.Parameters("@ID_AGENCE_SUPPRIMER").Direction = ParameterDirection.Input
            Dim retour2 As Integer = cmd.ExecuteNonQuery()
            Return retour1 + retour2
        Catch myerror As MySqlException
            Throw New System.Exception("Error request update to Database: " & myerror.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Deletes by value.IdEvenement only and returns the affected-row count, 0 when no row has that
    ''' id.
    ''' </summary>
    Public Shared Function Delete(value As Evenement) As Integer
        ' A local sql variable is used here, so the thread-static Sql field is left untouched.
        Dim sql As String = "DELETE FROM `evenement` WHERE `ID_EVT` = @ID_EVT "
        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, sql)

            ' @ID_EVT
            cmd.Parameters.AddWithValue("@ID_EVT", value.IdEvenement)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input
            Return cmd.ExecuteNonQuery()

        Catch myerror As MySqlException
            Throw New System.Exception("Error request delete to Database: " & myerror.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Returns the largest ID_EVT in the table, or 0 when the table is empty.
    ''' </summary>
    Public Shared Function GetMaxId() As Integer

        Dim sql As String = "SELECT MAX(`ID_EVT`) AS MAX_ID FROM `evenement`"

        Dim max As Integer

        Try

            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, sql)

            dr = ExecuteSelectRequete(cmd)
            ' MAX over the whole table yields exactly one row, so this loop runs once.
            Do While dr.Read()
                ' ID_EVT
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
                    max = dr.GetInt32("MAX_ID")
                End If
            Loop


            Return max

        Catch myerror As MySqlException
            Throw New System.Exception("Error request getmaxid to Database: " & myerror.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function


    ''' <summary>
    ''' Builds the text that follows "SELECT * FROM `evenement`" in GetEvenementByFiltre. It is an
    ''' empty string when the filter has no restriction; otherwise it is a WHERE chain that may be
    ''' followed by ORDER BY. It uses placeholders only, whose values GetEvenementByFiltre binds
    ''' under the same names; the linked-item test is the exception and embeds ids as literals.
    ''' </summary>
    Public Shared Function GetSqlConditions(_filtre As EvenementFiltre) As String

        If _filtre.HasRestriction Then

            Dim sql As StringBuilder = New StringBuilder()

            ' @ID_EVT
            If _filtre.HasRestrictionByIdEvenement() Then
                AddCondition(sql, " `ID_EVT` = @ID_EVT ")
            End If

            ' @ID_TYPE_EVT
            If _filtre.HasRestrictionByIdTypeEvenement() Then
                AddCondition(sql, " `ID_TYPE_EVT` = @ID_TYPE_EVT ")
            End If

            ' @ID_CLIENT_FACTURER
            If _filtre.HasRestrictionByIdClient() Then
                AddCondition(sql, " `ID_CLIENT_FACTURER` = @ID_CLIENT_FACTURER")
            End If

            ' @ID_CHANTIER
            If _filtre.HasRestrictionByIdChantier() Then
                AddCondition(sql, " `ID_CHANTIER` = @ID_CHANTIER ")
            End If

            ' @ID_AGENCE_DEPART
            If _filtre.HasRestrictionByIdAgenceDepart() Then
                AddCondition(sql, " `ID_AGENCE_DEPART` = @ID_AGENCE_DEPART ")
            End If

            '' @ID_AGENCE_RETOUR
            If _filtre.HasRestrictionByIdAgenceRetour() Then
                AddCondition(sql, " `ID_AGENCE_RETOUR` = @ID_AGENCE_RETOUR ")
            End If

            Dim condition As String = ""

            ' The two search flags choose which date test is applied. With both flags set, an
            ' event matches when it starts or ends in the range. With one flag set, only its own
            ' column is tested. With neither flag set, the full overlap test is used, which also
            ' accepts events spanning the range.
            If _filtre.HasRestrictionByRechercheParDateDebut() OrElse _filtre.HasRestrictionByRechercheParDateFin() Then

                ' With both search flags set, the test is added only when both dates are
                ' restricted; otherwise no date condition is written at all.
                If _filtre.HasRestrictionByRechercheParDateDebut() And _filtre.HasRestrictionByRechercheParDateFin() Then

                    If _filtre.HasRestrictionByDateDebut() And _filtre.HasRestrictionByDateFin() Then
                        condition += " ((`DATE_DEBUT` >= @DATE_DEBUT AND `DATE_DEBUT` <= @DATE_FIN ) "
                        condition += " OR (`DATE_FIN` >= @DATE_DEBUT AND `DATE_FIN` <= @DATE_FIN )) "
                    End If

                Else

                    ' Only one search flag is set in this branch. Its test still compares against
                    ' both @DATE_DEBUT and @DATE_FIN, and it is written only when the matching
                    ' date restriction is present.
                    If _filtre.HasRestrictionByRechercheParDateDebut() And _filtre.HasRestrictionByDateDebut() Then
                        condition += " (`DATE_DEBUT` >= @DATE_DEBUT AND `DATE_DEBUT` <= @DATE_FIN ) "
                    ElseIf _filtre.HasRestrictionByRechercheParDateFin() And _filtre.HasRestrictionByDateFin() Then
                        condition += " (`DATE_FIN` >= @DATE_DEBUT AND `DATE_FIN` <= @DATE_FIN ) "
                    End If

                End If

            Else

                ' @DATE_DEBUT
                ' @DATE_FIN
                If _filtre.HasRestrictionByDateDebut() And _filtre.HasRestrictionByDateFin() Then
                    condition += " ((`DATE_DEBUT` >= @DATE_DEBUT AND `DATE_DEBUT` <= @DATE_FIN ) "
                    condition += " OR (`DATE_FIN` >= @DATE_DEBUT AND `DATE_FIN` <= @DATE_FIN ) "
                    condition += " OR (`DATE_DEBUT` < @DATE_DEBUT AND `DATE_FIN` > @DATE_FIN )) "
                End If
            End If


            ' The date text goes in as one condition, with its OR clauses kept inside their own
            ' parentheses, so AddCondition's AND joins it to the others as a single term.
            If condition <> "" Then
                AddCondition(sql, condition)
            End If

            '  @ITEMS_LIER
            If _filtre.HasRestrictionByListIItemsLier AndAlso _filtre.ListIdItemsLier.Count > 0 Then
                Dim cpt As Integer = 0
                Dim conditionItemsLier As String = " ("
                ' Each Integer id is used as is.
                For Each _shortId As Integer In _filtre.ListIdItemsLier

                    conditionItemsLier += " (FIND_IN_SET (" & _shortId & ", `ITEMS_LIER`) > 0) "
                    ' OR is placed between terms but not after the last one; with n ids, cpt runs
                    ' from 0 to n-1 and n-1 separators are written.
                    If cpt < _filtre.ListIdItemsLier.Count - 1 Then
                        conditionItemsLier += " OR "
                    End If

                    cpt += 1
                Next
                conditionItemsLier += ") "
                AddCondition(sql, conditionItemsLier)
            End If

            ' order by 
            If _filtre.HasRestrictionByOrderBy Then
                If _filtre.OrdeyByDESC Then
                    sql.Append(" ORDER BY `DATE_DEBUT` DESC")
                Else
                    sql.Append(" ORDER BY `DATE_DEBUT` ASC")
                End If
            End If

            Return sql.ToString()

        Else
            Return String.Empty
        End If

    End Function


    Private Shared Function AddCondition(sql As StringBuilder, condition As String) As StringBuilder

        If sql.Length > 0 Then
            sql.Append(" AND " & condition)
        Else
            sql.Append(" WHERE " & condition)
        End If

        Return sql

    End Function
    ''' <summary>
    ''' Joins the ids with commas and no spaces, for example 3, 7 and 12 become "3,7,12". This is
    ''' the format FIND_IN_SET in GetSqlConditions expects. A Nothing or empty list gives an empty
    ''' string, and the result is typed Object although it always holds a String.
    ''' </summary>
    Public Shared Function ConvertiListShortToString(_readOnlyListOfShort As List(Of Integer)) As Object
        Dim str As String = ""
        If _readOnlyListOfShort IsNot Nothing AndAlso _readOnlyListOfShort.Count > 0 Then

            Dim cpt As Integer = 1
            For Each s In _readOnlyListOfShort

                str &= s

                ' cpt counts from 1, so a comma follows every id except the last.
                If cpt < _readOnlyListOfShort.Count Then
                    str += ","
                End If

                cpt += 1

            Next
        End If


        Return str
    End Function

    ''' <summary>
    ''' Appends the ids parsed from comma text to an existing list and never clears or replaces it.
    ''' Nothing is done when the list is Nothing or the text is Nothing or empty.
    ''' </summary>
    Public Shared Sub RempliListShortFromString(_str As String, _readOnlyListOfShort As List(Of Integer))

        If _readOnlyListOfShort IsNot Nothing AndAlso
            _str IsNot Nothing AndAlso _str <> "" Then

            ' Blank pieces are skipped and any piece Integer.Parse rejects is dropped silently, so
            ' " 3, 7,,x,12" yields 3, 7 and 12; surrounding spaces are accepted by Integer.Parse.
            Dim arr() As String = _str.Split(",")

            For Each s In arr
                Try
                    If s IsNot Nothing AndAlso s.Trim() <> "" Then
                        _readOnlyListOfShort.Add(Integer.Parse(s))
                    End If
                Catch ex As Exception

                End Try

            Next
        End If

    End Sub


End Class
