Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.CoreStd.Utilities.Utilities
Imports MySql.Data.MySqlClient
Imports System.Text
''' <summary>
''' Data access for the periode_non_facturable table. Every member is Shared, so all calls in the
''' process share the same Sql, conn, cmd and dr fields.
''' </summary>
Public Class PeriodeNonFacturableData


#Region "attribut"
    ''' <summary>
    ''' The name already carries its backticks, so it is concatenated straight into each SQL string.
    ''' </summary>
    Private Const m_NomTable As String = "`periode_non_facturable`"          'Constante qui comtiendra le nom de la table
    <System.ThreadStatic> Private Shared Sql As String                                         'variable qui contiendra les instructions Sql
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
#End Region

#Region "select"

#Region "personnalisé"


#End Region

#Region "génération automatique"

    ''' <summary>
    ''' Description: charge la liste des périodes non facturables selon le filtre
    ''' </summary>
    ''' <returns>Return PeriodeNonFacturableList</returns>
    Public Shared Function GetPeriodeNonFacturableListByFiltre(_filtre As PeriodeNonFacturableFiltre) As PeriodeNonFacturableList

        ' The WHERE clause, if any, comes from GetSqlConditions and is appended right after the
        ' table name, so its fragments must start with a space.
        Sql = "SELECT * FROM " & m_NomTable

        'Ajout des conditions
        Sql = Sql + GetSqlConditions(_filtre)
        'Initialisation de l'objet à retourner
        Dim oListAtFilter As New PeriodeNonFacturableList
        Try

            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            ' All six parameters are bound whatever the filter holds, so every placeholder
            ' GetSqlConditions may emit has a value.
            cmd.Parameters.AddWithValue("@ID_PERIODE", _filtre.IdPeriode)
            cmd.Parameters("@ID_PERIODE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_DEBUT", _filtre.DateDebutArretFacturation)
            cmd.Parameters("@DATE_DEBUT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_FIN", _filtre.DateFinArretFacturation)
            cmd.Parameters("@DATE_FIN").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ITEM", _filtre.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_EVT", _filtre.IdEvt)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_CHANTIER", _filtre.IdChantier)
            cmd.Parameters("@ID_CHANTIER").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)

            ' CreateListObjPeriodeNonFacturable passes on any error while reading.
            oListAtFilter = CreateListObjPeriodeNonFacturable(dr)

            'ferme le dataread.
            CloseDataReader(dr)
            'retourne  la liste 
            Return oListAtFilter

        Catch ex As MySqlException
            ' Only MySqlException is wrapped, and only its message is kept. Other exceptions pass
            ' through unchanged.
            Throw New Exception("Error getacompteList to Database: " & ex.Message)
        Finally
            'On s'assure que la connection est fermée 
            'c'est pour ça qui est dans finally et non dans try
            FermeConnection(conn)

        End Try

    End Function

    ''' <summary>
    ''' Description: charge une période non facturable par son Id 
    ''' </summary>
    ''' <returns>Return PeriodeNonFacturable</returns>
    Public Shared Function GetPeriodeNonFacturableByIdPeriode(_idPeriodeNonFacturable As Integer) As PeriodeNonFacturable

        Sql = "SELECT * FROM " & m_NomTable
        ' Select by key. At most one row is expected.
        Sql += "WHERE `ID_PERIODE` = @ID_PERIODE "

        Dim oPeriodeNonFacturable As New PeriodeNonFacturable 'Initialisation de l'objet à retourner

        Try

            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_PERIODE", _idPeriodeNonFacturable)
            cmd.Parameters("@ID_PERIODE").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)

            ' When no row matches, this is a PeriodeNonFacturable with default values, not
            ' Nothing.
            oPeriodeNonFacturable = CreateSingleObjPeriodeNonFacturable(dr)

            'ferme le dataread.
            CloseDataReader(dr)

            'retourne  l'objet 
            Return oPeriodeNonFacturable

        Catch ex As MySqlException
            Throw New Exception("Error getPeriodeNonFacturableList to Database: " & ex.Message)
        Finally
            'On s'assure que la connection est fermée 
            'c'est pour ça qui est dans finally et non dans try
            FermeConnection(conn)
        End Try

    End Function


    ''' <summary>
    ''' Description: créer une liste de périodes non facturables 
    ''' </summary>
    ''' <param name="_dr">Contient le datareader</param>
    ''' <returns>Return PeriodeNonFacturableList</returns>
    Private Shared Function CreateListObjPeriodeNonFacturable(_dr As MySqlDataReader) As PeriodeNonFacturableList

        ' Columns are read by name, so their order in the table does not matter. The three id
        ' columns go through GetInt32, which cannot read a NULL. Any such error is passed on to
        ' the caller. The two dates and REMARQUE accept NULL.
        Try
            Dim newPeriodeNonFacturableList As New PeriodeNonFacturableList
            If _dr IsNot Nothing Then

                While _dr.Read

                    Dim newPeriodeNonFacturable As New PeriodeNonFacturable
                    newPeriodeNonFacturable.IdPeriode = _dr.GetInt32("ID_PERIODE")
                    If _dr("DATE_DEBUT") IsNot DBNull.Value Then
                        newPeriodeNonFacturable.DateDebutArretFacturation = _dr.GetDateTime("DATE_DEBUT")
                    Else
                        newPeriodeNonFacturable.DateDebutArretFacturation = Nothing
                    End If
                    If _dr("DATE_FIN") IsNot DBNull.Value Then
                        newPeriodeNonFacturable.DateFinArretFacturation = _dr.GetDateTime("DATE_FIN")
                    Else
                        newPeriodeNonFacturable.DateFinArretFacturation = Nothing
                    End If
                    newPeriodeNonFacturable.IdItem = _dr.GetInt32("ID_ITEM")
                    newPeriodeNonFacturable.IdEvt = _dr.GetInt32("ID_EVT")
                    newPeriodeNonFacturable.IdChantier = _dr.GetInt32("ID_CHANTIER")
                    If _dr("REMARQUE") IsNot DBNull.Value Then
                        newPeriodeNonFacturable.Remarque = _dr.GetString("REMARQUE")
                    Else
                        newPeriodeNonFacturable.Remarque = Nothing
                    End If
                    'Ajoute à la liste
                    newPeriodeNonFacturableList.Add(newPeriodeNonFacturable)

                End While

            End If

            'retourne  la liste 
            Return newPeriodeNonFacturableList

        Catch ex As Exception
            ' A failure while reading discards every row already read and reaches the caller.
            Throw
        End Try

    End Function


    ''' <summary>
    ''' Description: créer un seul objet période non facturable 
    ''' </summary>
    ''' <param name="_dr">Contient le datareader</param>
    ''' <returns>Return PeriodeNonFacturable</returns>
    Private Shared Function CreateSingleObjPeriodeNonFacturable(_dr As MySqlDataReader) As PeriodeNonFacturable

        Try
            Dim newPeriodeNonFacturable As New PeriodeNonFacturable
            If _dr IsNot Nothing Then

                ' Every row is read into the same object, so if several rows come back the last
                ' one wins.
                While _dr.Read
                    newPeriodeNonFacturable.IdPeriode = _dr.GetInt32("ID_PERIODE")
                    If _dr("DATE_DEBUT") IsNot DBNull.Value Then
                        newPeriodeNonFacturable.DateDebutArretFacturation = _dr.GetDateTime("DATE_DEBUT")
                    Else
                        newPeriodeNonFacturable.DateDebutArretFacturation = Nothing
                    End If
                    If _dr("DATE_FIN") IsNot DBNull.Value Then
                        newPeriodeNonFacturable.DateFinArretFacturation = _dr.GetDateTime("DATE_FIN")
                    Else
                        newPeriodeNonFacturable.DateFinArretFacturation = Nothing
                    End If
                    newPeriodeNonFacturable.IdItem = _dr.GetInt32("ID_ITEM")
                    newPeriodeNonFacturable.IdEvt = _dr.GetInt32("ID_EVT")
                    newPeriodeNonFacturable.IdChantier = _dr.GetInt32("ID_CHANTIER")
                    If _dr("REMARQUE") IsNot DBNull.Value Then
                        newPeriodeNonFacturable.Remarque = _dr.GetString("REMARQUE")
                    Else
                        newPeriodeNonFacturable.Remarque = Nothing
                    End If
                End While
            End If

            'retourne  l'objet 
            Return newPeriodeNonFacturable

        Catch ex As Exception
            ' A read error reaches the caller, while an empty result gives an empty object.
            Throw
        End Try

    End Function


#End Region

#End Region

#Region "Insert"
    ''' <summary>
    ''' Description: insert une période non facturable dans la base de données
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns>Id de la nouvelle période</returns>
    Public Shared Function Insert(value As PeriodeNonFacturable) As Integer

        'L'Sql doit etre de cette forme : " INSERT INTO `acompte` VALUES (@ID_COMPTE,@DATE_COMPTE,...) 
        Sql = "INSERT INTO " & m_NomTable & " VALUES (@ID_PERIODE,@DATE_DEBUT,@DATE_FIN,@ID_ITEM,@ID_EVT,@ID_CHANTIER,@REMARQUE)"

        ' The INSERT has no column list, so the seven values must follow the table's column order
        ' exactly. A column added to or moved in the table breaks this statement.
        Try

            conn = InitialiseConnectionInXmlFile(True)

            ' ID_PERIODE is bound to Nothing, so the key value is left to the database. It is read
            ' back after the insert.
            cmd = CreateCommande(conn, Sql)

            'On ajoute les Parameters Initiaux
            cmd.Parameters.AddWithValue("@ID_PERIODE", Nothing)
            cmd.Parameters("@ID_PERIODE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_DEBUT", value.DateDebutArretFacturation)
            cmd.Parameters("@DATE_DEBUT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_FIN", value.DateFinArretFacturation)
            cmd.Parameters("@DATE_FIN").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_EVT", value.IdEvt)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_CHANTIER", value.IdChantier)
            cmd.Parameters("@ID_CHANTIER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input

            cmd.ExecuteNonQuery()

            ' The new id is the one the database assigned to this command's insert and is also
            ' written back into value.
            value.IdPeriode = CInt(cmd.LastInsertedId)

            'on retourne le nouvel Id de la période
            Return value.IdPeriode


        Catch ex As MySqlException
            Throw New Exception("Error request inserting to Database: " & ex.Message)
        Finally
            'On s'assure que la connection est fermée 
            'c'est pour ça qui est dans finally et non dans try
            FermeConnection(conn)
        End Try

    End Function
#End Region

#Region "update"
    ''' <summary>
    ''' Description: update une période non facturable
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns>number of modification</returns>
    Public Shared Function Update(value As PeriodeNonFacturable) As Integer
        ' Every column except the key is overwritten, so value must be fully loaded. A field left
        ' at its default is saved as that default.
        Sql = "UPDATE " & m_NomTable
        Sql += " SET `DATE_DEBUT` = @DATE_DEBUT,`DATE_FIN` = @DATE_FIN, `ID_ITEM` = @ID_ITEM,`ID_EVT` = @ID_EVT,`ID_CHANTIER` = @ID_CHANTIER,`REMARQUE` = @REMARQUE "
        Sql += " WHERE `ID_PERIODE` = @ID_PERIODE"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_PERIODE", value.IdPeriode)
            cmd.Parameters("@ID_PERIODE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_DEBUT", value.DateDebutArretFacturation)
            cmd.Parameters("@DATE_DEBUT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DATE_FIN", value.DateFinArretFacturation)
            cmd.Parameters("@DATE_FIN").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_EVT", value.IdEvt)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_CHANTIER", value.IdChantier)
            cmd.Parameters("@ID_CHANTIER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input

            ' Returns the affected row count, which is 0 when no row has this ID_PERIODE.
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            ' Unlike the select and insert methods, this message uses ex.ToString, so it includes
            ' the stack trace.
            Throw New Exception("Error request update to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function
#End Region

#Region "delete"
    ''' <summary>
    ''' Description: supprime dans la table des périodes non facturables
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns>number of delete</returns>
    Public Shared Function Delete(value As PeriodeNonFacturable) As Integer

        ' This local Sql hides the shared field. Only value.IdPeriode is used, and every other
        ' field of value is ignored.
        Dim Sql = "DELETE FROM " & m_NomTable
        Sql += " WHERE `ID_PERIODE` = @ID_PERIODE "
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_PERIODE", value.IdPeriode)
            cmd.Parameters("@ID_PERIODE").Direction = ParameterDirection.Input
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Description: supprime les périodes non facturables d'un évènement
    ''' </summary>
    ''' <param name="_idEvt"></param>
    ''' <returns>number of delete</returns>
    Public Shared Function DeleteByIdEvt(_idEvt As Integer) As Integer

        ' Removes every period of the event and returns how many rows went. That is 0 when the
        ' event has none.
        Dim Sql = "DELETE FROM " & m_NomTable
        Sql += " WHERE `ID_EVT` = @ID_EVT "
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_EVT", _idEvt)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

#End Region

#Region "utilities"
    ''' <summary>
    ''' Description: Charge l'id max des périodes non facturables
    ''' </summary>
    ''' <returns>Return  Integer</returns>
    Public Shared Function GetMaxId() As Integer

        ' MAX over an empty table yields NULL, and the method then returns 0.
        Dim Sql As String = "SELECT MAX(`ID_PERIODE`) AS MAX_ID FROM " & m_NomTable

        Try
            Dim _id As Integer

            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            ' MAX returns a single row. The loop just guards against none.
            While dr.Read()
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
                    _id = dr.GetInt32("MAX_ID")
                End If
            End While
            'retourne l'id max
            Return _id
        Catch ex As MySqlException
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString)
        Finally
            'On s'assure que la connection est fermée 
            'c'est pour ça qui est dans finally et non dans try
            FermeConnection(conn)
        End Try
    End Function




    ''' <summary>
    ''' Description: créer la sql dynamic
    ''' </summary>
    ''' <param name="_filtre"></param>
    ''' <returns>SQL string</returns>
    Public Shared Function GetSqlConditions(_filtre As PeriodeNonFacturableFiltre) As String

        ' With no restriction, an empty string is returned and the SELECT reads the whole table.
        If _filtre.HasRestriction Then
            Dim sql As New Text.StringBuilder

            ' Each active restriction is joined with AND. The order in which they are added does
            ' not change the result.
            If _filtre.HasRestrictionByIdPeriode Then
                AddCondition(sql, " `ID_PERIODE` = @ID_PERIODE ")
            End If
            If _filtre.HasRestrictionByIdEvt Then
                AddCondition(sql, " `ID_EVT` = @ID_EVT ")
            End If
            If _filtre.HasRestrictionByIdItem Then
                AddCondition(sql, " `ID_ITEM` = @ID_ITEM ")
            End If

            If _filtre.HasRestrictionByIdChantier Then
                AddCondition(sql, " `ID_CHANTIER` = @ID_CHANTIER ")
            End If

            Dim sRequeteIntersection As String = ""
            ' The date test is added only when both bounds are set. One bound alone adds no date
            ' condition. The test is an inclusive overlap between the stored period and
            ' [@DATE_DEBUT, @DATE_FIN]. For a filter from 10 to 20: a period from 12 to 15 matches
            ' the first clause, 5 to 12 the second, 5 to 25 the third, and 21 to 30 none. A period
            ' ending exactly on 10 matches. A row with a NULL date can match only through a clause
            ' that tests its other date, and never if both are NULL.
            If _filtre.HasRestrictionByDateDebut = True And _filtre.HasRestrictionByDateFin = True Then
                sRequeteIntersection += " ((`DATE_DEBUT` >= @DATE_DEBUT AND `DATE_DEBUT` <= @DATE_FIN ) "
                sRequeteIntersection += " OR (`DATE_FIN` >= @DATE_DEBUT AND `DATE_FIN` <= @DATE_FIN ) "
                sRequeteIntersection += " OR (`DATE_DEBUT` <= @DATE_DEBUT AND `DATE_FIN` >= @DATE_FIN )) "
            End If

            ' Kept separate so an empty date test adds neither WHERE nor AND.
            If sRequeteIntersection <> "" Then
                AddCondition(sql, sRequeteIntersection)
            End If


            Return sql.ToString
        Else
            Return String.Empty
        End If

    End Function

    ''' <summary>
    ''' Description: Le "WHERE" sera ajouter lors de la première condition 
    ''' ensuite c'est le "AND" qui sera ajouter a chaque condition 
    ''' </summary>
    ''' <param name="sql"></param>
    ''' <param name="condition"></param>
    ''' <returns>Return StringBuilder</returns>
    Private Shared Function AddCondition(ByVal sql As StringBuilder, _
                                         ByVal condition As String) As StringBuilder
        ' The builder must be empty only before the first condition. GetSqlConditions creates a
        ' new one on every call for that reason.
        If sql.Length > 0 Then
            sql.Append(" AND " & condition)
        Else
            sql.Append(" WHERE " & condition)
        End If

        Return sql
    End Function

#End Region

End Class
