Imports galrarix.soltetia.CoreStd

Imports MySql.Data.MySqlClient


Partial Public Class ImageStoredData
  ''' <summary>
  ''' The table name keeps its backticks so it can be joined straight into SQL text.
  ''' </summary>
  Const m_NomTable As String = "`www_image`"
  Private Shared m_ConnectionStringWWW_Principal As String
  Private Shared m_ConnectionStringWWW_Secondaire As String
  'www
  Private Shared m_HostBddWWW_Principal As String
  Private Shared m_HostBddWWW_Secondaire As String

  ''' <summary>
  ''' These connection, command and reader fields are kept per thread, so each call overwrites
  ''' what the previous call on the same thread left in them.
  ''' </summary>
  <System.ThreadStatic()> Private Shared Sql As String
  <System.ThreadStatic()> Private Shared conn As MySqlConnection
  <System.ThreadStatic()> Private Shared cmd As MySqlCommand
  <System.ThreadStatic()> Private Shared sql2 As String
  <System.ThreadStatic()> Private Shared conn2 As MySqlConnection
  <System.ThreadStatic()> Private Shared cmd2 As MySqlCommand

  <System.ThreadStatic()> Private Shared ad As MySqlDataAdapter
  <System.ThreadStatic()> Private Shared ds As DataSet
  <System.ThreadStatic()> Private Shared dr As MySqlDataReader
  <System.ThreadStatic()> Private Shared dr2 As MySqlDataReader
  ''' <summary>
  ''' Every successful Definit call appends to one of these lists, so calling twice with the same
  ''' string lists it twice.
  ''' </summary>
  Private Shared m_lstConnectionStringWWW_Writable As New List(Of String)
  Private Shared m_lstConnectionStringWWW_ReadOnly As New List(Of String)
  Private Shared InfoConn As New InfoConnection

  ''' <param name="_connectionStringWWW">string connectionSTring of data base www</param>
  ''' <param name="_hostBddWWW">Nom HostBdd www</param>
  ''' <param name="_estWritable">the connectionString must be read-write</param>
  ''' <returns>Boolean</returns>
  Public Shared Function DefinitConnectionStringWWW_image_Principal(ByVal _connectionStringWWW As String, ByVal _hostBddWWW As String, ByVal _estWritable As Boolean) As Boolean
    ' An empty or Nothing string or host makes this return False and leaves the stored values
    ' untouched.
    If _connectionStringWWW = "" OrElse _hostBddWWW = "" Then
      Return False
    Else
      m_ConnectionStringWWW_Principal = _connectionStringWWW
      m_HostBddWWW_Principal = _hostBddWWW
      ' The principal field is set either way; the writable flag only chooses which list also
      ' receives the string.
      If _estWritable Then
        m_lstConnectionStringWWW_Writable.Add(_connectionStringWWW)
      Else
        m_lstConnectionStringWWW_ReadOnly.Add(_connectionStringWWW)
      End If
      Return True
    End If
  End Function

  ''' <param name="_connectionStringWWW">string connectionSTring of database www</param>
  ''' <param name="_hostBddWWW">the _HostBddWWW hostname</param>
  ''' <param name="_estWritable">the connectionString must be read-write</param>
  ''' <remarks>definit the connection string and object connection data base www secondaire</remarks>
  Public Shared Function DefinitConnectionStringWWW_Image_Secondaire(ByVal _connectionStringWWW As String, ByVal _hostBddWWW As String, ByVal _estWritable As Boolean) As Boolean
    ' Same rules as the principal setter. Select, Insert, Update, Delete and GetMaxId open only
    ' the principal string.
    If _connectionStringWWW = "" OrElse _hostBddWWW = "" Then
      Return False
    Else
      m_ConnectionStringWWW_Secondaire = _connectionStringWWW
      m_HostBddWWW_Secondaire = _hostBddWWW
      If _estWritable Then
        m_lstConnectionStringWWW_Writable.Add(_connectionStringWWW)
      Else
        m_lstConnectionStringWWW_ReadOnly.Add(_connectionStringWWW)
      End If

      Return True
    End If
  End Function

End Class
