' Maps the vehicule_livraison MySQL table to VehiculeLivraison objects and back, through shared
' methods that read all rows, read one by ID, insert, update, delete and fetch the highest ID.
' Every public method follows one sequence: get a connection from
' InitialiseConnectionInXmlFile(True), build a command with CreateCommande, bind any values as
' named parameters, run it, and hand the connection to FermeConnection in a Finally block, so that
' step runs on success and failure alike. The two entity reads pass the reader from
' ExecuteSelectRequete to a private mapper that turns rows into objects, converting DBNull in the
' text columns to Nothing. A MySqlException is rethrown as a plain Exception carrying the driver's
' text, while any other exception passes through unchanged.
Imports System
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd
Imports System.Data

Public Class VehiculeLivraisonData

    Private Const m_NomTable As String = "`vehicule_livraison`"

    Private Shared InfoConn As New InfoConnection()

    ''' <summary>
    ''' Each method reassigns these fields at its start and does not rely on values left by an
    ''' earlier call. Each thread has its own.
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

#Region "get VehiculeLivraison"
    ''' <summary>
    ''' Returns one object per row in the order the reader yields them, which the query leaves
    ''' unspecified since it has no ORDER BY; an empty table gives an empty list, not Nothing.
    ''' </summary>
    Public Shared Function GetVehiculeLivraisonList() As VehiculeLivraisonList
        Sql = "SELECT * FROM `vehicule_livraison`"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)

            Dim _VehiculeLivraisonList As VehiculeLivraisonList = CreateListObjVehiculeLivraison(dr)
            CloseDataReader(dr)
            Return _VehiculeLivraisonList
        Catch myerror As MySqlException
            Throw New Exception("Error getVehiculeLivraisonList to Database: " & myerror.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' A missing ID does not give Nothing: the mapper then returns a new VehiculeLivraison with
    ''' whatever values a fresh instance holds, so callers must check the returned fields to tell a
    ''' hit from a miss.
    ''' </summary>
    Public Shared Function GetVehiculeLivraisonById(ByVal _idVehiculeLivraison As Integer) As VehiculeLivraison
        Sql = "SELECT * FROM `vehicule_livraison` WHERE `ID` = @ID "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' Bound as a parameter, the ID value never becomes part of the SQL text.
            cmd.Parameters.AddWithValue("@ID", _idVehiculeLivraison)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)

            Dim _VehiculeLivraison As VehiculeLivraison = CreateSingleObjVehiculeLivraison(dr)
            CloseDataReader(dr)
            Return _VehiculeLivraison
        Catch myerror As MySqlException
            Throw New Exception("Error getVehiculeLivraisonById to Database: " & myerror.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Builds the list by reading the reader forward to its end, so the reader is consumed; a
    ''' Nothing reader gives an empty list.
    ''' </summary>
    Private Shared Function CreateListObjVehiculeLivraison(ByVal _dr As MySqlDataReader) As VehiculeLivraisonList

        Try
            Dim monoList As New VehiculeLivraisonList

            If _dr IsNot Nothing Then

                While _dr.Read()
                    Dim vehicule_livraison As New VehiculeLivraison
                    ' ID is read as a 16-bit integer and EN_FONCTION as a Boolean with no DBNull
                    ' check, so a NULL in either, or an ID outside the Int16 range, throws and
                    ' ends the whole read.
                    vehicule_livraison.id = _dr.GetInt16("ID")
                    ' The three text columns may be NULL; each is checked against DBNull.Value
                    ' before GetString, which throws on a NULL.
                    If (_dr("LIBELLE") IsNot DBNull.Value) Then
                        vehicule_livraison.Libelle = _dr.GetString("LIBELLE")
                    Else
                        vehicule_livraison.Libelle = Nothing
                    End If
                    vehicule_livraison.EnFonction = _dr.GetBoolean("EN_FONCTION")
                    If (_dr("IMMATRICULATION") IsNot DBNull.Value) Then
                        vehicule_livraison.Immatriculation = _dr.GetString("IMMATRICULATION")
                    Else
                        vehicule_livraison.Immatriculation = Nothing
                    End If
                    If (_dr("REMARQUE") IsNot DBNull.Value) Then
                        vehicule_livraison.Remarque = _dr.GetString("REMARQUE")
                    Else
                        vehicule_livraison.Remarque = Nothing
                    End If
                    monoList.Add(vehicule_livraison)
                End While

            End If

            Return monoList

        Catch ex As Exception
            ' Any failure while reading is passed on to the caller, not a partial list.
            Throw
        End Try
    End Function
    ' create single
    Private Shared Function CreateSingleObjVehiculeLivraison(ByVal _dr As MySqlDataReader) As VehiculeLivraison

        ' Every row the reader yields is written into the same object, so with several rows the
        ' last one wins; with no row or a Nothing reader the new object comes back unchanged.
        Try
            Dim monObjet As New VehiculeLivraison

            If _dr IsNot Nothing Then
                While _dr.Read()
                    monObjet.id = _dr.GetInt16("ID")
                    If (_dr("LIBELLE") IsNot DBNull.Value) Then
                        monObjet.Libelle = _dr.GetString("LIBELLE")
                    Else
                        monObjet.Libelle = Nothing
                    End If
                    monObjet.EnFonction = _dr.GetBoolean("EN_FONCTION")
                    If (_dr("IMMATRICULATION") IsNot DBNull.Value) Then
                        monObjet.Immatriculation = _dr.GetString("IMMATRICULATION")
                    Else
                        monObjet.Immatriculation = Nothing
                    End If
                    If (_dr("REMARQUE") IsNot DBNull.Value) Then
                        monObjet.Remarque = _dr.GetString("REMARQUE")
                    Else
                        monObjet.Remarque = Nothing
                    End If
                End While
            End If

            Return monObjet

        Catch ex As Exception
            ' Any failure while reading, including a NULL in EN_FONCTION, is passed on to the
            ' caller.
            Throw
        End Try
    End Function

#End Region

#Region " Insert,Update and Delete "

    Public Shared Function Insert(ByVal value As VehiculeLivraison) As Integer

        ' VALUES has no column list, so the five parameters are matched to the table's columns by
        ' position, in the order ID, LIBELLE, EN_FONCTION, IMMATRICULATION, REMARQUE; a change to
        ' the table's column count or order breaks this statement.
        Sql = "INSERT INTO `vehicule_livraison` VALUES (@ID,@LIBELLE,@EN_FONCTION,@IMMATRICULATION,@REMARQUE)"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' value.id is not sent: ID is bound to Nothing, and the number the method returns
            ' comes from LastInsertedId.
            cmd.Parameters.AddWithValue("@ID", Nothing)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EN_FONCTION", value.EnFonction)
            cmd.Parameters("@EN_FONCTION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@IMMATRICULATION", value.Immatriculation)
            cmd.Parameters("@IMMATRICULATION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input

            ' ExecuteNonQuery must run before LastInsertedId is read, and CInt narrows that Long,
            ' so an id beyond Int32.MaxValue throws OverflowException, which the MySqlException
            ' catch does not wrap.
            cmd.ExecuteNonQuery()
            ' Returns the id generated for this insert, taken from this command.
            Return CInt(cmd.LastInsertedId)
        Catch myerror As MySqlException
            Throw New Exception("Error request inserting to Database: " & myerror.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Writes all four data columns from value to the row whose ID equals value.id and returns the
    ''' count ExecuteNonQuery reports, which is 0 when no row has that ID.
    ''' </summary>
    Public Shared Function Update(ByVal value As VehiculeLivraison) As Integer

        Sql = "UPDATE `vehicule_livraison` SET `LIBELLE` = @LIBELLE,`EN_FONCTION` = @EN_FONCTION, `IMMATRICULATION` = @IMMATRICULATION, `REMARQUE` = @REMARQUE WHERE `ID` = @ID"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID", value.id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EN_FONCTION", value.EnFonction)
            cmd.Parameters("@EN_FONCTION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@IMMATRICULATION", value.Immatriculation)
            cmd.Parameters("@IMMATRICULATION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery()
        Catch myerror As MySqlException
            ' Unlike the read methods, the wrapped text is ToString(), so it carries the driver's
            ' stack trace as well as its message.
            Throw New Exception("Error request update to Database: " & myerror.ToString())
        Finally
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Only value.id is used to find the row; the result is the number of rows deleted, 0 when none
    ''' matches, and a Nothing argument throws NullReferenceException, which passes through
    ''' unwrapped.
    ''' </summary>
    Public Shared Function Delete(ByVal value As VehiculeLivraison) As Integer

        ' Uses a local string rather than the shared thread-static Sql field.
        Dim sSql As String = "DELETE FROM `vehicule_livraison` WHERE `ID` = @ID "

        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, sSql)

            cmd.Parameters.AddWithValue("@ID", value.id)
            cmd.Parameters("@ID").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery()

        Catch myerror As MySqlException
            Throw New Exception("Error request delete to Database: " & myerror.ToString())
        Finally
            FermeConnection(conn)
        End Try
    End Function

    Public Shared Function GetMaxId() As Integer

        Dim maxId As Integer
        ' The column is read back by its alias, so the AS name and both MAX_ID lookups below must
        ' stay the same. Example: with IDs 3, 7 and 12 the query returns one row with MAX_ID 12,
        ' and 12 is returned.
        Dim sSql As String = "SELECT MAX(`ID`) AS MAX_ID FROM `vehicule_livraison`"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sSql)
            dr = ExecuteSelectRequete(cmd)

            ' MAX yields a single row. maxId stays 0 if the reader returns no row at all or the
            ' maximum is NULL.
            While dr.Read()
                ' The DBNull check comes first because GetInt32 throws on a NULL.
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
                    maxId = dr.GetInt32("MAX_ID")
                End If
            End While
            Return maxId
        Catch myerror As MySqlException
            Throw New Exception("Error request getmaxid to Database: " & myerror.ToString())
        Finally
            FermeConnection(conn)
        End Try
    End Function
#End Region


End Class
