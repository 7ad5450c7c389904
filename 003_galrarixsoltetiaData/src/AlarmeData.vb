' Reads and writes alarms, each stored as a row in `alarme` joined one-to-one on ID_EVT with a row
' in `evenement`. The reads run a joined SELECT and map each reader row to an Alarme through
' CreateListObjAlarme or CreateSingleObjAlarme. Insert, Update and Delete call EvenementData for
' the shared event row and then handle the `alarme` row. Every database step opens its own
' connection through InitialiseConnectionInXmlFile, builds its command with CreateCommande and
' closes the connection in a Finally block. A MySqlException is rethrown as a plain Exception
' whose message carries the driver's text.
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd

''' <summary>
''' Every method shares the Shared conn, cmd and dr fields below, which are ThreadStatic, so each
''' thread has its own. A nested call such as InsertDetail or DeleteDetail reassigns conn, and the
''' caller's Finally then closes that last connection.
''' </summary>
Public Class AlarmeData
    ''' <summary>
    ''' Table names kept as constants, while the queries below write the same names inline, so
    ''' renaming a table means editing both places.
    ''' </summary>
    Private Const m_NomTable1 As String = "`alarme`"
    Private Const m_NomTable2 As String = "`evenement`"

    ''' <summary>
    ''' Unlike the ThreadStatic fields, this field is a single instance shared by every thread.
    ''' </summary>
    Private Shared InfoConn As New InfoConnection
    <System.ThreadStatic> Private Shared Sql As String
    <System.ThreadStatic> Private Shared conn As MySqlConnection
    <System.ThreadStatic> Private Shared cmd As MySqlCommand
    ''' <summary>
    ''' sql2 through ad, ds and dr2 carry no ThreadStatic attribute, so each is one value shared by
    ''' all threads.
    ''' </summary>
    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand
    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet
    <System.ThreadStatic> Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader

#Region "Get"
    Public Shared Function GetAlarmeList() As AlarmeList
        ' Each reader row holds both the event columns and the alarm columns, and DESC sorts a
        ' later DATE_DEBUT before an earlier one.
        Sql = "SELECT * FROM `alarme`"
        Sql += "INNER JOIN `evenement` ON `evenement`.`ID_EVT` = `alarme`.`ID_EVT` "
        Sql += " ORDER BY `DATE_DEBUT` DESC"
        Dim lst As New AlarmeList
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            ' The reader is closed only on this success path, before Finally closes the
            ' connection.
            lst = CreateListObjAlarme(dr)
            CloseDataReader(dr)
            Return lst
        Catch ex As MySqlException
            Throw New Exception("Error getLivraisonList to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function
    Public Shared Function GetAlarmeByIdEvt(_idEvt As Integer) As Alarme
        Sql = "SELECT * FROM `alarme`"
        Sql += " INNER JOIN `evenement` ON `evenement`.`ID_EVT` = `alarme`.`ID_EVT` "
        ' In an INNER JOIN this ON condition keeps only the matching event, acting as a WHERE
        ' clause. With no match CreateSingleObjAlarme returns a default Alarme rather than
        ' Nothing, so callers cannot test the result for Nothing.
        Sql += " AND `evenement`.`ID_EVT` = @ID_EVT"
        Dim uneAlarme As New Alarme
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_EVT", _idEvt)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input
            dr = ExecuteSelectRequete(cmd)
            uneAlarme = CreateSingleObjAlarme(dr)

            CloseDataReader(dr)
            Return uneAlarme
        Catch ex As MySqlException
            Throw New Exception("Error getAlarmeList to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function
#End Region

#Region "Create Obj"
    ''' <summary>
    ''' An empty list is returned for a Nothing reader or no rows. Any read error, such as a NULL in
    ''' a column read without a DBNull check, is passed on to the caller.
    ''' </summary>
    Private Shared Function CreateListObjAlarme(_dr As MySqlDataReader) As AlarmeList
        Try
            Dim list As New AlarmeList
            If _dr IsNot Nothing Then
                While (_dr.Read())
                    Dim obj As New Alarme
                    obj.IdEvenement = _dr.GetInt32("ID_EVT")
                    If _dr("LIBELLE") IsNot System.DBNull.Value Then obj.Libelle = _dr.GetString("LIBELLE") Else obj.Libelle = Nothing
                    ' ID_TYPE_EVT is read as a 16-bit integer while the other ids are read as
                    ' 32-bit.
                    obj.IdTypeEvenement = _dr.GetInt16("ID_TYPE_EVT")
                    obj.DateDebut = _dr.GetDateTime("DATE_DEBUT")
                    obj.DateFin = _dr.GetDateTime("DATE_FIN")
                    obj.IdClientAFacturer = _dr.GetInt32("ID_CLIENT_FACTURER")
                    If _dr("COULEUR_FOND") IsNot System.DBNull.Value Then obj.CouleurFond = _dr.GetString("COULEUR_FOND") Else obj.CouleurFond = Nothing
                    obj.IdChantier = _dr.GetInt32("ID_CHANTIER")
                    obj.IdAgenceDepart = _dr.GetInt32("ID_AGENCE_DEPART")
                    obj.IdAgenceRetour = _dr.GetInt32("ID_AGENCE_RETOUR")
                    ' ITEMS_LIER is text parsed by EvenementData.RempliListShortFromString into
                    ' the object's ListIdItemsLier, and a NULL gives a fresh empty list instead.
                    If _dr("ITEMS_LIER") IsNot System.DBNull.Value Then EvenementData.RempliListShortFromString(_dr.GetString("ITEMS_LIER"), obj.ListIdItemsLier) Else obj.ListIdItemsLier = New List(Of Integer)()
                    If _dr("POPUP_INFO") IsNot System.DBNull.Value Then obj.PopupInfo = _dr.GetString("POPUP_INFO") Else obj.PopupInfo = Nothing

                    ' These last three columns are the ones InsertDetail writes to `alarme`, and
                    ' the columns above come from `evenement`.
                    obj.DateDeclenchement = _dr.GetDateTime("DATE_DECLENCHEMENT")
                    If _dr("DESCRIPTIF") IsNot System.DBNull.Value Then obj.Descriptif = _dr.GetString("DESCRIPTIF") Else obj.Descriptif = Nothing
                    If _dr("REMARQUE") IsNot System.DBNull.Value Then obj.Remarque = _dr.GetString("REMARQUE") Else obj.Remarque = Nothing
                    list.Add(obj)
                End While
            End If
            Return list
        Catch ex As Exception
            ' Throw without an argument rethrows the same exception with its original stack trace.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Each row overwrites the same object, so only the last row's values remain. With no row, a
    ''' default Alarme is returned, and a read error is passed on to the caller.
    ''' </summary>
    Private Shared Function CreateSingleObjAlarme(_dr As MySqlDataReader) As Alarme
        Dim obj As New Alarme
        Try
            If _dr IsNot Nothing Then
                While (_dr.Read())
                    obj.IdEvenement = _dr.GetInt32("ID_EVT")
                    If _dr("LIBELLE") IsNot System.DBNull.Value Then obj.Libelle = _dr.GetString("LIBELLE") Else obj.Libelle = Nothing
                    obj.IdTypeEvenement = _dr.GetInt16("ID_TYPE_EVT")
                    obj.DateDebut = _dr.GetDateTime("DATE_DEBUT")
                    obj.DateFin = _dr.GetDateTime("DATE_FIN")
                    obj.IdClientAFacturer = _dr.GetInt32("ID_CLIENT_FACTURER")
                    If _dr("COULEUR_FOND") IsNot System.DBNull.Value Then obj.CouleurFond = _dr.GetString("COULEUR_FOND") Else obj.CouleurFond = Nothing
                    obj.IdChantier = _dr.GetInt32("ID_CHANTIER")
                    obj.IdAgenceDepart = _dr.GetInt32("ID_AGENCE_DEPART")
                    obj.IdAgenceRetour = _dr.GetInt32("ID_AGENCE_RETOUR")
                    If _dr("ITEMS_LIER") IsNot System.DBNull.Value Then EvenementData.RempliListShortFromString(_dr.GetString("ITEMS_LIER"), obj.ListIdItemsLier) Else obj.ListIdItemsLier = New List(Of Integer)()
                    If _dr("POPUP_INFO") IsNot System.DBNull.Value Then obj.PopupInfo = _dr.GetString("POPUP_INFO") Else obj.PopupInfo = Nothing

                    obj.DateDeclenchement = _dr.GetDateTime("DATE_DECLENCHEMENT")
                    If _dr("DESCRIPTIF") IsNot System.DBNull.Value Then obj.Descriptif = _dr.GetString("DESCRIPTIF") Else obj.Descriptif = Nothing
                    If _dr("REMARQUE") IsNot System.DBNull.Value Then obj.Remarque = _dr.GetString("REMARQUE") Else obj.Remarque = Nothing
                End While
            End If
            Return obj
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "Insert"
    Public Shared Function Insert(value As Alarme) As Integer
        Try
            ' When value is Nothing, or the cast gives Nothing, the function falls through and
            ' returns the Integer default 0.
            If value IsNot Nothing Then
                ' DirectCast gives the same object typed as Evenement, so EvenementData works on
                ' the shared event fields.
                Dim obj As Evenement = DirectCast(value, Evenement)
                If obj IsNot Nothing Then
                    ' The event must be inserted before the detail. EvenementData.Insert writes
                    ' the new ID_EVT on obj, which is value itself.
                    EvenementData.Insert(obj)
                    ' Maintenant que l'on a un ID pour l'évènement on peut ajouté les champs qui concernent la livraison
                    InsertDetail(value)
                    ' Returns the event id set by EvenementData.Insert, not the row count from
                    ' InsertDetail.
                    Return value.IdEvenement
                End If
            End If
        Catch ex As MySqlException
            ' Only MySqlException is wrapped, and any other exception passes through unchanged.
            Throw New Exception("Error request inserting Evt to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function
    Private Shared Function InsertDetail(value As Alarme) As Integer
        ' VALUES is positional, so this depends on `alarme` having exactly these five columns in
        ' this order. ID_KEY is bound to Nothing, so no key value comes from the object.
        Sql = "INSERT INTO `alarme` VALUES (@ID_KEY,@ID_EVT, @DESCRIPTIF,@DATE_DECLENCHEMENT,@REMARQUE)"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_KEY", Nothing)
            cmd.Parameters("@ID_KEY").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_EVT", value.IdEvenement)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DESCRIPTIF", value.Descriptif)
            cmd.Parameters("@DESCRIPTIF").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_DECLENCHEMENT", value.DateDeclenchement)
            cmd.Parameters("@DATE_DECLENCHEMENT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input

            ' ExecuteNonQuery returns the number of inserted rows, 1 for this single-row insert.
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request inserting Detail Item to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function
#End Region

#Region "Update"
    ''' <summary>
    ''' Returns 0 without touching the database when value is Nothing or IdEvenement is 0 or less.
    ''' </summary>
    Public Shared Function Update(value As Alarme) As Integer
        Try
            If value IsNot Nothing Then
                Dim obj As Evenement = DirectCast(value, Evenement)
                If obj IsNot Nothing AndAlso obj.IdEvenement > 0 Then
                    Dim resEvt As Integer = EvenementData.Update(obj)
                    ' No transaction spans the two updates in this method, so if UpdateDetail
                    ' throws, the event update made just before is not undone here.
                    Dim resDetail As Integer = UpdateDetail(value)
                    ' Sum of affected rows, for example 1 event row plus 1 alarme row gives 2.
                    Return resEvt + resDetail
                End If
            End If
        Catch ex As MySqlException
            ' ex.ToString puts the driver's exception type, message and stack trace into the new
            ' message.
            Throw New Exception("Error request update to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function
    Public Shared Function UpdateDetail(value As Alarme) As Integer
        ' Only the three alarme columns change, with the event columns left to
        ' EvenementData.Update. Matching on ID_EVT updates every alarme row with that id.
        Sql = "UPDATE `alarme` SET `DESCRIPTIF` = @DESCRIPTIF,`DATE_DECLENCHEMENT` = @DATE_DECLENCHEMENT,`REMARQUE` = @REMARQUE WHERE `ID_EVT` = @ID_EVT"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_EVT", value.IdEvenement)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DESCRIPTIF", value.Descriptif)
            cmd.Parameters("@DESCRIPTIF").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_DECLENCHEMENT", value.DateDeclenchement)
            cmd.Parameters("@DATE_DECLENCHEMENT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request update to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function
#End Region

#Region "Delete"
    ''' <summary>
    ''' Returns 0 without deleting anything when value is Nothing or IdEvenement is 0 or less.
    ''' </summary>
    Public Shared Function Delete(value As Alarme) As Integer
        Try
            If value IsNot Nothing Then
                Dim obj As Evenement = DirectCast(value, Evenement)
                If obj IsNot Nothing AndAlso obj.IdEvenement > 0 Then
                    Dim res As Integer = EvenementData.Delete(obj)
                    ' DeleteByIdEvt deletes from both `alarme` and `evenement`, and the total adds
                    ' the rows removed by each call.
                    Dim resDetail As Integer = DeleteByIdEvt(value.IdEvenement)
                    Return res + resDetail
                End If
            End If
        Catch ex As MySqlException
            Throw New Exception("Error request delete evt to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function
    Public Shared Function DeleteByIdEvt(_idEvent As Integer) As Integer
        ' Removes the alarme row first, then the event row through DeleteDetail. For example, one
        ' row in each table gives 1 + 1 = 2.
        Dim requete As String = "DELETE FROM `alarme` WHERE `ID_EVT` = @ID_EVT"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, requete)
            cmd.Parameters.AddWithValue("@ID_EVT", _idEvent)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input
            Dim res As Integer = cmd.ExecuteNonQuery()
            ' Closed here because DeleteDetail reassigns the shared conn field, and without this
            ' the Finally below would close only DeleteDetail's connection while this one stayed
            ' open.
            FermeConnection(conn)
            Dim resDetail As Integer = DeleteDetail(_idEvent)
            Return res + resDetail
        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function
    Public Shared Function DeleteDetail(_id As Integer) As Integer
        ' Deletes the event row for the given ID_EVT, the row the alarme row points to.
        Dim requete As String = "DELETE FROM `evenement` WHERE `ID_EVT` = @ID_EVT "
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, requete)

            cmd.Parameters.AddWithValue("@ID_EVT", _id)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request delete detail to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function
#End Region

#Region "Custom"
    Public Shared Function GetMaxId() As Integer
        ' Takes the highest ID_EVT over all events, not only those that have an alarm.
        Dim requete As String = "SELECT MAX(`ID_EVT`) AS MAX_ID FROM `evenement`"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, requete)
            dr = ExecuteSelectRequete(cmd)
            ' id starts at the Integer default 0, which is what the method returns when MAX is
            ' NULL.
            Dim id As Integer
            ' The aggregate yields exactly one row. On an empty `evenement` table, MAX is NULL and
            ' id stays 0.
            While (dr.Read())
                If dr("MAX_ID") IsNot System.DBNull.Value Then
                    id = dr.GetInt32("MAX_ID")
                End If
            End While
            Return id
        Catch ex As MySqlException
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

#End Region

End Class
