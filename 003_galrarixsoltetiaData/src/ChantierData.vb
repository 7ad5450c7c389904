Imports System.Text
Imports galrarix.soltetia.CoreStd
Imports MySql.Data.MySqlClient

''' <summary>
''' Every member is Shared: the connection, command and reader fields are reused by each call
''' rather than held per call, and the select, insert and GetMaxOrdreAffichage paths all write
''' the same conn, cmd and dr.
''' </summary>
Public Class ChantierData

#Region "Attributes"

    ''' <summary>
    ''' Nom de la table
    ''' </summary>
    Private Const m_NomTable As String = "`chantier`"

    ''' <summary>
    ''' chaine de caractère sql
    ''' </summary>
    <System.ThreadStatic> Private Shared Sql As String

    ''' <summary>
    ''' Connection
    ''' </summary>
    <System.ThreadStatic> Private Shared conn As MySqlConnection

    ''' <summary>
    ''' Commande
    ''' </summary>
    <System.ThreadStatic> Private Shared cmd As MySqlCommand

#End Region

#Region "Autre Attributes"

    ''' <summary>
    ''' chaine de caractère sql 2
    ''' </summary>
    Private Shared sql2 As String

    ''' <summary>
    ''' Connection 2
    ''' </summary>
    <System.ThreadStatic> Private Shared conn2 As MySqlConnection

    ''' <summary>
    ''' Commande 2
    ''' </summary>
    <System.ThreadStatic> Private Shared cmd2 As MySqlCommand


    Private Shared InfoConn As New InfoConnection

    ''' <summary>
    ''' Création d'un adaptateur
    ''' </summary>
    Private Shared ad As MySqlDataAdapter

    Private Shared ds As DataSet

    ''' <summary>
    ''' Lecteur de données
    ''' </summary>
    <System.ThreadStatic> Private Shared dr As MySqlDataReader

    ''' <summary>
    ''' Lecteur de données 2
    ''' </summary>
    <System.ThreadStatic> Private Shared dr2 As MySqlDataReader

#End Region

    ''' <summary>
    ''' Fonction qui retourne la liste de(s) objet(s) ChantierList
    ''' par rapport à un filtre de recherche en paramètre
    ''' </summary>
    ''' <param name="_filtre">ChantierFiltre(_filtre)</param>
    ''' <returns>ChantierList</returns>
    ''' <remarks>Fonctions de sélection des données par rapport au filtre de recherche</remarks>
    Public Shared Function GetChantierListByFiltre(_filtre As ChantierFiltre) As ChantierList
        Dim obj As New ChantierList

        Sql = "SELECT * FROM " + m_NomTable
        Sql += GetSqlConditions(_filtre)
        ' Sorted by display order first, with CODE_AFFAIRE only breaking ties between equal
        ' orders.
        Sql += " ORDER BY `ORDRE_AFFICHAGE`,`CODE_AFFAIRE` ASC "

        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            ' All five parameters are bound whether or not GetSqlConditions put their
            ' condition in the text, so any placeholder that does appear always has a value.
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            ' Id Chantier
            cmd.Parameters.AddWithValue("@ID_CHANTIER", _filtre.IdChantier)
            cmd.Parameters("@ID_CHANTIER").Direction = ParameterDirection.Input

            ' Id Agence
            cmd.Parameters.AddWithValue("@ID_AGENCE", _filtre.IdAgence)
            cmd.Parameters("@ID_AGENCE").Direction = ParameterDirection.Input

            ' Id Client
            cmd.Parameters.AddWithValue("@ID_CLIENT", _filtre.IdClient)
            cmd.Parameters("@ID_CLIENT").Direction = ParameterDirection.Input

            ' Code Affaire
            cmd.Parameters.AddWithValue("@CODE_AFFAIRE", _filtre.CodeAffaire)
            cmd.Parameters("@CODE_AFFAIRE").Direction = ParameterDirection.Input

            ' est archivé
            cmd.Parameters.AddWithValue("@EST_ARCHIVE", _filtre.EstArchive)
            cmd.Parameters("@EST_ARCHIVE").Direction = ParameterDirection.Input

            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            ' CreateListObjChantier passes a read or conversion failure on to the caller.
            obj = CreateListObjChantier(dr)
            ModuleConnectManager.CloseDataReader(dr)

            Return obj

        Catch ex As MySqlException
            ' Only MySqlException is wrapped, and only its Message is kept; other exceptions
            ' reach the caller unchanged. The Finally closes the connection in both cases.
            Throw New Exception("Error getacompteList to Database: " + ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Fonction qui retourne un objet Chantier par rapport à un filtre de recherche en paramètre
    ''' </summary>
    ''' <param name="_idChantier">_idChantier</param>
    ''' <returns>Chantier</returns>
    ''' <remarks>Fonction de sélection des données d'un Chantier par rapport à un id Chantier</remarks>
    Public Shared Function GetChantierByIdChantier(_idChantier As Integer) As Chantier
        Dim obj As New Chantier

        Sql = "SELECT * FROM " + m_NomTable + "WHERE `ID_CHANTIER` = @ID_CHANTIER "

        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            ' Id Chantier
            cmd.Parameters.AddWithValue("@ID_CHANTIER", _idChantier)
            cmd.Parameters("@ID_CHANTIER").Direction = ParameterDirection.Input

            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            ' When no row matches, the result is a new Chantier with default values, not
            ' Nothing.
            obj = CreateSingleObjChantier(dr)
            ModuleConnectManager.CloseDataReader(dr)

            Return obj

        Catch ex As MySqlException
            Throw New Exception("Error getChantierList to Database: " + ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try

    End Function


    ''' <summary>
    ''' Fonction qui permet de récupérer une liste d'objet Chantier par rapport
    ''' à un DataReader en paramètre 
    ''' </summary>
    ''' <param name="_dr">_dr</param>
    ''' <returns>ChantierList</returns>
    ''' <remarks>Fonction de transfert de données d'un DataReader à la liste d'objet Chantier</remarks>
    Private Shared Function CreateListObjChantier(_dr As MySqlDataReader) As ChantierList
        Try
            Dim res As New ChantierList
            Dim l_objChantier As Chantier

            ' A Nothing reader gives an empty list, not Nothing.
            If (_dr IsNot Nothing) Then
                While _dr.Read()
                    ' Only CODE_AFFAIRE, LIBELLE and REMARQUE are checked for DBNull. A NULL
                    ' in any other column throws, and the Catch below passes it on.
                    l_objChantier = New Chantier
                    ' idChantier
                    l_objChantier.IdChantier = _dr.GetInt32("ID_CHANTIER")

                    ' code affaire
                    If (_dr("CODE_AFFAIRE") IsNot DBNull.Value) Then
                        l_objChantier.CodeAffaire = _dr.GetString("CODE_AFFAIRE")
                    Else
                        l_objChantier.CodeAffaire = Nothing
                    End If

                    ' libelle 
                    If (_dr("LIBELLE") IsNot DBNull.Value) Then
                        l_objChantier.Libelle = _dr.GetString("LIBELLE")
                    Else
                        l_objChantier.Libelle = Nothing
                    End If

                    ' id Agence 
                    l_objChantier.IdAgence = _dr.GetInt32("ID_AGENCE")

                    ' id client 
                    l_objChantier.IdClient = _dr.GetInt32("ID_CLIENT")

                    ' id Adresse 
                    l_objChantier.IdAdresse = _dr.GetInt32("ID_ADRESSE")

                    ' est actif
                    l_objChantier.EstActif = _dr.GetBoolean("EST_ACTIF")

                    ' est archive 
                    l_objChantier.EstArchive = _dr.GetBoolean("EST_ARCHIVE")

                    ' remarque 
                    If (_dr("REMARQUE") IsNot DBNull.Value) Then
                        l_objChantier.Remarque = _dr.GetString("REMARQUE")
                    Else
                        l_objChantier.Remarque = Nothing
                    End If

                    ' ordre affichage 
                    l_objChantier.OrdreAffichage = _dr.GetInt32("ORDRE_AFFICHAGE")

                    res.Add(l_objChantier)
                End While
            End If

            Return res

        Catch ex As Exception
            ' Rows already added are dropped too; a caller never receives a partial list.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Fonction qui permet de récupérer un seul et unique objet Chantier par rapport
    ''' à un DataReader en paramètre 
    ''' </summary>
    ''' <param name="_dr">_dr</param>
    ''' <returns>Chantier</returns>
    ''' <remarks>Fonction de transfert de données d'un DataReader à un objet Chantier</remarks>
    Private Shared Function CreateSingleObjChantier(_dr As MySqlDataReader) As Chantier
        Try
            Dim res As New Chantier

            If (_dr IsNot Nothing) Then
                ' Each row overwrites the same object, so with several rows the last one read
                ' is returned.
                While _dr.Read()
                    res.IdChantier = _dr.GetInt32("ID_CHANTIER")

                    ' code affaire
                    If (_dr("CODE_AFFAIRE") IsNot DBNull.Value) Then
                        res.CodeAffaire = _dr.GetString("CODE_AFFAIRE")
                    Else
                        res.CodeAffaire = Nothing
                    End If

                    ' libelle 
                    If (_dr("LIBELLE") IsNot DBNull.Value) Then
                        res.Libelle = _dr.GetString("LIBELLE")
                    Else
                        res.Libelle = Nothing
                    End If

                    ' id Agence 
                    res.IdAgence = _dr.GetInt32("ID_AGENCE")

                    ' id client 
                    res.IdClient = _dr.GetInt32("ID_CLIENT")

                    ' id Adresse 
                    res.IdAdresse = _dr.GetInt32("ID_ADRESSE")

                    ' est actif
                    res.EstActif = _dr.GetBoolean("EST_ACTIF")

                    ' est archive 
                    res.EstArchive = _dr.GetBoolean("EST_ARCHIVE")

                    ' remarque 
                    If (_dr("REMARQUE") IsNot DBNull.Value) Then
                        res.Remarque = _dr.GetString("REMARQUE")
                    Else
                        res.Remarque = Nothing
                    End If

                    ' ordre affichage 
                    res.OrdreAffichage = _dr.GetInt32("ORDRE_AFFICHAGE")


                End While
            End If

            Return res

        Catch ex As Exception
            ' Any read or conversion failure, including a NULL in an unchecked column, is passed
            ' on to the caller.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Fonction d'insertion d'un objet Chantier dans la base de donnée
    ''' </summary>
    ''' <param name="value">Chantier</param>
    ''' <returns>Integer</returns>
    ''' <remarks>Fonction de gestion des données d'un objet {insertion}</remarks>
    Public Shared Function Insert(value As Chantier) As Integer
        ' Requete sql
        Sql = "INSERT INTO " + m_NomTable + _
        " VALUES (@ID_CHANTIER,@CODE_AFFAIRE,@LIBELLE,@ID_AGENCE,@ID_CLIENT,@ID_ADRESSE,@EST_ACTIF,@EST_ARCHIVE,@REMARQUE,@ORDRE_AFFICHAGE)"
        ' The INSERT names no columns, so the ten placeholders must follow the table's column
        ' order exactly, and a column added to the table makes the value count no longer
        ' match.
        Try
            ' This must run before conn is assigned below, because GetMaxOrdreAffichage opens
            ' and closes the same shared conn field. Example: with a highest ORDRE_AFFICHAGE
            ' of 7 the new site gets 8; on an empty table the maximum reads as 0, so the first
            ' site gets 1.
            Dim ordreAffichage As Integer = GetMaxOrdreAffichage() + 1

            ' Initialisation de la connexion en fonction du fichier xml
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            ' Creation de commande
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            ' id chantier
            cmd.Parameters.AddWithValue("@ID_CHANTIER", Nothing)
            ' A NULL id lets the auto-increment column choose the key, so value.IdChantier is
            ' not used for the insert.
            cmd.Parameters("@ID_CHANTIER").Direction = ParameterDirection.Input

            ' code affaire
            cmd.Parameters.AddWithValue("@CODE_AFFAIRE", value.CodeAffaire)
            cmd.Parameters("@CODE_AFFAIRE").Direction = ParameterDirection.Input

            ' libelle
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            ' id agence
            cmd.Parameters.AddWithValue("@ID_AGENCE", value.IdAgence)
            cmd.Parameters("@ID_AGENCE").Direction = ParameterDirection.Input

            ' id client
            cmd.Parameters.AddWithValue("@ID_CLIENT", value.IdClient)
            cmd.Parameters("@ID_CLIENT").Direction = ParameterDirection.Input

            ' id adresse
            cmd.Parameters.AddWithValue("@ID_ADRESSE", value.IdAdresse)
            cmd.Parameters("@ID_ADRESSE").Direction = ParameterDirection.Input

            ' est actif
            cmd.Parameters.AddWithValue("@EST_ACTIF", value.EstActif)
            cmd.Parameters("@EST_ACTIF").Direction = ParameterDirection.Input

            ' est archive
            cmd.Parameters.AddWithValue("@EST_ARCHIVE", value.EstArchive)
            cmd.Parameters("@EST_ARCHIVE").Direction = ParameterDirection.Input

            ' remarque
            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input

            ' ordre affichage
            cmd.Parameters.AddWithValue("@ORDRE_AFFICHAGE", ordreAffichage)
            cmd.Parameters("@ORDRE_AFFICHAGE").Direction = ParameterDirection.Input

            cmd.ExecuteNonQuery()

            ' The insert's connection is still the one closed in Finally. The id returned is
            ' the auto-increment key generated by this insert.
            value.IdChantier = CInt(cmd.LastInsertedId)

            Return value.IdChantier

        Catch ex As MySqlException
            Throw New Exception("Error request inserting to Database: " + ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Fonction de modification des données d'un objet Chantier
    ''' </summary>
    ''' <param name="value">Chantier</param>
    ''' <returns>Integer</returns>
    ''' <remarks>Gestion des données d'un objet {update}</remarks>
    Public Shared Function Update(value As Chantier) As Integer
        ' Requete sql
        Sql = "UPDATE " + m_NomTable + " SET `ID_CHANTIER` = @ID_CHANTIER,`CODE_AFFAIRE` = @CODE_AFFAIRE," + _
        "`LIBELLE` = @LIBELLE,`ID_AGENCE` = @ID_AGENCE, `ID_CLIENT` = @ID_CLIENT," + _
        "`ID_ADRESSE` = @ID_ADRESSE,`EST_ACTIF` = @EST_ACTIF,`EST_ARCHIVE` = @EST_ARCHIVE," + _
        "`REMARQUE` = @REMARQUE,`ORDRE_AFFICHAGE` = @ORDRE_AFFICHAGE  WHERE `ID_CHANTIER` = @ID_CHANTIER"
        Try
            ' Initialisation de la connexion en fonction du fichier xml
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            ' Creation de commande
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            ' id Chantier
            cmd.Parameters.AddWithValue("@ID_CHANTIER", value.IdChantier)
            cmd.Parameters("@ID_CHANTIER").Direction = ParameterDirection.Input

            ' code affaire
            cmd.Parameters.AddWithValue("@CODE_AFFAIRE", value.CodeAffaire)
            cmd.Parameters("@CODE_AFFAIRE").Direction = ParameterDirection.Input

            ' libelle
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            ' id agence
            cmd.Parameters.AddWithValue("@ID_AGENCE", value.IdAgence)
            cmd.Parameters("@ID_AGENCE").Direction = ParameterDirection.Input

            ' id client
            cmd.Parameters.AddWithValue("@ID_CLIENT", value.IdClient)
            cmd.Parameters("@ID_CLIENT").Direction = ParameterDirection.Input

            ' id adresse
            cmd.Parameters.AddWithValue("@ID_ADRESSE", value.IdAdresse)
            cmd.Parameters("@ID_ADRESSE").Direction = ParameterDirection.Input

            ' est actif
            cmd.Parameters.AddWithValue("@EST_ACTIF", value.EstActif)
            cmd.Parameters("@EST_ACTIF").Direction = ParameterDirection.Input

            ' est archive
            cmd.Parameters.AddWithValue("@EST_ARCHIVE", value.EstArchive)
            cmd.Parameters("@EST_ARCHIVE").Direction = ParameterDirection.Input

            ' remarque
            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input

            ' ordre affichage
            cmd.Parameters.AddWithValue("@ORDRE_AFFICHAGE", value.OrdreAffichage)
            cmd.Parameters("@ORDRE_AFFICHAGE").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery
        Catch ex As MySqlException
            ' Update, Delete, the transfer and the max queries put ex.ToString() in the
            ' message, stack trace included, while the two select methods keep only
            ' ex.Message.
            Throw New Exception("Error request update to Database: " + ex.ToString())
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Fonction de suppression physique des données d'une Chantier
    ''' </summary>
    ''' <param name="value">Chantier</param>
    ''' <returns>Integer</returns>
    ''' <remarks>Gestion des données d'un objet {delete}</remarks>
    Public Shared Function Delete(value As Chantier) As Integer
        Dim requete As String = "DELETE FROM " + m_NomTable + " WHERE `ID_CHANTIER` = @ID_CHANTIER "
        Try
            ' Initialisation de la connexion en fonction du fichier xml
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            ' Creation de commande
            cmd = ModuleConnectManager.CreateCommande(conn, requete)

            ' Id Chantier
            cmd.Parameters.AddWithValue("@ID_CHANTIER", value.IdChantier)
            cmd.Parameters("@ID_CHANTIER").Direction = ParameterDirection.Input

            ' Returns the number of rows deleted; an id with no row gives 0 rather than an
            ' error.
            Return cmd.ExecuteNonQuery()

        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " + ex.ToString())
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Fonction qui permet de transferer tous les chantiers d'une agence vers l'agence 1
    ''' </summary>
    ''' <param name="_idAgence">_idAgence</param>
    ''' <returns>Integer</returns>
    Public Shared Function TransfertAllChantierAgenceInAgence1(_idAgence As Integer) As Integer
        ' The destination agency is fixed at 1. Calling with _idAgence = 1 rewrites those rows
        ' with the value they already hold. The return value is the count from
        ' ExecuteNonQuery.
        Sql = "UPDATE " + m_NomTable + " SET `ID_AGENCE` = 1  WHERE `ID_AGENCE` = @ID_AGENCE"
        Try
            ' Initialisation de la connexion en fonction du fichier xml
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            ' Creation de commande
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            ' Id Agence
            cmd.Parameters.AddWithValue("@ID_AGENCE", _idAgence)
            cmd.Parameters("@ID_AGENCE").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery

        Catch ex As MySqlException
            Throw New Exception("Error request transfert chantier agence in agence 1 : " + ex.ToString())
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Fonction utilitaire qui retourne le max de l'id dans la base de donnée
    ''' </summary>
    ''' <returns>Integer</returns>
    ''' <remarks>Vu que l'id est auto-incrémentée</remarks>
    Public Shared Function GetMaxId() As Integer
        ' Stays 0 only if the reader yields no row; MAX always yields one row.
        Dim maxid As Integer
        Dim requete As String = "SELECT MAX(`ID_CHANTIER`) AS MAX_ID FROM " + m_NomTable
        ' conn2, cmd2 and dr2 are used here, so conn, cmd and dr are left as they were.
        Try
            ' Initialisation de la connexion en fonction du fichier xml
            conn2 = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            ' Creation de commande
            cmd2 = ModuleConnectManager.CreateCommande(conn2, requete)

            ' Execute data reader
            dr2 = ModuleConnectManager.ExecuteSelectRequete(cmd2)

            ' Boucler sur le datareader 
            While dr2.Read()
                ' max id
                If dr2("MAX_ID") IsNot DBNull.Value Then
                    maxid = dr2.GetInt32("MAX_ID")
                End If
            End While

            Return maxid

        Catch ex As MySqlException
            Throw New Exception("Error request getmaxid to Database: " + ex.ToString())
        Finally
            ModuleConnectManager.FermeConnection(conn2)
        End Try
    End Function

    ''' <summary>
    ''' Fonction utilitaire qui retourne le max de l'ordre d'affichage dans la base de donnée
    ''' </summary>
    ''' <returns>Integer</returns>
    Public Shared Function GetMaxOrdreAffichage() As Integer
        ' The starting 0 is what an empty table returns, since the inner Catch keeps it when
        ' MAX is NULL.
        Dim maxOrdre As Integer = 0
        Dim requete As String = "SELECT MAX(`ORDRE_AFFICHAGE`) AS MAX_ORDRE FROM " + m_NomTable
        ' This uses the shared conn, cmd and dr and closes conn in Finally, so it must not be
        ' called while another method still needs that connection open.
        Try
            ' Initialisation de la connexion en fonction du fichier xml
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            ' Creation de commande
            cmd = ModuleConnectManager.CreateCommande(conn, requete)

            ' Execute data reader
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)

            ' Boucler sur le datareader 
            Try
                ' A NULL maximum makes GetInt32 throw; this inner Catch swallows that so the
                ' result stays 0 instead of failing the insert.
                While dr.Read()
                    ' maxOrdre
                    maxOrdre = dr.GetInt32("MAX_ORDRE")
                End While
            Catch ex As Exception

            End Try

            Return maxOrdre

        Catch ex As MySqlException
            Throw New Exception("Error request getmaxordre to Database: " + ex.ToString())
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

#Region "Fonction de traitements SQL private "

    Public Shared Function GetSqlConditions(_filtre As ChantierFiltre) As String
        If _filtre.HasRestriction() Then
            Dim conditions As New StringBuilder
            ' restrition par Id Chantier
            If _filtre.HasRestrictionByIdChantier() Then
                AddCondition(conditions, " `ID_CHANTIER` = @ID_CHANTIER ")
            End If
            ' restrition par Id Agence
            If _filtre.HasRestrictionByIdAgence Then
                AddCondition(conditions, " `ID_AGENCE` = @ID_AGENCE ")
            End If

            ' restrition par Id client
            If _filtre.HasRestrictionByIdClient Then
                AddCondition(conditions, " `ID_CLIENT` = @ID_CLIENT ")
            End If

            ' restrition par code affaire
            If _filtre.HasRestrictionByCodeAffaire() Then
                AddCondition(conditions, " `CODE_AFFAIRE` = @CODE_AFFAIRE ")
            End If

            ' restrition par seulement les chantiers actifs
            If _filtre.HasRestrictionByUniquementActif() Then
                ' condition par est actif = 1 (seulement actif)
                AddCondition(conditions, " `EST_ACTIF` = " + CStr(True))
                ' restrition par seulement les chantiers inactifs
            ElseIf _filtre.HasRestrictionByUniquementInactif() Then
                ' condition par est actif = 0 ( seulement inactif)
                AddCondition(conditions, " `EST_ACTIF` = " + CStr(False))
            End If

            ' restrition par EST_ARCHIVE
            If _filtre.HasRestrictionByEstChantierArchive() Then
                AddCondition(conditions, " `EST_ARCHIVE` = @EST_ARCHIVE")
            End If

            Return conditions.ToString()
        Else
            Return String.Empty
        End If
    End Function

    Private Shared Function AddCondition(builder As StringBuilder, condition As String) As StringBuilder
        ' The first condition gets WHERE and later ones AND, which relies on the builder
        ' starting empty for each call of GetSqlConditions.
        If builder.Length > 0 Then
            builder.Append(" AND " + condition)
        Else
            builder.Append(" WHERE " + condition)
        End If
        ' Returns the same builder it was given, so calls can be chained; GetSqlConditions
        ' ignores the return value.
        Return builder
    End Function

#End Region

End Class
