' Reads and writes rows of the fact_ligne table in MySQL. Each row maps to a FactLigne, and a set
' of rows maps to a FactLigneList. Every public method follows the same order: open a connection
' with InitialiseConnectionInXmlFile, build a command with CreateCommande, bind input parameters,
' execute, then close the connection in Finally through FermeConnection. The select methods pass
' their reader to one of two private mappers that repeat the same column-to-property mapping, so a
' schema change must be made in both. The SQL text, connection, command and main reader are kept
' in thread-static shared fields rather than locals.
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd

Public Class FactLigneData

#Region "Membres privées de la classe"
    Private Const m_NomTable = "`fact_ligne`"
    ''' <summary>
    ''' ThreadStatic gives each thread its own copy of this field, as it does for conn, cmd and dr.
    ''' Two threads running these shared methods at once therefore do not overwrite each other's SQL
    ''' text, connection or reader.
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
#End Region

#Region "Constructeur de la classe"
    Private Shared InfoConn As New InfoConnection()
#End Region

#Region "Méthodes Publiques"

    Public Shared Function GetFactLigneList() As FactLigneList
        ' There is no filter, so the whole table is loaded into one list in memory. An empty table
        ' gives an empty list.
        Sql = "SELECT * FROM `fact_ligne`"
        Dim lstFactLigne = New FactLigneList()
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            lstFactLigne = CreateListObjFactLigne(dr)
            ' If the mapper throws, this reader close is skipped. The Finally block still closes
            ' the connection.
            CloseDataReader(dr)

            Return lstFactLigne
        Catch ex As MySqlException
            ' Only MySqlException is rewrapped, as a plain Exception that keeps just the message.
            ' Any other exception reaches the caller unchanged, such as one raised by the mapper
            ' on a NULL column.
            Throw New Exception($"Error getFactLigneList to Database: {ex.Message}")
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Returns every line whose NUM_FACT equals the argument, or an empty list when none match.
    ''' </summary>
    Public Shared Function GetFactLigneListByNumFacture(_numFacture As Integer) As FactLigneList
        Sql = "SELECT * FROM `fact_ligne`" & _
            "WHERE `NUM_FACT` = @NUM_FACT "
        Dim lstFactLigne = New FactLigneList()
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' The value is bound as a parameter instead of being joined into the SQL text. Setting
            ' Direction to Input restates the default, and every parameter in this class follows
            ' the same pattern.
            cmd.Parameters.AddWithValue("@NUM_FACT", _numFacture)
            cmd.Parameters("@NUM_FACT").Direction = ParameterDirection.Input
            dr = ExecuteSelectRequete(cmd)

            lstFactLigne = CreateListObjFactLigne(dr)
            CloseDataReader(dr)

            Return lstFactLigne
        Catch ex As MySqlException
            Throw New Exception($"Error getFactLigneListByNumFacture to Database: {ex.Message}")
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' When no row has this NUM_LIGNE, the caller gets a FactLigne with default values rather than
    ''' Nothing. Absence must therefore be detected from the returned fields.
    ''' </summary>
    Public Shared Function GetFactLigneByNumLigne(_numLigne As Integer) As FactLigne
        Sql = "SELECT * FROM `fact_ligne`" & _
           "WHERE `NUM_LIGNE` = @NUM_LIGNE "
        Dim oFactLigne = New FactLigne()
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@NUM_LIGNE", _numLigne)
            cmd.Parameters("@NUM_LIGNE").Direction = ParameterDirection.Input
            dr = ExecuteSelectRequete(cmd)

            oFactLigne = CreateSingleObjFactLigne(dr)
            CloseDataReader(dr)

            Return oFactLigne
        Catch ex As MySqlException
            Throw New Exception($"Error getFactLigneListByNumLigne to Database: {ex.Message}")
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Filters on ID_EVT only. Matching lines are returned whatever their TYPE_EVT, so two event
    ''' types sharing one ID both come back.
    ''' </summary>
    Public Shared Function GetFactLigneListByIdEvtLier(_idEvt As Integer) As FactLigneList
        Sql = "SELECT * FROM `fact_ligne` " & _
           "WHERE `ID_EVT` = @ID_EVT "
        Dim lstFactLigne = New FactLigneList()
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_EVT", _idEvt)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input
            dr = ExecuteSelectRequete(cmd)

            lstFactLigne = CreateListObjFactLigne(dr)
            CloseDataReader(dr)

            Return lstFactLigne
        Catch ex As MySqlException
            Throw New Exception($"Error getFactLigneListByNumFacture to Database: {ex.Message}")
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' A null reader yields an empty list. Any exception while reading is passed on to the caller
    ''' instead of returning a partial list.
    ''' </summary>
    Private Shared Function CreateListObjFactLigne(_dr As MySqlDataReader) As FactLigneList
        Try
            Dim obj = New FactLigneList
            If _dr IsNot Nothing Then
                While _dr.Read()
                    Dim fact As New FactLigne()
                    ' A new FactLigne is built for each row, so every list entry is a separate
                    ' object. Columns are read by name, so their physical order in the table does
                    ' not matter to this mapper.
                    fact.IdLigne = _dr.GetInt32("NUM_LIGNE")
                    fact.IdFactEntete = _dr.GetInt32("NUM_FACT")

                    ' Only LIBELLE_LIGNE is checked for DBNull. A NULL in any other column read
                    ' here throws and the exception reaches the caller.
                    If Not (_dr("LIBELLE_LIGNE") Is DBNull.Value) Then
                        fact.LibelleLigne = _dr.GetString("LIBELLE_LIGNE")
                    Else
                        fact.LibelleLigne = Nothing
                    End If

                    fact.MontantUnitaire = _dr.GetDecimal("MONTANT_UNITAIRE")
                    fact.Quantite = _dr.GetDecimal("QUANTITE")
                    fact.PourcentageReduction = _dr.GetDecimal("POURCENTAGE_REDUC")
                    fact.IdEvtLie = _dr.GetInt32("ID_EVT")
                    ' TYPE_EVT is read with GetInt16 while the key columns use GetInt32, so
                    ' TypeEvtLie must keep that narrower width.
                    fact.TypeEvtLie = _dr.GetInt16("TYPE_EVT")
                    fact.TauxTva = _dr.GetDecimal("TAUX_TVA")

                    obj.Add(fact)

                End While
            End If
            Return obj
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' When no row matches, this returns a new FactLigne with default values, not Nothing. If
    ''' several rows match, the last row read wins. Any exception while reading is passed on to the
    ''' caller.
    ''' </summary>
    Private Shared Function CreateSingleObjFactLigne(_dr As MySqlDataReader) As FactLigne
        Try
            Dim fact As New FactLigne()
            If _dr IsNot Nothing Then
                ' Each row read overwrites the fields of the same object. This is why only the
                ' last matching row survives.
                While _dr.Read()
                    fact.IdLigne = _dr.GetInt32("NUM_LIGNE")
                    fact.IdFactEntete = _dr.GetInt32("NUM_FACT")

                    If Not (_dr("LIBELLE_LIGNE") Is DBNull.Value) Then
                        fact.LibelleLigne = _dr.GetString("LIBELLE_LIGNE")
                    Else
                        fact.LibelleLigne = Nothing
                    End If

                    fact.MontantUnitaire = _dr.GetDecimal("MONTANT_UNITAIRE")
                    fact.Quantite = _dr.GetDecimal("QUANTITE")
                    fact.PourcentageReduction = _dr.GetDecimal("POURCENTAGE_REDUC")
                    fact.IdEvtLie = _dr.GetInt32("ID_EVT")
                    fact.TypeEvtLie = _dr.GetInt16("TYPE_EVT")
                    fact.TauxTva = _dr.GetDecimal("TAUX_TVA")
                End While
            End If
            Return fact
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the NUM_LIGNE generated for the new row by this insert, and also writes it into
    ''' value.IdLigne. MySqlException is wrapped in a plain Exception carrying only the message. The
    ''' connection is closed in every case.
    ''' </summary>
    Public Shared Function Insert(value As FactLigne) As Integer
        ' VALUES has no column list, so the parameters are matched to the table's columns by
        ' position. The order here puts TAUX_TVA before ID_EVT and TYPE_EVT, and it must stay in
        ' step with the table definition.
        Sql = "INSERT INTO `fact_ligne` " &
            "VALUES (@NUM_LIGNE,@NUM_FACT,@LIBELLE_LIGNE,@MONTANT_UNITAIRE,@QUANTITE,@POURCENTAGE_REDUC,@TAUX_TVA, @ID_EVT,@TYPE_EVT)"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' NUM_LIGNE is sent as null so the server assigns the key. Any IdLigne already on
            ' value is ignored here and replaced after the insert.
            cmd.Parameters.AddWithValue("@NUM_LIGNE", Nothing)
            cmd.Parameters("@NUM_LIGNE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NUM_FACT", value.IdFactEntete)
            cmd.Parameters("@NUM_FACT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE_LIGNE", value.LibelleLigne)
            cmd.Parameters("@LIBELLE_LIGNE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MONTANT_UNITAIRE", value.MontantUnitaire)
            cmd.Parameters("@MONTANT_UNITAIRE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@QUANTITE", value.Quantite)
            cmd.Parameters("@QUANTITE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@POURCENTAGE_REDUC", value.PourcentageReduction)
            cmd.Parameters("@POURCENTAGE_REDUC").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TAUX_TVA", value.TauxTva)
            cmd.Parameters("@TAUX_TVA").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_EVT", value.IdEvtLie)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TYPE_EVT", value.TypeEvtLie)
            cmd.Parameters("@TYPE_EVT").Direction = ParameterDirection.Input
            cmd.ExecuteNonQuery()
            ' This is the NUM_LIGNE generated by this insert, read from the same command.
            value.IdLigne = CInt(cmd.LastInsertedId)
            Return value.IdLigne
        Catch ex As MySqlException
            Throw New Exception($"Error request inserting to Database: {ex.Message}")
        Finally
            FermeConnection(conn)
        End Try

    End Function

    Public Shared Function Update(value As FactLigne) As Integer
        ' Every column except NUM_LIGNE is overwritten from value. A partly filled FactLigne
        ' therefore writes its default values over the stored ones. NUM_LIGNE only selects the row
        ' and is never changed.
        Sql = "UPDATE `fact_ligne` SET " &
                "`NUM_FACT` = @NUM_FACT," &
                "`LIBELLE_LIGNE` = @LIBELLE_LIGNE, " &
                "`MONTANT_UNITAIRE` = @MONTANT_UNITAIRE," &
                "`QUANTITE` = @QUANTITE," &
                "`POURCENTAGE_REDUC` = @POURCENTAGE_REDUC," &
                "`TAUX_TVA` = @TAUX_TVA," &
                "`ID_EVT` = @ID_EVT," &
                "`TYPE_EVT` = @TYPE_EVT " &
                " WHERE `NUM_LIGNE` = @NUM_LIGNE"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@NUM_LIGNE", value.IdLigne)
            cmd.Parameters("@NUM_LIGNE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NUM_FACT", value.IdFactEntete)
            cmd.Parameters("@NUM_FACT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE_LIGNE", value.LibelleLigne)
            cmd.Parameters("@LIBELLE_LIGNE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MONTANT_UNITAIRE", value.MontantUnitaire)
            cmd.Parameters("@MONTANT_UNITAIRE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@QUANTITE", value.Quantite)
            cmd.Parameters("@QUANTITE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@POURCENTAGE_REDUC", value.PourcentageReduction)
            cmd.Parameters("@POURCENTAGE_REDUC").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TAUX_TVA", value.TauxTva)
            cmd.Parameters("@TAUX_TVA").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_EVT", value.IdEvtLie)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TYPE_EVT", value.TypeEvtLie)
            cmd.Parameters("@TYPE_EVT").Direction = ParameterDirection.Input


            ' Returns the row count reported by ExecuteNonQuery. The count is 0 when no row has
            ' this NUM_LIGNE, which lets callers detect a missing line.
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            ' Unlike the select methods, this message uses ex.ToString(), so it carries the
            ' exception type and stack trace as well as the message.
            Throw New Exception($"Error request update to Database: {ex.ToString()}")
        Finally
            FermeConnection(conn)
        End Try

    End Function

    Public Shared Function Delete(value As FactLigne) As Integer

        ' This local Sql shadows the shared field, so the thread's shared SQL text is left
        ' untouched. Only value.IdLigne is read from the argument.
        Dim Sql As String = "DELETE FROM `fact_ligne` WHERE" &
                " `NUM_LIGNE` = @NUM_LIGNE "
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@NUM_LIGNE", value.IdLigne)
            cmd.Parameters("@NUM_LIGNE").Direction = ParameterDirection.Input

            ' Returns the number of rows removed, which is 0 when none had that NUM_LIGNE.
            Return cmd.ExecuteNonQuery()

        Catch ex As MySqlException
            Throw New Exception($"Error request delete to Database: {ex.ToString()}")
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Removes every line tied to this ID_EVT in one statement, whatever its TYPE_EVT, and returns
    ''' how many went. For example, three matching lines give 3.
    ''' </summary>
    Public Shared Function DeleteByIdEvtLier(_idEvt As Integer) As Integer
        Dim Sql As String = "DELETE FROM `fact_ligne` WHERE" &
                " `ID_EVT` = @ID_EVT "
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_EVT", _idEvt)
            cmd.Parameters("@ID_EVT").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery()

        Catch ex As MySqlException
            Throw New Exception($"Error request deletebyidevt to Database: {ex.ToString()}")
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' On an empty table, MAX yields one row holding NULL, which the IsDBNull check skips. The id
    ''' then keeps its default and the method returns 0. With NUM_LIGNE values 4, 9 and 7 it returns
    ''' 9.
    ''' </summary>
    Public Shared Function GetMaxId() As Integer
        Dim Sql = "SELECT MAX(`NUM_LIGNE`) AS MAX_ID FROM `fact_ligne`"
        Dim id As Integer
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)

            ' The aggregate query always produces exactly one row, so the loop body runs once.
            While dr.Read()
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
                    id = dr.GetInt32("MAX_ID")
                End If
            End While

            Return id

        Catch ex As MySqlException
            Throw New Exception($"Error request getmaxid to Database: {ex.ToString()}")
        Finally
            FermeConnection(conn)
        End Try
    End Function
#End Region

End Class
