' Reads and writes rows of the MySQL table `paiement_base`, mapping each row to a PaiementBase and
' result sets to a PaiementBaseList. Callers first register connection strings through the
' Definit... functions, which keep them in shared fields and lists. Each CRUD method then opens
' its connection by two flags: the payment web-site database, the master VPS strings, or the
' connection from the XML file. The filtered read builds its WHERE and ORDER BY suffix with
' GetSqlConditions and AddCondition, then binds every filter value as a parameter. Each CRUD
' method closes its connection in a Finally block and rethrows a MySqlException as a plain
' Exception.
Imports System.Collections.Generic
Imports System.Text
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd

''' <summary>
''' Every member is Shared, so the class is used without an instance, and all connection settings
''' are kept for the whole process.
''' </summary>
Public Class PaiementBaseData

    ''' <summary>
    ''' The SQL strings below write the table name out in full, so renaming the table means changing
    ''' this constant and every query text.
    ''' </summary>
    Private Const m_NomTable As String = "`paiement_base`" ''''Nom de la table dans la base de données active

#Region "Classe public et Private et Déclarations Constante "

    ''' <summary>
    ''' One slot for each master host. A Definit call overwrites its slot, so the last accepted
    ''' string wins. The CRUD methods read the principal, secondary and tertiary slots.
    ''' </summary>
    Private Shared m_MasterConnectionStringPrincipalVPS As String
    Private Shared m_MasterConnectionStringSecondaireVPS As String
    Private Shared m_MasterConnectionStringTertiaireVPS As String
    Private Shared m_MasterConnectionStringSecoursVPS As String
    Private Shared m_MasterHostPrincipalVPS As String
    Private Shared m_MasterHostSecondaireVPS As String
    Private Shared m_MasterHostTertiaireVPS As String
    Private Shared m_MasterHostSecoursVPS As String
    ''' <summary>
    ''' Used only when a CRUD method is called with _ForBddSiteWeb True. The principal string serves
    ''' reads and writes, and the secondary string serves reads only.
    ''' </summary>
    Private Shared m_ConnectionStringWWW_Paiement_Principal As String   '' Anciennelemnt
    Private Shared m_ConnectionStringWWW_Paiement_Secondaire As String   '' Anciennelemnt
    Private Shared m_HostBddWWW_Paiement_Principal As String  ''''Anciennelemnt
    Private Shared m_HostBddWWW_Paiement_Secondaire As String  ''''Anciennelemnt

    '''' Stockage des connectionString dans une liste, pour pouvoir changer de connection en cas de non reponse ou de non connaxion du serveur
    Private Shared m_lstConnectionStringMasterWritable As New List(Of String)
    ''' <summary>
    ''' Filled in the order the Definit functions are called. Each accepted call appends, so
    ''' registering the same string twice leaves it in the list twice, and the _estWritable flag
    ''' chooses the list.
    ''' </summary>
    Private Shared m_lstConnectionStringMasterReadOnly As New List(Of String)
    Private Shared m_lstConnectionStringWWW_Paiement_Writable As New List(Of String)
    Private Shared m_lstConnectionStringWWW_Paiemen_ReadOnly As New List(Of String)

    ''' <summary>
    ''' Sql, conn, cmd and dr are reassigned by every CRUD method, and each thread has its own.
    ''' Delete and GetMaxId keep their SQL text in locals instead, but still write conn, cmd and dr.
    ''' </summary>
    <System.ThreadStatic> Private Shared Sql As String
    <System.ThreadStatic> Private Shared conn As MySqlConnection
    <System.ThreadStatic> Private Shared cmd As MySqlCommand
    ''' <summary>
    ''' Unlike Sql, conn, cmd and dr, these fields carry no ThreadStatic attribute, so every thread
    ''' shares one value for each.
    ''' </summary>
    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand
    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet
    <System.ThreadStatic> Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader

    ''' <summary>
    ''' Created once, when the class is first used, and shared by all threads.
    ''' </summary>
    Private Shared InfoConn As New InfoConnection

#End Region

#Region "Initialisation"

    ''' <summary>
    ''' Accepts the pair only when both strings are non-empty. VB string comparison treats Nothing
    ''' as "", so Nothing is rejected too. Example: ("", "host", True) returns False and changes no
    ''' field or list. An accepted call sets the principal slot and appends the string to the
    ''' writable or read-only master list.
    ''' </summary>
    Public Shared Function DefinitMasterConnectionStringPrincipalVPS(_connectionStringVPS As String, _hostVPS As String, _estWritable As Boolean) As Boolean

        If _connectionStringVPS <> "" AndAlso _hostVPS <> "" Then
            m_MasterConnectionStringPrincipalVPS = _connectionStringVPS
            m_MasterHostPrincipalVPS = _hostVPS
            If _estWritable Then
                m_lstConnectionStringMasterWritable.Add(_connectionStringVPS)
            Else
                m_lstConnectionStringMasterReadOnly.Add(_connectionStringVPS)
            End If
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Same checks and effects as the principal version, for the secondary slot. The two read
    ''' methods pass this string after the principal one.
    ''' </summary>
    Public Shared Function DefinitMasterConnectionStringSecondaireVPS(_connectionStringVPS As String, _hostVPS As String, _estWritable As Boolean) As Boolean

        If _connectionStringVPS <> "" AndAlso _hostVPS <> "" Then
            m_MasterConnectionStringSecondaireVPS = _connectionStringVPS
            m_MasterHostSecondaireVPS = _hostVPS
            If _estWritable Then
                m_lstConnectionStringMasterWritable.Add(_connectionStringVPS)
            Else
                m_lstConnectionStringMasterReadOnly.Add(_connectionStringVPS)
            End If
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Same checks and effects, for the tertiary slot. Only the read methods that use master
    ''' strings pass it, as the third string.
    ''' </summary>
    Public Shared Function DefinitMasterConnectionStringTertiaireVPS(_connectionStringVPS As String, _hostVPS As String, _estWritable As Boolean) As Boolean

        If _connectionStringVPS <> "" AndAlso _hostVPS <> "" Then
            m_MasterConnectionStringTertiaireVPS = _connectionStringVPS
            m_MasterHostTertiaireVPS = _hostVPS
            If _estWritable Then
                m_lstConnectionStringMasterWritable.Add(_connectionStringVPS)
            Else
                m_lstConnectionStringMasterReadOnly.Add(_connectionStringVPS)
            End If
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Same checks and effects, for the backup slot. It fills its own field and the master list
    ''' chosen by _estWritable.
    ''' </summary>
    Public Shared Function DefinitMasterConnectionStringSecoursVPS(_connectionStringVPS As String, _hostVPS As String, _estWritable As Boolean) As Boolean

        If _connectionStringVPS <> "" AndAlso _hostVPS <> "" Then
            m_MasterConnectionStringSecoursVPS = _connectionStringVPS
            m_MasterHostSecoursVPS = _hostVPS
            If _estWritable Then
                m_lstConnectionStringMasterWritable.Add(_connectionStringVPS)
            Else
                m_lstConnectionStringMasterReadOnly.Add(_connectionStringVPS)
            End If
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Same non-empty rule as the master functions. The string stored here is the one every CRUD
    ''' method uses when _ForBddSiteWeb is True.
    ''' </summary>
    Public Shared Function DefinitConnectionStringWWW_Paiement_Principal(_connectionStringBddSiteWeb As String, _hostBddSiteWeb As String, _estWritable As Boolean) As Boolean

        If _connectionStringBddSiteWeb <> "" AndAlso _hostBddSiteWeb <> "" Then
            m_ConnectionStringWWW_Paiement_Principal = _connectionStringBddSiteWeb
            m_HostBddWWW_Paiement_Principal = _hostBddSiteWeb
            If _estWritable Then
                m_lstConnectionStringWWW_Paiement_Writable.Add(_connectionStringBddSiteWeb)
            Else
                m_lstConnectionStringWWW_Paiemen_ReadOnly.Add(_connectionStringBddSiteWeb)
            End If
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Same rule. Only GetPaiementBaseList and GetPaiementBaseListByFiltre pass this string, after
    ''' the principal web-site string.
    ''' </summary>
    Public Shared Function DefinitConnectionStringWWW_Paiement_Secondaire(_connectionStringBddSiteWeb As String, _hostBddSiteWeb As String, _estWritable As Boolean) As Boolean

        If _connectionStringBddSiteWeb <> "" AndAlso _hostBddSiteWeb <> "" Then
            m_ConnectionStringWWW_Paiement_Secondaire = _connectionStringBddSiteWeb
            m_HostBddWWW_Paiement_Secondaire = _hostBddSiteWeb
            If _estWritable Then
                m_lstConnectionStringWWW_Paiement_Writable.Add(_connectionStringBddSiteWeb)
            Else
                m_lstConnectionStringWWW_Paiemen_ReadOnly.Add(_connectionStringBddSiteWeb)
            End If
            Return True
        Else
            Return False
        End If

    End Function

#End Region

#Region "Méthodes CRUD"

    ''' <summary>
    ''' Returns every row of the table. _ForBddSiteWeb takes priority over
    ''' _WorkWithMasterHostConnectionString, and when both are False the XML-file connection is
    ''' used. The mapping helper returns Nothing if any row fails to map, so callers can get Nothing
    ''' here instead of a list.
    ''' </summary>
    Public Shared Function GetPaiementBaseList(_WorkWithMasterHostConnectionString As Boolean, _ForBddSiteWeb As Boolean) As PaiementBaseList

        Sql = "SELECT * FROM `paiement_base`"

        Dim result As New PaiementBaseList

        Try
            ''initialise la connection
            If _ForBddSiteWeb Then
                ' The read methods pass more than one connection string (two for the web site,
                ' three for the master), while the write methods pass only the principal one.
                conn = InitialiseConnection(m_ConnectionStringWWW_Paiement_Principal, m_ConnectionStringWWW_Paiement_Secondaire, False, True)
            Else
                '''' Is User Working with Connection String in XML file
                If _WorkWithMasterHostConnectionString Then
                    conn = InitialiseConnection(m_MasterConnectionStringPrincipalVPS, m_MasterConnectionStringSecondaireVPS, m_MasterConnectionStringTertiaireVPS, False, True)
                Else
                    ' The True passed here matches every other call site of
                    ' InitialiseConnectionInXmlFile in this class.
                    conn = InitialiseConnectionInXmlFile(True)
                End If
            End If
            ' Sql, conn and cmd are ThreadStatic, so a call running on another thread cannot
            ' replace them between these steps.
            cmd = CreateCommande(conn, Sql)

            ''execute la commande
            dr = ExecuteSelectRequete(cmd)

            '' Chargement de la liste
            result = CreateListObjPaiementBase(dr)

            ''close DataReader pour fermer connection
            CloseDataReader(dr)

            ' The list is fully read before Return, and the Finally then closes the connection, so
            ' the caller never holds an open reader.
            Return result
        Catch ex As MySqlException
            ' Only MySqlException is wrapped, and only its Message is kept. Any other exception
            ' passes through unchanged after the Finally runs.
            Throw New Exception("Error getLocationList to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try

    End Function

    Public Shared Function GetPaiementBaseListByFiltre(_filtre As PaiementBaseFiltre, _WorkWithMasterHostConnectionString As Boolean, _ForBddSiteWeb As Boolean) As PaiementBaseList

        Sql = "SELECT * FROM `paiement_base`"
        ' With no restriction the suffix is String.Empty, and the query returns the whole table
        ' just as GetPaiementBaseList does.
        Sql &= GetSqlConditions(_filtre)

        Dim result As New PaiementBaseList

        Try
            ''initialise la connection
            If _ForBddSiteWeb Then
                conn = InitialiseConnection(m_ConnectionStringWWW_Paiement_Principal, m_ConnectionStringWWW_Paiement_Secondaire, False, True)
            Else
                '''' Is User Working with Connection String in XML file
                If _WorkWithMasterHostConnectionString Then
                    conn = InitialiseConnection(m_MasterConnectionStringPrincipalVPS, m_MasterConnectionStringSecondaireVPS, m_MasterConnectionStringTertiaireVPS, False, True)
                Else
                    conn = InitialiseConnectionInXmlFile(True)
                End If
            End If
            cmd = CreateCommande(conn, Sql)

            ''Add Parameters
            cmd.Parameters.AddWithValue("@ID", _filtre.IdPaiement)
            ' Every filter value is bound whether or not the SQL text names its placeholder, so
            ' each filter property is read even when its restriction is off. Input is already the
            ' ADO.NET default direction for a new parameter.
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PAIEMENT_KEY", _filtre.PaiementKey)
            cmd.Parameters("@PAIEMENT_KEY").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PAIEMENT_TOKEN", _filtre.PaiementToken)
            cmd.Parameters("@PAIEMENT_TOKEN").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_PAYEUR_PAYPAL", _filtre.IdPayeur)
            cmd.Parameters("@ID_PAYEUR_PAYPAL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LIBELLE", _filtre.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_USER_LOGICIEL", _filtre.IdUserLogiciel)
            cmd.Parameters("@ID_USER_LOGICIEL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_CLIENT_FACTURER", _filtre.IdClient)
            cmd.Parameters("@ID_CLIENT_FACTURER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PAIEMENT_STATUT", _filtre.PaiementStatut)
            cmd.Parameters("@PAIEMENT_STATUT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@MONTANT_TOTAL", _filtre.MontantTotal)
            cmd.Parameters("@MONTANT_TOTAL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@METHODE_PAIEMENT", _filtre.MethodePaiement)
            cmd.Parameters("@METHODE_PAIEMENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NUM_FACT_ENTETE", _filtre.NumFactEntete)
            cmd.Parameters("@NUM_FACT_ENTETE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_CREATION_PAIEMENT", _filtre.DateCreationPaiement)
            cmd.Parameters("@DATE_CREATION_PAIEMENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_RECEPTION_PAIEMENT", _filtre.DateReceptionPaiement)
            cmd.Parameters("@DATE_RECEPTION_PAIEMENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_RELANCE_PAIEMENT", _filtre.DateRelancePaiement)
            cmd.Parameters("@DATE_RELANCE_PAIEMENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_ANNULATION_PAIEMENT", _filtre.DateAnnulationPaiement)
            cmd.Parameters("@DATE_ANNULATION_PAIEMENT").Direction = ParameterDirection.Input

            ' @DATE_DEBUT and @DATE_FIN are shared by all four date columns. Every date
            ' restriction that is switched on is compared against the same two bounds.
            cmd.Parameters.AddWithValue("@DATE_DEBUT", _filtre.DateDebutRecherche)
            cmd.Parameters("@DATE_DEBUT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_FIN", _filtre.DateFinRecherche)
            cmd.Parameters("@DATE_FIN").Direction = ParameterDirection.Input

            ' The sort direction is written into the SQL text by GetSqlConditions, and the query
            ' never names this placeholder.
            cmd.Parameters.AddWithValue("@ORDERBY_CREATION_DESC", _filtre.OrdeyByDateCreationPaiementDESC)
            cmd.Parameters("@ORDERBY_CREATION_DESC").Direction = ParameterDirection.Input

            ''execute la commande
            dr = ExecuteSelectRequete(cmd)

            '' Chargement de la liste
            result = CreateListObjPaiementBase(dr)

            ''close DataReader pour fermer connection
            CloseDataReader(dr)

            Return result
        Catch ex As MySqlException
            Throw New Exception("Error getEvenementListbytypeAndDate to Database: " & ex.Message.ToString())
        Finally
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Reads the reader to its end and adds one PaiementBase per row. A Nothing reader gives an
    ''' empty list. Any exception while mapping, such as a NULL in a column read without a DBNull
    ''' check, discards the whole list and returns Nothing.
    ''' </summary>
    Private Shared Function CreateListObjPaiementBase(_dr As MySqlDataReader) As PaiementBaseList

        Try
            Dim result = New PaiementBaseList()

            If _dr IsNot Nothing Then
                While _dr.Read()
                    Dim value As New PaiementBase
                    ' ID is read with no DBNull check, so a NULL there raises the exception that
                    ' makes the method return Nothing.
                    value.Id = _dr.GetInt32("ID")

                    ' Nullable text columns are checked against DBNull first and become Nothing
                    ' instead of raising an exception.
                    If _dr("PAIEMENT_KEY") IsNot DBNull.Value Then
                        value.PaiementKey = _dr.GetString("PAIEMENT_KEY")
                    Else
                        value.PaiementKey = Nothing
                    End If
                    If _dr("PAIEMENT_TOKEN") IsNot DBNull.Value Then
                        value.PaiementToken = _dr.GetString("PAIEMENT_TOKEN")
                    Else
                        value.PaiementToken = Nothing
                    End If

                    If _dr("ID_PAYEUR_PAYPAL") IsNot DBNull.Value Then
                        value.IdPayeurPaypal = _dr.GetString("ID_PAYEUR_PAYPAL")
                    Else
                        value.IdPayeurPaypal = Nothing
                    End If

                    If _dr("LIBELLE") IsNot DBNull.Value Then
                        value.Libelle = _dr.GetString("LIBELLE")
                    Else
                        value.Libelle = Nothing
                    End If

                    ' Column ID_USER_LOGICIEL is stored in property IdUserRegister. Insert and
                    ' Update write the same property back to this column.
                    value.IdUserRegister = _dr.GetInt32("ID_USER_LOGICIEL")
                    value.IdClient = _dr.GetInt32("ID_CLIENT_FACTURER")
                    ' PAIEMENT_STATUT and METHODE_PAIEMENT are read as 16-bit integers, so the
                    ' property types must accept Short.
                    value.PaiementStatut = _dr.GetInt16("PAIEMENT_STATUT")
                    ' ID_DEVISE is written by Insert and Update and read back here.
                    If _dr("ID_DEVISE") IsNot DBNull.Value Then
                        ' When ID_DEVISE is NULL no assignment is made, and IdDevisePaiement keeps
                        ' whatever a new PaiementBase holds.
                        value.IdDevisePaiement = _dr.GetInt16("ID_DEVISE")
                    End If
                    ' MONTANT_TOTAL is read as Decimal, so the amount keeps its exact decimal
                    ' value.
                    value.MontantTotal = _dr.GetDecimal("MONTANT_TOTAL")
                    value.MethodePaiement = _dr.GetInt16("METHODE_PAIEMENT")

                    If _dr("ITEM_NAME") IsNot DBNull.Value Then
                        value.ItemName = _dr.GetString("ITEM_NAME")
                    Else
                        value.ItemName = Nothing
                    End If

                    value.ItemQty = _dr.GetInt32("ITEM_QTY")
                    value.NumFactEntete = _dr.GetInt32("NUM_FACT_ENTETE")

                    ' The four dates are read with no DBNull check, so a row with any NULL date
                    ' makes the whole method return Nothing.
                    value.DateCreationPaiement = _dr.GetDateTime("DATE_CREATION_PAIEMENT")
                    value.DateReceptionPaiement = _dr.GetDateTime("DATE_RECEPTION_PAIEMENT")
                    value.DateRelancePaiement = _dr.GetDateTime("DATE_RELANCE_PAIEMENT")
                    value.DateAnnulationPaiement = _dr.GetDateTime("DATE_ANNULATION_PAIEMENT")

                    result.Add(value)
                End While
            End If

            Return result
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Maps a reader onto one PaiementBase. Each row overwrites the same object, so with several
    ''' rows the last one wins. With zero rows a fresh, unfilled PaiementBase comes back, not
    ''' Nothing. ID_DEVISE is not read here, so IdDevisePaiement keeps the new object's value.
    ''' </summary>
    Private Shared Function CreateSingleObjPaiementBase(_dr As MySqlDataReader) As PaiementBase

        Try
            Dim result = New PaiementBase

            If _dr IsNot Nothing Then
                While _dr.Read()
                    result.Id = _dr.GetInt32("ID")
                    If _dr("PAIEMENT_KEY") IsNot DBNull.Value Then
                        result.PaiementKey = _dr.GetString("PAIEMENT_KEY")
                    Else
                        result.PaiementKey = Nothing
                    End If
                    If _dr("PAIEMENT_TOKEN") IsNot DBNull.Value Then
                        result.PaiementToken = _dr.GetString("PAIEMENT_TOKEN")
                    Else
                        result.PaiementToken = Nothing
                    End If
                    If _dr("ID_PAYEUR_PAYPAL") IsNot DBNull.Value Then
                        result.IdPayeurPaypal = _dr.GetString("ID_PAYEUR_PAYPAL")
                    Else
                        result.IdPayeurPaypal = Nothing
                    End If
                    If _dr("LIBELLE") IsNot DBNull.Value Then
                        result.Libelle = _dr.GetString("LIBELLE")
                    Else
                        result.Libelle = Nothing
                    End If
                    result.IdUserRegister = _dr.GetInt32("ID_USER_LOGICIEL")
                    result.IdClient = _dr.GetInt32("ID_CLIENT_FACTURER")
                    result.PaiementStatut = _dr.GetInt16("PAIEMENT_STATUT")
                    result.MontantTotal = _dr.GetDecimal("MONTANT_TOTAL")
                    result.MethodePaiement = _dr.GetInt16("METHODE_PAIEMENT")
                    If _dr("ITEM_NAME") IsNot DBNull.Value Then
                        result.ItemName = _dr.GetString("ITEM_NAME")
                    Else
                        result.ItemName = Nothing
                    End If
                    result.ItemQty = _dr.GetInt32("ITEM_QTY")
                    result.NumFactEntete = _dr.GetInt32("NUM_FACT_ENTETE")
                    result.DateCreationPaiement = _dr.GetDateTime("DATE_CREATION_PAIEMENT")
                    result.DateReceptionPaiement = _dr.GetDateTime("DATE_RECEPTION_PAIEMENT")
                    result.DateRelancePaiement = _dr.GetDateTime("DATE_RELANCE_PAIEMENT")
                    result.DateAnnulationPaiement = _dr.GetDateTime("DATE_ANNULATION_PAIEMENT")
                End While
            End If

            Return result
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''
    ''''La méthode Insert Mettre à jour l’objet et retourne l'ID généré par la base de données
    ''
    Public Shared Function Insert(ByVal value As PaiementBase, _WorkWithMasterHostConnectionString As Boolean, _ForBddSiteWeb As Boolean) As Integer

        ' The VALUES list has no column list, so its 18 placeholders must match the table's
        ' columns in count and order. Adding or reordering a column means changing this text.
        Sql = "INSERT INTO `paiement_base` " +
        "VALUES (@ID,@PAIEMENT_KEY,@PAIEMENT_TOKEN,@ID_PAYEUR_PAYPAL,@LIBELLE,@ID_USER_LOGICIEL,@ID_CLIENT_FACTURER,@PAIEMENT_STATUT,@MONTANT_TOTAL,@ID_DEVISE,@METHODE_PAIEMENT,@ITEM_NAME,@ITEM_QTY,@NUM_FACT_ENTETE,@DATE_CREATION_PAIEMENT,@DATE_RECEPTION_PAIEMENT,@DATE_RELANCE_PAIEMENT,@DATE_ANNULATION_PAIEMENT)"

        Try
            ''initialise la connection
            If _ForBddSiteWeb Then
                ' Writes use only the principal string for the chosen target. The secondary and
                ' tertiary strings are passed only by the read methods.
                conn = InitialiseConnection(m_ConnectionStringWWW_Paiement_Principal, False, True)
            Else
                '''' Is User Working with Connection String in XML file
                If _WorkWithMasterHostConnectionString Then
                    conn = InitialiseConnection(m_MasterConnectionStringPrincipalVPS, False, True)
                Else
                    conn = InitialiseConnectionInXmlFile(True)
                End If
            End If
            cmd = CreateCommande(conn, Sql)

            ''Add Parameters

            cmd.Parameters.AddWithValue("@ID", Nothing)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PAIEMENT_KEY", value.PaiementKey)
            cmd.Parameters("@PAIEMENT_KEY").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PAIEMENT_TOKEN", value.PaiementToken)
            cmd.Parameters("@PAIEMENT_TOKEN").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_PAYEUR_PAYPAL", value.IdPayeurPaypal)
            cmd.Parameters("@ID_PAYEUR_PAYPAL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_USER_LOGICIEL", value.IdUserRegister)
            cmd.Parameters("@ID_USER_LOGICIEL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_CLIENT_FACTURER", value.IdClient)
            cmd.Parameters("@ID_CLIENT_FACTURER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PAIEMENT_STATUT", value.PaiementStatut)
            cmd.Parameters("@PAIEMENT_STATUT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@MONTANT_TOTAL", value.MontantTotal)
            cmd.Parameters("@MONTANT_TOTAL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_DEVISE", value.IdDevisePaiement)
            cmd.Parameters("@ID_DEVISE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@METHODE_PAIEMENT", value.MethodePaiement)
            cmd.Parameters("@METHODE_PAIEMENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ITEM_NAME", value.ItemName)
            cmd.Parameters("@ITEM_NAME").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ITEM_QTY", value.ItemQty)
            cmd.Parameters("@ITEM_QTY").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NUM_FACT_ENTETE", value.NumFactEntete)
            cmd.Parameters("@NUM_FACT_ENTETE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_CREATION_PAIEMENT", value.DateCreationPaiement)
            cmd.Parameters("@DATE_CREATION_PAIEMENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_RECEPTION_PAIEMENT", value.DateReceptionPaiement)
            cmd.Parameters("@DATE_RECEPTION_PAIEMENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_RELANCE_PAIEMENT", value.DateRelancePaiement)
            cmd.Parameters("@DATE_RELANCE_PAIEMENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_ANNULATION_PAIEMENT", value.DateAnnulationPaiement)
            cmd.Parameters("@DATE_ANNULATION_PAIEMENT").Direction = ParameterDirection.Input

            ''execute la commande
            cmd.ExecuteNonQuery()
            ' value.Id is overwritten in place with the id the database assigned to this
            ' command's insert, and that same number is returned.
            value.Id = CInt(cmd.LastInsertedId)
            ' The result is the same number as value.Id after this call.
            Return value.Id
        Catch ex As MySqlException
            ' As in the read methods, only the Message is kept. An exception other than
            ' MySqlException passes through unchanged.
            Throw New Exception("Error request inserting to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Overwrites all 17 non-key columns of the row whose ID equals value.Id. A PaiementBase that
    ''' is only partly filled therefore writes its unset properties over the stored values.
    ''' </summary>
    Public Shared Function Update(ByVal value As PaiementBase, _WorkWithMasterHostConnectionString As Boolean, _ForBddSiteWeb As Boolean) As Integer

        Sql = "UPDATE `paiement_base` SET `LIBELLE` = @LIBELLE,`PAIEMENT_KEY` = @PAIEMENT_KEY,`PAIEMENT_TOKEN` = @PAIEMENT_TOKEN,`ID_PAYEUR_PAYPAL` = @ID_PAYEUR_PAYPAL,`ID_USER_LOGICIEL` = @ID_USER_LOGICIEL,`ID_CLIENT_FACTURER` = @ID_CLIENT_FACTURER, " &
            "`PAIEMENT_STATUT` = @PAIEMENT_STATUT,`MONTANT_TOTAL` = @MONTANT_TOTAL,`ID_DEVISE` = @ID_DEVISE,`METHODE_PAIEMENT` = @METHODE_PAIEMENT, " &
            "`ITEM_NAME` = @ITEM_NAME,`ITEM_QTY` = @ITEM_QTY,`NUM_FACT_ENTETE` = @NUM_FACT_ENTETE,`DATE_CREATION_PAIEMENT` = @DATE_CREATION_PAIEMENT,`DATE_RECEPTION_PAIEMENT` = @DATE_RECEPTION_PAIEMENT, " &
            " `DATE_RELANCE_PAIEMENT` = @DATE_RELANCE_PAIEMENT,`DATE_ANNULATION_PAIEMENT` = @DATE_ANNULATION_PAIEMENT " &
            " WHERE `ID` = @ID"

        Try
            ''initialise la connection
            If _ForBddSiteWeb Then
                conn = InitialiseConnection(m_ConnectionStringWWW_Paiement_Principal, False, True)
            Else
                '''' Is User Working with Connection String in XML file
                If _WorkWithMasterHostConnectionString Then
                    conn = InitialiseConnection(m_MasterConnectionStringPrincipalVPS, False, True)
                Else
                    conn = InitialiseConnectionInXmlFile(True)
                End If
            End If
            cmd = CreateCommande(conn, Sql)

            ''Add Parameters
            cmd.Parameters.AddWithValue("@ID", value.Id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PAIEMENT_KEY", value.PaiementKey)
            cmd.Parameters("@PAIEMENT_KEY").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PAIEMENT_TOKEN", value.PaiementToken)
            cmd.Parameters("@PAIEMENT_TOKEN").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_PAYEUR_PAYPAL", value.IdPayeurPaypal)
            cmd.Parameters("@ID_PAYEUR_PAYPAL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_USER_LOGICIEL", value.IdUserRegister)
            cmd.Parameters("@ID_USER_LOGICIEL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_CLIENT_FACTURER", value.IdClient)
            cmd.Parameters("@ID_CLIENT_FACTURER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PAIEMENT_STATUT", value.PaiementStatut)
            cmd.Parameters("@PAIEMENT_STATUT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@MONTANT_TOTAL", value.MontantTotal)
            cmd.Parameters("@MONTANT_TOTAL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_DEVISE", value.IdDevisePaiement)
            cmd.Parameters("@ID_DEVISE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@METHODE_PAIEMENT", value.MethodePaiement)
            cmd.Parameters("@METHODE_PAIEMENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ITEM_NAME", value.ItemName)
            cmd.Parameters("@ITEM_NAME").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ITEM_QTY", value.ItemQty)
            cmd.Parameters("@ITEM_QTY").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NUM_FACT_ENTETE", value.NumFactEntete)
            cmd.Parameters("@NUM_FACT_ENTETE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_CREATION_PAIEMENT", value.DateCreationPaiement)
            cmd.Parameters("@DATE_CREATION_PAIEMENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_RECEPTION_PAIEMENT", value.DateReceptionPaiement)
            cmd.Parameters("@DATE_RECEPTION_PAIEMENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_RELANCE_PAIEMENT", value.DateRelancePaiement)
            cmd.Parameters("@DATE_RELANCE_PAIEMENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_ANNULATION_PAIEMENT", value.DateAnnulationPaiement)
            cmd.Parameters("@DATE_ANNULATION_PAIEMENT").Direction = ParameterDirection.Input

            ' Returns the row count reported by ExecuteNonQuery. It is 0 when no row has value.Id,
            ' and that case raises no error.
            Return cmd.ExecuteNonQuery()

        Catch ex As MySqlException
            ' Unlike Insert, the new message includes ex.ToString, so it carries the stack trace
            ' as well as the message.
            Throw New Exception("Error request update to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Only value.Id is read from the argument. The return value is the affected-row count, 0 when
    ''' the id is absent.
    ''' </summary>
    Public Shared Function Delete(ByVal value As PaiementBase, _WorkWithMasterHostConnectionString As Boolean, _ForBddSiteWeb As Boolean) As Integer

        Dim sqlDelete As String = "DELETE FROM `paiement_base` WHERE `ID` = @ID"
        Try
            ''initialise la connection
            If _ForBddSiteWeb Then
                conn = InitialiseConnection(m_ConnectionStringWWW_Paiement_Principal, False, True)
            Else
                '''' Is User Working with Connection String in XML file
                If _WorkWithMasterHostConnectionString Then
                    conn = InitialiseConnection(m_MasterConnectionStringPrincipalVPS, False, True)
                Else
                    conn = InitialiseConnectionInXmlFile(True)
                End If
            End If
            cmd = CreateCommande(conn, sqlDelete)

            ''Add Parameter
            cmd.Parameters.AddWithValue("@ID", value.Id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery()

        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Returns the largest ID in the table. On an empty table MAX yields NULL and the method
    ''' returns 0.
    ''' </summary>
    Public Shared Function GetMaxId(_WorkWithMasterHostConnectionString As Boolean, _ForBddSiteWeb As Boolean) As Integer

        ' Starts at 0 and stays 0 when the table is empty.
        Dim maxId As Integer

        ' This local hides the shared field sql2 of the same name, so the field is not changed.
        Dim sql2 As String = "SELECT MAX(`ID`) AS MAX_ID FROM `paiement_base`"

        Try
            ''initialise la connection
            If _ForBddSiteWeb Then
                conn = InitialiseConnection(m_ConnectionStringWWW_Paiement_Principal, False, True)
            Else
                '''' Is User Working with Connection String in XML file
                If _WorkWithMasterHostConnectionString Then
                    conn = InitialiseConnection(m_MasterConnectionStringPrincipalVPS, False, True)
                Else
                    conn = InitialiseConnectionInXmlFile(True)
                End If
            End If
            cmd = CreateCommande(conn, sql2)

            '' execute la commande
            dr = ExecuteSelectRequete(cmd)

            ' MAX returns a single row, so the loop body runs once.
            While dr.Read()

                ' The ordinal is looked up by alias and then tested for NULL. This is what turns
                ' the empty-table NULL into the default 0.
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
                    maxId = dr.GetInt32("MAX_ID")
                End If

            End While

            Return maxId

        Catch ex As MySqlException
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try

    End Function

#End Region

#Region "Gestion des Filtres"

    ''' <summary>
    ''' Builds the text added after the base SELECT: a WHERE clause of AND-ed conditions in a fixed
    ''' order, then an optional ORDER BY. It returns String.Empty when HasRestriction is False,
    ''' whatever the other flags say. Its placeholders must match the parameters bound in
    ''' GetPaiementBaseListByFiltre.
    ''' </summary>
    Public Shared Function GetSqlConditions(_filtre As PaiementBaseFiltre) As String

        If _filtre.HasRestriction Then
            Dim sqlBuilder As New StringBuilder

            If _filtre.HasRestrictionByIdPaiement Then
                AddCondition(sqlBuilder, " `ID` = @ID ")
            End If

            If _filtre.HasRestrictionByIdUserLogiciel Then
                AddCondition(sqlBuilder, " `ID_USER_LOGICIEL` = @ID_USER_LOGICIEL")
            End If

            If _filtre.HasRestrictionByIdClient Then
                AddCondition(sqlBuilder, " `ID_CLIENT_FACTURER` = @ID_CLIENT_FACTURER")
            End If

            If _filtre.HasRestrictionByPaiementKey Then
                AddCondition(sqlBuilder, " `PAIEMENT_KEY` = @PAIEMENT_KEY")
            End If

            If _filtre.HasRestrictionByPaiementToken Then
                AddCondition(sqlBuilder, " `PAIEMENT_TOKEN` = @PAIEMENT_TOKEN")
            End If

            If _filtre.HasRestrictionByIdPayeur Then
                AddCondition(sqlBuilder, " `ID_PAYEUR_PAYPAL` = @ID_PAYEUR_PAYPAL")
            End If

            If _filtre.HasRestrictionByLibelle Then
                ' CONCAT around the parameter makes this a substring match. Example: Libelle "abc"
                ' becomes the pattern %abc%. A % or _ inside the value still acts as a wildcard.
                AddCondition(sqlBuilder, " `LIBELLE` LIKE CONCAT('%', @LIBELLE, '%')")
            End If

            If _filtre.HasRestrictionByPaiementStatut Then
                AddCondition(sqlBuilder, " `PAIEMENT_STATUT` = @PAIEMENT_STATUT ")
            End If

            If _filtre.HasRestrictionByMontantTotal Then
                AddCondition(sqlBuilder, " `MONTANT_TOTAL` = @MONTANT_TOTAL ")
            End If

            If _filtre.HasRestrictionByMethodePaiement Then
                AddCondition(sqlBuilder, " `METHODE_PAIEMENT` = @METHODE_PAIEMENT ")
            End If
            ' Reused for each date column and reset to "" before the next one, so one column's
            ' condition never joins another's.
            Dim mySqlCondition As String = ""
            ' With both bounds each selected date column gets its own inclusive range. The ranges
            ' are joined with AND, so a row must fall inside the range on every selected column.
            ' If no date column is selected, neither bound adds anything.
            If _filtre.HasRestrictionByDateDebut AndAlso _filtre.HasRestrictionByDateFin Then

                '' If filterDateDebut et datefin 
                If _filtre.HasRestrictionByDateCreationPaiement Then
                    mySqlCondition &= " (`DATE_CREATION_PAIEMENT` >= @DATE_DEBUT AND `DATE_CREATION_PAIEMENT` <= @DATE_FIN ) "
                End If
                If mySqlCondition <> "" Then
                    AddCondition(sqlBuilder, mySqlCondition)
                End If

                mySqlCondition = ""
                If _filtre.HasRestrictionByDateReceptionPaiement Then
                    mySqlCondition &= " (`DATE_RECEPTION_PAIEMENT` >= @DATE_DEBUT AND `DATE_RECEPTION_PAIEMENT` <= @DATE_FIN ) "
                End If
                If mySqlCondition <> "" Then
                    AddCondition(sqlBuilder, mySqlCondition)
                End If

                mySqlCondition = ""
                If _filtre.HasRestrictionByDateRelancePaiement Then
                    mySqlCondition &= " (`DATE_RELANCE_PAIEMENT` >= @DATE_DEBUT AND `DATE_RELANCE_PAIEMENT` <= @DATE_FIN ) "
                End If
                If mySqlCondition <> "" Then
                    AddCondition(sqlBuilder, mySqlCondition)
                End If

                mySqlCondition = ""
                If _filtre.HasRestrictionByDateAnnulationPaiement Then
                    mySqlCondition &= " (`DATE_ANNULATION_PAIEMENT` >= @DATE_DEBUT AND `DATE_ANNULATION_PAIEMENT` <= @DATE_FIN ) "
                End If
                If mySqlCondition <> "" Then
                    AddCondition(sqlBuilder, mySqlCondition)
                End If

            ElseIf _filtre.HasRestrictionByDateDebut OrElse _filtre.HasRestrictionByDateFin Then
                ''' Sif filtreDateDebut ou datefin

                If _filtre.HasRestrictionByDateCreationPaiement Then
                    ' With one bound only, the debut test comes first, so the fin branch is
                    ' reached only when there is no debut bound. Example: only DateFin with
                    ' creation selected gives " (`DATE_CREATION_PAIEMENT` <= @DATE_FIN) ".
                    If _filtre.HasRestrictionByDateDebut Then
                        mySqlCondition &= " (`DATE_CREATION_PAIEMENT` >= @DATE_DEBUT) "
                    ElseIf _filtre.HasRestrictionByDateFin Then
                        mySqlCondition &= " (`DATE_CREATION_PAIEMENT` <= @DATE_FIN) "
                    End If
                End If
                If mySqlCondition <> "" Then
                    AddCondition(sqlBuilder, mySqlCondition)
                End If

                mySqlCondition = ""
                If _filtre.HasRestrictionByDateReceptionPaiement Then
                    If _filtre.HasRestrictionByDateDebut Then
                        mySqlCondition &= " (`DATE_RECEPTION_PAIEMENT` >= @DATE_DEBUT) "
                    ElseIf _filtre.HasRestrictionByDateFin Then
                        mySqlCondition &= " (`DATE_RECEPTION_PAIEMENT` <= @DATE_FIN) "
                    End If
                End If
                If mySqlCondition <> "" Then
                    AddCondition(sqlBuilder, mySqlCondition)
                End If

                mySqlCondition = ""
                If _filtre.HasRestrictionByDateRelancePaiement Then
                    If _filtre.HasRestrictionByDateDebut Then
                        mySqlCondition &= " (`DATE_RELANCE_PAIEMENT` >= @DATE_DEBUT) "
                    ElseIf _filtre.HasRestrictionByDateFin Then
                        mySqlCondition &= " (`DATE_RELANCE_PAIEMENT` <= @DATE_FIN) "
                    End If
                End If
                If mySqlCondition <> "" Then
                    AddCondition(sqlBuilder, mySqlCondition)
                End If

                mySqlCondition = ""
                If _filtre.HasRestrictionByDateAnnulationPaiement Then
                    If _filtre.HasRestrictionByDateDebut Then
                        mySqlCondition &= " (`DATE_ANNULATION_PAIEMENT` >= @DATE_DEBUT) "
                    ElseIf _filtre.HasRestrictionByDateFin Then
                        mySqlCondition &= " (`DATE_ANNULATION_PAIEMENT` <= @DATE_FIN) "
                    End If
                End If
                If mySqlCondition <> "" Then
                    AddCondition(sqlBuilder, mySqlCondition)
                End If
            End If

            ' ORDER BY is appended directly, not through AddCondition, and it must stay last. If
            ' it came earlier, a following AddCondition would see a non-empty builder and add "
            ' AND ..." after the ORDER BY. When it is the only restriction, the suffix is just "
            ' ORDER BY ...".
            If _filtre.HasRestrictionByOrderByDateCreationPaiement Then
                If _filtre.OrdeyByDateCreationPaiementDESC Then
                    sqlBuilder.Append(" ORDER BY `DATE_CREATION_PAIEMENT` DESC")
                Else
                    sqlBuilder.Append(" ORDER BY `DATE_CREATION_PAIEMENT` ASC")
                End If
            End If

            Return sqlBuilder.ToString()
        Else
            ' HasRestriction acts as the master switch for the whole suffix.
            Return String.Empty
        End If

    End Function

    ''' <summary>
    ''' Uses the builder's length to choose the joining word. When the builder is empty the
    ''' condition starts with " WHERE ", and otherwise with " AND ". This depends on the builder
    ''' holding nothing but conditions up to that point. The same builder is returned, and the
    ''' callers here ignore it.
    ''' </summary>
    Private Shared Function AddCondition(sqlBuilder As StringBuilder, condition As String) As StringBuilder

        If sqlBuilder.Length > 0 Then
            sqlBuilder.Append(" AND " & condition)
        Else
            sqlBuilder.Append(" WHERE " & condition)
        End If

        Return sqlBuilder

    End Function

#End Region

End Class
