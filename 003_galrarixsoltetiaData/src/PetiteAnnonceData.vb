Imports System.Text
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd

''' <summary>
''' Maps rows of the `www_petite_annonce` MySQL table to PetiteAnnonce objects and writes them back.
''' Connection strings are registered first through the two Definit methods. Every query below then
''' connects with the principal string only, builds a parameterised command through the shared
''' helpers, and hands the connection to FermeConnection in a Finally block. Reads take their WHERE
''' clause from GetSqlConditions and AddCondition, then pass the reader to one of two mappers that
''' turn DBNull into Nothing or 0. Insert and Update bind every value as a named parameter and pass
''' the password through CryptoTools.EncodeSHA1. Command text, connection, command and reader live
''' in shared fields, several of them ThreadStatic.
''' </summary>
Public Class PetiteAnnonceData

    '/// Le nom de la table manipuler par ces classe en base de donnees.
    Const m_NomTable As String = "`www_petite_annonce`"

    '/// chaine de connexion vers la base de donnee principal (ecriture).
    Private Shared m_ConnectionStringWWWAnnonce_Principal As String

    '/// chaine de connexion vers la base de donnee en Lecture Seule.
    Private Shared m_ConnectionStringWWWAnnonce_Secondaire As String

    '/// Le nom d'hote (uniquement domaine) de la base de donnees WWW Annonce principal.
    Private Shared m_HostBddWWWAnnonce_Principal As String

    '/// Le nom d'hote (uniquement domaine) de la base de donnees WWW Annonce Secondaire.
    Private Shared m_HostBddWWWAnnonce_Secondaire As String


    '/// L'instanciation de la connexion a la BDD pour chaque classe.
    <System.ThreadStatic> Private Shared Sql As String
    ''' <summary>
    ''' ThreadStatic gives each thread its own copy of Sql, conn, cmd and dr, so two threads running
    ''' queries at once do not overwrite each other's connection or command between opening and
    ''' closing. On a new thread each of them starts as Nothing, which is the case the Nothing
    ''' checks in the Finally blocks cover.
    ''' </summary>
    <System.ThreadStatic> Private Shared conn As MySqlConnection
    <System.ThreadStatic> Private Shared cmd As MySqlCommand
    ''' <summary>
    ''' Unlike Sql, conn, cmd and dr, the fields sql2, conn2, cmd2, ad, ds and dr2 carry no
    ''' ThreadStatic attribute, so each of them would hold a single value shared by every thread.
    ''' </summary>
    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand
    Private Shared ad As MySqlDataAdapter
    Private Shared ds As System.Data.DataSet
    ''' <summary>
    ''' Every read method and GetMaxId stores its reader here; because the field is ThreadStatic, a
    ''' reader opened on one thread is not visible to a query running on another.
    ''' </summary>
    <System.ThreadStatic> Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader

    ' liste de different chaine de connexion
    Private Shared m_lstConnectionStringWWWAnnonce_Writable As New List(Of String)
    ''' <summary>
    ''' Both Definit methods append to this list or to the writable list above, chosen by
    ''' _estWritable. A List keeps duplicates, so registering the same string twice stores it twice.
    ''' </summary>
    Private Shared m_lstConnectionStringWWWAnnonce_ReadOnly As New List(Of String)

    '/// Les Informations Generale de connexion.
    Private Shared InfoConn As New InfoConnection

    ''' <summary>
    ''' Definition des chaine de connexions pour la base de donnee principal.
    ''' </summary>
    Public Shared Function DefinitConnectionStringWWW_Annonce_Principal(_connectionStringWWW As String, _hostBddWWW As String, _estWritable As Boolean) As Boolean
        ' Both arguments must be non-empty; otherwise nothing is stored and False is returned. In
        ' VB string comparison Nothing equals "", so a Nothing argument is rejected the same way
        ' as an empty one.
        If Not (_connectionStringWWW = "") AndAlso Not (_hostBddWWW = "") Then
            ' A later successful call replaces the earlier string. The one kept here is what every
            ' read and write in this class connects with, so the queries only get a real
            ' connection string after this call has succeeded.
            m_ConnectionStringWWWAnnonce_Principal = _connectionStringWWW
            m_HostBddWWWAnnonce_Principal = _hostBddWWW
            ' The string is also appended to the writable or read-only list, so repeated calls
            ' leave every registered string in a list even though only the last one stays in
            ' m_ConnectionStringWWWAnnonce_Principal.
            If _estWritable Then m_lstConnectionStringWWWAnnonce_Writable.Add(_connectionStringWWW) Else m_lstConnectionStringWWWAnnonce_ReadOnly.Add(_connectionStringWWW)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same checks and list handling as the principal version: both arguments must be non-empty, a
    ''' Nothing argument counts as empty, and the string is appended to the list that _estWritable
    ''' selects. The value kept in m_ConnectionStringWWWAnnonce_Secondaire is separate from the
    ''' principal string that the queries below connect with.
    ''' </summary>
    Public Shared Function DefinitConnectionStringWWW_Annonce_Secondaire(_connectionStringWWW As String, _hostBddWWW As String, _estWritable As Boolean) As Boolean
        If Not (_connectionStringWWW = "") AndAlso Not (_hostBddWWW = "") Then
            m_ConnectionStringWWWAnnonce_Secondaire = _connectionStringWWW
            m_HostBddWWWAnnonce_Secondaire = _hostBddWWW
            If _estWritable Then m_lstConnectionStringWWWAnnonce_Writable.Add(_connectionStringWWW) Else m_lstConnectionStringWWWAnnonce_ReadOnly.Add(_connectionStringWWW)
            Return True
        Else
            Return False
        End If
    End Function

#Region "READS"

    ''' <summary>
    ''' Returns every row that matches the filter, or the whole table when the filter restricts
    ''' nothing. All three parameters are bound on every call, whatever the filter says. The SQL
    ''' text only names the parameters that GetSqlConditions put in the WHERE clause.
    ''' </summary>
    Public Shared Function GetPetiteAnnonceListByFiltre(_filtre As PetiteAnnonceFiltre) As PetiteAnnonceList

        ' Columns are selected with * and read by name in the mapper. Their order in the table
        ' therefore does not matter here, but every column name the mapper reads must exist.
        Sql = "SELECT * FROM " & m_NomTable
        ' GetSqlConditions supplies its own leading space. Example: a filter restricting by
        ' IdAnnonce and IdItem gives SELECT * FROM `www_petite_annonce` WHERE `id` = @id AND
        ' `id_item_loca` = @id_item_loca, while an unrestricted filter adds nothing.
        Sql &= GetSqlConditions(_filtre)

        Dim oPetiteAnnonceList As New PetiteAnnonceList
        Try
            '---
            conn = InitialiseConnection(New List(Of String) From {m_ConnectionStringWWWAnnonce_Principal}, False)
            ' The command is built on the connection just opened and stored in the ThreadStatic
            ' cmd, so the parameters added below belong to this call only.
            cmd = CreateCommande(conn, Sql)
            '---
            cmd.Parameters.AddWithValue("@id", _filtre.IdAnnonce)
            ' The SQL references @id only when the filter restricts by announcement id. The same
            ' holds for the two parameters below, each tied to its own restriction check.
            cmd.Parameters("@id").Direction = ParameterDirection.Input

            '---
            cmd.Parameters.AddWithValue("@id_item_loca", _filtre.IdItem)
            cmd.Parameters("@id_item_loca").Direction = ParameterDirection.Input
            '---
            cmd.Parameters.AddWithValue("@id_userregister_loca", _filtre.IdUserRegister)
            cmd.Parameters("@id_userregister_loca").Direction = ParameterDirection.Input

            '---
            dr = ExecuteSelectRequete(cmd)
            ' An empty result set gives an empty PetiteAnnonceList, never Nothing, so callers can
            ' iterate the result without a null check.
            oPetiteAnnonceList = CreateListObjPetiteAnnonce(dr)
            '---
            CloseDataReader(dr)
            '---
            Return oPetiteAnnonceList
        Catch ex As MySqlException
            ' Only MySqlException is caught and rewrapped, and only its message is kept. Any other
            ' exception, such as a typed getter failing in the mapper, propagates unchanged. The
            ' Finally block runs in both cases.
            Throw New Exception("Error getPetiteAnnonceList to Database: " & ex.Message)
        Finally
            ' The Nothing check covers the case where InitialiseConnection failed before anything
            ' was assigned to conn on this thread.
            If conn IsNot Nothing Then FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Fetches the row whose id column equals the argument. When no row matches, the caller gets a
    ''' new PetiteAnnonce with default values instead of Nothing, because
    ''' CreateSingleObjPetiteAnnonce creates its object before reading.
    ''' </summary>
    Public Shared Function GetPetiteAnnonceByIdImage(_idPetiteAnnonce As Integer) As PetiteAnnonce

        ' The id reaches the query through the bound @id parameter rather than being joined into
        ' the text.
        Sql = "SELECT * FROM " & m_NomTable & "WHERE `id` = @id "

        Dim oPetiteAnnonce As New PetiteAnnonce
        Try
            '---
            conn = InitialiseConnection(New List(Of String) From {m_ConnectionStringWWWAnnonce_Principal}, False)
            cmd = CreateCommande(conn, Sql)
            '---
            cmd.Parameters.AddWithValue("@id", _idPetiteAnnonce)
            cmd.Parameters("@id").Direction = ParameterDirection.Input

            '---
            dr = ExecuteSelectRequete(cmd)
            ' If several rows came back, each one overwrites the same object, so the last row read
            ' decides the result.
            oPetiteAnnonce = CreateSingleObjPetiteAnnonce(dr)
            '---
            CloseDataReader(dr)
            '---
            Return oPetiteAnnonce
        Catch ex As MySqlException
            ' Same wrapping as in GetPetiteAnnonceListByFiltre: a MySqlException becomes a plain
            ' Exception carrying only the message.
            Throw New Exception("Error getPetiteAnnonceList to Database: " & ex.Message)
        Finally
            If conn IsNot Nothing Then FermeConnection(conn)
        End Try

    End Function


    ''' <summary>
    ''' Fonction de mapping
    ''' </summary>
    ''' <param name="_dr">Le DataReader contenant la Liste d'objets metiers.</param>
    Private Shared Function CreateListObjPetiteAnnonce(_dr As MySqlDataReader) As PetiteAnnonceList
        ' Creates one PetiteAnnonce per row, reading each column by name. On DBNull, nullable text
        ' and date columns become Nothing and nullable price columns become 0. The id, publier,
        ' departement, pays, ville, category, annonceur, type, est_pro, item, user and
        ' visit-counter columns have no DBNull check, so a NULL in any of them makes the typed
        ' getter fail and the error is rethrown. devise_prix and entete_prix, which Insert and
        ' Update write, are not read here.
        Try
            Dim o_Liste_PetiteAnnonce As New PetiteAnnonceList
            ' A Nothing reader skips the loop and yields an empty list.
            If _dr IsNot Nothing Then
                ' Read moves to the next row and returns False after the last one, which ends the
                ' loop; each pass maps exactly one row.
                While _dr.Read = True
                    '---
                    Dim o_PetiteAnnonce As New PetiteAnnonce
                    ' Because columns are fetched by name, these assignments need not follow the
                    ' table's column order, and the trailing field numbers in the comments play no
                    ' part in the code.
                    o_PetiteAnnonce.IdAnnonce = _dr.GetInt32("id") ' table champs 0
                    ' Item returns the DBNull.Value singleton for a SQL NULL, so a reference
                    ' comparison with IsNot is enough to detect it before calling the typed
                    ' getter.
                    If (_dr.Item("titre") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Titre = _dr.GetString("titre") ' table champs 00
                    Else
                        o_PetiteAnnonce.Titre = Nothing
                    End If
                    If (_dr.Item("text_court") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.TexteCourt = _dr.GetString("text_court") ' table champs 01 
                    Else
                        o_PetiteAnnonce.TexteCourt = Nothing
                    End If
                    If (_dr.Item("text_long") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.TexteLong = _dr.GetString("text_long") ' table champs 02
                    Else
                        o_PetiteAnnonce.TexteLong = Nothing
                    End If
                    ' Dates follow the same rule. If DateCreation is a non-nullable Date,
                    ' assigning Nothing stores that type's default value rather than an empty one.
                    If (_dr.Item("date_creation") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.DateCreation = _dr.GetDateTime("date_creation") ' table champs 03
                    Else
                        o_PetiteAnnonce.DateCreation = Nothing
                    End If
                    If (_dr.Item("date_modif") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.DateModif = _dr.GetDateTime("date_modif") ' table champs 04
                    Else
                        o_PetiteAnnonce.DateModif = Nothing
                    End If
                    ' This boolean and the id columns after it are read without a DBNull check,
                    ' unlike the text and price columns around them.
                    o_PetiteAnnonce.Publier = _dr.GetBoolean("publier") ' table champs 05
                    ' GetInt16 limits id_departement, id_pays, id_categorie, id_sous_categorie and
                    ' type_annonce to the 16-bit range -32768 to 32767, while id_ville and the
                    ' other ids are read as 32-bit.
                    o_PetiteAnnonce.IdDepartement = _dr.GetInt16("id_departement") ' table champs 09
                    o_PetiteAnnonce.IdPays = _dr.GetInt16("id_pays") ' table champs 08
                    If (_dr.Item("nom_departement") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.NomDepartement = _dr.GetString("nom_departement") ' table champs 010
                    Else
                        o_PetiteAnnonce.NomDepartement = Nothing
                    End If
                    If (_dr.Item("code_postal") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.CodePostal = _dr.GetString("code_postal") ' table champs 07
                    Else
                        o_PetiteAnnonce.CodePostal = Nothing
                    End If
                    o_PetiteAnnonce.IdVille = _dr.GetInt32("id_ville") ' table champs 08
                    If (_dr.Item("nom_ville") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.NomVille = _dr.GetString("nom_ville") ' table champs 011
                    Else
                        o_PetiteAnnonce.NomVille = Nothing
                    End If
                    o_PetiteAnnonce.IdCategorie = _dr.GetInt16("id_categorie") ' table champs 012
                    o_PetiteAnnonce.IdSousCategorie = _dr.GetInt16("id_sous_categorie") ' table champs 013
                    o_PetiteAnnonce.IdAnnonceur = _dr.GetInt32("id_annonceur") ' table champs 014
                    o_PetiteAnnonce.TypeAnnonce = _dr.GetInt16("type_annonce") ' table champs 015
                    If (_dr.Item("prix") IsNot DBNull.Value) Then
                        ' A NULL price becomes 0, so once mapped, a missing price and a price of
                        ' zero cannot be told apart. The fifteen seasonal prices below do the
                        ' same.
                        o_PetiteAnnonce.PrixPrincipal = _dr.GetDecimal("prix") ' table champs 016
                    Else
                        o_PetiteAnnonce.PrixPrincipal = 0
                    End If
                    If (_dr.Item("pseudo") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Pseudo = _dr.GetString("pseudo") ' table champs 017
                    Else
                        o_PetiteAnnonce.Pseudo = Nothing
                    End If
                    o_PetiteAnnonce.EstProfessionnel = _dr.GetBoolean("est_pro") ' table champs 018
                    If (_dr.Item("email") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Email = _dr.GetString("email") ' table champs 019
                    Else
                        o_PetiteAnnonce.Email = Nothing
                    End If
                    If (_dr.Item("tel") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Tel = _dr.GetString("tel") ' table champs 020
                    Else
                        o_PetiteAnnonce.Tel = Nothing
                    End If
                    o_PetiteAnnonce.IdItemLoca = _dr.GetInt32("id_item_loca") ' table champs 021
                    o_PetiteAnnonce.IdUserRegisterLoca = _dr.GetInt32("id_userregister_loca") ' table champs 022
                    If (_dr.Item("url_annonce") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.UrlAnnonce = _dr.GetString("url_annonce") ' table champs 023
                    Else
                        o_PetiteAnnonce.UrlAnnonce = Nothing
                    End If
                    If (_dr.Item("password") IsNot DBNull.Value) Then
                        ' Holds the column exactly as stored. Insert and Update write the output
                        ' of EncodeSHA1 there, so after a read this property carries that stored
                        ' form. Update's password comparison expects to see that form unchanged.
                        o_PetiteAnnonce.Password = _dr.GetString("password") ' table champs 024
                    Else
                        o_PetiteAnnonce.Password = Nothing
                    End If
                    o_PetiteAnnonce.CompteurVisite = _dr.GetInt32("compteur_visite") ' table champs 025
                    ' The seasonal prices come in five periods (heure, jour, weekend, semaine and
                    ' mois), each with a bs, ms and hs column. These are matched to the
                    ' BasseSaison, MoyenneSaison and HauteSaison properties, fifteen columns in
                    ' all.
                    If (_dr.Item("prix_heure_bs") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Prix_Heure_BasseSaison = _dr.GetDecimal("prix_heure_bs") ' table champs 026
                    Else
                        o_PetiteAnnonce.Prix_Heure_BasseSaison = 0
                    End If
                    If (_dr.Item("prix_heure_ms") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Prix_Heure_MoyenneSaison = _dr.GetDecimal("prix_heure_ms") ' table champs 027
                    Else
                        o_PetiteAnnonce.Prix_Heure_MoyenneSaison = 0
                    End If
                    If (_dr.Item("prix_heure_hs") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Prix_Heure_HauteSaison = _dr.GetDecimal("prix_heure_hs") ' table champs 028
                    Else
                        o_PetiteAnnonce.Prix_Heure_HauteSaison = 0
                    End If
                    If (_dr.Item("prix_jour_bs") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Prix_Jour_BasseSaison = _dr.GetDecimal("prix_jour_bs") ' table champs 029
                    Else
                        o_PetiteAnnonce.Prix_Jour_BasseSaison = 0
                    End If
                    If (_dr.Item("prix_jour_ms") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Prix_Jour_MoyenneSaison = _dr.GetDecimal("prix_jour_ms") ' table champs 030
                    Else
                        o_PetiteAnnonce.Prix_Jour_MoyenneSaison = 0
                    End If
                    If (_dr.Item("prix_jour_hs") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Prix_Jour_HauteSaison = _dr.GetDecimal("prix_jour_hs") ' table champs 031
                    Else
                        o_PetiteAnnonce.Prix_Jour_HauteSaison = 0
                    End If
                    If (_dr.Item("prix_weekend_bs") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Prix_Weekend_BasseSaison = _dr.GetDecimal("prix_weekend_bs") ' table champs 032
                    Else
                        o_PetiteAnnonce.Prix_Weekend_BasseSaison = 0
                    End If
                    If (_dr.Item("prix_weekend_ms") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Prix_Weekend_MoyenneSaison = _dr.GetDecimal("prix_weekend_ms") ' table champs 033
                    Else
                        o_PetiteAnnonce.Prix_Weekend_MoyenneSaison = 0
                    End If
                    If (_dr.Item("prix_weekend_hs") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Prix_Weekend_HauteSaison = _dr.GetDecimal("prix_weekend_hs") ' table champs 034
                    Else
                        o_PetiteAnnonce.Prix_Weekend_HauteSaison = 0
                    End If
                    If (_dr.Item("prix_semaine_bs") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Prix_Semaine_BasseSaison = _dr.GetDecimal("prix_semaine_bs") ' table champs 035
                    Else
                        o_PetiteAnnonce.Prix_Semaine_BasseSaison = 0
                    End If
                    If (_dr.Item("prix_semaine_ms") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Prix_Semaine_MoyenneSaison = _dr.GetDecimal("prix_semaine_ms") ' table champs 036
                    Else
                        o_PetiteAnnonce.Prix_Semaine_MoyenneSaison = 0
                    End If
                    If (_dr.Item("prix_semaine_hs") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Prix_Semaine_HauteSaison = _dr.GetDecimal("prix_semaine_hs") ' table champs 037
                    Else
                        o_PetiteAnnonce.Prix_Semaine_HauteSaison = 0
                    End If
                    If (_dr.Item("prix_mois_bs") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Prix_Mois_BasseSaison = _dr.GetDecimal("prix_mois_bs") ' table champs 038
                    Else
                        o_PetiteAnnonce.Prix_Mois_BasseSaison = 0
                    End If
                    If (_dr.Item("prix_mois_ms") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Prix_Mois_MoyenneSaison = _dr.GetDecimal("prix_mois_ms") ' table champs 039
                    Else
                        o_PetiteAnnonce.Prix_Mois_MoyenneSaison = 0
                    End If
                    If (_dr.Item("prix_mois_hs") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Prix_Mois_HauteSaison = _dr.GetDecimal("prix_mois_hs") ' table champs 040
                    Else
                        o_PetiteAnnonce.Prix_Mois_HauteSaison = 0
                    End If

                    ' The object is added only after every column of the row has been read. A
                    ' failing getter therefore leaves no half-filled entry; the exception ends the
                    ' whole call instead.
                    o_Liste_PetiteAnnonce.Add(o_PetiteAnnonce)
                    '---
                End While
            End If
            '---
            Return o_Liste_PetiteAnnonce
        Catch ex As Exception
            ' Throw without an argument rethrows the same exception with its original stack trace,
            ' so this Catch changes nothing for the caller.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Fonction de mapping.
    ''' </summary>
    ''' <param name="_dr">Le DataReader contenant l'objet metier.</param>
    Private Shared Function CreateSingleObjPetiteAnnonce(_dr As MySqlDataReader) As PetiteAnnonce
        ' Maps the same columns as CreateListObjPetiteAnnonce, with the same DBNull rules, but
        ' into a single object reused for every row. devise_prix and entete_prix are not read here
        ' either.
        Try
            ' Created before the reader is checked, so a Nothing reader or a result with no rows
            ' returns this blank object, never Nothing.
            Dim o_PetiteAnnonce As New PetiteAnnonce
            If _dr IsNot Nothing Then
                ' Every field is assigned on every pass, including Nothing or 0 for NULLs, so no
                ' value from an earlier row survives. Example: rows with ids 5 and 7 give an
                ' object whose IdAnnonce is 7 and whose other fields all come from that second
                ' row.
                While _dr.Read = True
                    o_PetiteAnnonce.IdAnnonce = _dr.GetInt32("id") ' table champs 0
                    If (_dr.Item("titre") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Titre = _dr.GetString("titre") ' table champs 00
                    Else
                        o_PetiteAnnonce.Titre = Nothing
                    End If
                    If (_dr.Item("text_court") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.TexteCourt = _dr.GetString("text_court") ' table champs 01 
                    Else
                        o_PetiteAnnonce.TexteCourt = Nothing
                    End If
                    If (_dr.Item("text_long") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.TexteLong = _dr.GetString("text_long") ' table champs 02
                    Else
                        o_PetiteAnnonce.TexteLong = Nothing
                    End If
                    If (_dr.Item("date_creation") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.DateCreation = _dr.GetDateTime("date_creation") ' table champs 03
                    Else
                        o_PetiteAnnonce.DateCreation = Nothing
                    End If
                    If (_dr.Item("date_modif") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.DateModif = _dr.GetDateTime("date_modif") ' table champs 04
                    Else
                        o_PetiteAnnonce.DateModif = Nothing
                    End If
                    o_PetiteAnnonce.Publier = _dr.GetBoolean("publier") ' table champs 05
                    o_PetiteAnnonce.IdDepartement = _dr.GetInt16("id_departement") ' table champs 09
                    o_PetiteAnnonce.IdPays = _dr.GetInt16("id_pays") ' table champs 08
                    If (_dr.Item("nom_departement") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.NomDepartement = _dr.GetString("nom_departement") ' table champs 010
                    Else
                        o_PetiteAnnonce.NomDepartement = Nothing
                    End If
                    If (_dr.Item("code_postal") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.CodePostal = _dr.GetString("code_postal") ' table champs 07
                    Else
                        o_PetiteAnnonce.CodePostal = Nothing
                    End If
                    o_PetiteAnnonce.IdVille = _dr.GetInt32("id_ville") ' table champs 08
                    If (_dr.Item("nom_ville") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.NomVille = _dr.GetString("nom_ville") ' table champs 011
                    Else
                        o_PetiteAnnonce.NomVille = Nothing
                    End If
                    o_PetiteAnnonce.IdCategorie = _dr.GetInt16("id_categorie") ' table champs 012
                    o_PetiteAnnonce.IdSousCategorie = _dr.GetInt16("id_sous_categorie") ' table champs 013
                    o_PetiteAnnonce.IdAnnonceur = _dr.GetInt32("id_annonceur") ' table champs 014
                    o_PetiteAnnonce.TypeAnnonce = _dr.GetInt16("type_annonce") ' table champs 015
                    If (_dr.Item("prix") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.PrixPrincipal = _dr.GetDecimal("prix") ' table champs 016
                    Else
                        o_PetiteAnnonce.PrixPrincipal = 0
                    End If
                    If (_dr.Item("pseudo") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Pseudo = _dr.GetString("pseudo") ' table champs 017
                    Else
                        o_PetiteAnnonce.Pseudo = Nothing
                    End If
                    o_PetiteAnnonce.EstProfessionnel = _dr.GetBoolean("est_pro") ' table champs 018
                    If (_dr.Item("email") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Email = _dr.GetString("email") ' table champs 019
                    Else
                        o_PetiteAnnonce.Email = Nothing
                    End If
                    If (_dr.Item("tel") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Tel = _dr.GetString("tel") ' table champs 020
                    Else
                        o_PetiteAnnonce.Tel = Nothing
                    End If
                    o_PetiteAnnonce.IdItemLoca = _dr.GetInt32("id_item_loca") ' table champs 021
                    o_PetiteAnnonce.IdUserRegisterLoca = _dr.GetInt32("id_userregister_loca") ' table champs 022
                    If (_dr.Item("url_annonce") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.UrlAnnonce = _dr.GetString("url_annonce") ' table champs 023
                    Else
                        o_PetiteAnnonce.UrlAnnonce = Nothing
                    End If
                    If (_dr.Item("password") IsNot DBNull.Value) Then
                        ' Same stored password column as in the list mapper. The value read here
                        ' is what Update compares through @password_saisi.
                        o_PetiteAnnonce.Password = _dr.GetString("password") ' table champs 024
                    Else
                        o_PetiteAnnonce.Password = Nothing
                    End If
                    o_PetiteAnnonce.CompteurVisite = _dr.GetInt32("compteur_visite") ' table champs 025
                    If (_dr.Item("prix_heure_bs") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Prix_Heure_BasseSaison = _dr.GetDecimal("prix_heure_bs") ' table champs 026
                    Else
                        o_PetiteAnnonce.Prix_Heure_BasseSaison = 0
                    End If
                    If (_dr.Item("prix_heure_ms") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Prix_Heure_MoyenneSaison = _dr.GetDecimal("prix_heure_ms") ' table champs 027
                    Else
                        o_PetiteAnnonce.Prix_Heure_MoyenneSaison = 0
                    End If
                    If (_dr.Item("prix_heure_hs") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Prix_Heure_HauteSaison = _dr.GetDecimal("prix_heure_hs") ' table champs 028
                    Else
                        o_PetiteAnnonce.Prix_Heure_HauteSaison = 0
                    End If
                    If (_dr.Item("prix_jour_bs") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Prix_Jour_BasseSaison = _dr.GetDecimal("prix_jour_bs") ' table champs 029
                    Else
                        o_PetiteAnnonce.Prix_Jour_BasseSaison = 0
                    End If
                    If (_dr.Item("prix_jour_ms") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Prix_Jour_MoyenneSaison = _dr.GetDecimal("prix_jour_ms") ' table champs 030
                    Else
                        o_PetiteAnnonce.Prix_Jour_MoyenneSaison = 0
                    End If
                    If (_dr.Item("prix_jour_hs") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Prix_Jour_HauteSaison = _dr.GetDecimal("prix_jour_hs") ' table champs 031
                    Else
                        o_PetiteAnnonce.Prix_Jour_HauteSaison = 0
                    End If
                    If (_dr.Item("prix_weekend_bs") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Prix_Weekend_BasseSaison = _dr.GetDecimal("prix_weekend_bs") ' table champs 032
                    Else
                        o_PetiteAnnonce.Prix_Weekend_BasseSaison = 0
                    End If
                    If (_dr.Item("prix_weekend_ms") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Prix_Weekend_MoyenneSaison = _dr.GetDecimal("prix_weekend_ms") ' table champs 033
                    Else
                        o_PetiteAnnonce.Prix_Weekend_MoyenneSaison = 0
                    End If
                    If (_dr.Item("prix_weekend_hs") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Prix_Weekend_HauteSaison = _dr.GetDecimal("prix_weekend_hs") ' table champs 034
                    Else
                        o_PetiteAnnonce.Prix_Weekend_HauteSaison = 0
                    End If
                    If (_dr.Item("prix_semaine_bs") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Prix_Semaine_BasseSaison = _dr.GetDecimal("prix_semaine_bs") ' table champs 035
                    Else
                        o_PetiteAnnonce.Prix_Semaine_BasseSaison = 0
                    End If
                    If (_dr.Item("prix_semaine_ms") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Prix_Semaine_MoyenneSaison = _dr.GetDecimal("prix_semaine_ms") ' table champs 036
                    Else
                        o_PetiteAnnonce.Prix_Semaine_MoyenneSaison = 0
                    End If
                    If (_dr.Item("prix_semaine_hs") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Prix_Semaine_HauteSaison = _dr.GetDecimal("prix_semaine_hs") ' table champs 037
                    Else
                        o_PetiteAnnonce.Prix_Semaine_HauteSaison = 0
                    End If
                    If (_dr.Item("prix_mois_bs") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Prix_Mois_BasseSaison = _dr.GetDecimal("prix_mois_bs") ' table champs 038
                    Else
                        o_PetiteAnnonce.Prix_Mois_BasseSaison = 0
                    End If
                    If (_dr.Item("prix_mois_ms") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Prix_Mois_MoyenneSaison = _dr.GetDecimal("prix_mois_ms") ' table champs 039
                    Else
                        o_PetiteAnnonce.Prix_Mois_MoyenneSaison = 0
                    End If
                    If (_dr.Item("prix_mois_hs") IsNot DBNull.Value) Then
                        o_PetiteAnnonce.Prix_Mois_HauteSaison = _dr.GetDecimal("prix_mois_hs") ' table champs 040
                    Else
                        o_PetiteAnnonce.Prix_Mois_HauteSaison = 0
                    End If
                    '---
                    '---
                End While
                '---
            End If
            '---
            Return o_PetiteAnnonce
        Catch ex As Exception
            ' Rethrows unchanged, as in the list mapper.
            Throw
        End Try
    End Function

#End Region

#Region "WRITES"

    ''' <summary>
    ''' Inserts one row and returns value.IdAnnonce, the id the caller supplied, not one generated
    ''' by the server. The VALUES list names no columns, so its 44 placeholders are matched to the
    ''' table's columns by position and must follow their count and order exactly.
    ''' </summary>
    Public Shared Function Insert(value As PetiteAnnonce) As Integer

        ' Placeholder order matters here and differs from the reader's: id_pays comes before
        ' id_departement. @idur fills the position of the column that Update names id_annonceur.
        Sql = "INSERT INTO " & m_NomTable & " VALUES " & _
              "(@id,@titre,@text_court,@text_long,@date_creation,@date_modif,@publier,@id_pays,@id_departement,@nom_departement,@code_postal, @id_ville,@nom_ville,@id_categorie,@id_sous_categorie,@idur,@type_annonce,@prix,@pseudo,@est_pro,@email,@tel,@id_item_loca,@id_userregister_loca,@url_annonce,@password," & _
              "@compteur_visite,@prix_heure_bs,@prix_heure_ms,@prix_heure_hs,@prix_jour_bs,@prix_jour_ms,@prix_jour_hs,@prix_weekend_bs,@prix_weekend_ms,@prix_weekend_hs,@prix_semaine_bs,@prix_semaine_ms,@prix_semaine_hs,@prix_mois_bs,@prix_mois_ms,@prix_mois_hs,@devise_prix,@entete_prix)"
        Try
            ' Used only to turn value.Password into the form stored in the password column.
            Dim crypto As New CryptoTools
            conn = InitialiseConnection(New List(Of String) From {m_ConnectionStringWWWAnnonce_Principal}, False)
            cmd = CreateCommande(conn, Sql)

            ' The id is not generated here; the row is written with whatever value.IdAnnonce
            ' holds. GetMaxId in this class returns the current highest id in the table.
            cmd.Parameters.AddWithValue("@id", value.IdAnnonce)
            cmd.Parameters("@id").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@titre", value.Titre)
            cmd.Parameters("@titre").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@text_court", value.TexteCourt)
            cmd.Parameters("@text_court").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@text_long", value.TexteLong)
            cmd.Parameters("@text_long").Direction = ParameterDirection.Input

            ' AddWithValue infers each parameter's MySQL type from the .NET type of the property
            ' value, so changing a property's type changes what is sent.
            cmd.Parameters.AddWithValue("@date_creation", value.DateCreation)
            cmd.Parameters("@date_creation").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@date_modif", value.DateModif)
            cmd.Parameters("@date_modif").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@publier", value.Publier)
            cmd.Parameters("@publier").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@id_pays", value.IdPays)
            cmd.Parameters("@id_pays").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@id_departement", value.IdDepartement)
            cmd.Parameters("@id_departement").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@nom_departement", value.NomDepartement)
            cmd.Parameters("@nom_departement").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@code_postal", value.CodePostal)
            cmd.Parameters("@code_postal").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@id_ville", value.IdVille)
            cmd.Parameters("@id_ville").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@nom_ville", value.NomVille)
            cmd.Parameters("@nom_ville").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@id_categorie", value.IdCategorie)
            cmd.Parameters("@id_categorie").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@id_sous_categorie", value.IdSousCategorie)
            cmd.Parameters("@id_sous_categorie").Direction = ParameterDirection.Input

            ' @idur carries IdAnnonceur, and the parameter name differs from the column name.
            ' Search for @idur, not id_annonceur, when changing this binding.
            cmd.Parameters.AddWithValue("@idur", value.IdAnnonceur)
            cmd.Parameters("@idur").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@type_annonce", value.TypeAnnonce)
            cmd.Parameters("@type_annonce").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@prix", value.PrixPrincipal)
            cmd.Parameters("@prix").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@pseudo", value.Pseudo)
            cmd.Parameters("@pseudo").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@est_pro", value.EstProfessionnel)
            cmd.Parameters("@est_pro").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@email", value.Email)
            cmd.Parameters("@email").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@tel", value.Tel)
            cmd.Parameters("@tel").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@id_item_loca", value.IdItemLoca)
            cmd.Parameters("@id_item_loca").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@id_userregister_loca", value.IdUserRegisterLoca)
            cmd.Parameters("@id_userregister_loca").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@url_annonce", value.UrlAnnonce)
            cmd.Parameters("@url_annonce").Direction = ParameterDirection.Input

            ' Only the EncodeSHA1 output reaches the table; Insert does not write the plain
            ' value.Password.
            cmd.Parameters.AddWithValue("@password", crypto.EncodeSHA1(value.Password))
            cmd.Parameters("@password").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@compteur_visite", value.CompteurVisite)
            cmd.Parameters("@compteur_visite").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@prix_heure_bs", value.Prix_Heure_BasseSaison)
            cmd.Parameters("@prix_heure_bs").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@prix_heure_ms", value.Prix_Heure_MoyenneSaison)
            cmd.Parameters("@prix_heure_ms").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@prix_heure_hs", value.Prix_Heure_HauteSaison)
            cmd.Parameters("@prix_heure_hs").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@prix_jour_bs", value.Prix_Jour_BasseSaison)
            cmd.Parameters("@prix_jour_bs").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@prix_jour_ms", value.Prix_Jour_MoyenneSaison)
            cmd.Parameters("@prix_jour_ms").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@prix_jour_hs", value.Prix_Jour_HauteSaison)
            cmd.Parameters("@prix_jour_hs").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@prix_weekend_bs", value.Prix_Weekend_BasseSaison)
            cmd.Parameters("@prix_weekend_bs").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@prix_weekend_ms", value.Prix_Weekend_MoyenneSaison)
            cmd.Parameters("@prix_weekend_ms").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@prix_weekend_hs", value.Prix_Weekend_HauteSaison)
            cmd.Parameters("@prix_weekend_hs").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@prix_semaine_bs", value.Prix_Semaine_BasseSaison)
            cmd.Parameters("@prix_semaine_bs").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@prix_semaine_ms", value.Prix_Semaine_MoyenneSaison)
            cmd.Parameters("@prix_semaine_ms").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@prix_semaine_hs", value.Prix_Semaine_HauteSaison)
            cmd.Parameters("@prix_semaine_hs").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@prix_mois_bs", value.Prix_Mois_BasseSaison)
            cmd.Parameters("@prix_mois_bs").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@prix_mois_ms", value.Prix_Mois_MoyenneSaison)
            cmd.Parameters("@prix_mois_ms").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@prix_mois_hs", value.Prix_Mois_HauteSaison)
            cmd.Parameters("@prix_mois_hs").Direction = ParameterDirection.Input

            ' The last two placeholders, devise_prix and entete_prix, are written here even though
            ' neither mapper reads them back.
            cmd.Parameters.AddWithValue("@devise_prix", value.DevisePrix)
            cmd.Parameters("@devise_prix").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@entete_prix", value.EntetePrix)
            cmd.Parameters("@entete_prix").Direction = ParameterDirection.Input

            ' The affected-row count is not used. A server error, such as a constraint violation,
            ' surfaces as a MySqlException and is wrapped below.
            cmd.ExecuteNonQuery()
            ' Returns the id that was written, which is simply the caller's own value.
            Return value.IdAnnonce
        Catch ex As MySqlException
            ' Keeps only ex.Message, so the stack trace of the MySQL error is not carried into the
            ' new exception.
            Throw New Exception("Error request inserting to Database: " & ex.Message)
        Finally
            ' Runs whether the insert succeeded or failed.
            If conn IsNot Nothing Then FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Overwrites every column of the row whose id equals value.IdAnnonce and returns the row count
    ''' that ExecuteNonQuery reports, which is 0 when no row has that id. The id column itself is
    ''' used only in the WHERE clause and is never changed.
    ''' </summary>
    Public Shared Function Update(value As PetiteAnnonce) As Integer

        ' In the password assignment, <=> is MySQL's null-safe equality. If the stored password
        ' equals @password_saisi (the unhashed value on the object), the column keeps its value;
        ' otherwise it takes the hashed @password. Example: an object read by this class carries
        ' the stored hash, so saving it leaves the password as it is. After the caller sets a new
        ' plain password, the comparison fails and the new hash is stored. Two NULLs also count as
        ' equal.
        Sql = "UPDATE " & m_NomTable & " SET " & _
        "`titre` = @titre," & _
        "`text_court` = @text_court," & _
        "`text_long` = @text_long," & _
        "`date_creation` = @date_creation, " & _
        "`date_modif` = @date_modif," & _
        "`publier` = @publier," & _
        "`id_pays` = @id_pays," & _
        "`id_departement` = @id_departement," & _
        "`nom_departement` = @nom_departement," & _
        "`code_postal` = @code_postal," & _
        "`id_ville` = @id_ville," & _
        "`nom_ville` = @nom_ville," & _
        "`id_categorie` = @id_categorie," & _
        "`id_sous_categorie` = @id_sous_categorie," & _
        "`id_annonceur` = @idur," & _
        "`type_annonce` = @type_annonce," & _
        "`prix` = @prix," & _
        "`pseudo` = @pseudo," & _
        "`est_pro` = @est_pro," & _
        "`email` = @email," & _
        "`tel` = @tel," & _
        "`id_item_loca` = @id_item_loca," & _
        "`id_userregister_loca` = @id_userregister_loca," & _
        "`url_annonce` = @url_annonce," & _
        "`password` = IF(`password` <=> @password_saisi, `password`, @password)," & _
        "`compteur_visite` = @compteur_visite," & _
        "`prix_heure_bs` = @prix_heure_bs," & _
        "`prix_heure_ms` = @prix_heure_ms," & _
        "`prix_heure_hs` = @prix_heure_hs," & _
        "`prix_jour_bs` = @prix_jour_bs," & _
        "`prix_jour_ms` = @prix_jour_ms," & _
        "`prix_jour_hs` = @prix_jour_hs," & _
        "`prix_weekend_bs` = @prix_weekend_bs," & _
        "`prix_weekend_ms` = @prix_weekend_ms," & _
        "`prix_weekend_hs` = @prix_weekend_hs," & _
        "`prix_semaine_bs` = @prix_semaine_bs," & _
        "`prix_semaine_ms` = @prix_semaine_ms," & _
        "`prix_semaine_hs` = @prix_semaine_hs," & _
        "`prix_mois_bs` = @prix_mois_bs," & _
        "`prix_mois_ms` = @prix_mois_ms," & _
        "`prix_mois_hs` = @prix_mois_hs," & _
        "`devise_prix` = @devise_prix," & _
        "`entete_prix` = @entete_prix " & _
        "WHERE `id` = @id"

        Try
            Dim crypto As New CryptoTools
            ' Uses the principal connection string, like every other query in this class.
            conn = InitialiseConnection(New List(Of String) From {m_ConnectionStringWWWAnnonce_Principal}, False)
            cmd = CreateCommande(conn, Sql)

            ' @id feeds only the WHERE clause.
            cmd.Parameters.AddWithValue("@id", value.IdAnnonce)
            cmd.Parameters("@id").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@titre", value.Titre)
            cmd.Parameters("@titre").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@text_court", value.TexteCourt)
            cmd.Parameters("@text_court").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@text_long", value.TexteLong)
            cmd.Parameters("@text_long").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@date_creation", value.DateCreation)
            cmd.Parameters("@date_creation").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@date_modif", value.DateModif)
            cmd.Parameters("@date_modif").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@publier", value.Publier)
            cmd.Parameters("@publier").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@id_pays", value.IdPays)
            cmd.Parameters("@id_pays").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@id_departement", value.IdDepartement)
            cmd.Parameters("@id_departement").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@nom_departement", value.NomDepartement)
            cmd.Parameters("@nom_departement").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@code_postal", value.CodePostal)
            cmd.Parameters("@code_postal").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@id_ville", value.IdVille)
            cmd.Parameters("@id_ville").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@nom_ville", value.NomVille)
            cmd.Parameters("@nom_ville").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@id_categorie", value.IdCategorie)
            cmd.Parameters("@id_categorie").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@id_sous_categorie", value.IdSousCategorie)
            cmd.Parameters("@id_sous_categorie").Direction = ParameterDirection.Input

            ' As in Insert, @idur carries IdAnnonceur; here it is assigned to the id_annonceur
            ' column by name.
            cmd.Parameters.AddWithValue("@idur", value.IdAnnonceur)
            cmd.Parameters("@idur").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@type_annonce", value.TypeAnnonce)
            cmd.Parameters("@type_annonce").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@prix", value.PrixPrincipal)
            cmd.Parameters("@prix").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@pseudo", value.Pseudo)
            cmd.Parameters("@pseudo").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@est_pro", value.EstProfessionnel)
            cmd.Parameters("@est_pro").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@email", value.Email)
            cmd.Parameters("@email").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@tel", value.Tel)
            cmd.Parameters("@tel").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@id_item_loca", value.IdItemLoca)
            cmd.Parameters("@id_item_loca").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@id_userregister_loca", value.IdUserRegisterLoca)
            cmd.Parameters("@id_userregister_loca").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@url_annonce", value.UrlAnnonce)
            cmd.Parameters("@url_annonce").Direction = ParameterDirection.Input

            ' Always computed, but the IF in the SQL decides whether this hashed value replaces
            ' the stored one.
            cmd.Parameters.AddWithValue("@password", crypto.EncodeSHA1(value.Password))
            cmd.Parameters("@password").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@compteur_visite", value.CompteurVisite)
            cmd.Parameters("@compteur_visite").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@prix_heure_bs", value.Prix_Heure_BasseSaison)
            cmd.Parameters("@prix_heure_bs").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@prix_heure_ms", value.Prix_Heure_MoyenneSaison)
            cmd.Parameters("@prix_heure_ms").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@prix_heure_hs", value.Prix_Heure_HauteSaison)
            cmd.Parameters("@prix_heure_hs").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@prix_jour_bs", value.Prix_Jour_BasseSaison)
            cmd.Parameters("@prix_jour_bs").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@prix_jour_ms", value.Prix_Jour_MoyenneSaison)
            cmd.Parameters("@prix_jour_ms").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@prix_jour_hs", value.Prix_Jour_HauteSaison)
            cmd.Parameters("@prix_jour_hs").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@prix_weekend_bs", value.Prix_Weekend_BasseSaison)
            cmd.Parameters("@prix_weekend_bs").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@prix_weekend_ms", value.Prix_Weekend_MoyenneSaison)
            cmd.Parameters("@prix_weekend_ms").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@prix_weekend_hs", value.Prix_Weekend_HauteSaison)
            cmd.Parameters("@prix_weekend_hs").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@prix_semaine_bs", value.Prix_Semaine_BasseSaison)
            cmd.Parameters("@prix_semaine_bs").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@prix_semaine_ms", value.Prix_Semaine_MoyenneSaison)
            cmd.Parameters("@prix_semaine_ms").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@prix_semaine_hs", value.Prix_Semaine_HauteSaison)
            cmd.Parameters("@prix_semaine_hs").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@prix_mois_bs", value.Prix_Mois_BasseSaison)
            cmd.Parameters("@prix_mois_bs").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@prix_mois_ms", value.Prix_Mois_MoyenneSaison)
            cmd.Parameters("@prix_mois_ms").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@prix_mois_hs", value.Prix_Mois_HauteSaison)
            cmd.Parameters("@prix_mois_hs").Direction = ParameterDirection.Input

            ' devise_prix and entete_prix are overwritten from the object on every update, like
            ' all the other non-id columns.
            cmd.Parameters.AddWithValue("@devise_prix", value.DevisePrix)
            cmd.Parameters("@devise_prix").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@entete_prix", value.EntetePrix)
            cmd.Parameters("@entete_prix").Direction = ParameterDirection.Input

            ' Bound last, but with named parameters only the name matters. It carries
            ' value.Password unhashed so the SQL can compare it with what the column already
            ' holds.
            cmd.Parameters.AddWithValue("@password_saisi", value.Password)
            cmd.Parameters("@password_saisi").Direction = ParameterDirection.Input

            ' Returns the count directly; the object's fields are not refreshed from the table
            ' after the update.
            Return cmd.ExecuteNonQuery

        Catch ex As MySqlException
            ' Unlike the reads and Insert, this uses ex.ToString, so the message includes the
            ' MySQL exception's type and stack trace.
            Throw New Exception("Error request update to Database: " & ex.ToString)
        Finally
            ' Runs after the return value has been computed, whether or not the update succeeded.
            If conn IsNot Nothing Then FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Deletes the row whose id equals value.IdAnnonce; no other property of the argument is used.
    ''' Returns the number of rows removed, which is 0 when no row has that id.
    ''' </summary>
    Public Shared Function Delete(value As PetiteAnnonce) As Integer

        ' The local Sql shadows the shared ThreadStatic field, so this method leaves that field as
        ' it was.
        Dim Sql As String = "DELETE FROM " & m_NomTable & " WHERE `id` = @id "
        Try
            conn = InitialiseConnection(New List(Of String) From {m_ConnectionStringWWWAnnonce_Principal}, False)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@id", value.IdAnnonce)
            cmd.Parameters("@id").Direction = ParameterDirection.Input

            ' The count from ExecuteNonQuery is returned as it is.
            Return cmd.ExecuteNonQuery
        Catch ex As MySqlException
            ' Same ToString wrapping as in Update.
            Throw New Exception("Error request delete to Database: " & ex.ToString)
        Finally
            If conn IsNot Nothing Then FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Returns the highest id in the table, or 0 when the table is empty. In that case MAX over no
    ''' rows is NULL, the IsDBNull check skips the assignment, and maxid keeps its default of 0.
    ''' </summary>
    Public Shared Function GetMaxId() As Integer
        Dim maxid As Integer
        ' The table name is written literally rather than taken from m_NomTable, so renaming the
        ' table means changing both. A local Sql again shadows the shared field.
        Dim Sql As String = "SELECT MAX(`id`) AS MAX_ID FROM `www_petite_annonce`"
        Try
            conn = InitialiseConnection(New List(Of String) From {m_ConnectionStringWWWAnnonce_Principal}, False)
            cmd = CreateCommande(conn, Sql)
            ' The reader goes into the ThreadStatic dr, as in the read methods.
            dr = ExecuteSelectRequete(cmd)

            ' MAX without GROUP BY returns exactly one row, so this loop runs once.
            While dr.Read = True
                ' GetOrdinal finds the index of the MAX_ID alias so IsDBNull can test it before
                ' the typed read.
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
                    maxid = dr.GetInt32("MAX_ID")
                End If
            End While

            Return maxid

        Catch ex As MySqlException
            ' Wraps with ToString, as Update and Delete do.
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString)
        Finally
            If conn IsNot Nothing Then FermeConnection(conn)
        End Try
    End Function

#End Region

#Region ""

    Public Shared Function GetSqlConditions(_filtre As PetiteAnnonceFiltre) As String
        ' If HasRestriction is true but none of the three specific checks is, the builder stays
        ' empty and the result is still an empty string.
        If (_filtre.HasRestriction()) Then
            Dim sql As New StringBuilder

            ' The three checks are independent, and their conditions appear in this order.
            ' Example: restricting by IdAnnonce and IdUserRegister yields WHERE `id` = @id AND
            ' `id_userregister_loca` = @id_userregister_loca.
            If (_filtre.HasRestrictionByIdAnnonce()) Then
                AddCondition(sql, " `id` = @id ")
            End If

            If (_filtre.HasRestrictionByIdItem()) Then
                AddCondition(sql, " `id_item_loca` = @id_item_loca ")
            End If

            If (_filtre.HasRestrictionByIdUserRegister()) Then
                AddCondition(sql, " `id_userregister_loca` = @id_userregister_loca ")
            End If

            ' The text starts with a space, so it can be appended straight after the table name.
            Return sql.ToString()
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' The first condition gets WHERE and later ones get AND, decided by whether the builder
    ''' already holds text, so conditions are always combined with AND. The builder passed in is
    ''' changed in place and also returned; GetSqlConditions ignores the return value.
    ''' </summary>
    Private Shared Function AddCondition(sql As StringBuilder, condition As String) As StringBuilder
        ' Depends on the builder starting empty; a builder that already held text would get AND
        ' before its first condition.
        If (sql.Length > 0) Then
            sql.Append(" AND " + condition)
        Else
            sql.Append(" WHERE " + condition)
        End If
        Return sql
    End Function

#End Region

End Class
