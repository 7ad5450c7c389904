' Reads and writes rows of the display_item_group table, each holding a group id and a display
' flag, through shared methods that need no instance. Every public method sets its SQL text, gets
' a connection from InitialiseConnectionInXmlFile, builds a command with CreateCommande, binds
' parameters, executes, and releases the connection with FermeConnection in a Finally block.
' Select results come back from ExecuteSelectRequete and go to the two private mappers, which turn
' reader rows into DisplayItemGroup objects. MySqlException is rethrown as a plain Exception
' carrying its text, and other errors pass through unchanged.
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd

Public Class DisplayItemGroupData

    Private Shared InfoConn As New InfoConnection
    Private Const m_NomTable As String = "`display_item_group`"

    ''' <summary>
    ''' These fields, and dr below, are ThreadStatic, so each thread has its own SQL text,
    ''' connection, command and reader slots. Without that, two threads calling these shared methods
    ''' at once could overwrite each other's connection before FermeConnection runs.
    ''' </summary>
    <System.ThreadStatic> Private Shared Sql As String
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
    ''' Returns every row of the table as a DisplayItemGroupList, so an empty table gives an empty
    ''' list.
    ''' </summary>
    Public Shared Function GetDisplayItemGroupList() As DisplayItemGroupList

        Sql = "SELECT * FROM `display_item_group`"
        Dim DisplayItemGroupList As New DisplayItemGroupList

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            ' If mapping the rows fails, the error reaches the caller.
            DisplayItemGroupList = CreateListObjDisplayItemGroup(dr)
            CloseDataReader(dr)
            GetDisplayItemGroupList = DisplayItemGroupList
        Catch exception As MySqlException
            Throw New Exception("Error getDisplayItemGroupList to Database: " + exception.Message)
        Finally
            FermeConnection(conn)
        End Try

    End Function

    Public Shared Function GetDisplayItemGroupByIdGroup(_id As Integer) As DisplayItemGroup

        ' The id is bound as a parameter rather than concatenated into the text, so its value
        ' never changes the SQL itself.
        Sql = "SELECT * FROM `display_item_group`" _
            & "WHERE `ID_GROUP` = @ID_GROUP "

        Dim DisplayItemGroup As New DisplayItemGroup

        Try

            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_GROUP", _id)
            cmd.Parameters("@ID_GROUP").Direction = ParameterDirection.Input
            dr = ExecuteSelectRequete(cmd)
            ' If no row matches, the result is a fresh DisplayItemGroup rather than Nothing, so
            ' callers cannot detect a missing id by testing for Nothing.
            DisplayItemGroup = CreateSingleObjDisplayItemGroup(dr)
            CloseDataReader(dr)
            GetDisplayItemGroupByIdGroup = DisplayItemGroup

        Catch exception As MySqlException
            ' The new exception keeps only the message text and is not given the MySqlException as
            ' its inner exception.
            Throw New Exception("Error getDisplayItemGroupList to Database: " & exception.Message)
        Finally
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' A reader that is Nothing gives an empty list. Any error while reading rows is passed on to
    ''' the caller.
    ''' </summary>
    Private Shared Function CreateListObjDisplayItemGroup(_dr As MySqlDataReader) As DisplayItemGroupList

        Try

            Dim productList As New DisplayItemGroupList

            If _dr IsNot Nothing Then

                While _dr.Read

                    Dim value As New DisplayItemGroup

                    value.IdGroup = _dr.GetInt32("ID_GROUP")
                    value.Display = _dr.GetBoolean("DISPLAY")

                    productList.Add(value)

                End While

            End If
            CreateListObjDisplayItemGroup = productList

        Catch exception As Exception
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Reads through all rows into the same object, so with several rows the last one wins. For
    ''' example, rows (4, True) then (9, False) give IdGroup 9 and Display False. With no rows, or a
    ''' reader that is Nothing, the new object comes back untouched.
    ''' </summary>
    Private Shared Function CreateSingleObjDisplayItemGroup(_dr As MySqlDataReader) As DisplayItemGroup
        Try

            Dim value As New DisplayItemGroup

            If _dr IsNot Nothing Then

                While _dr.Read


                    value.IdGroup = _dr.GetInt32("ID_GROUP")
                    value.Display = _dr.GetBoolean("DISPLAY")

                End While

            End If

            CreateSingleObjDisplayItemGroup = value

        Catch exception As Exception
            Throw
        End Try

    End Function


    Public Shared Function Insert(ByVal value As DisplayItemGroup) As Integer

        ' The VALUES list names no columns, so it depends on the table having exactly ID_GROUP
        ' then DISPLAY in that order.
        Sql = "INSERT INTO `display_item_group`" _
               & " VALUES (@ID_GROUP,@DISPLAY)"

        Try

            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_GROUP", value.IdGroup)
            cmd.Parameters("@ID_GROUP").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DISPLAY", value.Display)
            cmd.Parameters("@DISPLAY").Direction = ParameterDirection.Input

            cmd.ExecuteNonQuery()

            ' Returns the id the caller supplied, not a value produced by the database.
            Insert = value.IdGroup

        Catch exception As MySqlException
            Throw New Exception("Error request inserting to Database: " + exception.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    Public Shared Function Update(value As DisplayItemGroup) As Integer

        ' Only DISPLAY is changed, and ID_GROUP serves as the lookup key, so a group's id cannot
        ' be altered through this method.
        Sql = "UPDATE `display_item_group` SET " _
              & "`DISPLAY` = @DISPLAY " _
              & "WHERE `ID_GROUP` = @ID_GROUP"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_GROUP", value.IdGroup)
            cmd.Parameters("@ID_GROUP").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DISPLAY", value.Display)
            cmd.Parameters("@DISPLAY").Direction = ParameterDirection.Input

            ' Returns the count that ExecuteNonQuery reports for the statement, for the caller to
            ' check.
            Update = cmd.ExecuteNonQuery()

        Catch exception As MySqlException
            ' ToString puts the whole exception text, stack trace included, into the new message,
            ' unlike the Message used by the read and insert methods.
            Throw New Exception("Error request update to Database: " + exception.ToString)
        Finally
            FermeConnection(conn)
        End Try

    End Function

    Public Shared Function Delete(ByVal value As DisplayItemGroup) As Integer
        Dim m_Sql As String


        m_Sql = "DELETE FROM `display_item_group` WHERE `ID_GROUP` = @ID_GROUP "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, m_Sql)
            cmd.Parameters.AddWithValue("@ID_GROUP", value.IdGroup)
            cmd.Parameters("@ID_GROUP").Direction = ParameterDirection.Input
            ' The number of rows removed, where 0 means that no row had that id.
            Delete = cmd.ExecuteNonQuery

        Catch exception As MySqlException
            Throw New Exception("Error request delete to Database: " + exception.ToString)
        Finally
            FermeConnection(conn)
        End Try

    End Function

    Public Shared Function GetMaxId() As Integer
        Dim m_value As Integer
        Dim m_Sql As String

        ' On an empty table MAX gives NULL, and the result stays 0.
        m_Sql = "SELECT MAX(`ID_GROUP`) AS MAX_ID FROM `display_item_group`"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, m_Sql)
            dr = ExecuteSelectRequete(cmd)
            ' MAX always yields exactly one row, so the loop runs once. The DBNull check keeps
            ' GetInt32 from failing when the table is empty. For example, with ids 2, 5 and 11 the
            ' result is 11.
            While dr.Read
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
                    m_value = dr.GetInt32("MAX_ID")
                End If
            End While
            GetMaxId = m_value
        Catch exception As MySqlException
            Throw New Exception("Error request getmaxid to Database: " + exception.ToString)
        Finally
            FermeConnection(conn)
        End Try

    End Function

End Class
