' Reads the www_ville2016 MySQL table and maps each row to a Ville object. Connection strings are
' first registered through the two Definit methods, which store them in Shared fields seen by
' every thread. The getters then open a connection using the principal string only, run a
' parameterised query and close the connection in Finally. CreateListObjVille and
' CreateSingleObjVille map rows by column position, and SafeGetStringNullValue turns NULL text
' into String.Empty. Only MySqlException is rewrapped; other errors reach the caller as they are.
Imports System.Text
Imports System.Collections.Generic
Imports System.Data
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd

Public Class VilleData
    Private Const m_NomTable As String = "`www_ville2016`"
    ''' <summary>
    ''' These fields are Shared rather than ThreadStatic, so a string set once on any thread is used
    ''' by every later call on every thread.
    ''' </summary>
    Private Shared m_ConnectionStringWWWGeo_Principal As String
    Private Shared m_ConnectionStringWWWGeo_Secondaire As String
    Private Shared m_HostBddWWWGeo_Principal As String
    Private Shared m_HostBddWWWGeo_Secondaire As String
    Private Shared m_lstConnectionStringWWWGeo_Writable As List(Of String) = New List(Of String)
    Private Shared m_lstConnectionStringWWWGeo_ReadOnly As List(Of String) = New List(Of String)

    'DECLARE DES VARIABLES
    <System.ThreadStatic> Private Shared Sql As String

    ''' <summary>
    ''' ThreadStatic gives each thread its own connection, command and reader, while the
    ''' connection-string fields above stay shared.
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

    Private Shared InfoConn As New InfoConnection

    '*********************************************************************************
    ' DEFINIR LES CHAINES DE CONNEXION POUR TOUTES LES TABLES  !!
    '*********************************************************************************
    Public Shared Function DefinitConnectionStringWWW_Geo_Principal(_connectionStringWWW As String, _hostBddWWW As String, _estWritable As Boolean) As Boolean
        ' Both arguments must be non-empty. A Nothing argument is rejected too, because VB string
        ' comparison treats Nothing as equal to an empty string. On rejection False is returned
        ' and the earlier settings stay as they were.
        If _connectionStringWWW <> "" AndAlso
            _hostBddWWW <> "" Then
            m_ConnectionStringWWWGeo_Principal = _connectionStringWWW
            m_HostBddWWWGeo_Principal = _hostBddWWW
            If _estWritable Then
                ' The string is appended, not replaced. Calling this twice with the same writable
                ' string leaves it in the list twice, while the principal field holds only the
                ' last one.
                m_lstConnectionStringWWWGeo_Writable.Add(_connectionStringWWW)
            Else
                m_lstConnectionStringWWWGeo_ReadOnly.Add(_connectionStringWWW)
            End If

            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Applies the same checks and list handling as DefinitConnectionStringWWW_Geo_Principal,
    ''' storing into the secondaire fields instead.
    ''' </summary>
    Public Shared Function DefinitConnectionStringWWW_Geo_Secondaire(_connectionStringWWW As String, _hostBddWWW As String, _estWritable As Boolean) As Boolean
        If _connectionStringWWW <> "" AndAlso
            _hostBddWWW <> "" Then
            m_ConnectionStringWWWGeo_Secondaire = _connectionStringWWW
            m_HostBddWWWGeo_Secondaire = _hostBddWWW
            If _estWritable Then
                m_lstConnectionStringWWWGeo_Writable.Add(_connectionStringWWW)
            Else
                m_lstConnectionStringWWWGeo_ReadOnly.Add(_connectionStringWWW)
            End If

            Return True
        Else
            Return False
        End If
    End Function


    Public Shared Function GetVilleList() As VilleList
        ' There is no ORDER BY, so the list follows whatever order the database returns.
        Sql = "SELECT * FROM `www_ville2016`"

        Dim list As New VilleList

        Try
            ' Only the principal string is passed, so DefinitConnectionStringWWW_Geo_Principal
            ' must have succeeded before any getter is called.
            conn = ModuleConnectManager.InitialiseConnection(New List(Of String) From {m_ConnectionStringWWWGeo_Principal}, False)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            list = CreateListObjVille(dr)
            ModuleConnectManager.CloseDataReader(dr)
            Return list
        Catch ex As MySqlException
            ' Only the message text is kept, and the original exception is not attached as
            ' InnerException.
            Throw New Exception("Error getVilleList to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function
    Public Shared Function GetVilleListByCP(_cp As String) As VilleList
        Sql = "SELECT * FROM `www_ville2016` WHERE `ville_code_postal` LIKE @cp "

        Dim list As New VilleList

        Try
            conn = ModuleConnectManager.InitialiseConnection(New List(Of String) From {m_ConnectionStringWWWGeo_Principal}, False)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            ' The code is wrapped in % on both sides, so it matches anywhere in the postal code:
            ' "75" finds "75001" and also "17500". A % or _ inside _cp keeps its LIKE meaning.
            cmd.Parameters.AddWithValue("@cp", "%" & _cp & "%")
            cmd.Parameters("@cp").Direction = ParameterDirection.Input

            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            list = CreateListObjVille(dr)
            ModuleConnectManager.CloseDataReader(dr)
            Return list
        Catch ex As MySqlException
            Throw New Exception("Error getVilleList to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' When no row matches, the returned Ville is the one New created, with no column copied into
    ''' it.
    ''' </summary>
    Public Shared Function GetVilleById(_idVille As Integer) As Ville
        Sql = "SELECT * FROM `www_ville2016` WHERE `idVille` = @idVille "

        Dim list As New Ville

        Try
            conn = ModuleConnectManager.InitialiseConnection(New List(Of String) From {m_ConnectionStringWWWGeo_Principal}, False)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@idVille", _idVille)
            cmd.Parameters("@idVille").Direction = ParameterDirection.Input

            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            list = CreateSingleObjVille(dr)
            ModuleConnectManager.CloseDataReader(dr)
            Return list
        Catch ex As MySqlException
            Throw New Exception("Error getPetiteAnnonceList to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    'REMPLIR OBJET À PARTIR De DATAREADER
    Private Shared Function CreateListObjVille(_dr As MySqlDataReader) As VilleList
        ' Columns are read by position 0 to 27, so the mapping follows the column order of SELECT
        ' *. Adding or reordering a column shifts every field after it. Any exception is passed on
        ' to the caller, never a partial list.
        Try
            Dim list As New VilleList
            If _dr IsNot Nothing Then
                While _dr.Read

                    Dim oVille As New Ville
                    ' Numeric columns are read without a DBNull check; only text goes through
                    ' SafeGetStringNullValue. A NULL in any numeric column therefore ends the read
                    ' with an error.
                    oVille.IdVille = dr.GetInt32(0)
                    ' Every Int16 read requires the stored value to fit in 16 bits, and
                    ' Arrondissement and Amdi below are read the same way.
                    oVille.IdDepartement = dr.GetInt16(1)
                    oVille.CodeDepartement = SafeGetStringNullValue(dr, 2)
                    oVille.Slug = SafeGetStringNullValue(dr, 3)
                    oVille.Nom = SafeGetStringNullValue(dr, 4)
                    oVille.NomSimple = SafeGetStringNullValue(dr, 5)
                    oVille.NomReel = SafeGetStringNullValue(dr, 6)
                    oVille.NomSoundex = SafeGetStringNullValue(dr, 7)
                    oVille.NomMetaphone = SafeGetStringNullValue(dr, 8)
                    oVille.CodePostal = SafeGetStringNullValue(dr, 9)
                    oVille.Commune = SafeGetStringNullValue(dr, 10)
                    oVille.CodeCommune = SafeGetStringNullValue(dr, 11)
                    oVille.Arrondissement = dr.GetInt16(12)
                    oVille.Canton = SafeGetStringNullValue(dr, 13)
                    oVille.Amdi = dr.GetInt16(14)
                    oVille.Population2010 = dr.GetInt32(15)
                    oVille.Population1999 = dr.GetInt32(16)
                    oVille.Population2012 = dr.GetInt32(17)
                    oVille.Densite2010 = dr.GetInt32(18)
                    ' Surface and both GPS coordinates are read as Decimal, so the stored
                    ' precision is kept exactly rather than rounded through Double.
                    oVille.Surface = dr.GetDecimal(19)
                    oVille.GpsLongitude = dr.GetDecimal(20)
                    oVille.GpsLatitude = dr.GetDecimal(21)
                    oVille.LatitudeDMS = SafeGetStringNullValue(dr, 22)
                    oVille.LongitudeDMS = SafeGetStringNullValue(dr, 23)
                    oVille.LatitudeGRD = SafeGetStringNullValue(dr, 24)
                    oVille.LongitudeGRD = SafeGetStringNullValue(dr, 25)
                    oVille.Zmin = dr.GetInt32(26)
                    oVille.Zmax = dr.GetInt32(27)
                    ' Rows are added in reader order, so the list order matches the query result
                    ' order.
                    list.Add(oVille)
                End While
            End If
            Return list

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Uses the same position-based mapping as CreateListObjVille, written into one object. Each
    ''' further row overwrites the previous values, so with several rows the last one wins.
    ''' </summary>
    Private Shared Function CreateSingleObjVille(_dr As MySqlDataReader) As Ville
        Try
            Dim oVille As New Ville

            If _dr IsNot Nothing Then
                While _dr.Read
                    oVille.IdVille = dr.GetInt32(0)
                    oVille.IdDepartement = dr.GetInt16(1)
                    oVille.CodeDepartement = SafeGetStringNullValue(dr, 2)
                    oVille.Slug = SafeGetStringNullValue(dr, 3)
                    oVille.Nom = SafeGetStringNullValue(dr, 4)
                    oVille.NomSimple = SafeGetStringNullValue(dr, 5)
                    oVille.NomReel = SafeGetStringNullValue(dr, 6)
                    oVille.NomSoundex = SafeGetStringNullValue(dr, 7)
                    oVille.NomMetaphone = SafeGetStringNullValue(dr, 8)
                    oVille.CodePostal = SafeGetStringNullValue(dr, 9)
                    oVille.Commune = SafeGetStringNullValue(dr, 10)
                    oVille.CodeCommune = SafeGetStringNullValue(dr, 11)
                    oVille.Arrondissement = dr.GetInt16(12)
                    oVille.Canton = SafeGetStringNullValue(dr, 13)
                    oVille.Amdi = dr.GetInt16(14)
                    oVille.Population2010 = dr.GetInt32(15)
                    oVille.Population1999 = dr.GetInt32(16)
                    oVille.Population2012 = dr.GetInt32(17)
                    oVille.Densite2010 = dr.GetInt32(18)
                    oVille.Surface = dr.GetDecimal(19)
                    oVille.GpsLongitude = dr.GetDecimal(20)
                    oVille.GpsLatitude = dr.GetDecimal(21)
                    oVille.LatitudeDMS = SafeGetStringNullValue(dr, 22)
                    oVille.LongitudeDMS = SafeGetStringNullValue(dr, 23)
                    oVille.LatitudeGRD = SafeGetStringNullValue(dr, 24)
                    oVille.LongitudeGRD = SafeGetStringNullValue(dr, 25)
                    oVille.Zmin = dr.GetInt32(26)
                    oVille.Zmax = dr.GetInt32(27)
                End While
            End If
            Return oVille

        Catch ex As Exception
            Throw
        End Try
    End Function

    'GET FROM DATAREADER
    Public Shared Function SafeGetStringNullValue(ByVal _reader As MySqlDataReader, ByVal _colIndex As Integer) As String
        Dim s As String
        If Not _reader.IsDBNull(_colIndex) Then
            s = _reader.GetString(_colIndex)
        Else
            s = String.Empty
        End If
        Return (s)
    End Function

End Class
