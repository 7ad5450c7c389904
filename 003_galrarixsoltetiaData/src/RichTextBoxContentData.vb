' Maps rows of the `richtextbox_content` table to CoreStd.RichTextBoxContent objects and back
' through MySQL, offering read-all, read-by-id, insert, update, delete and max-id operations as
' shared functions. Every public function follows the same sequence: obtain a connection through
' InitialiseConnectionInXmlFile, build a command with CreateCommande, bind parameters, execute,
' and pass the connection to FermeConnection in a Finally block. Reads go through
' ExecuteSelectRequete and one of two private mappers that copy each row's four columns into an
' object. MySqlException is rethrown as a plain Exception carrying only text, while other
' exceptions pass through unchanged.
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd

Public Class RichTextBoxContentData
    ''' <summary>
    ''' The backticks are part of the constant, so it is concatenated straight into SQL; Insert,
    ''' Update and GetMaxId spell the table name out instead, so renaming the table means editing
    ''' those strings too.
    ''' </summary>
    Private Const m_NomTable As String = "`richtextbox_content`"
    ''' <summary>
    ''' These fields are shared by every method on one thread, and each call reassigns them.
    ''' </summary>
    <System.ThreadStatic> Private Shared Sql As String
    Private Shared InfoConn As New CoreStd.InfoConnection
    <System.ThreadStatic> Private Shared conn As MySqlConnection
    <System.ThreadStatic> Private Shared cmd As MySqlCommand
    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand
    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet
    <System.ThreadStatic> Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader

    ''' <summary>
    ''' Reads every row the server returns; an empty table, or a Nothing reader, yields an empty
    ''' list rather than Nothing.
    ''' </summary>
    Public Shared Function GetRichTextBoxContentList() As RichTextBoxContentList
        Sql = "SELECT * FROM " & m_NomTable
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            ' The mapper drains the whole reader into memory before the reader is closed on the
            ' next line, so the returned list stays usable after the connection is handed back.
            Dim myList As RichTextBoxContentList = CreateListObjRichTextBoxContent(dr)
            CloseDataReader(dr)
            Return myList
        Catch ex As MySqlException
            ' Only the message text is kept; the MySqlException is not attached as an inner
            ' exception, so callers see a plain Exception type.
            Throw New Exception("Error GetRichTextBoxContentList to Database: " & ex.Message)
        Finally
            ' Runs on success, on the wrapped rethrow and on any other exception, so the
            ' connection reaches FermeConnection on every path.
            FermeConnection(conn)
        End Try


    End Function
    ''' <summary>
    ''' Returns an object even when no row matches; CreateSingleObjRichTextBoxContent decides what
    ''' it then holds.
    ''' </summary>
    Public Shared Function GetRichTextBoxContentById(_idRichTextBoxContent As Integer) As CoreStd.RichTextBoxContent
        Sql = "SELECT * FROM " & m_NomTable & "WHERE `id` = @id "
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' The id is bound as a parameter rather than concatenated, so its value never alters
            ' the SQL text.
            cmd.Parameters.AddWithValue("@id", _idRichTextBoxContent)
            cmd.Parameters("@id").Direction = ParameterDirection.Input
            dr = ExecuteSelectRequete(cmd)
            Dim myRichTextBoxContent As CoreStd.RichTextBoxContent = CreateSingleObjRichTextBoxContent(dr)
            CloseDataReader(dr)
            Return myRichTextBoxContent
        Catch ex As MySqlException
            Throw New Exception("Error GetRichTextBoxContentList to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function
    Private Shared Function CreateListObjRichTextBoxContent(_dr As MySqlDataReader) As RichTextBoxContentList
        Try
            Dim m_List As New RichTextBoxContentList
            If _dr IsNot Nothing Then
                While _dr.Read
                    Dim m_RichTextBoxContent As New RichTextBoxContent
                    m_RichTextBoxContent.Id = _dr.GetInt32("id")
                    ' A NULL content becomes String.Empty, whereas a NULL in id_evt or id_item
                    ' makes GetInt32 throw, so those columns must hold values.
                    If _dr("content") IsNot DBNull.Value Then m_RichTextBoxContent.ContentRTF = _dr.GetString("content") Else m_RichTextBoxContent.ContentRTF = String.Empty
                    m_RichTextBoxContent.IdEvt = _dr.GetInt32("id_evt")
                    m_RichTextBoxContent.IdItem = _dr.GetInt32("id_item")
                    m_List.Add(m_RichTextBoxContent)
                End While
            End If
            Return m_List
        Catch ex As Exception
            ' Any failure while reading is passed on to the caller.
            Throw
        End Try
    End Function
    Private Shared Function CreateSingleObjRichTextBoxContent(_dr As MySqlDataReader) As CoreStd.RichTextBoxContent
        Try
            Dim m_RichTextBoxContent As New CoreStd.RichTextBoxContent
            If _dr IsNot Nothing Then
                ' Each row overwrites the same object, so with several rows the last one wins, and
                ' with none the object keeps the values its constructor gave it.
                While _dr.Read
                    m_RichTextBoxContent.Id = _dr.GetInt32("id")
                    If _dr("content") IsNot DBNull.Value Then m_RichTextBoxContent.ContentRTF = _dr.GetString("content") Else m_RichTextBoxContent.ContentRTF = String.Empty
                    m_RichTextBoxContent.IdEvt = _dr.GetInt32("id_evt")
                    m_RichTextBoxContent.IdItem = _dr.GetInt32("id_item")
                End While
            End If
            Return m_RichTextBoxContent
        Catch ex As Exception
            ' A bare Throw rethrows the same exception and keeps its original stack trace.
            Throw
        End Try
    End Function
    Public Shared Function Insert(value As CoreStd.RichTextBoxContent) As Integer
        ' No column list is given, so the four parameters must match the table's column order: id,
        ' content, id_evt, id_item.
        Sql = "INSERT INTO `richtextbox_content` VALUES (@id,@content,@id_evt,@id_item)"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' id is sent with no value; the caller's value.Id is ignored here and replaced
            ' afterwards with the id the database assigned.
            cmd.Parameters.AddWithValue("@id", Nothing)
            cmd.Parameters("@id").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@content", value.ContentRTF)
            cmd.Parameters("@content").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@id_evt", value.IdEvt)
            cmd.Parameters("@id_evt").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@id_item", value.IdItem)
            cmd.Parameters("@id_item").Direction = ParameterDirection.Input
            cmd.ExecuteNonQuery()
            ' The number returned is the id the database assigned to this command's insert.
            value.Id = CInt(cmd.LastInsertedId)
            ' The caller's object is changed in place, so it holds the new id after the call as
            ' well as receiving it as the return value.
            Return value.Id
        Catch ex As MySqlException
            Throw New Exception("Error request inserting to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function
    Public Shared Function Update(value As CoreStd.RichTextBoxContent) As Integer
        Sql = "UPDATE `richtextbox_content` SET `content` = @content,`id_evt` = @id_evt, `id_item` = @id_item  WHERE `id` = @id"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@id", value.Id)
            cmd.Parameters("@id").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@content", value.ContentRTF)
            cmd.Parameters("@content").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@id_evt", value.IdEvt)
            cmd.Parameters("@id_evt").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@id_item", value.IdItem)
            cmd.Parameters("@id_item").Direction = ParameterDirection.Input

            ' The count is the rows the server reports as affected; 0 means no row had value.Id,
            ' and no exception is raised for that case.
            Dim result As Integer = cmd.ExecuteNonQuery()

            Return result

        Catch ex As MySqlException
            ' ToString puts the stack trace into the message, unlike the read and insert paths,
            ' which use Message.
            Throw New Exception("Error request update to Database: " & ex.ToString())
        Finally
            FermeConnection(conn)
        End Try


    End Function
    ''' <summary>
    ''' Only value.Id is used to pick the row; the object's other properties are ignored.
    ''' </summary>
    Public Shared Function Delete(value As RichTextBoxContent) As Integer
        Dim res As Integer
        Dim requete As String = "DELETE FROM " & m_NomTable & " WHERE `id` = @id "
        Try

            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, requete)
            cmd.Parameters.AddWithValue("@id", value.Id)
            cmd.Parameters("@id").Direction = ParameterDirection.Input
            res = cmd.ExecuteNonQuery()
            Return res

        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try

    End Function
    ''' <summary>
    ''' With ids 3, 7 and 12 the query yields 12; with no rows it yields 0, the same as a table
    ''' whose highest id is 0.
    ''' </summary>
    Public Shared Function GetMaxId() As Integer
        Dim maxId As Integer
        Dim requete As String
        requete = "SELECT MAX(`id`) AS MAX_ID FROM `richtextbox_content`"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, requete)
            dr = ExecuteSelectRequete(cmd)
            'lecture enregistrements
            While dr.Read
                ' MAX returns a single row, so the loop runs at most once. On an empty table
                ' the maximum is NULL and maxId stays 0.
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

End Class
