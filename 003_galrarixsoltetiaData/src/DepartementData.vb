' Reads and writes rows of the departement2016 MySQL table and maps each row to a Departement
' object. Every public method opens its own connection through ModuleConnectManager, builds a
' parameterised command, runs it and closes the connection in a Finally block, so no connection
' outlives a call. Readers become objects through CreateListObjDepartement for lists and
' CreateSingleObjDepartement for single lookups, and both read columns by name. Only
' MySqlException is rewrapped as a plain Exception carrying the original text; any other error
' reaches the caller unchanged. The working fields are ThreadStatic, so calls on different threads
' do not overwrite each other's command or reader.
Imports System.Text
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Data
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd

Public Class DepartementData
    Private Const m_NomTable As String = "`departement2016`"

    'DECLARE DES VARIABLES
    <ThreadStatic> Private Shared Sql As String

    <ThreadStatic> Private Shared conn As MySqlConnection
    <ThreadStatic> Private Shared cmd As MySqlCommand

    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand

    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet

    <ThreadStatic> Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader

    Private Shared InfoConn As New InfoConnection

    'Retour une collection DepartementList de tous les Departements
    Public Shared Function GetDepartementList() As DepartementList
        ' Rows come back sorted by NOM_DEPARTEMENT as the database collates it, and
        ' CreateListObjDepartement keeps that order as it adds each row to the list.
        Sql = "SELECT * FROM `departement2016` ORDER BY `NOM_DEPARTEMENT`"

        Dim list As New DepartementList
        Try
            ' A fresh connection is obtained for each call, and the Finally block below closes it
            ' whether the query returns or throws.
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            list = CreateListObjDepartement(dr)
            ModuleConnectManager.CloseDataReader(dr)

            Return list
        Catch ex As MySqlException
            ' Only the message text of the MySqlException is kept; the original is not attached as
            ' InnerException, so its stack trace does not reach the caller.
            Throw New Exception("Error getLocationList to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' When no row matches, the result is the Departement made by New with no column values copied
    ''' into it, so callers tell a miss from a hit only by its field values.
    ''' </summary>
    Public Shared Function GetDepartementByIdDepartement(_idDepartement As Integer) As Departement
        Sql = "SELECT * FROM `departement2016`WHERE `ID_DEPARTEMENT` = @ID_DEPARTEMENT "
        Dim list As New Departement
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            ' The id is bound as a parameter rather than joined into the SQL text, so it is sent
            ' as a value.
            cmd.Parameters.AddWithValue("@ID_DEPARTEMENT", _idDepartement)
            cmd.Parameters("@ID_DEPARTEMENT").Direction = ParameterDirection.Input

            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            list = CreateSingleObjDepartement(dr)
            ModuleConnectManager.CloseDataReader(dr)

            Return list
        Catch ex As MySqlException
            Throw New Exception("Error getLocationList to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    'FROM DataReader
    Private Shared Function CreateListObjDepartement(_dr As MySqlDataReader) As DepartementList
        ' Columns are read by name here, so column order in the table does not matter. NULL text
        ' becomes Nothing, not String.Empty as in VilleData. ID_DEPARTEMENT and ID_REGION have no
        ' NULL check, and any exception is passed on to the caller rather than a partial list.
        Try
            Dim list As New DepartementList
            If _dr IsNot Nothing Then
                While _dr.Read

                    Dim oDepartement As New Departement
                    ' GetInt16 requires the stored id to fit in 16 bits; a larger value makes the
                    ' read fail and the whole call throw.
                    oDepartement.IdDepartement = _dr.GetInt16("ID_DEPARTEMENT")
                    oDepartement.IdRegion = _dr.GetInt16("ID_REGION")
                    If _dr("CODE_DEPARTEMENT") IsNot DBNull.Value Then
                        oDepartement.CodeDepartement = _dr.GetString("CODE_DEPARTEMENT")
                    Else : oDepartement.CodeDepartement = Nothing
                    End If
                    If _dr("NOM_DEPARTEMENT") IsNot DBNull.Value Then
                        oDepartement.NomDepartement = _dr.GetString("NOM_DEPARTEMENT")
                    Else : oDepartement.NomDepartement = Nothing
                    End If
                    If _dr("NOM_UPPERCASE") IsNot DBNull.Value Then
                        oDepartement.NomUpperCase = _dr.GetString("NOM_UPPERCASE")
                    Else : oDepartement.NomUpperCase = Nothing
                    End If
                    If _dr("SLUG") IsNot DBNull.Value Then
                        oDepartement.Slug = _dr.GetString("SLUG")
                    Else : oDepartement.Slug = Nothing
                    End If
                    If _dr("NOM_SOUNDEX") IsNot DBNull.Value Then
                        oDepartement.NomSoundex = _dr.GetString("NOM_SOUNDEX")
                    Else : oDepartement.NomSoundex = Nothing
                    End If


                    list.Add(oDepartement)
                End While
            End If
            Return list

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Every row the reader yields is written into the same object. With several rows the last
    ''' one's values remain, and with none the object stays as New Departement made it. NULL text
    ''' becomes Nothing, as in CreateListObjDepartement.
    ''' </summary>
    Private Shared Function CreateSingleObjDepartement(_dr As MySqlDataReader) As Departement
        Try
            Dim oDepartement As New Departement

            If _dr IsNot Nothing Then
                While _dr.Read

                    oDepartement.IdDepartement = _dr.GetInt16("ID_DEPARTEMENT")
                    oDepartement.IdRegion = _dr.GetInt16("ID_REGION")
                    If _dr("CODE_DEPARTEMENT") IsNot DBNull.Value Then
                        oDepartement.CodeDepartement = _dr.GetString("CODE_DEPARTEMENT")
                    Else : oDepartement.CodeDepartement = Nothing
                    End If
                    If _dr("NOM_DEPARTEMENT") IsNot DBNull.Value Then
                        oDepartement.NomDepartement = _dr.GetString("NOM_DEPARTEMENT")
                    Else : oDepartement.NomDepartement = Nothing
                    End If
                    If _dr("NOM_UPPERCASE") IsNot DBNull.Value Then
                        oDepartement.NomUpperCase = _dr.GetString("NOM_UPPERCASE")
                    Else : oDepartement.NomUpperCase = Nothing
                    End If
                    If _dr("SLUG") IsNot DBNull.Value Then
                        oDepartement.Slug = _dr.GetString("SLUG")
                    Else : oDepartement.Slug = Nothing
                    End If
                    If _dr("NOM_SOUNDEX") IsNot DBNull.Value Then
                        oDepartement.NomSoundex = _dr.GetString("NOM_SOUNDEX")
                    Else : oDepartement.NomSoundex = Nothing
                    End If

                End While
            End If
            Return oDepartement

        Catch ex As Exception
            Throw
        End Try
    End Function

    'REQUETE EN BASE DE DONNEES
    Public Shared Function Insert(ByVal value As Departement) As Integer
        ' No column list is given, so the seven parameters are matched to table columns by
        ' position, and the table must have exactly these columns in this order.
        Sql = "INSERT INTO `departement2016` VALUES (@ID_DEPARTEMENT,@ID_REGION,@CODE_DEPARTEMENT,@NOM_DEPARTEMENT,@NOM_UPPERCASE,@SLUG,@NOM_SOUNDEX)"
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            ' The id is never taken from value. It is passed as Nothing, and the id returned is the
            ' one the database generates for this insert.
            cmd.Parameters.AddWithValue("@ID_DEPARTEMENT", Nothing)
            cmd.Parameters("@ID_DEPARTEMENT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_REGION", value.IdRegion)
            cmd.Parameters("@ID_REGION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CODE_DEPARTEMENT", value.CodeDepartement)
            cmd.Parameters("@CODE_DEPARTEMENT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NOM_DEPARTEMENT", value.NomDepartement)
            cmd.Parameters("@NOM_DEPARTEMENT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NOM_UPPERCASE", value.NomUpperCase)
            cmd.Parameters("@NOM_UPPERCASE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@SLUG", value.Slug)
            cmd.Parameters("@SLUG").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NOM_SOUNDEX", value.NomSoundex)
            cmd.Parameters("@NOM_SOUNDEX").Direction = ParameterDirection.Input
            ' A MySqlException raised here, such as a duplicate key, is rewrapped by the Catch
            ' below.
            cmd.ExecuteNonQuery()
            ' The returned id is the one generated by this insert on this command. It is written
            ' back into value as well as returned.
            value.IdDepartement = CShort(cmd.LastInsertedId)
            ' The Int16 id is widened to Integer for the return. CShort above throws
            ' OverflowException when the generated id exceeds 32767, and the row has by then been
            ' inserted. For example, LastInsertedId 42 gives IdDepartement 42 and a return of 42.
            Return value.IdDepartement
        Catch ex As MySqlException
            Throw New Exception("Error request inserting to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function
    Public Shared Function Update(ByVal value As Departement) As Integer
        ' The same @ID_DEPARTEMENT value both selects the row and is written back to it, so the
        ' row keeps its id while every other column is overwritten from value.
        Sql = "UPDATE `departement2016` SET `ID_DEPARTEMENT` = @ID_DEPARTEMENT,`ID_REGION` = @ID_REGION, `CODE_DEPARTEMENT` = @CODE_DEPARTEMENT,`NOM_DEPARTEMENT` = @NOM_DEPARTEMENT,`NOM_UPPERCASE` = @NOM_UPPERCASE,`SLUG` = @SLUG,`NOM_SOUNDEX` = @NOM_SOUNDEX   WHERE `ID_DEPARTEMENT` = @ID_DEPARTEMENT"

        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_DEPARTEMENT", value.IdDepartement)
            cmd.Parameters("@ID_DEPARTEMENT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_REGION", value.IdRegion)
            cmd.Parameters("@ID_REGION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CODE_DEPARTEMENT", value.CodeDepartement)
            cmd.Parameters("@CODE_DEPARTEMENT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NOM_DEPARTEMENT", value.NomDepartement)
            cmd.Parameters("@NOM_DEPARTEMENT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NOM_UPPERCASE", value.NomUpperCase)
            cmd.Parameters("@NOM_UPPERCASE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@SLUG", value.Slug)
            cmd.Parameters("@SLUG").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NOM_SOUNDEX", value.NomSoundex)
            cmd.Parameters("@NOM_SOUNDEX").Direction = ParameterDirection.Input
            ' Returns the count that ExecuteNonQuery reports, which is 0 when no row has
            ' value.IdDepartement.
            Return cmd.ExecuteNonQuery()

        Catch ex As MySqlException
            ' Unlike the read methods, the message here embeds ex.ToString, so it includes the
            ' exception type and stack trace text.
            Throw New Exception("Error request update to Database: " & ex.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Only value.IdDepartement is used, and the other fields of value are ignored. Returns the
    ''' number of rows deleted, which is 0 when the id does not exist.
    ''' </summary>
    Public Shared Function Delete(ByVal value As Departement) As Integer

        Dim sqlDeleteRelation As String = "DELETE FROM `departement2016` WHERE `ID_DEPARTEMENT` = @ID_DEPARTEMENT "

        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, sqlDeleteRelation)
            cmd.Parameters.AddWithValue("@ID_DEPARTEMENT", value.IdDepartement)
            cmd.Parameters("@ID_DEPARTEMENT").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery()

        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " & ex.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' The result is an Int16, so the highest id must fit in 16 bits (at most 32767). Callers may
    ''' widen it to Integer.
    ''' </summary>
    Public Shared Function GetMaxId() As Int16
        ' Stays 0 when the table is empty, because MAX over no rows gives one row holding NULL,
        ' which the DBNull test skips. With ids 1, 5 and 12 the result is 12.
        Dim retour As Int16
        Dim sqlmax As String = "SELECT MAX(`ID_DEPARTEMENT`) AS MAX_ID FROM `departement2016`"

        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, sqlmax)

            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            ' MAX without GROUP BY yields exactly one row, so this loop body runs once.
            While dr.Read
                If dr("MAX_ID") IsNot DBNull.Value Then
                    retour = dr.GetInt16("MAX_ID")
                End If
            End While
            Return retour
        Catch ex As MySqlException
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function
End Class
