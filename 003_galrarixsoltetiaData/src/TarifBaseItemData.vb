Option Explicit On
Imports galrarix.soltetia.CoreStd
Imports MySql.Data.MySqlClient
''' <summary>
''' Every member is Shared, so callers use the class through its name and never need an instance;
''' any state of a call lives in the Shared fields below.
''' </summary>
Public Class TarifBaseItemData

    ''' <summary>
    ''' A single instance, created when the class is first initialised and shared by every thread,
    ''' because this field has no ThreadStatic attribute.
    ''' </summary>
    Private Shared InfoConn As New InfoConnection
    ''' <summary>
    ''' Holds the SQL text of the current call on this thread. Each method that uses it assigns it
    ''' before creating the command, so text left over from an earlier call on the same thread is
    ''' never executed.
    ''' </summary>
    <System.ThreadStatic> Private Shared Sql As String
    ''' <summary>
    ''' Every method stores its SQL text, connection, command and reader in these Shared fields, not
    ''' in locals. Each thread has its own set, so calls on different threads do not overwrite each
    ''' other's objects.
    ''' </summary>
    <System.ThreadStatic> Private Shared conn As MySqlConnection
    ''' <summary>
    ''' Holds the command that CreateCommande returns for the current call. Parameters are added to
    ''' it by name and it runs before Finally closes conn, so it is of no use once the method has
    ''' returned.
    ''' </summary>
    <System.ThreadStatic> Private Shared cmd As MySqlCommand
    ''' <summary>
    ''' sql2, conn2, cmd2, ad, ds and dr2 have no ThreadStatic attribute, so, unlike Sql, conn, cmd
    ''' and dr, each of them is a single value shared by all threads.
    ''' </summary>
    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand
    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet
    ''' <summary>
    ''' The SQL strings in this class spell the table name out themselves, so renaming the table
    ''' means editing each query as well as this constant.
    ''' </summary>
    Private Const m_NomTableTarif As String = "`tarif_base_item`"
    ''' <summary>
    ''' Holds the reader between ExecuteSelectRequete and CloseDataReader. The mappers receive it as
    ''' an argument and only advance it, and closing it is left to the read methods.
    ''' </summary>
    <System.ThreadStatic> Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader

    ''' <summary>
    ''' This method returns every price sheet in the table. The result is an empty list when there
    ''' are no rows, and an error when mapping any row fails.
    ''' </summary>
    Public Shared Function GetTarifBaseItemList() As TarifsBaseItemList

        ' The mapping reads columns by name through SELECT *, so column order does not matter for
        ' reading. Extra columns are ignored, but a column that is missing or renamed in the table
        ' makes every read through this class throw.
        Sql = "SELECT * FROM `tarif_base_item`"
        Dim list As New TarifsBaseItemList
        Try
            ' The connection is stored in the thread-static conn before any step that can fail, so
            ' the Finally block can close it whether mapping succeeds or throws.
            conn = InitialiseConnectionInXmlFile(True)
            ' The list query has no placeholders, so no parameters are added to the command.
            cmd = CreateCommande(conn, Sql)
            ' The reader stays open while CreateListObj walks through it, so the connection must
            ' not be closed before mapping ends. The mapper treats a reader of Nothing as zero
            ' rows and returns an empty list.
            dr = ExecuteSelectRequete(cmd)
            ' Rows are added in the order the reader returns them. The query has no ORDER BY, so
            ' callers must not rely on any particular order.
            list = CreateListObj(dr)
            ' The reader is closed inside Try, before Finally closes the connection. If mapping
            ' throws, this line is skipped and closing the connection ends the reader.
            CloseDataReader(dr)
            ' Returning from inside Try still runs Finally, so the connection is closed after the
            ' list is complete. The list holds values copied out of the reader, so it stays usable
            ' after the close.
            Return list
        Catch ex As MySqlException
            ' Only MySqlException is rewrapped, and only its Message is kept, with no
            ' InnerException and no stack trace. A failure raised while mapping, such as the
            ' OverflowException from a lease count out of range, is not a MySqlException, so it
            ' reaches the caller with its own type.
            Throw New Exception("Error getGenericGetTarifBaseListItemList to Database: " + ex.Message)
        Finally
            ' FermeConnection runs on every exit from the Try, including the normal Return, so the
            ' connection opened above is closed once per call.
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Looks up rows by ID_ITEM, the item id, not by the row's own key ID_TARIF_BASE, and returns
    ''' one TarifsBaseItem. If several rows share the item id, CreateSingleObj keeps overwriting one
    ''' object, so the result carries the values of the row the reader returns last. For example, if
    ''' rows 3 and 5 both have ID_ITEM 7, the caller gets whichever of the two came second, and the
    ''' query has no ORDER BY to fix that order.
    ''' </summary>
    Public Shared Function GetTarifBaseItemByIdItem(_id As Integer) As TarifsBaseItem

        ' _id is sent as the value of the @ID_ITEM parameter and is never spliced into the SQL
        ' text. Any Integer is accepted, including 0 or a negative number, which simply matches no
        ' row unless a row holds that value.
        Sql = "SELECT * FROM `tarif_base_item` WHERE ID_ITEM = @ID_ITEM"
        Dim obj As New TarifsBaseItem

        Try

            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_ITEM", _id)
            ' AddWithValue takes the parameter's type from the .NET value, here an Integer. Every
            ' parameter in the class uses the same pair of steps: add the value, then set
            ' Direction to Input.
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input
            ' The reader can hold zero, one or several rows, since nothing in the query limits it
            ' to one.
            dr = ExecuteSelectRequete(cmd)
            ' There are three possible results. A row found gives a filled object. No row gives a
            ' default object whose IdTarifsBaseItem was never assigned. A mapping failure reaches
            ' the caller as an exception.
            obj = CreateSingleObj(dr)
            ' Closing the reader here, before the Return, releases it while the connection is
            ' still open; Finally then closes the connection.
            CloseDataReader(dr)
            Return obj

        Catch ex As MySqlException
            ' As in the list read, only MySqlException is rewrapped, keeping just its Message.
            ' Errors raised inside CreateSingleObj pass through with their own type.
            Throw New Exception("Error GetTarifBaseItemById to Database: " + ex.Message)
        Finally
            ' Closes the connection on both the success path and the exception path. The returned
            ' object was already filled from the reader, so closing does not affect the result.
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' This method maps a result set to one TarifsBaseItem. Each nullable rate column becomes 0
    ''' when NULL. A reader that is Nothing gives an empty object, and any exception is passed on
    ''' to the caller.
    ''' </summary>
    Private Shared Function CreateSingleObj(_dr As MySqlDataReader) As TarifsBaseItem
        Try
            ' One object is created before the loop and reused for every row. Each pass assigns
            ' every property, so after several rows it holds only the last row's values, never a
            ' mix of rows.
            Dim tarifBase As New TarifsBaseItem
            If _dr Is Nothing Then
            Else
                While _dr.Read()
                    ' The two key columns are read without a DBNull check, so a NULL in
                    ' ID_TARIF_BASE or ID_ITEM throws. The Catch below passes that on for the whole
                    ' read.
                    tarifBase.IdTarifsBaseItem = _dr.GetInt32("ID_TARIF_BASE")
                    tarifBase.IdItem = _dr.GetInt32("ID_ITEM")
                    ' Item returns DBNull.Value for a NULL column, and the typed GetDecimal throws
                    ' on one. So each nullable column is tested through Item first and read
                    ' through GetDecimal second, which looks up the column by name twice.
                    If _dr.Item("TARIF_DEMI_H_A") IsNot DBNull.Value Then
                        tarifBase.Tarif_DemiH_A = _dr.GetDecimal("TARIF_DEMI_H_A")
                    Else
                        ' NULL and a stored 0 both come out as 0, so a caller cannot tell an unset
                        ' rate from a zero rate. UpdateTarifBase writes every property back, so
                        ' reading a row and then updating it turns its NULLs into 0.
                        tarifBase.Tarif_DemiH_A = 0
                    End If
                    If _dr.Item("TARIF_1H_A") IsNot DBNull.Value Then
                        tarifBase.Tarif_1H_A = _dr.GetDecimal("TARIF_1H_A")
                    Else
                        tarifBase.Tarif_1H_A = 0
                    End If
                    If _dr.Item("TARIF_DEMI_J_A") IsNot DBNull.Value Then
                        tarifBase.Tarif_DemiJ_A = _dr.GetDecimal("TARIF_DEMI_J_A")
                    Else
                        tarifBase.Tarif_DemiJ_A = 0
                    End If
                    If _dr.Item("TARIF_1J_A") IsNot DBNull.Value Then
                        tarifBase.Tarif_1J_A = _dr.GetDecimal("TARIF_1J_A")
                    Else
                        tarifBase.Tarif_1J_A = 0
                    End If
                    If _dr.Item("TARIF_TTC_1J_A") IsNot DBNull.Value Then
                        tarifBase.Tarif_TTC_1J_A = _dr.GetDecimal("TARIF_TTC_1J_A")
                    Else
                        tarifBase.Tarif_TTC_1J_A = 0
                    End If
                    If _dr.Item("TARIF_2J_A") IsNot DBNull.Value Then
                        tarifBase.Tarif_2J_A = _dr.GetDecimal("TARIF_2J_A")
                    Else
                        tarifBase.Tarif_2J_A = 0
                    End If
                    If _dr.Item("TARIF_3J_A") IsNot DBNull.Value Then
                        tarifBase.Tarif_3J_A = _dr.GetDecimal("TARIF_3J_A")
                    Else
                        tarifBase.Tarif_3J_A = 0
                    End If
                    If _dr.Item("TARIF_4J_A") IsNot DBNull.Value Then
                        tarifBase.Tarif_4J_A = _dr.GetDecimal("TARIF_4J_A")
                    Else
                        tarifBase.Tarif_4J_A = 0
                    End If
                    If _dr.Item("TARIF_5J_A") IsNot DBNull.Value Then
                        tarifBase.Tarif_5J_A = _dr.GetDecimal("TARIF_5J_A")
                    Else
                        tarifBase.Tarif_5J_A = 0
                    End If
                    ' Column and property names differ here: TARIF_WE_A fills Tarif_Weekend_A, and
                    ' the B and C groups follow the same rule. Search by both names when tracing a
                    ' value.
                    If _dr.Item("TARIF_WE_A") IsNot DBNull.Value Then
                        tarifBase.Tarif_Weekend_A = _dr.GetDecimal("TARIF_WE_A")
                    Else
                        tarifBase.Tarif_Weekend_A = 0
                    End If
                    If _dr.Item("TARIF_SEMAINE_A") IsNot DBNull.Value Then
                        tarifBase.Tarif_Semaine_A = _dr.GetDecimal("TARIF_SEMAINE_A")
                    Else
                        tarifBase.Tarif_Semaine_A = 0
                    End If
                    If _dr.Item("TARIF_MOIS_A") IsNot DBNull.Value Then
                        tarifBase.Tarif_Mois_A = _dr.GetDecimal("TARIF_MOIS_A")
                    Else
                        tarifBase.Tarif_Mois_A = 0
                    End If
                    If _dr.Item("TARIF_TRIMESTRE_A") IsNot DBNull.Value Then
                        tarifBase.Tarif_Trimestre_A = _dr.GetDecimal("TARIF_TRIMESTRE_A")
                    Else
                        tarifBase.Tarif_Trimestre_A = 0
                    End If
                    ' TARIF_ANNEE_A ends the A group of fourteen rate columns. The B and C groups
                    ' that follow repeat the same fourteen suffixes in the same order.
                    If _dr.Item("TARIF_ANNEE_A") IsNot DBNull.Value Then
                        tarifBase.Tarif_Annee_A = _dr.GetDecimal("TARIF_ANNEE_A")
                    Else
                        tarifBase.Tarif_Annee_A = 0
                    End If
                    ' From here each _B column fills its _B property one for one. A B column that
                    ' is NULL gives 0 even when the matching A column holds a value, because no
                    ' group falls back on another.
                    If _dr.Item("TARIF_DEMI_H_B") IsNot DBNull.Value Then
                        tarifBase.Tarif_DemiH_B = _dr.GetDecimal("TARIF_DEMI_H_B")
                    Else
                        tarifBase.Tarif_DemiH_B = 0
                    End If
                    If _dr.Item("TARIF_1H_B") IsNot DBNull.Value Then
                        tarifBase.Tarif_1H_B = _dr.GetDecimal("TARIF_1H_B")
                    Else
                        tarifBase.Tarif_1H_B = 0
                    End If
                    If _dr.Item("TARIF_DEMI_J_B") IsNot DBNull.Value Then
                        tarifBase.Tarif_DemiJ_B = _dr.GetDecimal("TARIF_DEMI_J_B")
                    Else
                        tarifBase.Tarif_DemiJ_B = 0
                    End If
                    If _dr.Item("TARIF_1J_B") IsNot DBNull.Value Then
                        tarifBase.Tarif_1J_B = _dr.GetDecimal("TARIF_1J_B")
                    Else
                        tarifBase.Tarif_1J_B = 0
                    End If
                    If _dr.Item("TARIF_TTC_1J_B") IsNot DBNull.Value Then
                        tarifBase.Tarif_TTC_1J_B = _dr.GetDecimal("TARIF_TTC_1J_B")
                    Else
                        tarifBase.Tarif_TTC_1J_B = 0
                    End If
                    If _dr.Item("TARIF_2J_B") IsNot DBNull.Value Then
                        tarifBase.Tarif_2J_B = _dr.GetDecimal("TARIF_2J_B")
                    Else
                        tarifBase.Tarif_2J_B = 0
                    End If
                    If _dr.Item("TARIF_3J_B") IsNot DBNull.Value Then
                        tarifBase.Tarif_3J_B = _dr.GetDecimal("TARIF_3J_B")
                    Else
                        tarifBase.Tarif_3J_B = 0
                    End If
                    If _dr.Item("TARIF_4J_B") IsNot DBNull.Value Then
                        tarifBase.Tarif_4J_B = _dr.GetDecimal("TARIF_4J_B")
                    Else
                        tarifBase.Tarif_4J_B = 0
                    End If
                    If _dr.Item("TARIF_5J_B") IsNot DBNull.Value Then
                        tarifBase.Tarif_5J_B = _dr.GetDecimal("TARIF_5J_B")
                    Else
                        tarifBase.Tarif_5J_B = 0
                    End If
                    If _dr.Item("TARIF_WE_B") IsNot DBNull.Value Then
                        tarifBase.Tarif_Weekend_B = _dr.GetDecimal("TARIF_WE_B")
                    Else
                        tarifBase.Tarif_Weekend_B = 0
                    End If
                    If _dr.Item("TARIF_SEMAINE_B") IsNot DBNull.Value Then
                        tarifBase.Tarif_Semaine_B = _dr.GetDecimal("TARIF_SEMAINE_B")
                    Else
                        tarifBase.Tarif_Semaine_B = 0
                    End If
                    If _dr.Item("TARIF_MOIS_B") IsNot DBNull.Value Then
                        tarifBase.Tarif_Mois_B = _dr.GetDecimal("TARIF_MOIS_B")
                    Else
                        tarifBase.Tarif_Mois_B = 0
                    End If
                    If _dr.Item("TARIF_TRIMESTRE_B") IsNot DBNull.Value Then
                        tarifBase.Tarif_Trimestre_B = _dr.GetDecimal("TARIF_TRIMESTRE_B")
                    Else
                        tarifBase.Tarif_Trimestre_B = 0
                    End If
                    If _dr.Item("TARIF_ANNEE_B") IsNot DBNull.Value Then
                        tarifBase.Tarif_Annee_B = _dr.GetDecimal("TARIF_ANNEE_B")
                    Else
                        tarifBase.Tarif_Annee_B = 0
                    End If
                    ' The C group completes the three sets. Adding a fourth set would need new
                    ' blocks in both mappers and new placeholders in the INSERT and the UPDATE.
                    If _dr.Item("TARIF_DEMI_H_C") IsNot DBNull.Value Then
                        tarifBase.Tarif_DemiH_C = _dr.GetDecimal("TARIF_DEMI_H_C")
                    Else
                        tarifBase.Tarif_DemiH_C = 0
                    End If
                    If _dr.Item("TARIF_1H_C") IsNot DBNull.Value Then
                        tarifBase.Tarif_1H_C = _dr.GetDecimal("TARIF_1H_C")
                    Else
                        tarifBase.Tarif_1H_C = 0
                    End If
                    If _dr.Item("TARIF_DEMI_J_C") IsNot DBNull.Value Then
                        tarifBase.Tarif_DemiJ_C = _dr.GetDecimal("TARIF_DEMI_J_C")
                    Else
                        tarifBase.Tarif_DemiJ_C = 0
                    End If
                    If _dr.Item("TARIF_1J_C") IsNot DBNull.Value Then
                        tarifBase.Tarif_1J_C = _dr.GetDecimal("TARIF_1J_C")
                    Else
                        tarifBase.Tarif_1J_C = 0
                    End If
                    If _dr.Item("TARIF_TTC_1J_C") IsNot DBNull.Value Then
                        tarifBase.Tarif_TTC_1J_C = _dr.GetDecimal("TARIF_TTC_1J_C")
                    Else
                        tarifBase.Tarif_TTC_1J_C = 0
                    End If
                    If _dr.Item("TARIF_2J_C") IsNot DBNull.Value Then
                        tarifBase.Tarif_2J_C = _dr.GetDecimal("TARIF_2J_C")
                    Else
                        tarifBase.Tarif_2J_C = 0
                    End If
                    If _dr.Item("TARIF_3J_C") IsNot DBNull.Value Then
                        tarifBase.Tarif_3J_C = _dr.GetDecimal("TARIF_3J_C")
                    Else
                        tarifBase.Tarif_3J_C = 0
                    End If
                    If _dr.Item("TARIF_4J_C") IsNot DBNull.Value Then
                        tarifBase.Tarif_4J_C = _dr.GetDecimal("TARIF_4J_C")
                    Else
                        tarifBase.Tarif_4J_C = 0
                    End If
                    If _dr.Item("TARIF_5J_C") IsNot DBNull.Value Then
                        tarifBase.Tarif_5J_C = _dr.GetDecimal("TARIF_5J_C")
                    Else
                        tarifBase.Tarif_5J_C = 0
                    End If
                    If _dr.Item("TARIF_WE_C") IsNot DBNull.Value Then
                        tarifBase.Tarif_Weekend_C = _dr.GetDecimal("TARIF_WE_C")
                    Else
                        tarifBase.Tarif_Weekend_C = 0
                    End If
                    If _dr.Item("TARIF_SEMAINE_C") IsNot DBNull.Value Then
                        tarifBase.Tarif_Semaine_C = _dr.GetDecimal("TARIF_SEMAINE_C")
                    Else
                        tarifBase.Tarif_Semaine_C = 0
                    End If
                    If _dr.Item("TARIF_MOIS_C") IsNot DBNull.Value Then
                        tarifBase.Tarif_Mois_C = _dr.GetDecimal("TARIF_MOIS_C")
                    Else
                        tarifBase.Tarif_Mois_C = 0
                    End If
                    If _dr.Item("TARIF_TRIMESTRE_C") IsNot DBNull.Value Then
                        tarifBase.Tarif_Trimestre_C = _dr.GetDecimal("TARIF_TRIMESTRE_C")
                    Else
                        tarifBase.Tarif_Trimestre_C = 0
                    End If
                    If _dr.Item("TARIF_ANNEE_C") IsNot DBNull.Value Then
                        tarifBase.Tarif_Annee_C = _dr.GetDecimal("TARIF_ANNEE_C")
                    Else
                        tarifBase.Tarif_Annee_C = 0
                    End If
                    ' The LLD_ columns map onto LLD_ properties with different spellings:
                    ' LLD_LOYER_1 becomes LLD_1erLoyer and LLD_LOYER_SUIVANT becomes
                    ' LLD_LoyerSuivant.
                    If _dr.Item("LLD_LOYER_1") IsNot DBNull.Value Then
                        tarifBase.LLD_1erLoyer = _dr.GetDecimal("LLD_LOYER_1")
                    Else
                        tarifBase.LLD_1erLoyer = 0
                    End If
                    If _dr.Item("LLD_LOYER_SUIVANT") IsNot DBNull.Value Then
                        tarifBase.LLD_LoyerSuivant = _dr.GetDecimal("LLD_LOYER_SUIVANT")
                    Else
                        tarifBase.LLD_LoyerSuivant = 0
                    End If
                    If _dr.Item("LLD_NB_LOYER") IsNot DBNull.Value Then
                        ' The lease count is read through GetDecimal and narrowed with
                        ' Convert.ToInt16, which rounds halves to the even neighbour (2.5 gives 2,
                        ' 3.5 gives 4) and throws OverflowException above 32767 or below -32768.
                        ' That exception is passed on by this method's Catch, so one out-of-range
                        ' count fails the whole read.
                        tarifBase.LLD_NbLoyer = Convert.ToInt16(_dr.GetDecimal("LLD_NB_LOYER"))
                    Else
                        tarifBase.LLD_NbLoyer = 0
                    End If
                    ' LLD_OPTION_ACHAT is read as a decimal like the two rent columns. Of the four
                    ' LLD_ columns, only LLD_NB_LOYER goes through an integer conversion.
                    If _dr.Item("LLD_OPTION_ACHAT") IsNot DBNull.Value Then
                        tarifBase.LLD_OptionAchat = _dr.GetDecimal("LLD_OPTION_ACHAT")
                    Else
                        tarifBase.LLD_OptionAchat = 0
                    End If
                    ' The four TARIF_ASSUR_ columns fill the Assurance_ and AssuranceTTC_
                    ' properties, with J1 becoming 1erJour and JSUIVANT becoming JourSuivant.
                    If _dr.Item("TARIF_ASSUR_J1") IsNot DBNull.Value Then
                        tarifBase.Assurance_1erJour = _dr.GetDecimal("TARIF_ASSUR_J1")
                    Else
                        tarifBase.Assurance_1erJour = 0
                    End If
                    If _dr.Item("TARIF_ASSUR_JSUIVANT") IsNot DBNull.Value Then
                        tarifBase.Assurance_JourSuivant = _dr.GetDecimal("TARIF_ASSUR_JSUIVANT")
                    Else
                        tarifBase.Assurance_JourSuivant = 0
                    End If
                    If _dr.Item("TARIF_ASSUR_TTC_J1") IsNot DBNull.Value Then
                        tarifBase.AssuranceTTC_1erJour = _dr.GetDecimal("TARIF_ASSUR_TTC_J1")
                    Else
                        tarifBase.AssuranceTTC_1erJour = 0
                    End If
                    If _dr.Item("TARIF_ASSUR_TTC_JSUIVANT") IsNot DBNull.Value Then
                        tarifBase.AssuranceTTC_JourSuivant = _dr.GetDecimal("TARIF_ASSUR_TTC_JSUIVANT")
                    Else
                        tarifBase.AssuranceTTC_JourSuivant = 0
                    End If
                    ' The three TARIF_REPAS_ columns keep their suffixes: MATIN, MIDI and SOIR
                    ' fill TarifRepasMatin, TarifRepasMidi and TarifRepasSoir.
                    If _dr.Item("TARIF_REPAS_MATIN") IsNot DBNull.Value Then
                        tarifBase.TarifRepasMatin = _dr.GetDecimal("TARIF_REPAS_MATIN")
                    Else
                        tarifBase.TarifRepasMatin = 0
                    End If
                    If _dr.Item("TARIF_REPAS_MIDI") IsNot DBNull.Value Then
                        tarifBase.TarifRepasMidi = _dr.GetDecimal("TARIF_REPAS_MIDI")
                    Else
                        tarifBase.TarifRepasMidi = 0
                    End If
                    If _dr.Item("TARIF_REPAS_SOIR") IsNot DBNull.Value Then
                        tarifBase.TarifRepasSoir = _dr.GetDecimal("TARIF_REPAS_SOIR")
                    Else
                        tarifBase.TarifRepasSoir = 0
                    End If
                    If _dr.Item("TARIF_HONORAIRE_AGENCE") IsNot DBNull.Value Then
                        tarifBase.TarifHonoraireAgence = _dr.GetDecimal("TARIF_HONORAIRE_AGENCE")
                    Else
                        tarifBase.TarifHonoraireAgence = 0
                    End If
                    ' TARIF_NETTOYAGE fills TarifNettoyageFinSejour, a property name that does not
                    ' follow the column name.
                    If _dr.Item("TARIF_NETTOYAGE") IsNot DBNull.Value Then
                        tarifBase.TarifNettoyageFinSejour = _dr.GetDecimal("TARIF_NETTOYAGE")
                    Else
                        tarifBase.TarifNettoyageFinSejour = 0
                    End If
                    ' TARIF_ASSURANCE fills PourcentageAssurance and is copied without scaling: a
                    ' stored 5 arrives as 5 and a stored 0.05 arrives as 0.05. The scale is
                    ' whatever the table holds.
                    If _dr.Item("TARIF_ASSURANCE") IsNot DBNull.Value Then
                        tarifBase.PourcentageAssurance = _dr.GetDecimal("TARIF_ASSURANCE")
                    Else
                        tarifBase.PourcentageAssurance = 0
                    End If
                    If _dr.Item("TARIF_TAXE_SEJOUR") IsNot DBNull.Value Then
                        tarifBase.TarifTaxeSejour = _dr.GetDecimal("TARIF_TAXE_SEJOUR")
                    Else
                        tarifBase.TarifTaxeSejour = 0
                    End If
                    If _dr.Item("TARIF_ADULT_SUPP") IsNot DBNull.Value Then
                        tarifBase.TarifAdultSupp = _dr.GetDecimal("TARIF_ADULT_SUPP")
                    Else
                        tarifBase.TarifAdultSupp = 0
                    End If
                    If _dr.Item("TARIF_ENFANT_SUPP") IsNot DBNull.Value Then
                        tarifBase.TarifEnfantSupp = _dr.GetDecimal("TARIF_ENFANT_SUPP")
                    Else
                        tarifBase.TarifEnfantSupp = 0
                    End If
                    ' TARIF_DRAP, TARIF_LINGE and TARIF_VAISSELLE fill the TarifFourniture
                    ' properties Drap, Linge and Vaisselle.
                    If _dr.Item("TARIF_DRAP") IsNot DBNull.Value Then
                        tarifBase.TarifFournitureDrap = _dr.GetDecimal("TARIF_DRAP")
                    Else
                        tarifBase.TarifFournitureDrap = 0
                    End If
                    If _dr.Item("TARIF_LINGE") IsNot DBNull.Value Then
                        tarifBase.TarifFournitureLinge = _dr.GetDecimal("TARIF_LINGE")
                    Else
                        tarifBase.TarifFournitureLinge = 0
                    End If
                    If _dr.Item("TARIF_VAISSELLE") IsNot DBNull.Value Then
                        tarifBase.TarifFournitureVaisselle = _dr.GetDecimal("TARIF_VAISSELLE")
                    Else
                        tarifBase.TarifFournitureVaisselle = 0
                    End If
                    If _dr.Item("TARIF_ANIMAL") IsNot DBNull.Value Then
                        tarifBase.TarifAnimal = _dr.GetDecimal("TARIF_ANIMAL")
                    Else
                        tarifBase.TarifAnimal = 0
                    End If
                    If _dr.Item("TARIF_FEMME_MENAGE") IsNot DBNull.Value Then
                        tarifBase.TarifFemmeMenage = _dr.GetDecimal("TARIF_FEMME_MENAGE")
                    Else
                        tarifBase.TarifFemmeMenage = 0
                    End If
                    If _dr.Item("TARIF_INTERNET") IsNot DBNull.Value Then
                        tarifBase.TarifInternet = _dr.GetDecimal("TARIF_INTERNET")
                    Else
                        tarifBase.TarifInternet = 0
                    End If
                    If _dr.Item("TARIF_CHAUFFAGE") IsNot DBNull.Value Then
                        tarifBase.TarifChauffage = _dr.GetDecimal("TARIF_CHAUFFAGE")
                    Else
                        tarifBase.TarifChauffage = 0
                    End If
                    If _dr.Item("TARIF_ELEC") IsNot DBNull.Value Then
                        tarifBase.TarifElec = _dr.GetDecimal("TARIF_ELEC")
                    Else
                        tarifBase.TarifElec = 0
                    End If
                    ' TARIF_ORDI fills TarifOrdinateur.
                    If _dr.Item("TARIF_ORDI") IsNot DBNull.Value Then
                        tarifBase.TarifOrdinateur = _dr.GetDecimal("TARIF_ORDI")
                    Else
                        tarifBase.TarifOrdinateur = 0
                    End If
                    If _dr.Item("TARIF_GAZ") IsNot DBNull.Value Then
                        tarifBase.TarifGaz = _dr.GetDecimal("TARIF_GAZ")
                    Else
                        tarifBase.TarifGaz = 0
                    End If
                    If _dr.Item("TARIF_EAU") IsNot DBNull.Value Then
                        tarifBase.TarifEau = _dr.GetDecimal("TARIF_EAU")
                    Else
                        tarifBase.TarifEau = 0
                    End If
                    ' TARIF_WIFI is the last column mapped. A column added to the table after it
                    ' is ignored by the SELECT * reads until a matching block is written here and
                    ' in CreateListObj.
                    If _dr.Item("TARIF_WIFI") IsNot DBNull.Value Then
                        tarifBase.TarifWifi = _dr.GetDecimal("TARIF_WIFI")
                    Else
                        tarifBase.TarifWifi = 0
                    End If

                End While
            End If

            Return tarifBase
        Catch ex As Exception
            ' Any exception raised while mapping ends up here, not only database errors: a missing
            ' column, a NULL key or an overflowing count. It is passed on to the caller instead of
            ' a partly filled object.
            Throw
        End Try


    End Function

    ''' <summary>
    ''' Turns every row of the reader into its own TarifsBaseItem, using the same column-by-column
    ''' rules as CreateSingleObj, and returns them in reader order. The two mappers are separate
    ''' copies of the same block, so any change to a column mapping has to be made in both, or the
    ''' list read and the single read will give different results.
    ''' </summary>
    Private Shared Function CreateListObj(_dr As MySqlDataReader) As TarifsBaseItemList
        Try
            ' The list is created here and is never returned as Nothing. It is empty for a Nothing
            ' reader or for a result with no rows.
            Dim List As New TarifsBaseItemList
            If _dr Is Nothing Then
            Else
                While _dr.Read()
                    ' A new object for each row keeps the list entries independent. Creating it
                    ' once before the loop would put the same object into the list once per row,
                    ' so every entry would show the last row.
                    Dim tarifBase As New TarifsBaseItem
                    ' ID_TARIF_BASE and ID_ITEM are read without a DBNull test, as in
                    ' CreateSingleObj, so a NULL key on any row stops the whole read.
                    tarifBase.IdTarifsBaseItem = _dr.GetInt32("ID_TARIF_BASE")
                    tarifBase.IdItem = _dr.GetInt32("ID_ITEM")
                    If _dr.Item("TARIF_DEMI_H_A") IsNot DBNull.Value Then
                        tarifBase.Tarif_DemiH_A = _dr.GetDecimal("TARIF_DEMI_H_A")
                    Else
                        tarifBase.Tarif_DemiH_A = 0
                    End If
                    If _dr.Item("TARIF_1H_A") IsNot DBNull.Value Then
                        tarifBase.Tarif_1H_A = _dr.GetDecimal("TARIF_1H_A")
                    Else
                        tarifBase.Tarif_1H_A = 0
                    End If
                    If _dr.Item("TARIF_DEMI_J_A") IsNot DBNull.Value Then
                        tarifBase.Tarif_DemiJ_A = _dr.GetDecimal("TARIF_DEMI_J_A")
                    Else
                        tarifBase.Tarif_DemiJ_A = 0
                    End If
                    If _dr.Item("TARIF_1J_A") IsNot DBNull.Value Then
                        tarifBase.Tarif_1J_A = _dr.GetDecimal("TARIF_1J_A")
                    Else
                        tarifBase.Tarif_1J_A = 0
                    End If
                    If _dr.Item("TARIF_TTC_1J_A") IsNot DBNull.Value Then
                        tarifBase.Tarif_TTC_1J_A = _dr.GetDecimal("TARIF_TTC_1J_A")
                    Else
                        tarifBase.Tarif_TTC_1J_A = 0
                    End If
                    If _dr.Item("TARIF_2J_A") IsNot DBNull.Value Then
                        tarifBase.Tarif_2J_A = _dr.GetDecimal("TARIF_2J_A")
                    Else
                        tarifBase.Tarif_2J_A = 0
                    End If
                    If _dr.Item("TARIF_3J_A") IsNot DBNull.Value Then
                        tarifBase.Tarif_3J_A = _dr.GetDecimal("TARIF_3J_A")
                    Else
                        tarifBase.Tarif_3J_A = 0
                    End If
                    If _dr.Item("TARIF_4J_A") IsNot DBNull.Value Then
                        tarifBase.Tarif_4J_A = _dr.GetDecimal("TARIF_4J_A")
                    Else
                        tarifBase.Tarif_4J_A = 0
                    End If
                    If _dr.Item("TARIF_5J_A") IsNot DBNull.Value Then
                        tarifBase.Tarif_5J_A = _dr.GetDecimal("TARIF_5J_A")
                    Else
                        tarifBase.Tarif_5J_A = 0
                    End If
                    ' As in CreateSingleObj, the WE columns fill the Weekend properties.
                    If _dr.Item("TARIF_WE_A") IsNot DBNull.Value Then
                        tarifBase.Tarif_Weekend_A = _dr.GetDecimal("TARIF_WE_A")
                    Else
                        tarifBase.Tarif_Weekend_A = 0
                    End If
                    If _dr.Item("TARIF_SEMAINE_A") IsNot DBNull.Value Then
                        tarifBase.Tarif_Semaine_A = _dr.GetDecimal("TARIF_SEMAINE_A")
                    Else
                        tarifBase.Tarif_Semaine_A = 0
                    End If
                    If _dr.Item("TARIF_MOIS_A") IsNot DBNull.Value Then
                        tarifBase.Tarif_Mois_A = _dr.GetDecimal("TARIF_MOIS_A")
                    Else
                        tarifBase.Tarif_Mois_A = 0
                    End If
                    If _dr.Item("TARIF_TRIMESTRE_A") IsNot DBNull.Value Then
                        tarifBase.Tarif_Trimestre_A = _dr.GetDecimal("TARIF_TRIMESTRE_A")
                    Else
                        tarifBase.Tarif_Trimestre_A = 0
                    End If
                    If _dr.Item("TARIF_ANNEE_A") IsNot DBNull.Value Then
                        tarifBase.Tarif_Annee_A = _dr.GetDecimal("TARIF_ANNEE_A")
                    Else
                        tarifBase.Tarif_Annee_A = 0
                    End If
                    If _dr.Item("TARIF_DEMI_H_B") IsNot DBNull.Value Then
                        tarifBase.Tarif_DemiH_B = _dr.GetDecimal("TARIF_DEMI_H_B")
                    Else
                        tarifBase.Tarif_DemiH_B = 0
                    End If
                    If _dr.Item("TARIF_1H_B") IsNot DBNull.Value Then
                        tarifBase.Tarif_1H_B = _dr.GetDecimal("TARIF_1H_B")
                    Else
                        tarifBase.Tarif_1H_B = 0
                    End If
                    If _dr.Item("TARIF_DEMI_J_B") IsNot DBNull.Value Then
                        tarifBase.Tarif_DemiJ_B = _dr.GetDecimal("TARIF_DEMI_J_B")
                    Else
                        tarifBase.Tarif_DemiJ_B = 0
                    End If
                    If _dr.Item("TARIF_1J_B") IsNot DBNull.Value Then
                        tarifBase.Tarif_1J_B = _dr.GetDecimal("TARIF_1J_B")
                    Else
                        tarifBase.Tarif_1J_B = 0
                    End If
                    If _dr.Item("TARIF_TTC_1J_B") IsNot DBNull.Value Then
                        tarifBase.Tarif_TTC_1J_B = _dr.GetDecimal("TARIF_TTC_1J_B")
                    Else
                        tarifBase.Tarif_TTC_1J_B = 0
                    End If
                    If _dr.Item("TARIF_2J_B") IsNot DBNull.Value Then
                        tarifBase.Tarif_2J_B = _dr.GetDecimal("TARIF_2J_B")
                    Else
                        tarifBase.Tarif_2J_B = 0
                    End If
                    If _dr.Item("TARIF_3J_B") IsNot DBNull.Value Then
                        tarifBase.Tarif_3J_B = _dr.GetDecimal("TARIF_3J_B")
                    Else
                        tarifBase.Tarif_3J_B = 0
                    End If
                    If _dr.Item("TARIF_4J_B") IsNot DBNull.Value Then
                        tarifBase.Tarif_4J_B = _dr.GetDecimal("TARIF_4J_B")
                    Else
                        tarifBase.Tarif_4J_B = 0
                    End If
                    If _dr.Item("TARIF_5J_B") IsNot DBNull.Value Then
                        tarifBase.Tarif_5J_B = _dr.GetDecimal("TARIF_5J_B")
                    Else
                        tarifBase.Tarif_5J_B = 0
                    End If
                    If _dr.Item("TARIF_WE_B") IsNot DBNull.Value Then
                        tarifBase.Tarif_Weekend_B = _dr.GetDecimal("TARIF_WE_B")
                    Else
                        tarifBase.Tarif_Weekend_B = 0
                    End If
                    If _dr.Item("TARIF_SEMAINE_B") IsNot DBNull.Value Then
                        tarifBase.Tarif_Semaine_B = _dr.GetDecimal("TARIF_SEMAINE_B")
                    Else
                        tarifBase.Tarif_Semaine_B = 0
                    End If
                    If _dr.Item("TARIF_MOIS_B") IsNot DBNull.Value Then
                        tarifBase.Tarif_Mois_B = _dr.GetDecimal("TARIF_MOIS_B")
                    Else
                        tarifBase.Tarif_Mois_B = 0
                    End If
                    If _dr.Item("TARIF_TRIMESTRE_B") IsNot DBNull.Value Then
                        tarifBase.Tarif_Trimestre_B = _dr.GetDecimal("TARIF_TRIMESTRE_B")
                    Else
                        tarifBase.Tarif_Trimestre_B = 0
                    End If
                    If _dr.Item("TARIF_ANNEE_B") IsNot DBNull.Value Then
                        tarifBase.Tarif_Annee_B = _dr.GetDecimal("TARIF_ANNEE_B")
                    Else
                        tarifBase.Tarif_Annee_B = 0
                    End If
                    If _dr.Item("TARIF_DEMI_H_C") IsNot DBNull.Value Then
                        tarifBase.Tarif_DemiH_C = _dr.GetDecimal("TARIF_DEMI_H_C")
                    Else
                        tarifBase.Tarif_DemiH_C = 0
                    End If
                    If _dr.Item("TARIF_1H_C") IsNot DBNull.Value Then
                        tarifBase.Tarif_1H_C = _dr.GetDecimal("TARIF_1H_C")
                    Else
                        tarifBase.Tarif_1H_C = 0
                    End If
                    If _dr.Item("TARIF_DEMI_J_C") IsNot DBNull.Value Then
                        tarifBase.Tarif_DemiJ_C = _dr.GetDecimal("TARIF_DEMI_J_C")
                    Else
                        tarifBase.Tarif_DemiJ_C = 0
                    End If
                    If _dr.Item("TARIF_1J_C") IsNot DBNull.Value Then
                        tarifBase.Tarif_1J_C = _dr.GetDecimal("TARIF_1J_C")
                    Else
                        tarifBase.Tarif_1J_C = 0
                    End If
                    If _dr.Item("TARIF_TTC_1J_C") IsNot DBNull.Value Then
                        tarifBase.Tarif_TTC_1J_C = _dr.GetDecimal("TARIF_TTC_1J_C")
                    Else
                        tarifBase.Tarif_TTC_1J_C = 0
                    End If
                    If _dr.Item("TARIF_2J_C") IsNot DBNull.Value Then
                        tarifBase.Tarif_2J_C = _dr.GetDecimal("TARIF_2J_C")
                    Else
                        tarifBase.Tarif_2J_C = 0
                    End If
                    If _dr.Item("TARIF_3J_C") IsNot DBNull.Value Then
                        tarifBase.Tarif_3J_C = _dr.GetDecimal("TARIF_3J_C")
                    Else
                        tarifBase.Tarif_3J_C = 0
                    End If
                    If _dr.Item("TARIF_4J_C") IsNot DBNull.Value Then
                        tarifBase.Tarif_4J_C = _dr.GetDecimal("TARIF_4J_C")
                    Else
                        tarifBase.Tarif_4J_C = 0
                    End If
                    If _dr.Item("TARIF_5J_C") IsNot DBNull.Value Then
                        tarifBase.Tarif_5J_C = _dr.GetDecimal("TARIF_5J_C")
                    Else
                        tarifBase.Tarif_5J_C = 0
                    End If
                    If _dr.Item("TARIF_WE_C") IsNot DBNull.Value Then
                        tarifBase.Tarif_Weekend_C = _dr.GetDecimal("TARIF_WE_C")
                    Else
                        tarifBase.Tarif_Weekend_C = 0
                    End If
                    If _dr.Item("TARIF_SEMAINE_C") IsNot DBNull.Value Then
                        tarifBase.Tarif_Semaine_C = _dr.GetDecimal("TARIF_SEMAINE_C")
                    Else
                        tarifBase.Tarif_Semaine_C = 0
                    End If
                    If _dr.Item("TARIF_MOIS_C") IsNot DBNull.Value Then
                        tarifBase.Tarif_Mois_C = _dr.GetDecimal("TARIF_MOIS_C")
                    Else
                        tarifBase.Tarif_Mois_C = 0
                    End If
                    If _dr.Item("TARIF_TRIMESTRE_C") IsNot DBNull.Value Then
                        tarifBase.Tarif_Trimestre_C = _dr.GetDecimal("TARIF_TRIMESTRE_C")
                    Else
                        tarifBase.Tarif_Trimestre_C = 0
                    End If
                    If _dr.Item("TARIF_ANNEE_C") IsNot DBNull.Value Then
                        tarifBase.Tarif_Annee_C = _dr.GetDecimal("TARIF_ANNEE_C")
                    Else
                        tarifBase.Tarif_Annee_C = 0
                    End If
                    If _dr.Item("LLD_LOYER_1") IsNot DBNull.Value Then
                        tarifBase.LLD_1erLoyer = _dr.GetDecimal("LLD_LOYER_1")
                    Else
                        tarifBase.LLD_1erLoyer = 0
                    End If
                    If _dr.Item("LLD_LOYER_SUIVANT") IsNot DBNull.Value Then
                        tarifBase.LLD_LoyerSuivant = _dr.GetDecimal("LLD_LOYER_SUIVANT")
                    Else
                        tarifBase.LLD_LoyerSuivant = 0
                    End If
                    If _dr.Item("LLD_NB_LOYER") IsNot DBNull.Value Then
                        ' The same Convert.ToInt16 narrowing as in CreateSingleObj: a stored 12.5
                        ' gives 12, 13.5 gives 14, and 40000 throws, which fails the whole list.
                        tarifBase.LLD_NbLoyer = Convert.ToInt16(_dr.GetDecimal("LLD_NB_LOYER"))
                    Else
                        tarifBase.LLD_NbLoyer = 0
                    End If
                    If _dr.Item("LLD_OPTION_ACHAT") IsNot DBNull.Value Then
                        tarifBase.LLD_OptionAchat = _dr.GetDecimal("LLD_OPTION_ACHAT")
                    Else
                        tarifBase.LLD_OptionAchat = 0
                    End If
                    If _dr.Item("TARIF_ASSUR_J1") IsNot DBNull.Value Then
                        tarifBase.Assurance_1erJour = _dr.GetDecimal("TARIF_ASSUR_J1")
                    Else
                        tarifBase.Assurance_1erJour = 0
                    End If
                    If _dr.Item("TARIF_ASSUR_JSUIVANT") IsNot DBNull.Value Then
                        tarifBase.Assurance_JourSuivant = _dr.GetDecimal("TARIF_ASSUR_JSUIVANT")
                    Else
                        tarifBase.Assurance_JourSuivant = 0
                    End If
                    If _dr.Item("TARIF_ASSUR_TTC_J1") IsNot DBNull.Value Then
                        tarifBase.AssuranceTTC_1erJour = _dr.GetDecimal("TARIF_ASSUR_TTC_J1")
                    Else
                        tarifBase.AssuranceTTC_1erJour = 0
                    End If
                    If _dr.Item("TARIF_ASSUR_TTC_JSUIVANT") IsNot DBNull.Value Then
                        tarifBase.AssuranceTTC_JourSuivant = _dr.GetDecimal("TARIF_ASSUR_TTC_JSUIVANT")
                    Else
                        tarifBase.AssuranceTTC_JourSuivant = 0
                    End If
                    If _dr.Item("TARIF_REPAS_MATIN") IsNot DBNull.Value Then
                        tarifBase.TarifRepasMatin = _dr.GetDecimal("TARIF_REPAS_MATIN")
                    Else
                        tarifBase.TarifRepasMatin = 0
                    End If
                    If _dr.Item("TARIF_REPAS_MIDI") IsNot DBNull.Value Then
                        tarifBase.TarifRepasMidi = _dr.GetDecimal("TARIF_REPAS_MIDI")
                    Else
                        tarifBase.TarifRepasMidi = 0
                    End If
                    If _dr.Item("TARIF_REPAS_SOIR") IsNot DBNull.Value Then
                        tarifBase.TarifRepasSoir = _dr.GetDecimal("TARIF_REPAS_SOIR")
                    Else
                        tarifBase.TarifRepasSoir = 0
                    End If
                    If _dr.Item("TARIF_HONORAIRE_AGENCE") IsNot DBNull.Value Then
                        tarifBase.TarifHonoraireAgence = _dr.GetDecimal("TARIF_HONORAIRE_AGENCE")
                    Else
                        tarifBase.TarifHonoraireAgence = 0
                    End If
                    If _dr.Item("TARIF_NETTOYAGE") IsNot DBNull.Value Then
                        tarifBase.TarifNettoyageFinSejour = _dr.GetDecimal("TARIF_NETTOYAGE")
                    Else
                        tarifBase.TarifNettoyageFinSejour = 0
                    End If
                    ' PourcentageAssurance again receives TARIF_ASSURANCE without scaling.
                    If _dr.Item("TARIF_ASSURANCE") IsNot DBNull.Value Then
                        tarifBase.PourcentageAssurance = _dr.GetDecimal("TARIF_ASSURANCE")
                    Else
                        tarifBase.PourcentageAssurance = 0
                    End If
                    If _dr.Item("TARIF_TAXE_SEJOUR") IsNot DBNull.Value Then
                        tarifBase.TarifTaxeSejour = _dr.GetDecimal("TARIF_TAXE_SEJOUR")
                    Else
                        tarifBase.TarifTaxeSejour = 0
                    End If
                    If _dr.Item("TARIF_ADULT_SUPP") IsNot DBNull.Value Then
                        tarifBase.TarifAdultSupp = _dr.GetDecimal("TARIF_ADULT_SUPP")
                    Else
                        tarifBase.TarifAdultSupp = 0
                    End If
                    If _dr.Item("TARIF_ENFANT_SUPP") IsNot DBNull.Value Then
                        tarifBase.TarifEnfantSupp = _dr.GetDecimal("TARIF_ENFANT_SUPP")
                    Else
                        tarifBase.TarifEnfantSupp = 0
                    End If
                    If _dr.Item("TARIF_DRAP") IsNot DBNull.Value Then
                        tarifBase.TarifFournitureDrap = _dr.GetDecimal("TARIF_DRAP")
                    Else
                        tarifBase.TarifFournitureDrap = 0
                    End If
                    If _dr.Item("TARIF_LINGE") IsNot DBNull.Value Then
                        tarifBase.TarifFournitureLinge = _dr.GetDecimal("TARIF_LINGE")
                    Else
                        tarifBase.TarifFournitureLinge = 0
                    End If
                    If _dr.Item("TARIF_VAISSELLE") IsNot DBNull.Value Then
                        tarifBase.TarifFournitureVaisselle = _dr.GetDecimal("TARIF_VAISSELLE")
                    Else
                        tarifBase.TarifFournitureVaisselle = 0
                    End If
                    If _dr.Item("TARIF_ANIMAL") IsNot DBNull.Value Then
                        tarifBase.TarifAnimal = _dr.GetDecimal("TARIF_ANIMAL")
                    Else
                        tarifBase.TarifAnimal = 0
                    End If
                    If _dr.Item("TARIF_FEMME_MENAGE") IsNot DBNull.Value Then
                        tarifBase.TarifFemmeMenage = _dr.GetDecimal("TARIF_FEMME_MENAGE")
                    Else
                        tarifBase.TarifFemmeMenage = 0
                    End If
                    If _dr.Item("TARIF_INTERNET") IsNot DBNull.Value Then
                        tarifBase.TarifInternet = _dr.GetDecimal("TARIF_INTERNET")
                    Else
                        tarifBase.TarifInternet = 0
                    End If
                    If _dr.Item("TARIF_CHAUFFAGE") IsNot DBNull.Value Then
                        tarifBase.TarifChauffage = _dr.GetDecimal("TARIF_CHAUFFAGE")
                    Else
                        tarifBase.TarifChauffage = 0
                    End If
                    If _dr.Item("TARIF_ELEC") IsNot DBNull.Value Then
                        tarifBase.TarifElec = _dr.GetDecimal("TARIF_ELEC")
                    Else
                        tarifBase.TarifElec = 0
                    End If
                    If _dr.Item("TARIF_ORDI") IsNot DBNull.Value Then
                        tarifBase.TarifOrdinateur = _dr.GetDecimal("TARIF_ORDI")
                    Else
                        tarifBase.TarifOrdinateur = 0
                    End If
                    If _dr.Item("TARIF_GAZ") IsNot DBNull.Value Then
                        tarifBase.TarifGaz = _dr.GetDecimal("TARIF_GAZ")
                    Else
                        tarifBase.TarifGaz = 0
                    End If
                    If _dr.Item("TARIF_EAU") IsNot DBNull.Value Then
                        tarifBase.TarifEau = _dr.GetDecimal("TARIF_EAU")
                    Else
                        tarifBase.TarifEau = 0
                    End If
                    If _dr.Item("TARIF_WIFI") IsNot DBNull.Value Then
                        tarifBase.TarifWifi = _dr.GetDecimal("TARIF_WIFI")
                    Else
                        tarifBase.TarifWifi = 0
                    End If
                    ' Add runs only after every column of the row has been mapped, so a
                    ' half-filled object never enters the list.
                    List.Add(tarifBase)
                End While
            End If
            ' Reached only after the last row has been mapped, with the entries in the order they
            ' were read.
            Return List
        Catch ex As Exception
            ' A failure on any single row discards the whole list, including rows already mapped,
            ' and is passed on to the caller.
            Throw
        End Try


    End Function

    ''' <summary>
    ''' This method inserts one new price sheet and writes its new id into value.IdTarifsBaseItem.
    ''' It returns the affected-row count, normally 1. A
    ''' MySqlException is rethrown as a plain Exception carrying only the message, so callers cannot
    ''' catch it by its MySQL type.
    ''' </summary>
    Public Shared Function InsertTarifBase(value As TarifsBaseItem) As Integer

        ' The INSERT names no columns, so its 73 placeholders bind to the table's columns by
        ' position. The table must have exactly 73 columns, in the order the placeholders are
        ' written, or the statement fails or stores values in other columns. The parameter names
        ' only match values to placeholders; they do not choose the column.
        Sql = "INSERT INTO `tarif_base_item` VALUES " _
            & "(@ID_TARIF_BASE,@ID_ITEM, @TARIF_DEMI_H_A,@TARIF_1H_A,@TARIF_DEMI_J_A,@TARIF_1J_A,@TARIF_TTC_1J_A,@TARIF_2J_A,@TARIF_3J_A,@TARIF_4J_A,@TARIF_5J_A,@TARIF_WE_A, @TARIF_SEMAINE_A,@TARIF_MOIS_A,@TARIF_TRIMESTRE_A,@TARIF_ANNEE_A, @TARIF_DEMI_H_B,@TARIF_1H_B,@TARIF_DEMI_J_B,@TARIF_1J_B,@TARIF_TTC_1J_B,@TARIF_2J_B,@TARIF_3J_B,@TARIF_4J_B,@TARIF_5J_B,@TARIF_WE_B, @TARIF_SEMAINE_B,@TARIF_MOIS_B,@TARIF_TRIMESTRE_B,@TARIF_ANNEE_B, @TARIF_DEMI_H_C,@TARIF_1H_C,@TARIF_DEMI_J_C,@TARIF_1J_C,@TARIF_TTC_1J_C,@TARIF_2J_C,@TARIF_3J_C,@TARIF_4J_C,@TARIF_5J_C,@TARIF_WE_C, @TARIF_MOIS_C,@TARIF_TRIMESTRE_C,@TARIF_ANNEE_C, @TARIF_SEMAINE_C,@LLD_LOYER_1,@LLD_LOYER_SUIVANT,@LLD_NB_LOYER,@LLD_OPTION_ACHAT, @TARIF_ASSUR_J1,@TARIF_ASSUR_JSUIVANT,@TARIF_ASSUR_TTC_J1,@TARIF_ASSUR_TTC_JSUIVANT, @TARIF_REPAS_MATIN,@TARIF_REPAS_MIDI,@TARIF_REPAS_SOIR,@TARIF_HONORAIRE_AGENCE,@TARIF_NETTOYAGE,@TARIF_ASSURANCE, @TARIF_TAXE_SEJOUR,@TARIF_ADULT_SUPP,@TARIF_ENFANT_SUPP,@TARIF_DRAP,@TARIF_LINGE,@TARIF_VAISSELLE,@TARIF_ANIMAL, @TARIF_FEMME_MENAGE,@TARIF_INTERNET,@TARIF_CHAUFFAGE,@TARIF_ELEC,@TARIF_ORDI,@TARIF_GAZ,@TARIF_EAU,@TARIF_WIFI )"
        Try

            ' The connection is opened before the parameters are bound. If reading a property of
            ' value throws, for example when value is Nothing, Finally still closes the connection
            ' and the exception reaches the caller without being rewrapped.
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' ID_TARIF_BASE is sent with no value, so the database assigns the key. The key of the
            ' new row is written back into value.IdTarifsBaseItem; the return value is only the
            ' affected-row count.
            cmd.Parameters.AddWithValue("@ID_TARIF_BASE", Nothing)
            cmd.Parameters("@ID_TARIF_BASE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input


            ' From here each property is bound under the placeholder name used in the SQL, and
            ' AddWithValue takes the MySQL type from the .NET type of the property. The order of
            ' these Add calls does not matter, because placeholders are matched by name.
            cmd.Parameters.AddWithValue("@TARIF_DEMI_H_A", value.Tarif_DemiH_A)
            cmd.Parameters("@TARIF_DEMI_H_A").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_1H_A", value.Tarif_1H_A)
            cmd.Parameters("@TARIF_1H_A").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_DEMI_J_A", value.Tarif_DemiJ_A)
            cmd.Parameters("@TARIF_DEMI_J_A").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_1J_A", value.Tarif_1J_A)
            cmd.Parameters("@TARIF_1J_A").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_TTC_1J_A", value.Tarif_TTC_1J_A)
            cmd.Parameters("@TARIF_TTC_1J_A").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_2J_A", value.Tarif_2J_A)
            cmd.Parameters("@TARIF_2J_A").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_3J_A", value.Tarif_3J_A)
            cmd.Parameters("@TARIF_3J_A").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_4J_A", value.Tarif_4J_A)
            cmd.Parameters("@TARIF_4J_A").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_5J_A", value.Tarif_5J_A)
            cmd.Parameters("@TARIF_5J_A").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_WE_A", value.Tarif_Weekend_A)
            cmd.Parameters("@TARIF_WE_A").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_SEMAINE_A", value.Tarif_Semaine_A)
            cmd.Parameters("@TARIF_SEMAINE_A").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_MOIS_A", value.Tarif_Mois_A)
            cmd.Parameters("@TARIF_MOIS_A").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_TRIMESTRE_A", value.Tarif_Trimestre_A)
            cmd.Parameters("@TARIF_TRIMESTRE_A").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_ANNEE_A", value.Tarif_Annee_A)
            cmd.Parameters("@TARIF_ANNEE_A").Direction = ParameterDirection.Input

            ' Nothing on the write side turns 0 back into NULL: a property at 0, including one
            ' that was read from a NULL column, is stored as 0.
            cmd.Parameters.AddWithValue("@TARIF_DEMI_H_B", value.Tarif_DemiH_B)
            cmd.Parameters("@TARIF_DEMI_H_B").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_1H_B", value.Tarif_1H_B)
            cmd.Parameters("@TARIF_1H_B").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_DEMI_J_B", value.Tarif_DemiJ_B)
            cmd.Parameters("@TARIF_DEMI_J_B").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_1J_B", value.Tarif_1J_B)
            cmd.Parameters("@TARIF_1J_B").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_TTC_1J_B", value.Tarif_TTC_1J_B)
            cmd.Parameters("@TARIF_TTC_1J_B").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_2J_B", value.Tarif_2J_B)
            cmd.Parameters("@TARIF_2J_B").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_3J_B", value.Tarif_3J_B)
            cmd.Parameters("@TARIF_3J_B").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_4J_B", value.Tarif_4J_B)
            cmd.Parameters("@TARIF_4J_B").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_5J_B", value.Tarif_5J_B)
            cmd.Parameters("@TARIF_5J_B").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_WE_B", value.Tarif_Weekend_B)
            cmd.Parameters("@TARIF_WE_B").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_SEMAINE_B", value.Tarif_Semaine_B)
            cmd.Parameters("@TARIF_SEMAINE_B").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_MOIS_B", value.Tarif_Mois_B)
            cmd.Parameters("@TARIF_MOIS_B").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_TRIMESTRE_B", value.Tarif_Trimestre_B)
            cmd.Parameters("@TARIF_TRIMESTRE_B").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_ANNEE_B", value.Tarif_Annee_B)
            cmd.Parameters("@TARIF_ANNEE_B").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_DEMI_H_C", value.Tarif_DemiH_C)
            cmd.Parameters("@TARIF_DEMI_H_C").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_1H_C", value.Tarif_1H_C)
            cmd.Parameters("@TARIF_1H_C").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_DEMI_J_C", value.Tarif_DemiJ_C)
            cmd.Parameters("@TARIF_DEMI_J_C").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_1J_C", value.Tarif_1J_C)
            cmd.Parameters("@TARIF_1J_C").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_TTC_1J_C", value.Tarif_TTC_1J_C)
            cmd.Parameters("@TARIF_TTC_1J_C").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_2J_C", value.Tarif_2J_C)
            cmd.Parameters("@TARIF_2J_C").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_3J_C", value.Tarif_3J_C)
            cmd.Parameters("@TARIF_3J_C").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_4J_C", value.Tarif_4J_C)
            cmd.Parameters("@TARIF_4J_C").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_5J_C", value.Tarif_5J_C)
            cmd.Parameters("@TARIF_5J_C").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_WE_C", value.Tarif_Weekend_C)
            cmd.Parameters("@TARIF_WE_C").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_SEMAINE_C", value.Tarif_Semaine_C)
            cmd.Parameters("@TARIF_SEMAINE_C").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_MOIS_C", value.Tarif_Mois_C)
            cmd.Parameters("@TARIF_MOIS_C").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_TRIMESTRE_C", value.Tarif_Trimestre_C)
            cmd.Parameters("@TARIF_TRIMESTRE_C").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_ANNEE_C", value.Tarif_Annee_C)
            cmd.Parameters("@TARIF_ANNEE_C").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LLD_LOYER_1", value.LLD_1erLoyer)
            cmd.Parameters("@LLD_LOYER_1").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LLD_LOYER_SUIVANT", value.LLD_LoyerSuivant)
            cmd.Parameters("@LLD_LOYER_SUIVANT").Direction = ParameterDirection.Input

            ' Keep this count within -32768 to 32767. Both mappers read it back through
            ' Convert.ToInt16, so a larger stored count makes every later read that includes this
            ' row throw OverflowException.
            cmd.Parameters.AddWithValue("@LLD_NB_LOYER", value.LLD_NbLoyer)
            cmd.Parameters("@LLD_NB_LOYER").Direction = ParameterDirection.Input


            cmd.Parameters.AddWithValue("@LLD_OPTION_ACHAT", value.LLD_OptionAchat)
            cmd.Parameters("@LLD_OPTION_ACHAT").Direction = ParameterDirection.Input

            ' The four assurance properties are bound to the TARIF_ASSUR_ placeholders, reversing
            ' the renaming the mappers do from J1 to 1erJour and from JSUIVANT to JourSuivant.
            cmd.Parameters.AddWithValue("@TARIF_ASSUR_J1", value.Assurance_1erJour)
            cmd.Parameters("@TARIF_ASSUR_J1").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_ASSUR_JSUIVANT", value.Assurance_JourSuivant)
            cmd.Parameters("@TARIF_ASSUR_JSUIVANT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_ASSUR_TTC_J1", value.AssuranceTTC_1erJour)
            cmd.Parameters("@TARIF_ASSUR_TTC_J1").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_ASSUR_TTC_JSUIVANT", value.AssuranceTTC_JourSuivant)
            cmd.Parameters("@TARIF_ASSUR_TTC_JSUIVANT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_REPAS_MATIN", value.TarifRepasMatin)
            cmd.Parameters("@TARIF_REPAS_MATIN").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_REPAS_MIDI", value.TarifRepasMidi)
            cmd.Parameters("@TARIF_REPAS_MIDI").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_REPAS_SOIR", value.TarifRepasSoir)
            cmd.Parameters("@TARIF_REPAS_SOIR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_HONORAIRE_AGENCE", value.TarifHonoraireAgence)
            cmd.Parameters("@TARIF_HONORAIRE_AGENCE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_NETTOYAGE", value.TarifNettoyageFinSejour)
            cmd.Parameters("@TARIF_NETTOYAGE").Direction = ParameterDirection.Input
            ' PourcentageAssurance goes back into TARIF_ASSURANCE without scaling, matching the
            ' read side.
            cmd.Parameters.AddWithValue("@TARIF_ASSURANCE", value.PourcentageAssurance)
            cmd.Parameters("@TARIF_ASSURANCE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_TAXE_SEJOUR", value.TarifTaxeSejour)
            cmd.Parameters("@TARIF_TAXE_SEJOUR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_ADULT_SUPP", value.TarifAdultSupp)
            cmd.Parameters("@TARIF_ADULT_SUPP").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_ENFANT_SUPP", value.TarifEnfantSupp)
            cmd.Parameters("@TARIF_ENFANT_SUPP").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_DRAP", value.TarifFournitureDrap)
            cmd.Parameters("@TARIF_DRAP").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_LINGE", value.TarifFournitureLinge)
            cmd.Parameters("@TARIF_LINGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_VAISSELLE", value.TarifFournitureVaisselle)
            cmd.Parameters("@TARIF_VAISSELLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_ANIMAL", value.TarifAnimal)
            cmd.Parameters("@TARIF_ANIMAL").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_FEMME_MENAGE", value.TarifFemmeMenage)
            cmd.Parameters("@TARIF_FEMME_MENAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_INTERNET", value.TarifInternet)
            cmd.Parameters("@TARIF_INTERNET").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_CHAUFFAGE", value.TarifChauffage)
            cmd.Parameters("@TARIF_CHAUFFAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_ELEC", value.TarifElec)
            cmd.Parameters("@TARIF_ELEC").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_ORDI", value.TarifOrdinateur)
            cmd.Parameters("@TARIF_ORDI").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_GAZ", value.TarifGaz)
            cmd.Parameters("@TARIF_GAZ").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_EAU", value.TarifEau)
            cmd.Parameters("@TARIF_EAU").Direction = ParameterDirection.Input
            ' TARIF_WIFI is the last placeholder. A new column has to be added to the VALUES list
            ' at its position in the table and bound here, or the column count no longer matches.
            cmd.Parameters.AddWithValue("@TARIF_WIFI", value.TarifWifi)
            cmd.Parameters("@TARIF_WIFI").Direction = ParameterDirection.Input


            ' ExecuteNonQuery returns the affected-row count. A rejected row, such as a duplicate
            ' key or a column-count mismatch, raises a MySqlException instead, which the Catch
            ' below rewraps.
            Dim nbRows As Integer = cmd.ExecuteNonQuery()
            ' The new id is the one the database assigned to this command's insert.
            value.IdTarifsBaseItem = CInt(cmd.LastInsertedId)
            ' value is changed only after a successful insert. When the insert throws,
            ' IdTarifsBaseItem keeps whatever the caller put there.
            Return nbRows

        Catch ex As MySqlException
            ' Only the Message is kept here, while UpdateTarifBase and DeleteTarifBase pass
            ' ex.ToString. In all three no InnerException is attached.
            Throw New Exception("Error request inserting tarifBaseItem2018 to Database: " + ex.Message)
        Finally
            ' The connection closes after the new id has been read from the command.
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Overwrites the row whose ID_TARIF_BASE equals value.IdTarifsBaseItem with every property of
    ''' value, ID_ITEM included. A caller should start from an object loaded through one of the read
    ''' methods, since any property it never set replaces the stored value with its default. Returns
    ''' the count from ExecuteNonQuery; 0 means no row has that id, and that raises no error.
    ''' </summary>
    Public Shared Function UpdateTarifBase(value As TarifsBaseItem) As Integer

        ' Each SET assignment names its column, so, unlike the INSERT, the order of the
        ' assignments carries no meaning. A column added to the table keeps its stored value until
        ' an assignment for it is added here.
        Sql = "UPDATE `tarif_base_item` SET `ID_ITEM` = @ID_ITEM," _
            & "`TARIF_DEMI_H_A` = @TARIF_DEMI_H_A," _
            & "`TARIF_1H_A` = @TARIF_1H_A," _
            & "`TARIF_DEMI_J_A` = @TARIF_DEMI_J_A," _
            & "`TARIF_1J_A` = @TARIF_1J_A," _
            & "`TARIF_TTC_1J_A` = @TARIF_TTC_1J_A," _
            & "`TARIF_2J_A` = @TARIF_2J_A," _
            & "`TARIF_3J_A` = @TARIF_3J_A," _
            & "`TARIF_4J_A` = @TARIF_4J_A," _
            & "`TARIF_5J_A` = @TARIF_5J_A," _
            & "`TARIF_WE_A` = @TARIF_WE_A," _
            & "`TARIF_SEMAINE_A` = @TARIF_SEMAINE_A," _
            & "`TARIF_MOIS_A` = @TARIF_MOIS_A," _
            & "`TARIF_TRIMESTRE_A` = @TARIF_TRIMESTRE_A," _
            & "`TARIF_ANNEE_A` = @TARIF_ANNEE_A," _
            & "`TARIF_DEMI_H_B` = @TARIF_DEMI_H_B," _
            & "`TARIF_1H_B` = @TARIF_1H_B," _
            & "`TARIF_DEMI_J_B` = @TARIF_DEMI_J_B," _
            & "`TARIF_1J_B` = @TARIF_1J_B," _
            & "`TARIF_TTC_1J_B` = @TARIF_TTC_1J_B," _
            & "`TARIF_2J_B` = @TARIF_2J_B," _
            & "`TARIF_3J_B` = @TARIF_3J_B," _
            & "`TARIF_4J_B` = @TARIF_4J_B," _
            & "`TARIF_5J_B` = @TARIF_5J_B," _
            & "`TARIF_WE_B` = @TARIF_WE_B," _
            & "`TARIF_SEMAINE_B` = @TARIF_SEMAINE_B," _
            & "`TARIF_MOIS_B` = @TARIF_MOIS_B," _
            & "`TARIF_TRIMESTRE_B` = @TARIF_TRIMESTRE_B," _
            & "`TARIF_ANNEE_B` = @TARIF_ANNEE_B," _
            & "`TARIF_DEMI_H_C` = @TARIF_DEMI_H_C," _
            & "`TARIF_1H_C` = @TARIF_1H_C," _
            & "`TARIF_DEMI_J_C` = @TARIF_DEMI_J_C," _
            & "`TARIF_1J_C` = @TARIF_1J_C," _
            & "`TARIF_TTC_1J_C` = @TARIF_TTC_1J_C," _
            & "`TARIF_2J_C` = @TARIF_2J_C," _
            & "`TARIF_3J_C` = @TARIF_3J_C," _
            & "`TARIF_4J_C` = @TARIF_4J_C," _
            & "`TARIF_5J_C` = @TARIF_5J_C," _
            & "`TARIF_SEMAINE_C` = @TARIF_SEMAINE_C," _
            & "`TARIF_WE_C` = @TARIF_WE_C," _
            & "`TARIF_MOIS_C` = @TARIF_MOIS_C," _
            & "`TARIF_TRIMESTRE_C` = @TARIF_TRIMESTRE_C," _
            & "`TARIF_ANNEE_C` = @TARIF_ANNEE_C," _
            & "`LLD_LOYER_1`= @LLD_LOYER_1," _
            & "`LLD_LOYER_SUIVANT`= @LLD_LOYER_SUIVANT," _
            & "`LLD_NB_LOYER`= @LLD_NB_LOYER," _
            & "`LLD_OPTION_ACHAT`= @LLD_OPTION_ACHAT," _
            & "`TARIF_ASSUR_J1`= @TARIF_ASSUR_J1," _
            & "`TARIF_ASSUR_JSUIVANT`= @TARIF_ASSUR_JSUIVANT," _
            & "`TARIF_ASSUR_TTC_J1`= @TARIF_ASSUR_TTC_J1," _
            & "`TARIF_ASSUR_TTC_JSUIVANT`= @TARIF_ASSUR_TTC_JSUIVANT," _
            & "`TARIF_REPAS_MATIN` = @TARIF_REPAS_MATIN," _
            & "`TARIF_REPAS_MIDI` = @TARIF_REPAS_MIDI," _
            & "`TARIF_REPAS_SOIR` = @TARIF_REPAS_SOIR," _
            & "`TARIF_HONORAIRE_AGENCE` = @TARIF_HONORAIRE_AGENCE," _
            & "`TARIF_NETTOYAGE` = @TARIF_NETTOYAGE," _
            & "`TARIF_ASSURANCE` = @TARIF_ASSURANCE," _
            & "`TARIF_TAXE_SEJOUR` = @TARIF_TAXE_SEJOUR," _
            & "`TARIF_ADULT_SUPP` = @TARIF_ADULT_SUPP," _
            & "`TARIF_ENFANT_SUPP` = @TARIF_ENFANT_SUPP," _
            & "`TARIF_DRAP` = @TARIF_DRAP," _
            & "`TARIF_LINGE` = @TARIF_LINGE," _
            & "`TARIF_VAISSELLE` = @TARIF_VAISSELLE," _
            & "`TARIF_ANIMAL` = @TARIF_ANIMAL," _
            & "`TARIF_FEMME_MENAGE` = @TARIF_FEMME_MENAGE," _
            & "`TARIF_FEMME_MENAGE` = @TARIF_FEMME_MENAGE," _
            & "`TARIF_INTERNET` = @TARIF_INTERNET," _
            & "`TARIF_CHAUFFAGE` = @TARIF_CHAUFFAGE," _
            & "`TARIF_ELEC` = @TARIF_ELEC," _
            & "`TARIF_ORDI` = @TARIF_ORDI," _
            & "`TARIF_GAZ` = @TARIF_GAZ," _
            & "`TARIF_EAU` = @TARIF_EAU," _
            & "`TARIF_WIFI` = @TARIF_WIFI " _
            & " WHERE `ID_TARIF_BASE` = @ID_TARIF_BASE"

        Try

            ' The same open, bind, execute and close sequence as the insert; the connection is
            ' held for this one statement only.
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' The key in WHERE comes from value.IdTarifsBaseItem. An object returned by
            ' GetTarifBaseItemByIdItem with no matching row never had this set, and updating it
            ' changes no row unless some row holds that id.
            cmd.Parameters.AddWithValue("@ID_TARIF_BASE", value.IdTarifsBaseItem)
            cmd.Parameters("@ID_TARIF_BASE").Direction = ParameterDirection.Input
            ' ID_ITEM is in the SET list, so an update can move the row to a different item.
            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_DEMI_H_A", value.Tarif_DemiH_A)
            cmd.Parameters("@TARIF_DEMI_H_A").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_1H_A", value.Tarif_1H_A)
            cmd.Parameters("@TARIF_1H_A").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_DEMI_J_A", value.Tarif_DemiJ_A)
            cmd.Parameters("@TARIF_DEMI_J_A").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_1J_A", value.Tarif_1J_A)
            cmd.Parameters("@TARIF_1J_A").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_TTC_1J_A", value.Tarif_TTC_1J_A)
            cmd.Parameters("@TARIF_TTC_1J_A").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_2J_A", value.Tarif_2J_A)
            cmd.Parameters("@TARIF_2J_A").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_3J_A", value.Tarif_3J_A)
            cmd.Parameters("@TARIF_3J_A").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_4J_A", value.Tarif_4J_A)
            cmd.Parameters("@TARIF_4J_A").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_5J_A", value.Tarif_5J_A)
            cmd.Parameters("@TARIF_5J_A").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_WE_A", value.Tarif_Weekend_A)
            cmd.Parameters("@TARIF_WE_A").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_SEMAINE_A", value.Tarif_Semaine_A)
            cmd.Parameters("@TARIF_SEMAINE_A").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_MOIS_A", value.Tarif_Mois_A)
            cmd.Parameters("@TARIF_MOIS_A").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_TRIMESTRE_A", value.Tarif_Trimestre_A)
            cmd.Parameters("@TARIF_TRIMESTRE_A").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_ANNEE_A", value.Tarif_Annee_A)
            cmd.Parameters("@TARIF_ANNEE_A").Direction = ParameterDirection.Input
            ' The B and C groups are bound in the order the mappers read them, but the order is
            ' free, because each value is matched to its placeholder by name.
            cmd.Parameters.AddWithValue("@TARIF_DEMI_H_B", value.Tarif_DemiH_B)
            cmd.Parameters("@TARIF_DEMI_H_B").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_1H_B", value.Tarif_1H_B)
            cmd.Parameters("@TARIF_1H_B").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_DEMI_J_B", value.Tarif_DemiJ_B)
            cmd.Parameters("@TARIF_DEMI_J_B").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_1J_B", value.Tarif_1J_B)
            cmd.Parameters("@TARIF_1J_B").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_TTC_1J_B", value.Tarif_TTC_1J_B)
            cmd.Parameters("@TARIF_TTC_1J_B").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_2J_B", value.Tarif_2J_B)
            cmd.Parameters("@TARIF_2J_B").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_3J_B", value.Tarif_3J_B)
            cmd.Parameters("@TARIF_3J_B").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_4J_B", value.Tarif_4J_B)
            cmd.Parameters("@TARIF_4J_B").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_5J_B", value.Tarif_5J_B)
            cmd.Parameters("@TARIF_5J_B").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_WE_B", value.Tarif_Weekend_B)
            cmd.Parameters("@TARIF_WE_B").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_SEMAINE_B", value.Tarif_Semaine_B)
            cmd.Parameters("@TARIF_SEMAINE_B").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_MOIS_B", value.Tarif_Mois_B)
            cmd.Parameters("@TARIF_MOIS_B").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_TRIMESTRE_B", value.Tarif_Trimestre_B)
            cmd.Parameters("@TARIF_TRIMESTRE_B").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_ANNEE_B", value.Tarif_Annee_B)
            cmd.Parameters("@TARIF_ANNEE_B").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_DEMI_H_C", value.Tarif_DemiH_C)
            cmd.Parameters("@TARIF_DEMI_H_C").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_1H_C", value.Tarif_1H_C)
            cmd.Parameters("@TARIF_1H_C").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_DEMI_J_C", value.Tarif_DemiJ_C)
            cmd.Parameters("@TARIF_DEMI_J_C").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_1J_C", value.Tarif_1J_C)
            cmd.Parameters("@TARIF_1J_C").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_TTC_1J_C", value.Tarif_TTC_1J_C)
            cmd.Parameters("@TARIF_TTC_1J_C").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_2J_C", value.Tarif_2J_C)
            cmd.Parameters("@TARIF_2J_C").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_3J_C", value.Tarif_3J_C)
            cmd.Parameters("@TARIF_3J_C").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_4J_C", value.Tarif_4J_C)
            cmd.Parameters("@TARIF_4J_C").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_5J_C", value.Tarif_5J_C)
            cmd.Parameters("@TARIF_5J_C").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_WE_C", value.Tarif_Weekend_C)
            cmd.Parameters("@TARIF_WE_C").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_SEMAINE_C", value.Tarif_Semaine_C)
            cmd.Parameters("@TARIF_SEMAINE_C").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_MOIS_C", value.Tarif_Mois_C)
            cmd.Parameters("@TARIF_MOIS_C").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_TRIMESTRE_C", value.Tarif_Trimestre_C)
            cmd.Parameters("@TARIF_TRIMESTRE_C").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_ANNEE_C", value.Tarif_Annee_C)
            cmd.Parameters("@TARIF_ANNEE_C").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LLD_LOYER_1", value.LLD_1erLoyer)
            cmd.Parameters("@LLD_LOYER_1").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LLD_LOYER_SUIVANT", value.LLD_LoyerSuivant)
            cmd.Parameters("@LLD_LOYER_SUIVANT").Direction = ParameterDirection.Input

            ' The same range rule for the lease count as in the insert: a value outside the Int16
            ' range is stored, but later reads of the row fail.
            cmd.Parameters.AddWithValue("@LLD_NB_LOYER", value.LLD_NbLoyer)
            cmd.Parameters("@LLD_NB_LOYER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LLD_OPTION_ACHAT", value.LLD_OptionAchat)
            cmd.Parameters("@LLD_OPTION_ACHAT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_ASSUR_J1", value.Assurance_1erJour)
            cmd.Parameters("@TARIF_ASSUR_J1").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_ASSUR_JSUIVANT", value.Assurance_JourSuivant)
            cmd.Parameters("@TARIF_ASSUR_JSUIVANT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_ASSUR_TTC_J1", value.AssuranceTTC_1erJour)
            cmd.Parameters("@TARIF_ASSUR_TTC_J1").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_ASSUR_TTC_JSUIVANT", value.AssuranceTTC_JourSuivant)
            cmd.Parameters("@TARIF_ASSUR_TTC_JSUIVANT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_REPAS_MATIN", value.TarifRepasMatin)
            cmd.Parameters("@TARIF_REPAS_MATIN").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_REPAS_MIDI", value.TarifRepasMidi)
            cmd.Parameters("@TARIF_REPAS_MIDI").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_REPAS_SOIR", value.TarifRepasSoir)
            cmd.Parameters("@TARIF_REPAS_SOIR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_HONORAIRE_AGENCE", value.TarifHonoraireAgence)
            cmd.Parameters("@TARIF_HONORAIRE_AGENCE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_NETTOYAGE", value.TarifNettoyageFinSejour)
            cmd.Parameters("@TARIF_NETTOYAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_ASSURANCE", value.PourcentageAssurance)
            cmd.Parameters("@TARIF_ASSURANCE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_TAXE_SEJOUR", value.TarifTaxeSejour)
            cmd.Parameters("@TARIF_TAXE_SEJOUR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_ADULT_SUPP", value.TarifAdultSupp)
            cmd.Parameters("@TARIF_ADULT_SUPP").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_ENFANT_SUPP", value.TarifEnfantSupp)
            cmd.Parameters("@TARIF_ENFANT_SUPP").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_DRAP", value.TarifFournitureDrap)
            cmd.Parameters("@TARIF_DRAP").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_LINGE", value.TarifFournitureLinge)
            cmd.Parameters("@TARIF_LINGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_VAISSELLE", value.TarifFournitureVaisselle)
            cmd.Parameters("@TARIF_VAISSELLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_ANIMAL", value.TarifAnimal)
            cmd.Parameters("@TARIF_ANIMAL").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_FEMME_MENAGE", value.TarifFemmeMenage)
            cmd.Parameters("@TARIF_FEMME_MENAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_INTERNET", value.TarifInternet)
            cmd.Parameters("@TARIF_INTERNET").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_CHAUFFAGE", value.TarifChauffage)
            cmd.Parameters("@TARIF_CHAUFFAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_ELEC", value.TarifElec)
            cmd.Parameters("@TARIF_ELEC").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_ORDI", value.TarifOrdinateur)
            cmd.Parameters("@TARIF_ORDI").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_GAZ", value.TarifGaz)
            cmd.Parameters("@TARIF_GAZ").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_EAU", value.TarifEau)
            cmd.Parameters("@TARIF_EAU").Direction = ParameterDirection.Input
            ' This is the last binding. Each @name in the SQL needs one Add here, and a
            ' placeholder with no bound parameter makes ExecuteNonQuery fail with a
            ' MySqlException.
            cmd.Parameters.AddWithValue("@TARIF_WIFI", value.TarifWifi)
            cmd.Parameters("@TARIF_WIFI").Direction = ParameterDirection.Input

            ' The count is returned from inside Try, and Finally then closes the connection.
            Return cmd.ExecuteNonQuery()

        Catch ex As MySqlException
            ' ex.ToString puts the exception type, message and stack trace into the new message,
            ' so this text is longer than the one from the list read, single read and insert
            ' errors. No InnerException is attached.
            Throw New Exception("Error request update to Database: " + ex.ToString)
        Finally
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Removes the row whose ID_TARIF_BASE equals value.IdTarifsBaseItem; no other property of
    ''' value is read. Returns the number of rows removed, which is 0 when no row has that id, and
    ''' that is not treated as an error. value itself is left unchanged, so after a successful call
    ''' it still carries the id of a row that no longer exists.
    ''' </summary>
    Public Shared Function DeleteTarifBase(value As TarifsBaseItem) As Integer

        ' The SQL text is kept in a local here rather than in the thread-static Sql used by the
        ' other methods. The connection and command still go through the thread-static conn and
        ' cmd.
        Dim sqlstr As String

        sqlstr = "DELETE FROM `tarif_base_item` WHERE `ID_TARIF_BASE` = @ID_TARIF_BASE "

        Try
            ' The connection is opened before the parameter is bound, so every failure after this
            ' point still reaches the Finally that closes it.
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sqlstr)
            ' value must not be Nothing. Reading IdTarifsBaseItem would then throw a
            ' NullReferenceException, which is not rewrapped.
            cmd.Parameters.AddWithValue("@ID_TARIF_BASE", value.IdTarifsBaseItem)
            cmd.Parameters("@ID_TARIF_BASE").Direction = ParameterDirection.Input
            Return cmd.ExecuteNonQuery()

        Catch ex As MySqlException
            ' As in UpdateTarifBase, ex.ToString is used, so the message carries the type and
            ' stack trace of the database error.
            Throw New Exception("Error request delete tarif base bien immo to Database: " + ex.ToString)
        Finally
            ' Closes the connection on success and on failure alike.
            FermeConnection(conn)
        End Try

    End Function

End Class
