' Reads and writes rows of the MySQL table that links subscribers to mailing lists, and maps each
' row to a MailingLienSuscriberToListe object. Every public method follows the same order: build
' the SQL, get a connection from InitialiseConnectionInXmlFile, make a command with
' CreateCommande, bind parameters, then execute. Read methods also turn the reader into objects
' before calling CloseDataReader. FermeConnection runs in Finally, after success and after
' failure. A MySqlException is turned into a plain Exception that carries the driver's text, while
' other exceptions pass through unchanged.
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd


''' <summary>
''' All members are Shared, so callers use the class name and no instance holds state.
''' </summary>
Public Class MailingLienSuscriberToListeData
    ''' <summary>
    ''' The SQL strings below spell this table name out themselves, so changing this constant does
    ''' not reach them.
    ''' </summary>
    Private Const m_NomTable As String = "`mailing_lien_suscriber_List`"
    ''' <summary>
    ''' ThreadStatic gives each thread its own Sql, conn, cmd and dr, which start as Nothing on
    ''' every thread, so calls running at once on different threads keep separate queries and
    ''' connections.
    ''' </summary>
    <System.ThreadStatic> Private Shared Sql As String

    <System.ThreadStatic> Private Shared conn As MySqlConnection
    <System.ThreadStatic> Private Shared cmd As MySqlCommand
    ''' <summary>
    ''' Unlike the ThreadStatic fields, these are plain Shared fields, so every thread sees one
    ''' copy.
    ''' </summary>
    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand
    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet
    <System.ThreadStatic> Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader
    Private Shared InfoConn As New CoreStd.InfoConnection

    ''' <summary>
    ''' The two flags add EST_DESINSCRI conditions. With the defaults (True, False) only rows not
    ''' marked unsubscribed come back. With (False, False) every row comes back. With (False, True)
    ''' only unsubscribed rows come back.
    ''' </summary>
    Public Shared Function GetListLienSuscriberToListe(Optional ByVal _enleveUnscriber As Boolean = True, Optional ByVal _NePrendreQueUnscriber As Boolean = False) As MailingLienSuscriberToListeList
        ' WHERE 1 = 1 lets each optional filter start with AND, whichever flags are set.
        Sql = "SELECT * FROM `mailing_lien_suscriber_List` WHERE 1 = 1"

        If _enleveUnscriber Then
            ' CStr(False) yields the text False, so the defaults produce "... WHERE 1 = 1 AND
            ' `EST_DESINSCRI` =  False", which MySQL reads as the boolean literal FALSE, that is
            ' 0.
            Sql = Sql + " AND `EST_DESINSCRI` =  " + CStr(False)
        End If

        ' If both flags are True, both conditions are added, and since the column cannot equal
        ' FALSE and TRUE at once, the result is empty.
        If _NePrendreQueUnscriber Then
            Sql = Sql + " AND `EST_DESINSCRI` =  " + CStr(True)
        End If


        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            Dim liens As MailingLienSuscriberToListeList = CreateListObjMailingLienSuscriberToListe(dr)
            ' CloseDataReader is reached only when mapping succeeds; on an exception, only the
            ' connection is passed to FermeConnection in Finally.
            CloseDataReader(dr)
            Return liens
        Catch E As MySqlException
            ' The new Exception copies the driver's message but does not set it as InnerException.
            Throw New Exception("Error getMailingLienSuscriberToListList to Database: " & E.Message)
        Finally
            FermeConnection(conn)
        End Try

    End Function
    ''' <summary>
    ''' Returns one object built by CreateSingleObjMailingLienSuscriberToListe, so an id with no
    ''' matching row still gives a non-Nothing object whose fields were not read from the database.
    ''' With the default flags, a link marked unsubscribed is treated as no match.
    ''' </summary>
    Public Shared Function GetMailingLienSuscriberToListeByIdLien(ByVal _idLien As Integer, Optional ByVal _enleveUnscriber As Boolean = True, Optional ByVal _NePrendreQueUnscriber As Boolean = False) As MailingLienSuscriberToListe
        Sql = "SELECT * FROM `mailing_lien_suscriber_List` WHERE `ID_LIEN` = @ID_LIEN"
        If _enleveUnscriber Then
            Sql = Sql + " AND `EST_DESINSCRI` =  " + CStr(False)
        End If

        If _NePrendreQueUnscriber Then
            Sql = Sql + " AND `EST_DESINSCRI` =  " + CStr(True)
        End If
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' The id goes in as a parameter, while the flag conditions are joined into the SQL
            ' text as fixed literals.
            cmd.Parameters.AddWithValue("@ID_LIEN", _idLien)
            cmd.Parameters("@ID_LIEN").Direction = ParameterDirection.Input
            dr = ExecuteSelectRequete(cmd)
            Dim lien As MailingLienSuscriberToListe = CreateSingleObjMailingLienSuscriberToListe(dr)
            CloseDataReader(dr)
            Return lien
        Catch E As MySqlException
            Throw New Exception("Error getMailingLienSuscriberToListById to Database: " & E.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Same flag filtering as GetListLienSuscriberToListe, limited to one list id, and it returns
    ''' an empty list when nothing matches.
    ''' </summary>
    Public Shared Function GetListLienSuscriberToListeByIdListe(ByVal _idList As Integer, Optional ByVal _enleveUnscriber As Boolean = True, Optional ByVal _NePrendreQueUnscriber As Boolean = False) As MailingLienSuscriberToListeList
        Sql = "SELECT * FROM `mailing_lien_suscriber_List` WHERE `ID_LIST` = @ID_LIST"
        If _enleveUnscriber Then
            Sql = Sql + " AND `EST_DESINSCRI` =  " + CStr(False)
        End If

        If _NePrendreQueUnscriber Then
            Sql = Sql + " AND `EST_DESINSCRI` =  " + CStr(True)
        End If

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_LIST", _idList)
            cmd.Parameters("@ID_LIST").Direction = ParameterDirection.Input
            dr = ExecuteSelectRequete(cmd)
            Dim liens As MailingLienSuscriberToListeList = CreateListObjMailingLienSuscriberToListe(dr)
            CloseDataReader(dr)
            Return liens
        Catch E As MySqlException
            Throw New Exception("Error getMailingLienSuscriberToListById to Database: " & E.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Same flag filtering, limited to one subscriber id. One subscriber may have several links,
    ''' hence a list.
    ''' </summary>
    Public Shared Function GetMailingListLienSuscriberToListeByIdSuscriber(ByVal _idSuscriber As Integer, Optional ByVal _enleveUnscriber As Boolean = True, Optional ByVal _NePrendreQueUnscriber As Boolean = False) As MailingLienSuscriberToListeList
        Sql = "SELECT * FROM `mailing_lien_suscriber_List` WHERE `ID_SUSCRIBER` = @ID_SUSCRIBER"
        If _enleveUnscriber Then
            Sql = Sql + " AND `EST_DESINSCRI` =  " + CStr(False)
        End If

        If _NePrendreQueUnscriber Then
            Sql = Sql + " AND `EST_DESINSCRI` =  " + CStr(True)
        End If

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_SUSCRIBER", _idSuscriber)
            cmd.Parameters("@ID_SUSCRIBER").Direction = ParameterDirection.Input
            dr = ExecuteSelectRequete(cmd)
            Dim liens As MailingLienSuscriberToListeList = CreateListObjMailingLienSuscriberToListe(dr)
            CloseDataReader(dr)
            Return liens
        Catch E As MySqlException
            Throw New Exception("Error getMailingLienSuscriberToListById to Database: " & E.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function


    ''' <summary>
    ''' Maps each row to a link object, and a null reader gives an empty list. Any exception while
    ''' reading is passed on to the caller.
    ''' </summary>
    Private Shared Function CreateListObjMailingLienSuscriberToListe(ByVal _dr As MySqlDataReader) As MailingLienSuscriberToListeList

        ' Catch uses a bare Throw, which passes the original exception and its stack trace up
        ' unchanged.
        Try
            Dim LEntities As New MailingLienSuscriberToListeList
            If ((_dr Is Nothing) = False) Then
                While _dr.Read()
                    Dim entites As New MailingLienSuscriberToListe
                    ' Columns are read by name, so a renamed or missing column makes these calls
                    ' throw while the row is being read.
                    entites.IdLien = _dr.GetInt32("ID_LIEN")
                    entites.IdSuscriber = _dr.GetInt32("ID_SUSCRIBER")
                    entites.IdList = _dr.GetInt32("ID_LIST")
                    entites.EstDesinscrit = _dr.GetBoolean("EST_DESINSCRI")
                    ' VB evaluates this left to right as (value Is DBNull.Value) = False, so the
                    ' date is read as a string only when it is not NULL, and is Nothing otherwise.
                    If (_dr("DATE_DESINSCRIPTION") Is DBNull.Value = False) Then entites.DateDesinscription = _dr.GetString("DATE_DESINSCRIPTION") Else entites.DateDesinscription = Nothing

                    LEntities.Add(entites)
                End While
            End If
            Return LEntities
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reads every row into the same object, so with several rows the last one wins. With zero rows
    ''' or a null reader it returns a fresh object, never Nothing.
    ''' </summary>
    Private Shared Function CreateSingleObjMailingLienSuscriberToListe(ByVal _dr As MySqlDataReader) As MailingLienSuscriberToListe
        Try
            Dim entites As New MailingLienSuscriberToListe
            If ((_dr Is Nothing) = False) Then
                While _dr.Read()
                    entites.IdLien = _dr.GetInt32("ID_LIEN")
                    entites.IdSuscriber = _dr.GetInt32("ID_SUSCRIBER")
                    entites.IdList = _dr.GetInt32("ID_LIST")
                    entites.EstDesinscrit = _dr.GetBoolean("EST_DESINSCRI")
                    If (_dr("DATE_DESINSCRIPTION") Is DBNull.Value = False) Then entites.DateDesinscription = _dr.GetString("DATE_DESINSCRIPTION") Else entites.DateDesinscription = Nothing

                End While
            End If
            Return entites
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' VALUES has no column list, so the five parameters must match the table's column order:
    ''' ID_LIEN, ID_SUSCRIBER, ID_LIST, EST_DESINSCRI, DATE_DESINSCRIPTION.
    ''' </summary>
    Public Shared Function Insert(ByVal value As MailingLienSuscriberToListe) As Integer
        Sql = "INSERT INTO `mailing_lien_suscriber_List` VALUES (@ID_LIEN,@ID_SUSCRIBER,@ID_LIST,@EST_DESINSCRI,@DATE_DESINSCRIPTION)"


        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' The caller's IdLien is not used. ID_LIEN is bound to NULL, and the new id is taken
            ' afterwards as the id generated by this insert.
            cmd.Parameters.AddWithValue("@ID_LIEN", Nothing)
            cmd.Parameters("@ID_LIEN").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_SUSCRIBER", value.IdSuscriber)
            cmd.Parameters("@ID_SUSCRIBER").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_LIST", value.IdList)
            cmd.Parameters("@ID_LIST").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EST_DESINSCRI", value.EstDesinscrit)
            cmd.Parameters("@EST_DESINSCRI").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_DESINSCRIPTION", value.DateDesinscription)
            cmd.Parameters("@DATE_DESINSCRIPTION").Direction = ParameterDirection.Input


            cmd.ExecuteNonQuery()
            ' LastInsertedId is a Long. CInt throws OverflowException above Int32.MaxValue, and
            ' the MySqlException handler does not catch it. The new id is also written back into
            ' the caller's object.
            value.IdLien = CInt(cmd.LastInsertedId)
            Return value.IdLien
        Catch ex As MySqlException
            Throw New Exception("Error request inserting to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function


    ''' <summary>
    ''' Overwrites every non-key column from value, so a partly filled object clears the fields it
    ''' leaves unset. Returns the count from ExecuteNonQuery, which is 0 when no row has that
    ''' ID_LIEN.
    ''' </summary>
    Public Shared Function Update(ByVal value As MailingLienSuscriberToListe) As Integer
        Sql = "UPDATE `mailing_lien_suscriber_List` SET `ID_SUSCRIBER` = @ID_SUSCRIBER,`ID_LIST` = @ID_LIST,`EST_DESINSCRI` = @EST_DESINSCRI,`DATE_DESINSCRIPTION` = @DATE_DESINSCRIPTION  WHERE `ID_LIEN` = @ID_LIEN"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_LIEN", value.IdLien)
            cmd.Parameters("@ID_LIEN").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_SUSCRIBER", value.IdSuscriber)
            cmd.Parameters("@ID_SUSCRIBER").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_LIST", value.IdList)
            cmd.Parameters("@ID_LIST").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EST_DESINSCRI", value.EstDesinscrit)
            cmd.Parameters("@EST_DESINSCRI").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DATE_DESINSCRIPTION", value.DateDesinscription)
            cmd.Parameters("@DATE_DESINSCRIPTION").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            ' ToString adds the stack trace to the message, unlike the read methods, which keep
            ' only E.Message.
            Throw New Exception("Error request update to Database: " & ex.ToString())
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Only value.IdLien is used; the other fields of the object play no part in the delete.
    ''' </summary>
    Public Shared Function Delete(ByVal value As MailingLienSuscriberToListe) As Integer
        Dim sqlRequete As String
        ' A local string is used here instead of the ThreadStatic Sql field.
        sqlRequete = "DELETE FROM `mailing_lien_suscriber_List` WHERE `ID_LIEN` = @ID_LIEN "
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sqlRequete)

            cmd.Parameters.AddWithValue("@ID_LIEN", value.IdLien)
            cmd.Parameters("@ID_LIEN").Direction = ParameterDirection.Input
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " & ex.ToString())
        Finally
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Returns the highest ID_LIEN, for example 12 for ids 3, 7 and 12. MAX over an empty table
    ''' gives a single NULL row, the IsDBNull check skips it, and maxid stays at its default of 0.
    ''' </summary>
    Public Shared Function GetMaxId() As Integer
        Dim sqlRequete As String
        Dim maxid As Integer
        sqlRequete = "SELECT MAX(`ID_LIEN`) AS MAX_ID FROM `mailing_lien_suscriber_List`"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sqlRequete)
            dr = ExecuteSelectRequete(cmd)
            ' MAX without GROUP BY returns exactly one row, so this loop runs once.
            While dr.Read()
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
                    maxid = dr.GetInt32("MAX_ID")
                End If
            End While
            CloseDataReader(dr)
            Return maxid

        Catch ex As MySqlException
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString())
        Finally
            FermeConnection(conn)
        End Try
    End Function

End Class
