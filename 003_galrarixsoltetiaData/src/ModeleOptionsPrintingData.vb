Imports galrarix.soltetia.CoreStd
Imports MySql.Data.MySqlClient

''' <summary>
''' Shared data access for print templates. A template is stored in two tables: a label row in
''' modele_options_printing and a settings row in options_printing, linked by ID_OPTIONS. Reads join
''' the two tables. Writes touch both, with each statement on its own connection.
''' </summary>
Public Class ModeleOptionsPrintingData
    ''' <summary>
    ''' The backquotes are part of the constant, so the name can go straight into SQL text.
    ''' modele_options_printing has one row per named template, with ID_MODELE, LIBELLE and
    ''' ID_OPTIONS.
    ''' </summary>
    Private Const m_NomTable1 As String = "`" & "modele_options_printing" & "`"
    ''' <summary>
    ''' options_printing holds all the print settings. Each template row points to one row here
    ''' through ID_OPTIONS.
    ''' </summary>
    Private Const m_NomTable2 As String = "`" & "options_printing" & "`"
    ''' <summary>
    ''' This field is shared by all methods called on one thread. Insert and Update build Sql and pass it to
    ''' CreateCommande before calling InsertModele or UpdateModele, which reassign it. Any new step
    ''' must also finish with Sql before calling another method of this class.
    ''' </summary>
    <System.ThreadStatic> Private Shared Sql As String
    ''' <summary>
    ''' This is a plain Shared field, not marked ThreadStatic. Its initializer runs once, when the
    ''' class is first used, and every thread sees the same InfoConnection instance.
    ''' </summary>
    Private Shared InfoConn As New InfoConnection
    ''' <summary>
    ''' ThreadStatic gives each thread its own connection slot. Every database method here assigns
    ''' this field at the start of its Try and passes it to FermeConnection in Finally. Insert,
    ''' Update and Delete each call a second method of this class that reassigns the field. That is
    ''' why each of them closes its own connection explicitly before that call; otherwise their
    ''' Finally would see only the inner method's connection.
    ''' </summary>
    <System.ThreadStatic> Private Shared conn As MySqlConnection
    ''' <summary>
    ''' This slot is also per thread, and the nested calls reassign it. For that reason Insert reads
    ''' LastInsertedId, and Update and Delete store their ExecuteNonQuery count in a local, before
    ''' calling InsertModele, UpdateModele or DeleteDetail. After those calls cmd refers to the
    ''' inner method's command.
    ''' </summary>
    <System.ThreadStatic> Private Shared cmd As MySqlCommand
    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand
    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet
    ''' <summary>
    ''' A per-thread reader slot used by the three read methods and by GetMaxIdModele. In each read
    ''' method the reader goes to a mapper and then to CloseDataReader, and only after that is the
    ''' connection closed in Finally.
    ''' </summary>
    <System.ThreadStatic> Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader

    '*************************** GET ALL ******************************
    Public Shared Function GetModeleOptionsPrintingList() As ModeleOptionsPrintingList
        ' Selects every column of both tables. The mappers read columns by name, so column order
        ' does not matter. The INNER JOIN leaves out any template whose options row no longer
        ' exists.
        Sql = "SELECT * FROM " & m_NomTable1
        ' The three read methods build this join text in the same way. A change to the join, such
        ' as another table or another join condition, has to be made in all three copies to keep
        ' them consistent.
        Sql = Sql & " INNER JOIN "
        Sql = Sql & m_NomTable2
        Sql = Sql & " ON "
        Sql = Sql & m_NomTable2
        Sql = Sql & ".`ID_OPTIONS`"
        Sql = Sql & " = "
        Sql = Sql & m_NomTable1
        Sql = Sql & ".`ID_OPTIONS`"
        ' Once built, the text is SELECT * FROM `modele_options_printing` INNER JOIN
        ' `options_printing` ON `options_printing`.`ID_OPTIONS` =
        ' `modele_options_printing`.`ID_OPTIONS`, followed by a space. The two lookups append
        ' their WHERE clause after that space. Here nothing is appended and there is no ORDER BY,
        ' so the list comes back in whatever order the server returns the rows.
        Sql = Sql & " "


        Try
            ' The connection is opened only after the SQL text is complete. This call sits inside
            ' the Try, so a MySqlException raised while connecting is wrapped by the handler
            ' below, the same way as one raised by the query.
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            ' The command carries no parameters, because the text built above is the whole query.
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            ' If this returns Nothing, the mapper's Nothing check produces an empty list instead
            ' of an error.
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            ' A mapping error does not throw. The list comes back as Nothing and is returned as
            ' is.
            Dim liste As ModeleOptionsPrintingList = CreateListObjModeleOptionsPrinting(dr)
            ' The reader is closed here, before Return, so it is finished before Finally closes
            ' the connection. If the query itself throws, this step is skipped and only the
            ' connection is closed.
            ModuleConnectManager.CloseDataReader(dr)
            ' Callers have to test for Nothing as well as for an empty list. Nothing means a row
            ' could not be mapped. An empty list means no template row found a matching options
            ' row.
            Return liste

        Catch myerror As MySqlException
            ' Only MySqlException is wrapped. Its type is lost and only its Message is kept.
            ' Exceptions of any other type pass through unchanged.
            Throw New Exception("Error getModeleOptionsPrintingList to Database: " & myerror.Message)
        Finally
            ' Runs on every path, including a failed query.
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    '*************************** GET BY ID MODELE ******************************
    Public Shared Function GetModeleOptionsPrintingByIdModele(_id As Int32) As ModeleOptionsPrinting
        ' This is the same join as the list query. The WHERE clause appended below narrows it to
        ' one template.
        Sql = "SELECT * FROM " & m_NomTable1
        Sql = Sql & " INNER JOIN "
        Sql = Sql & m_NomTable2
        Sql = Sql & " ON "
        Sql = Sql & m_NomTable2
        Sql = Sql & ".`ID_OPTIONS`"
        Sql = Sql & " = "
        Sql = Sql & m_NomTable1
        Sql = Sql & ".`ID_OPTIONS`"
        ' This trailing space and the leading space of " WHERE " leave two spaces in the text,
        ' which SQL ignores.
        Sql = Sql & " "


        ' ID_MODELE needs no table prefix. The options insert lists every column of
        ' options_printing, and ID_MODELE is not among them, so the name can only refer to the
        ' template table.
        Sql = Sql & " WHERE "
        ' The backquotes around the column name follow the quoting already built into the
        ' table-name constants.
        Sql = Sql & "`ID_MODELE`"
        Sql = Sql & " = "
        ' _id is an Int32, so the text appended here consists only of digits and possibly a minus
        ' sign.
        Sql = Sql & _id

        ' Worked text for _id = 7: the statement ends with WHERE `ID_MODELE` = 7. For _id = -3 it
        ' ends with WHERE `ID_MODELE` = -3. The number is part of the text itself, so no parameter
        ' is added to this command.
        Dim modele As ModeleOptionsPrinting
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            ' The reader may return no row, one row or several rows. The mapper decides which row
            ' ends up in the result.
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            ' May be a default object when nothing matched, or Nothing when mapping failed.
            modele = CreateSingleObjModeleOptionsPrinting(dr)
            ' This step runs whether the mapping filled the object or returned Nothing, because
            ' the mapper catches its own exceptions and does not throw out to here.
            ModuleConnectManager.CloseDataReader(dr)
            ' To know whether the id exists, a caller has to compare the returned IdModele with
            ' _id; testing for Nothing is not enough. That comparison only works when _id differs
            ' from the value a new ModeleOptionsPrinting starts with.
            Return modele
        Catch myerror As MySqlException
            ' Only the message of the MySqlException is kept. The caller gets a plain Exception,
            ' so a handler written for MySqlException will not catch it here.
            Throw New Exception("Error getModeleOptionsPrintingByIdModele to Database: " & myerror.Message)
        Finally
            ' Closes the connection whether the method returns or throws.
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    '*************************** GET BY Libelle Modele ******************************
    Public Shared Function GetModeleOptionsPrintingByLibelleModele(_libelle As String) As ModeleOptionsPrinting
        ' This is the third copy of the join. The filter below is on the label instead of the key.
        Sql = "SELECT * FROM " & m_NomTable1
        Sql = Sql & " INNER JOIN "
        Sql = Sql & m_NomTable2
        Sql = Sql & " ON "
        Sql = Sql & m_NomTable2
        Sql = Sql & ".`ID_OPTIONS`"
        Sql = Sql & " = "
        Sql = Sql & m_NomTable1
        Sql = Sql & ".`ID_OPTIONS`"
        Sql = Sql & " "


        ' LIBELLE is unambiguous for the same reason as ID_MODELE: options_printing has no such
        ' column.
        Sql = Sql & " WHERE "
        Sql = Sql & "`LIBELLE`"
        ' No wildcards are added, so the pattern matches the whole label unless the caller puts %
        ' or _ in _libelle. Those two characters act as wildcards even when they are part of a
        ' real label.
        Sql = Sql & " LIKE @LIBELLE"

        ' The pattern is the same as in the id lookup. In execution, the only difference is the
        ' bound parameter.
        Dim modele As ModeleOptionsPrinting
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            ' The @LIBELLE placeholder is bound just below, after the command exists. The name
            ' passed to AddWithValue must be spelled exactly as in the text.
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            ' Nothing becomes an empty string, so the parameter is never NULL. An empty pattern
            ' matches only labels stored as empty strings.
            cmd.Parameters.AddWithValue("@LIBELLE", If(_libelle, String.Empty))

            ' LIKE follows the collation of the LIBELLE column. So whether "devis" finds "Devis"
            ' is decided by the table definition, not by this code.
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            ' The text has no ORDER BY, so when several labels match, the server's row order
            ' decides which one the mapper keeps. Neither Insert nor InsertModele checks for a
            ' label that is already in use. Unless the table forbids it, an exact label can
            ' therefore match more than one row.
            modele = CreateSingleObjModeleOptionsPrinting(dr)
            ModuleConnectManager.CloseDataReader(dr)
            Return modele
        Catch myerror As MySqlException
            Throw New Exception("Error getModeleOptionsPrintingByIdModele to Database: " & myerror.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function


    ''' <summary>
    ''' Turns every row of a reader over the joined tables into a template with its own
    ''' OptionsPrinting. The reader is not closed here; the caller closes it with CloseDataReader. A
    ''' Nothing reader gives an empty list.
    ''' </summary>
    Private Shared Function CreateListObjModeleOptionsPrinting(_dr As MySqlDataReader) As ModeleOptionsPrintingList
        Try
            Dim listeModeleOptionsPrinting As New ModeleOptionsPrintingList
            If _dr IsNot Nothing Then
                ' Each Read moves to the next joined row and returns False after the last one,
                ' which ends the loop. One template, with its own settings object, is built per
                ' row.
                While _dr.Read
                    ' A fresh template object is created per row, so no two items in the list
                    ' share state.
                    Dim objModeleOptionsPrinting As New ModeleOptionsPrinting
                    ' Each row gets a new OptionsPrinting because the assignments below write into
                    ' it. Reusing one instance would leave every item in the list with the last
                    ' row's settings.
                    objModeleOptionsPrinting.OptionsPrintingConfig = New OptionsPrinting
                    ' The key is read as Int16, the same type that Insert and GetMaxIdModele hand
                    ' back for it.
                    objModeleOptionsPrinting.IdModele = _dr.GetInt16("ID_MODELE")
                    ' Text columns may be NULL. DBNull becomes Nothing here, and Insert and Update
                    ' pass Nothing straight back as the parameter value.
                    If _dr("LIBELLE") IsNot DBNull.Value Then
                        ' GetString is reached only for a non-null value. Calling it on a NULL
                        ' would throw, and the whole list would come back as Nothing.
                        objModeleOptionsPrinting.Libelle = _dr.GetString("LIBELLE")
                    Else
                        objModeleOptionsPrinting.Libelle = Nothing
                    End If
                    ' Both tables contain ID_OPTIONS. The join condition makes the two copies
                    ' equal, so reading the column by name gives the same value whichever copy the
                    ' reader returns.
                    objModeleOptionsPrinting.OptionsPrintingConfig.IdOption = _dr.GetInt32("ID_OPTIONS")
                    objModeleOptionsPrinting.OptionsPrintingConfig.ModeleDocument = _dr.GetInt16("TYPE_DOCUMENT")
                    ' The header height is read as Int16. Insert and Update write the same
                    ' HauteurEntete property back to this column.
                    objModeleOptionsPrinting.OptionsPrintingConfig.HauteurEntete = _dr.GetInt16("HAUTEUR_ENTETE")
                    ' DBNull.Value is one shared instance, so the IsNot reference test is enough
                    ' to detect NULL. The indexer returns the raw Object, which is why it is
                    ' checked before the typed GetString call. Every GetString call in both
                    ' mappers is guarded in this two-step way.
                    If _dr("CHEMIN_LOGO") IsNot DBNull.Value Then
                        objModeleOptionsPrinting.OptionsPrintingConfig.CheminLogo = _dr.GetString("CHEMIN_LOGO")
                    Else
                        objModeleOptionsPrinting.OptionsPrintingConfig.CheminLogo = Nothing
                    End If
                    ' The second path uses the same guarded read. A NULL gives Nothing, and Insert
                    ' or Update would then store it back as NULL.
                    If _dr("CHEMIN_CG") IsNot DBNull.Value Then
                        objModeleOptionsPrinting.OptionsPrintingConfig.CheminCG = _dr.GetString("CHEMIN_CG")
                    Else
                        objModeleOptionsPrinting.OptionsPrintingConfig.CheminCG = Nothing
                    End If

                    ' The flag columns are read without a DBNull test, so they must be NOT NULL. A
                    ' NULL in any of them makes the whole mapping return Nothing.
                    objModeleOptionsPrinting.OptionsPrintingConfig.ImprimerLogo = _dr.GetBoolean("IMP_LOGO")
                    ' Twelve print flags follow, one per block. The same twelve column names
                    ' appear in both mappers, in the INSERT placeholders with their parameters,
                    ' and in the UPDATE SET list with its parameters. Renaming one of these
                    ' columns means changing all of those places.
                    objModeleOptionsPrinting.OptionsPrintingConfig.ImprimerBlocInfoSociete = _dr.GetBoolean("IMP_INFO_SOC")
                    objModeleOptionsPrinting.OptionsPrintingConfig.ImprimerBlocDateEdition = _dr.GetBoolean("IMP_DATE_EDITION")
                    objModeleOptionsPrinting.OptionsPrintingConfig.ImprimerConditionGenerales = _dr.GetBoolean("IMP_CG")
                    objModeleOptionsPrinting.OptionsPrintingConfig.ImprimerBlocElementLouer = _dr.GetBoolean("IMP_BLOC_LOC")
                    objModeleOptionsPrinting.OptionsPrintingConfig.ImprimerBlocAccessoire = _dr.GetBoolean("IMP_BLOC_ACC")
                    objModeleOptionsPrinting.OptionsPrintingConfig.ImprimerBlocLivraison = _dr.GetBoolean("IMP_BLOC_LIVR")
                    objModeleOptionsPrinting.OptionsPrintingConfig.ImprimerBlocComplement = _dr.GetBoolean("IMP_BLOC_COMPL")
                    objModeleOptionsPrinting.OptionsPrintingConfig.ImprimerBlocSignatureClient = _dr.GetBoolean("IMP_BLOC_SIGN_CLI")
                    objModeleOptionsPrinting.OptionsPrintingConfig.ImprimerBlocSignatureSociete = _dr.GetBoolean("IMP_BLOC_SIGN_SOC")
                    objModeleOptionsPrinting.OptionsPrintingConfig.ImprimerBlocObservation = _dr.GetBoolean("IMP_BLOC_OBSERV")
                    objModeleOptionsPrinting.OptionsPrintingConfig.ImprimerBlocRemarque = _dr.GetBoolean("IMP_BLOC_REMARQUE")

                    ' The three page titles are independent of each other. Any of them may be NULL
                    ' without affecting the others.
                    If _dr("TITRE_PAGE1") IsNot DBNull.Value Then
                        objModeleOptionsPrinting.OptionsPrintingConfig.TitrePage1 = _dr.GetString("TITRE_PAGE1")
                    Else
                        objModeleOptionsPrinting.OptionsPrintingConfig.TitrePage1 = Nothing
                    End If
                    If _dr("TITRE_PAGE2") IsNot DBNull.Value Then
                        objModeleOptionsPrinting.OptionsPrintingConfig.TitrePage2 = _dr.GetString("TITRE_PAGE2")
                    Else
                        objModeleOptionsPrinting.OptionsPrintingConfig.TitrePage2 = Nothing
                    End If
                    If _dr("TITRE_PAGE3") IsNot DBNull.Value Then
                        objModeleOptionsPrinting.OptionsPrintingConfig.TitrePage3 = _dr.GetString("TITRE_PAGE3")
                    Else
                        objModeleOptionsPrinting.OptionsPrintingConfig.TitrePage3 = Nothing
                    End If
                    ' The mapper reads these two flags side by side. In the INSERT they sit at
                    ' positions 70 and 21. The mappers look columns up by name, so the place of a
                    ' read in this code carries no meaning.
                    objModeleOptionsPrinting.OptionsPrintingConfig.MettreNumContratDansTitre = _dr.GetBoolean("NUM_EVT_IN_TITRE")
                    objModeleOptionsPrinting.OptionsPrintingConfig.ImprimerRectoVerso = _dr.GetBoolean("RECTO_VERSO")

                    ' Seven billing flags follow, one for each FACTURER_ column, each mapped to
                    ' its own Boolean property.
                    objModeleOptionsPrinting.OptionsPrintingConfig.LundiEstAFacturer = _dr.GetBoolean("FACTURER_LUNDI")
                    objModeleOptionsPrinting.OptionsPrintingConfig.MardiEstAFacturer = _dr.GetBoolean("FACTURER_MARDI")
                    objModeleOptionsPrinting.OptionsPrintingConfig.MercrediEstAFacturer = _dr.GetBoolean("FACTURER_MERCREDI")
                    objModeleOptionsPrinting.OptionsPrintingConfig.JeudiEstAFacturer = _dr.GetBoolean("FACTURER_JEUDI")
                    objModeleOptionsPrinting.OptionsPrintingConfig.VendrediEstAFacturer = _dr.GetBoolean("FACTURER_VENDREDI")
                    objModeleOptionsPrinting.OptionsPrintingConfig.SamediEstAFacturer = _dr.GetBoolean("FACTURER_SAMEDI")
                    objModeleOptionsPrinting.OptionsPrintingConfig.DimancheEstAFacturer = _dr.GetBoolean("FACTURER_DIMANCHE")
                    ' The two billing hours are also read without a DBNull test. A NULL in either
                    ' one ends the mapping with Nothing.
                    objModeleOptionsPrinting.OptionsPrintingConfig.HeureDebutFacturationJour = _dr.GetDateTime("HEURE_DEBUT_FACT")
                    ' Like the start hour, this is read with GetDateTime. Insert and Update write
                    ' back the DateTime held in the two hour properties.
                    objModeleOptionsPrinting.OptionsPrintingConfig.HeureFinFacturationJour = _dr.GetDateTime("HEURE_FIN_FACT")

                    ' The B_LOC_ group starts here. It has one block title, twelve column titles,
                    ' two headers named after the column pairs 3-4 and 5-6, and twelve display
                    ' flags.
                    If _dr("B_LOC_TITRE_BLOC") IsNot DBNull.Value Then
                        objModeleOptionsPrinting.OptionsPrintingConfig.TitreBlocElementLouer = _dr.GetString("B_LOC_TITRE_BLOC")
                    Else
                        objModeleOptionsPrinting.OptionsPrintingConfig.TitreBlocElementLouer = Nothing
                    End If

                    ' Column titles 1 to 12 are read one by one, so a NULL in one of them leaves
                    ' the others intact.
                    If _dr("B_LOC_TITRE_COL1") IsNot DBNull.Value Then
                        objModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol1 = _dr.GetString("B_LOC_TITRE_COL1")
                    Else
                        objModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol1 = Nothing
                    End If

                    If _dr("B_LOC_TITRE_COL2") IsNot DBNull.Value Then
                        objModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol2 = _dr.GetString("B_LOC_TITRE_COL2")
                    Else
                        objModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol2 = Nothing
                    End If

                    If _dr("B_LOC_TITRE_COL3") IsNot DBNull.Value Then
                        objModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol3 = _dr.GetString("B_LOC_TITRE_COL3")
                    Else
                        objModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol3 = Nothing
                    End If

                    If _dr("B_LOC_TITRE_COL4") IsNot DBNull.Value Then
                        objModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol4 = _dr.GetString("B_LOC_TITRE_COL4")
                    Else
                        objModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol4 = Nothing
                    End If

                    If _dr("B_LOC_TITRE_COL5") IsNot DBNull.Value Then
                        objModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol5 = _dr.GetString("B_LOC_TITRE_COL5")
                    Else
                        objModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol5 = Nothing
                    End If

                    If _dr("B_LOC_TITRE_COL6") IsNot DBNull.Value Then
                        objModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol6 = _dr.GetString("B_LOC_TITRE_COL6")
                    Else
                        objModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol6 = Nothing
                    End If

                    If _dr("B_LOC_TITRE_COL7") IsNot DBNull.Value Then
                        objModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol7 = _dr.GetString("B_LOC_TITRE_COL7")
                    Else
                        objModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol7 = Nothing
                    End If

                    If _dr("B_LOC_TITRE_COL8") IsNot DBNull.Value Then
                        objModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol8 = _dr.GetString("B_LOC_TITRE_COL8")
                    Else
                        objModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol8 = Nothing
                    End If

                    If _dr("B_LOC_TITRE_COL9") IsNot DBNull.Value Then
                        objModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol9 = _dr.GetString("B_LOC_TITRE_COL9")
                    Else
                        objModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol9 = Nothing
                    End If

                    If _dr("B_LOC_TITRE_COL10") IsNot DBNull.Value Then
                        objModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol10 = _dr.GetString("B_LOC_TITRE_COL10")
                    Else
                        objModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol10 = Nothing
                    End If

                    If _dr("B_LOC_TITRE_COL11") IsNot DBNull.Value Then
                        objModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol11 = _dr.GetString("B_LOC_TITRE_COL11")
                    Else
                        objModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol11 = Nothing
                    End If

                    If _dr("B_LOC_TITRE_COL12") IsNot DBNull.Value Then
                        objModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol12 = _dr.GetString("B_LOC_TITRE_COL12")
                    Else
                        objModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol12 = Nothing
                    End If

                    ' This header is named after columns 3 and 4. The next one is named after
                    ' columns 5 and 6.
                    If _dr("B_LOC_ENTETE_COL3_COL4") IsNot DBNull.Value Then
                        objModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerSurTitreCol3et4 = _dr.GetString("B_LOC_ENTETE_COL3_COL4")
                    Else
                        objModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerSurTitreCol3et4 = Nothing
                    End If

                    If _dr("B_LOC_ENTETE_COL5_COL6") IsNot DBNull.Value Then
                        objModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerSurTitreCol5et6 = _dr.GetString("B_LOC_ENTETE_COL5_COL6")
                    Else
                        objModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerSurTitreCol5et6 = Nothing
                    End If

                    ' Twelve display flags are numbered like the twelve column titles above, so
                    ' AfficherElementLouerColN is the flag that sits next to
                    ' ElementLouerTitreColN.
                    objModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol1 = _dr.GetBoolean("B_LOC_AFFICH_COL1")
                    objModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol2 = _dr.GetBoolean("B_LOC_AFFICH_COL2")
                    objModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol3 = _dr.GetBoolean("B_LOC_AFFICH_COL3")
                    objModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol4 = _dr.GetBoolean("B_LOC_AFFICH_COL4")
                    objModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol5 = _dr.GetBoolean("B_LOC_AFFICH_COL5")
                    objModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol6 = _dr.GetBoolean("B_LOC_AFFICH_COL6")
                    objModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol7 = _dr.GetBoolean("B_LOC_AFFICH_COL7")
                    objModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol8 = _dr.GetBoolean("B_LOC_AFFICH_COL8")
                    objModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol9 = _dr.GetBoolean("B_LOC_AFFICH_COL9")
                    objModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol10 = _dr.GetBoolean("B_LOC_AFFICH_COL10")
                    objModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol11 = _dr.GetBoolean("B_LOC_AFFICH_COL11")
                    objModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol12 = _dr.GetBoolean("B_LOC_AFFICH_COL12")

                    ' The B_OBS_ group has a title, two column subtitles, four cells (L2C1, L2C2,
                    ' L3C1, L3C2), four signature titles and one signature subtitle. All of them
                    ' are guarded against NULL.
                    If _dr("B_OBS_TITRE") IsNot DBNull.Value Then
                        objModeleOptionsPrinting.OptionsPrintingConfig.TitreBlocObservation = _dr.GetString("B_OBS_TITRE")
                    Else
                        objModeleOptionsPrinting.OptionsPrintingConfig.TitreBlocObservation = Nothing
                    End If

                    If _dr("B_OBS_SSTITRE_COL1") IsNot DBNull.Value Then
                        objModeleOptionsPrinting.OptionsPrintingConfig.SousTitreBlocObservationCol1 = _dr.GetString("B_OBS_SSTITRE_COL1")
                    Else
                        objModeleOptionsPrinting.OptionsPrintingConfig.SousTitreBlocObservationCol1 = Nothing
                    End If

                    If _dr("B_OBS_SSTITRE_COL2") IsNot DBNull.Value Then
                        objModeleOptionsPrinting.OptionsPrintingConfig.SousTitreBlocObservationCol2 = _dr.GetString("B_OBS_SSTITRE_COL2")
                    Else
                        objModeleOptionsPrinting.OptionsPrintingConfig.SousTitreBlocObservationCol2 = Nothing
                    End If

                    ' The cells L2C1, L2C2, L3C1 and L3C2 are read in that order, and each one may
                    ' be NULL independently of the others.
                    If _dr("B_OBS_L2C1") IsNot DBNull.Value Then
                        objModeleOptionsPrinting.OptionsPrintingConfig.TextBlocObservationL2C1 = _dr.GetString("B_OBS_L2C1")
                    Else
                        objModeleOptionsPrinting.OptionsPrintingConfig.TextBlocObservationL2C1 = Nothing
                    End If

                    If _dr("B_OBS_L2C2") IsNot DBNull.Value Then
                        objModeleOptionsPrinting.OptionsPrintingConfig.TextBlocObservationL2C2 = _dr.GetString("B_OBS_L2C2")
                    Else
                        objModeleOptionsPrinting.OptionsPrintingConfig.TextBlocObservationL2C2 = Nothing
                    End If

                    If _dr("B_OBS_L3C1") IsNot DBNull.Value Then
                        objModeleOptionsPrinting.OptionsPrintingConfig.TextBlocObservationL3C1 = _dr.GetString("B_OBS_L3C1")
                    Else
                        objModeleOptionsPrinting.OptionsPrintingConfig.TextBlocObservationL3C1 = Nothing
                    End If

                    If _dr("B_OBS_L3C2") IsNot DBNull.Value Then
                        objModeleOptionsPrinting.OptionsPrintingConfig.TextBlocObservationL3C2 = _dr.GetString("B_OBS_L3C2")
                    Else
                        objModeleOptionsPrinting.OptionsPrintingConfig.TextBlocObservationL3C2 = Nothing
                    End If

                    ' There are four signature titles, B_OBS_SIGN1 to B_OBS_SIGN4. Each is
                    ' optional and is read on its own.
                    If _dr("B_OBS_SIGN1") IsNot DBNull.Value Then
                        objModeleOptionsPrinting.OptionsPrintingConfig.BlocObservationTitreSignature1 = _dr.GetString("B_OBS_SIGN1")
                    Else
                        objModeleOptionsPrinting.OptionsPrintingConfig.BlocObservationTitreSignature1 = Nothing
                    End If

                    If _dr("B_OBS_SIGN2") IsNot DBNull.Value Then
                        objModeleOptionsPrinting.OptionsPrintingConfig.BlocObservationTitreSignature2 = _dr.GetString("B_OBS_SIGN2")
                    Else
                        objModeleOptionsPrinting.OptionsPrintingConfig.BlocObservationTitreSignature2 = Nothing
                    End If

                    If _dr("B_OBS_SIGN3") IsNot DBNull.Value Then
                        objModeleOptionsPrinting.OptionsPrintingConfig.BlocObservationTitreSignature3 = _dr.GetString("B_OBS_SIGN3")
                    Else
                        objModeleOptionsPrinting.OptionsPrintingConfig.BlocObservationTitreSignature3 = Nothing
                    End If

                    If _dr("B_OBS_SIGN4") IsNot DBNull.Value Then
                        objModeleOptionsPrinting.OptionsPrintingConfig.BlocObservationTitreSignature4 = _dr.GetString("B_OBS_SIGN4")
                    Else
                        objModeleOptionsPrinting.OptionsPrintingConfig.BlocObservationTitreSignature4 = Nothing
                    End If

                    ' The signature subtitle is a single text, kept apart from the four signature
                    ' titles.
                    If _dr("B_OBS_SSTITRE_SIGN") IsNot DBNull.Value Then
                        objModeleOptionsPrinting.OptionsPrintingConfig.BlocObservationTextSousTitreSignature = _dr.GetString("B_OBS_SSTITRE_SIGN")
                    Else
                        objModeleOptionsPrinting.OptionsPrintingConfig.BlocObservationTextSousTitreSignature = Nothing
                    End If

                    ' This column is read without a DBNull test, like the flags, so it must be NOT
                    ' NULL.
                    objModeleOptionsPrinting.OptionsPrintingConfig.LLD_TypeLoyerFacturer = _dr.GetInt16("LLD_TYPE_LOYER")

                    ' This is the last column read. After it the template is complete and is added
                    ' to the list.
                    If _dr("REMARQUE_LIBRE") IsNot DBNull.Value Then
                        objModeleOptionsPrinting.OptionsPrintingConfig.RemarqueLibre = _dr.GetString("REMARQUE_LIBRE")
                    Else
                        objModeleOptionsPrinting.OptionsPrintingConfig.RemarqueLibre = Nothing
                    End If

                    ' Add runs only after every column of the row has been read, so a partly
                    ' filled template never enters the list.
                    listeModeleOptionsPrinting.Add(objModeleOptionsPrinting)
                End While
            End If
            ' This line is reached after Read returns False, or straight away when the reader was
            ' Nothing.
            Return listeModeleOptionsPrinting
        Catch ex As Exception
            ' Any mapping error returns Nothing for the whole list, discarding the rows already
            ' read. An empty result set returns an empty list, not Nothing.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Turns a reader over the joined tables into a single template. The reader is not closed here;
    ''' the caller closes it with CloseDataReader.
    ''' </summary>
    Private Shared Function CreateSingleObjModeleOptionsPrinting(_dr As MySqlDataReader) As ModeleOptionsPrinting
        Try
            Dim ModeleOptionsPrintingAttribut As New ModeleOptionsPrinting
            ' This is created before the loop so the result always has a non-null
            ' OptionsPrintingConfig, even when no row matched. A miss therefore returns an object
            ' with default fields, not Nothing.
            ModeleOptionsPrintingAttribut.OptionsPrintingConfig = New OptionsPrinting
            If _dr IsNot Nothing Then
                ' Every row read overwrites the same object. When several rows match, for instance
                ' through a LIKE pattern with wildcards, the last row returned wins. When no row
                ' matches, the loop never runs and the object keeps its defaults.
                While _dr.Read
                    ' The reads in this loop mirror those of CreateListObjModeleOptionsPrinting
                    ' one for one. A column added to one mapper has to be added to the other.
                    ' Otherwise the list and the two lookups would return different data for the
                    ' same template.
                    ModeleOptionsPrintingAttribut.IdModele = _dr.GetInt16("ID_MODELE")
                    If _dr("LIBELLE") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.Libelle = _dr.GetString("LIBELLE")
                    Else
                        ' Here the explicit Nothing matters. When several rows match, a NULL label
                        ' in a later row has to clear the label left by an earlier row on the same
                        ' object.
                        ModeleOptionsPrintingAttribut.Libelle = Nothing
                    End If
                    ' ID_OPTIONS goes into the nested OptionsPrintingConfig, not into the template
                    ' itself. Update and Delete later use it to find the options row.
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.IdOption = _dr.GetInt32("ID_OPTIONS")
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ModeleDocument = _dr.GetInt16("TYPE_DOCUMENT")
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.HauteurEntete = _dr.GetInt16("HAUTEUR_ENTETE")
                    If _dr("CHEMIN_LOGO") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.CheminLogo = _dr.GetString("CHEMIN_LOGO")
                    Else
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.CheminLogo = Nothing
                    End If
                    If _dr("CHEMIN_CG") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.CheminCG = _dr.GetString("CHEMIN_CG")
                    Else
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.CheminCG = Nothing
                    End If

                    ' If this read or any later unguarded read throws, the fields already set are
                    ' lost with the object, because the catch returns Nothing rather than the
                    ' partly filled object.
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ImprimerLogo = _dr.GetBoolean("IMP_LOGO")
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ImprimerBlocInfoSociete = _dr.GetBoolean("IMP_INFO_SOC")
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ImprimerBlocDateEdition = _dr.GetBoolean("IMP_DATE_EDITION")
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ImprimerConditionGenerales = _dr.GetBoolean("IMP_CG")
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ImprimerBlocElementLouer = _dr.GetBoolean("IMP_BLOC_LOC")
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ImprimerBlocAccessoire = _dr.GetBoolean("IMP_BLOC_ACC")
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ImprimerBlocLivraison = _dr.GetBoolean("IMP_BLOC_LIVR")
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ImprimerBlocComplement = _dr.GetBoolean("IMP_BLOC_COMPL")
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ImprimerBlocSignatureClient = _dr.GetBoolean("IMP_BLOC_SIGN_CLI")
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ImprimerBlocSignatureSociete = _dr.GetBoolean("IMP_BLOC_SIGN_SOC")
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ImprimerBlocObservation = _dr.GetBoolean("IMP_BLOC_OBSERV")
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ImprimerBlocRemarque = _dr.GetBoolean("IMP_BLOC_REMARQUE")

                    If _dr("TITRE_PAGE1") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.TitrePage1 = _dr.GetString("TITRE_PAGE1")
                    Else
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.TitrePage1 = Nothing
                    End If
                    If _dr("TITRE_PAGE2") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.TitrePage2 = _dr.GetString("TITRE_PAGE2")
                    Else
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.TitrePage2 = Nothing
                    End If

                    If _dr("TITRE_PAGE3") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.TitrePage3 = _dr.GetString("TITRE_PAGE3")
                    Else
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.TitrePage3 = Nothing
                    End If
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.MettreNumContratDansTitre = _dr.GetBoolean("NUM_EVT_IN_TITRE")
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ImprimerRectoVerso = _dr.GetBoolean("RECTO_VERSO")


                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.LundiEstAFacturer = _dr.GetBoolean("FACTURER_LUNDI")
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.MardiEstAFacturer = _dr.GetBoolean("FACTURER_MARDI")
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.MercrediEstAFacturer = _dr.GetBoolean("FACTURER_MERCREDI")
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.JeudiEstAFacturer = _dr.GetBoolean("FACTURER_JEUDI")
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.VendrediEstAFacturer = _dr.GetBoolean("FACTURER_VENDREDI")
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.SamediEstAFacturer = _dr.GetBoolean("FACTURER_SAMEDI")
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.DimancheEstAFacturer = _dr.GetBoolean("FACTURER_DIMANCHE")
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.HeureDebutFacturationJour = _dr.GetDateTime("HEURE_DEBUT_FACT")
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.HeureFinFacturationJour = _dr.GetDateTime("HEURE_FIN_FACT")

                    If _dr("B_LOC_TITRE_BLOC") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.TitreBlocElementLouer = _dr.GetString("B_LOC_TITRE_BLOC")
                    Else
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.TitreBlocElementLouer = Nothing
                    End If

                    ' With several matching rows, each guarded read overwrites the previous row's
                    ' text, and a NULL resets it to Nothing. Every field is assigned on every
                    ' pass, so a successful result holds exactly the last row, never a mix of two
                    ' rows.
                    If _dr("B_LOC_TITRE_COL1") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ElementLouerTitreCol1 = _dr.GetString("B_LOC_TITRE_COL1")
                    Else
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ElementLouerTitreCol1 = Nothing
                    End If

                    If _dr("B_LOC_TITRE_COL2") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ElementLouerTitreCol2 = _dr.GetString("B_LOC_TITRE_COL2")
                    Else
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ElementLouerTitreCol2 = Nothing
                    End If

                    If _dr("B_LOC_TITRE_COL3") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ElementLouerTitreCol3 = _dr.GetString("B_LOC_TITRE_COL3")
                    Else
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ElementLouerTitreCol3 = Nothing
                    End If

                    If _dr("B_LOC_TITRE_COL4") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ElementLouerTitreCol4 = _dr.GetString("B_LOC_TITRE_COL4")
                    Else
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ElementLouerTitreCol4 = Nothing
                    End If

                    If _dr("B_LOC_TITRE_COL5") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ElementLouerTitreCol5 = _dr.GetString("B_LOC_TITRE_COL5")
                    Else
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ElementLouerTitreCol5 = Nothing
                    End If

                    If _dr("B_LOC_TITRE_COL6") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ElementLouerTitreCol6 = _dr.GetString("B_LOC_TITRE_COL6")
                    Else
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ElementLouerTitreCol6 = Nothing
                    End If

                    If _dr("B_LOC_TITRE_COL7") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ElementLouerTitreCol7 = _dr.GetString("B_LOC_TITRE_COL7")
                    Else
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ElementLouerTitreCol7 = Nothing
                    End If

                    If _dr("B_LOC_TITRE_COL8") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ElementLouerTitreCol8 = _dr.GetString("B_LOC_TITRE_COL8")
                    Else
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ElementLouerTitreCol8 = Nothing
                    End If

                    If _dr("B_LOC_TITRE_COL9") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ElementLouerTitreCol9 = _dr.GetString("B_LOC_TITRE_COL9")
                    Else
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ElementLouerTitreCol9 = Nothing
                    End If

                    If _dr("B_LOC_TITRE_COL10") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ElementLouerTitreCol10 = _dr.GetString("B_LOC_TITRE_COL10")
                    Else
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ElementLouerTitreCol10 = Nothing
                    End If

                    If _dr("B_LOC_TITRE_COL11") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ElementLouerTitreCol11 = _dr.GetString("B_LOC_TITRE_COL11")
                    Else
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ElementLouerTitreCol11 = Nothing
                    End If

                    If _dr("B_LOC_TITRE_COL12") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ElementLouerTitreCol12 = _dr.GetString("B_LOC_TITRE_COL12")
                    Else
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ElementLouerTitreCol12 = Nothing
                    End If

                    If _dr("B_LOC_ENTETE_COL3_COL4") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ElementLouerSurTitreCol3et4 = _dr.GetString("B_LOC_ENTETE_COL3_COL4")
                    Else
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ElementLouerSurTitreCol3et4 = Nothing
                    End If
                    If _dr("B_LOC_ENTETE_COL5_COL6") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ElementLouerSurTitreCol5et6 = _dr.GetString("B_LOC_ENTETE_COL5_COL6")
                    Else
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.ElementLouerSurTitreCol5et6 = Nothing
                    End If

                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.AfficherElementLouerCol1 = _dr.GetBoolean("B_LOC_AFFICH_COL1")
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.AfficherElementLouerCol2 = _dr.GetBoolean("B_LOC_AFFICH_COL2")
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.AfficherElementLouerCol3 = _dr.GetBoolean("B_LOC_AFFICH_COL3")
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.AfficherElementLouerCol4 = _dr.GetBoolean("B_LOC_AFFICH_COL4")
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.AfficherElementLouerCol5 = _dr.GetBoolean("B_LOC_AFFICH_COL5")
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.AfficherElementLouerCol6 = _dr.GetBoolean("B_LOC_AFFICH_COL6")
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.AfficherElementLouerCol7 = _dr.GetBoolean("B_LOC_AFFICH_COL7")
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.AfficherElementLouerCol8 = _dr.GetBoolean("B_LOC_AFFICH_COL8")
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.AfficherElementLouerCol9 = _dr.GetBoolean("B_LOC_AFFICH_COL9")
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.AfficherElementLouerCol10 = _dr.GetBoolean("B_LOC_AFFICH_COL10")
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.AfficherElementLouerCol11 = _dr.GetBoolean("B_LOC_AFFICH_COL11")
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.AfficherElementLouerCol12 = _dr.GetBoolean("B_LOC_AFFICH_COL12")

                    If _dr("B_OBS_TITRE") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.TitreBlocObservation = _dr.GetString("B_OBS_TITRE")
                    Else
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.TitreBlocObservation = Nothing
                    End If

                    If _dr("B_OBS_SSTITRE_COL1") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.SousTitreBlocObservationCol1 = _dr.GetString("B_OBS_SSTITRE_COL1")
                    Else
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.SousTitreBlocObservationCol1 = Nothing
                    End If

                    If _dr("B_OBS_SSTITRE_COL2") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.SousTitreBlocObservationCol2 = _dr.GetString("B_OBS_SSTITRE_COL2")
                    Else
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.SousTitreBlocObservationCol2 = Nothing
                    End If

                    If _dr("B_OBS_L2C1") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.TextBlocObservationL2C1 = _dr.GetString("B_OBS_L2C1")
                    Else
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.TextBlocObservationL2C1 = Nothing
                    End If

                    If _dr("B_OBS_L2C2") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.TextBlocObservationL2C2 = _dr.GetString("B_OBS_L2C2")
                    Else
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.TextBlocObservationL2C2 = Nothing
                    End If

                    If _dr("B_OBS_L3C1") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.TextBlocObservationL3C1 = _dr.GetString("B_OBS_L3C1")
                    Else
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.TextBlocObservationL3C1 = Nothing
                    End If

                    If _dr("B_OBS_L3C2") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.TextBlocObservationL3C2 = _dr.GetString("B_OBS_L3C2")
                    Else
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.TextBlocObservationL3C2 = Nothing
                    End If

                    If _dr("B_OBS_SIGN1") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.BlocObservationTitreSignature1 = _dr.GetString("B_OBS_SIGN1")
                    Else
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.BlocObservationTitreSignature1 = Nothing
                    End If

                    If _dr("B_OBS_SIGN2") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.BlocObservationTitreSignature2 = _dr.GetString("B_OBS_SIGN2")
                    Else
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.BlocObservationTitreSignature2 = Nothing
                    End If

                    If _dr("B_OBS_SIGN3") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.BlocObservationTitreSignature3 = _dr.GetString("B_OBS_SIGN3")
                    Else
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.BlocObservationTitreSignature3 = Nothing
                    End If

                    If _dr("B_OBS_SIGN4") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.BlocObservationTitreSignature4 = _dr.GetString("B_OBS_SIGN4")
                    Else
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.BlocObservationTitreSignature4 = Nothing
                    End If

                    If _dr("B_OBS_SSTITRE_SIGN") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.BlocObservationTextSousTitreSignature = _dr.GetString("B_OBS_SSTITRE_SIGN")
                    Else
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.BlocObservationTextSousTitreSignature = Nothing
                    End If

                    ' LLD_TYPE_LOYER is read as Int16, like the key and the header height. Insert
                    ' and Update write the LLD_TypeLoyerFacturer property back unchanged.
                    ModeleOptionsPrintingAttribut.OptionsPrintingConfig.LLD_TypeLoyerFacturer = _dr.GetInt16("LLD_TYPE_LOYER")

                    If _dr("REMARQUE_LIBRE") IsNot DBNull.Value Then
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.RemarqueLibre = _dr.GetString("REMARQUE_LIBRE")
                    Else
                        ModeleOptionsPrintingAttribut.OptionsPrintingConfig.RemarqueLibre = Nothing
                    End If
                End While
            End If
            ' Returns the filled object, or a default one when the reader was Nothing or empty.
            Return ModeleOptionsPrintingAttribut
        Catch ex As Exception
            ' Any exception while mapping is swallowed here and the method returns Nothing.
            ' Examples are a missing column or a NULL in a column read without a DBNull test. For
            ' the lookup methods, Nothing means the read failed; it never means that no row
            ' matched.
            Return Nothing
        End Try
    End Function

    '*************************************************************** INSERT en bdd *********************************************************
    Public Shared Function Insert(ByVal value As ModeleOptionsPrinting) As Int16
        ' The VALUES clause has no column list, so each placeholder is matched to a column only by
        ' its position. The placeholders must follow the physical column order of
        ' options_printing, and there must be exactly one per column. Adding, dropping or
        ' reordering a column in the table means changing this list at the same position. The
        ' parameters below are bound by name, so the order of the AddWithValue calls does not
        ' matter.
        Sql = "INSERT INTO " & m_NomTable2 & " VALUES "
        ' This is position 1. Counting the placeholders from @ID_OPTIONS to @REMARQUE_LIBRE gives
        ' 72, so options_printing must have exactly 72 columns, in this order, for the statement
        ' to run.
        Sql = Sql & "(@ID_OPTIONS,"
        ' Positions 2 to 5 are the document type, the header height and the two paths.
        Sql = Sql & "@TYPE_DOCUMENT,"
        Sql = Sql & "@HAUTEUR_ENTETE,"
        Sql = Sql & "@CHEMIN_LOGO,"
        Sql = Sql & "@CHEMIN_CG,"
        ' Positions 6 to 17 are the twelve IMP_ flags, in the table's column order.
        Sql = Sql & "@IMP_LOGO,"
        Sql = Sql & "@IMP_INFO_SOC,"
        Sql = Sql & "@IMP_DATE_EDITION,"
        Sql = Sql & "@IMP_CG,"
        Sql = Sql & "@IMP_BLOC_LOC,"
        Sql = Sql & "@IMP_BLOC_ACC,"
        Sql = Sql & "@IMP_BLOC_LIVR,"
        Sql = Sql & "@IMP_BLOC_COMPL,"
        Sql = Sql & "@IMP_BLOC_SIGN_CLI,"
        Sql = Sql & "@IMP_BLOC_SIGN_SOC,"
        Sql = Sql & "@IMP_BLOC_OBSERV,"
        Sql = Sql & "@IMP_BLOC_REMARQUE,"
        ' Positions 18 to 20 are the three page titles.
        Sql = Sql & "@TITRE_PAGE1,"
        Sql = Sql & "@TITRE_PAGE2,"
        Sql = Sql & "@TITRE_PAGE3,"
        ' RECTO_VERSO is position 21, while NUM_EVT_IN_TITRE, which the mappers read next to it,
        ' comes near the end. The table's column order decides this list, not the order in which
        ' the mappers read.
        Sql = Sql & "@RECTO_VERSO,"
        ' Positions 22 and 23 are the two billing hours.
        Sql = Sql & "@HEURE_DEBUT_FACT,"
        Sql = Sql & "@HEURE_FIN_FACT,"
        ' Positions 24 to 30 are the seven FACTURER_ flags.
        Sql = Sql & "@FACTURER_LUNDI,"
        Sql = Sql & "@FACTURER_MARDI,"
        Sql = Sql & "@FACTURER_MERCREDI,"
        Sql = Sql & "@FACTURER_JEUDI,"
        Sql = Sql & "@FACTURER_VENDREDI,"
        Sql = Sql & "@FACTURER_SAMEDI,"
        Sql = Sql & "@FACTURER_DIMANCHE,"
        ' Positions 31 to 42 are the twelve display flags. Here they come before the block title
        ' and the column titles, the reverse of the mapper order.
        Sql = Sql & "@B_LOC_AFFICH_COL1,"
        Sql = Sql & "@B_LOC_AFFICH_COL2,"
        Sql = Sql & "@B_LOC_AFFICH_COL3,"
        Sql = Sql & "@B_LOC_AFFICH_COL4,"
        Sql = Sql & "@B_LOC_AFFICH_COL5,"
        Sql = Sql & "@B_LOC_AFFICH_COL6,"
        Sql = Sql & "@B_LOC_AFFICH_COL7,"
        Sql = Sql & "@B_LOC_AFFICH_COL8,"
        Sql = Sql & "@B_LOC_AFFICH_COL9,"
        Sql = Sql & "@B_LOC_AFFICH_COL10,"
        Sql = Sql & "@B_LOC_AFFICH_COL11,"
        Sql = Sql & "@B_LOC_AFFICH_COL12,"
        ' Position 43 is the block title. The column titles follow at positions 44 to 55.
        Sql = Sql & "@B_LOC_TITRE_BLOC,"
        Sql = Sql & "@B_LOC_TITRE_COL1,"
        Sql = Sql & "@B_LOC_TITRE_COL2,"
        Sql = Sql & "@B_LOC_TITRE_COL3,"
        Sql = Sql & "@B_LOC_TITRE_COL4,"
        Sql = Sql & "@B_LOC_TITRE_COL5,"
        Sql = Sql & "@B_LOC_TITRE_COL6,"
        Sql = Sql & "@B_LOC_TITRE_COL7,"
        Sql = Sql & "@B_LOC_TITRE_COL8,"
        Sql = Sql & "@B_LOC_TITRE_COL9,"
        Sql = Sql & "@B_LOC_TITRE_COL10,"
        Sql = Sql & "@B_LOC_TITRE_COL11,"
        Sql = Sql & "@B_LOC_TITRE_COL12,"
        ' Positions 56 and 57 are the two headers named after column pairs.
        Sql = Sql & "@B_LOC_ENTETE_COL3_COL4,"
        Sql = Sql & "@B_LOC_ENTETE_COL5_COL6,"
        ' Positions 58 to 69 are the observation fields, from the title to the signature subtitle.
        Sql = Sql & "@B_OBS_TITRE,"
        Sql = Sql & "@B_OBS_SSTITRE_COL1,"
        Sql = Sql & "@B_OBS_SSTITRE_COL2,"
        Sql = Sql & "@B_OBS_L2C1,"
        Sql = Sql & "@B_OBS_L2C2,"
        Sql = Sql & "@B_OBS_L3C1,"
        Sql = Sql & "@B_OBS_L3C2,"
        Sql = Sql & "@B_OBS_SIGN1,"
        Sql = Sql & "@B_OBS_SIGN2,"
        Sql = Sql & "@B_OBS_SIGN3,"
        Sql = Sql & "@B_OBS_SIGN4,"
        Sql = Sql & "@B_OBS_SSTITRE_SIGN,"
        ' Positions 70 to 72 close the list.
        Sql = Sql & "@NUM_EVT_IN_TITRE,"
        Sql = Sql & "@LLD_TYPE_LOYER,"
        ' The closing parenthesis ends the single row, so each call inserts one options row.
        Sql = Sql & "@REMARQUE_LIBRE)"

        Try
            ' This insert opens its own connection. InsertModele opens a second one later.
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            ' Both value and its OptionsPrintingConfig must be set. The parameter lines below
            ' dereference them, and a NullReferenceException there is not a MySqlException. It
            ' reaches the caller unwrapped after Finally closes the connection, and nothing has
            ' been written at that point.
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            ' The key is sent as NULL and left to the server. Its value is read back after the
            ' insert from this command.
            cmd.Parameters.AddWithValue("@ID_OPTIONS", Nothing)
            ' ParameterDirection.Input is already the default for a new parameter, so this line
            ' and the matching Direction lines below spell out the default. None of these
            ' parameters carries a value back.
            cmd.Parameters("@ID_OPTIONS").Direction = ParameterDirection.Input

            ' ModeleDocument is stored in TYPE_DOCUMENT, which the readers read back with
            ' GetInt16.
            cmd.Parameters.AddWithValue("@TYPE_DOCUMENT", value.OptionsPrintingConfig.ModeleDocument)
            cmd.Parameters("@TYPE_DOCUMENT").Direction = ParameterDirection.Input

            ' AddWithValue infers the MySQL type from the .NET type of each value, so the
            ' parameter types follow the property types of OptionsPrinting.
            cmd.Parameters.AddWithValue("@HAUTEUR_ENTETE", value.OptionsPrintingConfig.HauteurEntete)
            cmd.Parameters("@HAUTEUR_ENTETE").Direction = ParameterDirection.Input

            ' String properties that are Nothing are passed through unchanged. Only the label
            ' lookup replaces Nothing with an empty string.
            cmd.Parameters.AddWithValue("@CHEMIN_LOGO", value.OptionsPrintingConfig.CheminLogo)
            cmd.Parameters("@CHEMIN_LOGO").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHEMIN_CG", value.OptionsPrintingConfig.CheminCG)
            cmd.Parameters("@CHEMIN_CG").Direction = ParameterDirection.Input

            ' Boolean properties are bound as they are. The mappers read these columns back with
            ' GetBoolean.
            cmd.Parameters.AddWithValue("@IMP_LOGO", value.OptionsPrintingConfig.ImprimerLogo)
            cmd.Parameters("@IMP_LOGO").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@IMP_INFO_SOC", value.OptionsPrintingConfig.ImprimerBlocInfoSociete)
            cmd.Parameters("@IMP_INFO_SOC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@IMP_DATE_EDITION", value.OptionsPrintingConfig.ImprimerBlocDateEdition)
            cmd.Parameters("@IMP_DATE_EDITION").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@IMP_CG", value.OptionsPrintingConfig.ImprimerConditionGenerales)
            cmd.Parameters("@IMP_CG").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@IMP_BLOC_LOC", value.OptionsPrintingConfig.ImprimerBlocElementLouer)
            cmd.Parameters("@IMP_BLOC_LOC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@IMP_BLOC_ACC", value.OptionsPrintingConfig.ImprimerBlocAccessoire)
            cmd.Parameters("@IMP_BLOC_ACC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@IMP_BLOC_LIVR", value.OptionsPrintingConfig.ImprimerBlocLivraison)
            cmd.Parameters("@IMP_BLOC_LIVR").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@IMP_BLOC_COMPL", value.OptionsPrintingConfig.ImprimerBlocComplement)
            cmd.Parameters("@IMP_BLOC_COMPL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@IMP_BLOC_SIGN_CLI", value.OptionsPrintingConfig.ImprimerBlocSignatureClient)
            cmd.Parameters("@IMP_BLOC_SIGN_CLI").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@IMP_BLOC_SIGN_SOC", value.OptionsPrintingConfig.ImprimerBlocSignatureSociete)
            cmd.Parameters("@IMP_BLOC_SIGN_SOC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@IMP_BLOC_OBSERV", value.OptionsPrintingConfig.ImprimerBlocObservation)
            cmd.Parameters("@IMP_BLOC_OBSERV").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@IMP_BLOC_REMARQUE", value.OptionsPrintingConfig.ImprimerBlocRemarque)
            cmd.Parameters("@IMP_BLOC_REMARQUE").Direction = ParameterDirection.Input

            ' A page title that is Nothing is stored as NULL, and the mappers turn that NULL back
            ' into Nothing. The round trip therefore keeps Nothing distinct from an empty string.
            cmd.Parameters.AddWithValue("@TITRE_PAGE1", value.OptionsPrintingConfig.TitrePage1)
            cmd.Parameters("@TITRE_PAGE1").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TITRE_PAGE2", value.OptionsPrintingConfig.TitrePage2)
            cmd.Parameters("@TITRE_PAGE2").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TITRE_PAGE3", value.OptionsPrintingConfig.TitrePage3)
            cmd.Parameters("@TITRE_PAGE3").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@RECTO_VERSO", value.OptionsPrintingConfig.ImprimerRectoVerso)
            cmd.Parameters("@RECTO_VERSO").Direction = ParameterDirection.Input

            ' The start hour is bound as a DateTime, and the mappers read the column back with
            ' GetDateTime.
            cmd.Parameters.AddWithValue("@HEURE_DEBUT_FACT", value.OptionsPrintingConfig.HeureDebutFacturationJour)
            cmd.Parameters("@HEURE_DEBUT_FACT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@HEURE_FIN_FACT", value.OptionsPrintingConfig.HeureFinFacturationJour)
            cmd.Parameters("@HEURE_FIN_FACT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FACTURER_LUNDI", value.OptionsPrintingConfig.LundiEstAFacturer)
            cmd.Parameters("@FACTURER_LUNDI").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FACTURER_MARDI", value.OptionsPrintingConfig.MardiEstAFacturer)
            cmd.Parameters("@FACTURER_MARDI").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FACTURER_MERCREDI", value.OptionsPrintingConfig.MercrediEstAFacturer)
            cmd.Parameters("@FACTURER_MERCREDI").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FACTURER_JEUDI", value.OptionsPrintingConfig.JeudiEstAFacturer)
            cmd.Parameters("@FACTURER_JEUDI").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FACTURER_VENDREDI", value.OptionsPrintingConfig.VendrediEstAFacturer)
            cmd.Parameters("@FACTURER_VENDREDI").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FACTURER_SAMEDI", value.OptionsPrintingConfig.SamediEstAFacturer)
            cmd.Parameters("@FACTURER_SAMEDI").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FACTURER_DIMANCHE", value.OptionsPrintingConfig.DimancheEstAFacturer)
            cmd.Parameters("@FACTURER_DIMANCHE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_TITRE_BLOC", value.OptionsPrintingConfig.TitreBlocElementLouer)
            cmd.Parameters("@B_LOC_TITRE_BLOC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_AFFICH_COL1", value.OptionsPrintingConfig.AfficherElementLouerCol1)
            cmd.Parameters("@B_LOC_AFFICH_COL1").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_AFFICH_COL2", value.OptionsPrintingConfig.AfficherElementLouerCol2)
            cmd.Parameters("@B_LOC_AFFICH_COL2").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_AFFICH_COL3", value.OptionsPrintingConfig.AfficherElementLouerCol3)
            cmd.Parameters("@B_LOC_AFFICH_COL3").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_AFFICH_COL4", value.OptionsPrintingConfig.AfficherElementLouerCol4)
            cmd.Parameters("@B_LOC_AFFICH_COL4").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_AFFICH_COL5", value.OptionsPrintingConfig.AfficherElementLouerCol5)
            cmd.Parameters("@B_LOC_AFFICH_COL5").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_AFFICH_COL6", value.OptionsPrintingConfig.AfficherElementLouerCol6)
            cmd.Parameters("@B_LOC_AFFICH_COL6").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_AFFICH_COL7", value.OptionsPrintingConfig.AfficherElementLouerCol7)
            cmd.Parameters("@B_LOC_AFFICH_COL7").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_AFFICH_COL8", value.OptionsPrintingConfig.AfficherElementLouerCol8)
            cmd.Parameters("@B_LOC_AFFICH_COL8").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_AFFICH_COL9", value.OptionsPrintingConfig.AfficherElementLouerCol9)
            cmd.Parameters("@B_LOC_AFFICH_COL9").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_AFFICH_COL10", value.OptionsPrintingConfig.AfficherElementLouerCol10)
            cmd.Parameters("@B_LOC_AFFICH_COL10").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_AFFICH_COL11", value.OptionsPrintingConfig.AfficherElementLouerCol11)
            cmd.Parameters("@B_LOC_AFFICH_COL11").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_AFFICH_COL12", value.OptionsPrintingConfig.AfficherElementLouerCol12)
            cmd.Parameters("@B_LOC_AFFICH_COL12").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_TITRE_COL1", value.OptionsPrintingConfig.ElementLouerTitreCol1)
            cmd.Parameters("@B_LOC_TITRE_COL1").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_TITRE_COL2", value.OptionsPrintingConfig.ElementLouerTitreCol2)
            cmd.Parameters("@B_LOC_TITRE_COL2").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_TITRE_COL3", value.OptionsPrintingConfig.ElementLouerTitreCol3)
            cmd.Parameters("@B_LOC_TITRE_COL3").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_TITRE_COL4", value.OptionsPrintingConfig.ElementLouerTitreCol4)
            cmd.Parameters("@B_LOC_TITRE_COL4").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_TITRE_COL5", value.OptionsPrintingConfig.ElementLouerTitreCol5)
            cmd.Parameters("@B_LOC_TITRE_COL5").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_TITRE_COL6", value.OptionsPrintingConfig.ElementLouerTitreCol6)
            cmd.Parameters("@B_LOC_TITRE_COL6").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_TITRE_COL7", value.OptionsPrintingConfig.ElementLouerTitreCol7)
            cmd.Parameters("@B_LOC_TITRE_COL7").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_TITRE_COL8", value.OptionsPrintingConfig.ElementLouerTitreCol8)
            cmd.Parameters("@B_LOC_TITRE_COL8").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_TITRE_COL9", value.OptionsPrintingConfig.ElementLouerTitreCol9)
            cmd.Parameters("@B_LOC_TITRE_COL9").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_TITRE_COL10", value.OptionsPrintingConfig.ElementLouerTitreCol10)
            cmd.Parameters("@B_LOC_TITRE_COL10").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_TITRE_COL11", value.OptionsPrintingConfig.ElementLouerTitreCol11)
            cmd.Parameters("@B_LOC_TITRE_COL11").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_TITRE_COL12", value.OptionsPrintingConfig.ElementLouerTitreCol12)
            cmd.Parameters("@B_LOC_TITRE_COL12").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_ENTETE_COL3_COL4", value.OptionsPrintingConfig.ElementLouerSurTitreCol3et4)
            cmd.Parameters("@B_LOC_ENTETE_COL3_COL4").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_ENTETE_COL5_COL6", value.OptionsPrintingConfig.ElementLouerSurTitreCol5et6)
            cmd.Parameters("@B_LOC_ENTETE_COL5_COL6").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_OBS_TITRE", value.OptionsPrintingConfig.TitreBlocObservation)
            cmd.Parameters("@B_OBS_TITRE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_OBS_SSTITRE_COL1", value.OptionsPrintingConfig.SousTitreBlocObservationCol1)
            cmd.Parameters("@B_OBS_SSTITRE_COL1").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_OBS_SSTITRE_COL2", value.OptionsPrintingConfig.SousTitreBlocObservationCol2)
            cmd.Parameters("@B_OBS_SSTITRE_COL2").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_OBS_L2C1", value.OptionsPrintingConfig.TextBlocObservationL2C1)
            cmd.Parameters("@B_OBS_L2C1").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_OBS_L2C2", value.OptionsPrintingConfig.TextBlocObservationL2C2)
            cmd.Parameters("@B_OBS_L2C2").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_OBS_L3C1", value.OptionsPrintingConfig.TextBlocObservationL3C1)
            cmd.Parameters("@B_OBS_L3C1").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_OBS_L3C2", value.OptionsPrintingConfig.TextBlocObservationL3C2)
            cmd.Parameters("@B_OBS_L3C2").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_OBS_SIGN1", value.OptionsPrintingConfig.BlocObservationTitreSignature1)
            cmd.Parameters("@B_OBS_SIGN1").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_OBS_SIGN2", value.OptionsPrintingConfig.BlocObservationTitreSignature2)
            cmd.Parameters("@B_OBS_SIGN2").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_OBS_SIGN3", value.OptionsPrintingConfig.BlocObservationTitreSignature3)
            cmd.Parameters("@B_OBS_SIGN3").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_OBS_SIGN4", value.OptionsPrintingConfig.BlocObservationTitreSignature4)
            cmd.Parameters("@B_OBS_SIGN4").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_OBS_SSTITRE_SIGN", value.OptionsPrintingConfig.BlocObservationTextSousTitreSignature)
            cmd.Parameters("@B_OBS_SSTITRE_SIGN").Direction = ParameterDirection.Input

            ' The last three parameters fill positions 70 to 72. If a placeholder in the text has
            ' no parameter of the same name, execution fails with a MySqlException and nothing is
            ' inserted.
            cmd.Parameters.AddWithValue("@NUM_EVT_IN_TITRE", value.OptionsPrintingConfig.MettreNumContratDansTitre)
            cmd.Parameters("@NUM_EVT_IN_TITRE").Direction = ParameterDirection.Input

            ' LLD_TypeLoyerFacturer is bound with the type of the property, and the mappers read
            ' the column back with GetInt16.
            cmd.Parameters.AddWithValue("@LLD_TYPE_LOYER", value.OptionsPrintingConfig.LLD_TypeLoyerFacturer)
            cmd.Parameters("@LLD_TYPE_LOYER").Direction = ParameterDirection.Input

            ' This is the last parameter. REMARQUE_LIBRE is also the last column in both the
            ' VALUES list and the UPDATE SET list.
            cmd.Parameters.AddWithValue("@REMARQUE_LIBRE", value.OptionsPrintingConfig.RemarqueLibre)
            cmd.Parameters("@REMARQUE_LIBRE").Direction = ParameterDirection.Input

            ' The returned row count is not checked. A failure shows up only as a MySqlException.
            cmd.ExecuteNonQuery()

            ' The new options row's key is the one the database assigned to this command's
            ' insert. It must be set before InsertModele, because InsertModele stores this value
            ' as the template's link to the options row.
            value.OptionsPrintingConfig.IdOption = CInt(cmd.LastInsertedId)
            ' This close is needed because conn is shared. InsertModele puts its own connection in
            ' the field, so the Finally below sees InsertModele's connection, not this one. CInt
            ' above throws OverflowException if the new key exceeds Int32.MaxValue, and that
            ' exception passes the MySqlException handler unwrapped.
            ModuleConnectManager.FermeConnection(conn)
            ' The two inserts run on separate connections, and no transaction covers both. If the
            ' template insert fails, the options row written above stays in the table with no
            ' template pointing at it. InsertModele throws a plain Exception, which the
            ' MySqlException handler below does not catch, so its message reaches the caller
            ' without being wrapped again.
            Return InsertModele(value)

        Catch myerror As MySqlException
            ' This handler wraps failures of the options insert and of opening its connection.
            ' Failures from InsertModele arrive already wrapped and pass it by.
            Throw New Exception("Error request inserting OptionsPrinting to Database: " & myerror.Message)
        Finally
            ' This runs after InsertModele has returned or thrown. At that point conn holds
            ' InsertModele's connection, which that method's own Finally has already passed to
            ' FermeConnection.
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Writes the template row that links a label to OptionsPrintingConfig.IdOption, and returns
    ''' the new ID_MODELE. It is private and only Insert calls it, after the options row exists.
    ''' </summary>
    Private Shared Function InsertModele(ByVal value As ModeleOptionsPrinting) As Int16

        ' There is no column list here either, so the placeholders follow the table's column
        ' order: ID_MODELE, LIBELLE, ID_OPTIONS. The third placeholder is named @ID_OPTION,
        ' without the final S. Only the name used in AddWithValue below has to match it.
        Sql = "INSERT INTO " & m_NomTable1 & " VALUES "
        ' Worked text: INSERT INTO `modele_options_printing` VALUES (@ID_MODELE,@LIBELLE,
        ' @ID_OPTION). With three placeholders and no column list, the table must have exactly
        ' three columns.
        Sql = Sql & "(@ID_MODELE,"
        Sql = Sql & "@LIBELLE, "
        Sql = Sql & "@ID_OPTION)"

        Try
            ' This is a new connection, separate from Insert's. The assignment replaces Insert's
            ' value in the shared conn field, which Insert has already closed.
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            ' This key is also sent as NULL and read back afterwards from this command.
            cmd.Parameters.AddWithValue("@ID_MODELE", Nothing)
            cmd.Parameters("@ID_MODELE").Direction = ParameterDirection.Input

            ' InsertModele does not look for an existing template with this label, so two
            ' templates can end up with the same label unless the table forbids it. The label
            ' lookup then returns whichever matching row the server lists last.
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            ' This must be the key of the options row just inserted, which Insert sets before
            ' calling this method.
            cmd.Parameters.AddWithValue("@ID_OPTION", value.OptionsPrintingConfig.IdOption)
            cmd.Parameters("@ID_OPTION").Direction = ParameterDirection.Input

            cmd.ExecuteNonQuery()
            ' The ID_MODELE key is the one the database assigned to this command's insert. It is
            ' written into the caller's object, so once Insert returns, value holds both new keys.
            value.IdModele = CShort(cmd.LastInsertedId)
            ' CShort above throws OverflowException once a key exceeds 32767, Int16.MaxValue. By
            ' then both rows are already written, and the exception is not a MySqlException, so it
            ' reaches Insert's caller unwrapped.
            Return value.IdModele
        Catch myerror As MySqlException
            Throw New Exception("Error request inserting Detail Item to Database: " & myerror.Message)
        Finally
            ' Closes InsertModele's connection. Insert's Finally then receives this same
            ' connection again through the shared field.
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    '******************************************************** UPDATE bdd ******************************************************
    Public Shared Function Update(ByVal value As ModeleOptionsPrinting) As Integer
        ' Writes every settings column of the options row found by OptionsPrintingConfig.IdOption,
        ' then updates the label through UpdateModele. ID_OPTIONS itself is never changed, so the
        ' template keeps pointing at the same options row. Unlike the INSERT, this statement names
        ' each column, so the table's column order does not matter here.
        Sql = "UPDATE " & m_NomTable2 & " SET "
        ' Worked start: UPDATE `options_printing` SET `TYPE_DOCUMENT` = @TYPE_DOCUMENT, and so on.
        ' The SET list has 71 assignments, one for each column of the INSERT list except
        ' ID_OPTIONS.
        Sql = Sql & "`TYPE_DOCUMENT` = @TYPE_DOCUMENT,"
        Sql = Sql & "`HAUTEUR_ENTETE` = @HAUTEUR_ENTETE,"
        Sql = Sql & "`CHEMIN_LOGO` = @CHEMIN_LOGO,"
        Sql = Sql & "`CHEMIN_CG` = @CHEMIN_CG,"
        Sql = Sql & "`IMP_LOGO` = @IMP_LOGO,"
        Sql = Sql & "`IMP_INFO_SOC` = @IMP_INFO_SOC,"
        Sql = Sql & "`IMP_DATE_EDITION` = @IMP_DATE_EDITION,"
        Sql = Sql & "`IMP_CG` = @IMP_CG,"
        Sql = Sql & "`IMP_BLOC_LOC` = @IMP_BLOC_LOC,"
        Sql = Sql & "`IMP_BLOC_ACC` = @IMP_BLOC_ACC,"
        Sql = Sql & "`IMP_BLOC_LIVR` = @IMP_BLOC_LIVR,"
        Sql = Sql & "`IMP_BLOC_COMPL` = @IMP_BLOC_COMPL,"
        Sql = Sql & "`IMP_BLOC_SIGN_CLI` = @IMP_BLOC_SIGN_CLI,"
        Sql = Sql & "`IMP_BLOC_SIGN_SOC` = @IMP_BLOC_SIGN_SOC,"
        Sql = Sql & "`IMP_BLOC_OBSERV` = @IMP_BLOC_OBSERV,"
        Sql = Sql & "`IMP_BLOC_REMARQUE` = @IMP_BLOC_REMARQUE,"
        Sql = Sql & "`TITRE_PAGE1` = @TITRE_PAGE1,"
        Sql = Sql & "`TITRE_PAGE2` = @TITRE_PAGE2,"
        Sql = Sql & "`TITRE_PAGE3` = @TITRE_PAGE3,"
        Sql = Sql & "`RECTO_VERSO` = @RECTO_VERSO,"
        Sql = Sql & "`HEURE_DEBUT_FACT` = @HEURE_DEBUT_FACT,"
        Sql = Sql & "`HEURE_FIN_FACT` = @HEURE_FIN_FACT,"
        Sql = Sql & "`FACTURER_LUNDI` = @FACTURER_LUNDI,"
        Sql = Sql & "`FACTURER_MARDI` = @FACTURER_MARDI,"
        Sql = Sql & "`FACTURER_MERCREDI` = @FACTURER_MERCREDI,"
        Sql = Sql & "`FACTURER_JEUDI` = @FACTURER_JEUDI,"
        Sql = Sql & "`FACTURER_VENDREDI` = @FACTURER_VENDREDI,"
        ' The trailing space after some of these commas is ignored by SQL and does not change the
        ' statement.
        Sql = Sql & "`FACTURER_SAMEDI` = @FACTURER_SAMEDI, "
        Sql = Sql & "`FACTURER_DIMANCHE` = @FACTURER_DIMANCHE,"
        Sql = Sql & "`B_LOC_AFFICH_COL1` = @B_LOC_AFFICH_COL1,"
        Sql = Sql & "`B_LOC_AFFICH_COL2` = @B_LOC_AFFICH_COL2,"
        Sql = Sql & "`B_LOC_AFFICH_COL3` = @B_LOC_AFFICH_COL3, "
        Sql = Sql & "`B_LOC_AFFICH_COL4` = @B_LOC_AFFICH_COL4,"
        Sql = Sql & "`B_LOC_AFFICH_COL5` = @B_LOC_AFFICH_COL5,"
        Sql = Sql & "`B_LOC_AFFICH_COL6` = @B_LOC_AFFICH_COL6, "
        Sql = Sql & "`B_LOC_AFFICH_COL7` = @B_LOC_AFFICH_COL7,"
        Sql = Sql & "`B_LOC_AFFICH_COL8` = @B_LOC_AFFICH_COL8,"
        Sql = Sql & "`B_LOC_AFFICH_COL9` = @B_LOC_AFFICH_COL9, "
        Sql = Sql & "`B_LOC_AFFICH_COL10` = @B_LOC_AFFICH_COL10,"
        Sql = Sql & "`B_LOC_AFFICH_COL11` = @B_LOC_AFFICH_COL11,"
        Sql = Sql & "`B_LOC_AFFICH_COL12` = @B_LOC_AFFICH_COL12, "
        Sql = Sql & "`B_LOC_TITRE_BLOC` = @B_LOC_TITRE_BLOC,"
        Sql = Sql & "`B_LOC_TITRE_COL1` = @B_LOC_TITRE_COL1,"
        Sql = Sql & "`B_LOC_TITRE_COL2` = @B_LOC_TITRE_COL2,"
        Sql = Sql & "`B_LOC_TITRE_COL3` = @B_LOC_TITRE_COL3, "
        Sql = Sql & "`B_LOC_TITRE_COL4` = @B_LOC_TITRE_COL4,"
        Sql = Sql & "`B_LOC_TITRE_COL5` = @B_LOC_TITRE_COL5,"
        Sql = Sql & "`B_LOC_TITRE_COL6` = @B_LOC_TITRE_COL6, "
        Sql = Sql & "`B_LOC_TITRE_COL7` = @B_LOC_TITRE_COL7,"
        Sql = Sql & "`B_LOC_TITRE_COL8` = @B_LOC_TITRE_COL8,"
        Sql = Sql & "`B_LOC_TITRE_COL9` = @B_LOC_TITRE_COL9, "
        Sql = Sql & "`B_LOC_TITRE_COL10` = @B_LOC_TITRE_COL10,"
        Sql = Sql & "`B_LOC_TITRE_COL11` = @B_LOC_TITRE_COL11,"
        Sql = Sql & "`B_LOC_TITRE_COL12` = @B_LOC_TITRE_COL12, "
        Sql = Sql & "`B_LOC_ENTETE_COL3_COL4` = @B_LOC_ENTETE_COL3_COL4,"
        Sql = Sql & "`B_LOC_ENTETE_COL5_COL6` = @B_LOC_ENTETE_COL5_COL6,"
        Sql = Sql & "`B_OBS_TITRE` = @B_OBS_TITRE,"
        Sql = Sql & "`B_OBS_SSTITRE_COL1` = @B_OBS_SSTITRE_COL1,"
        Sql = Sql & "`B_OBS_SSTITRE_COL2` = @B_OBS_SSTITRE_COL2,"
        Sql = Sql & "`B_OBS_L2C1` = @B_OBS_L2C1,"
        Sql = Sql & "`B_OBS_L2C2` = @B_OBS_L2C2,"
        Sql = Sql & "`B_OBS_L3C1` = @B_OBS_L3C1,"
        Sql = Sql & "`B_OBS_L3C2` = @B_OBS_L3C2,"
        Sql = Sql & "`B_OBS_SIGN1` = @B_OBS_SIGN1,"
        Sql = Sql & "`B_OBS_SIGN2` = @B_OBS_SIGN2,"
        Sql = Sql & "`B_OBS_SIGN3` = @B_OBS_SIGN3,"
        Sql = Sql & "`B_OBS_SIGN4` = @B_OBS_SIGN4,"
        Sql = Sql & "`B_OBS_SSTITRE_SIGN` = @B_OBS_SSTITRE_SIGN,"
        Sql = Sql & "`NUM_EVT_IN_TITRE` = @NUM_EVT_IN_TITRE,"
        Sql = Sql & "`LLD_TYPE_LOYER` = @LLD_TYPE_LOYER,"
        ' The last assignment has no comma, and the trailing space keeps it apart from WHERE. The
        ' text ends with ... = @REMARQUE_LIBRE  WHERE `ID_OPTIONS` = @ID_OPTIONS.
        Sql = Sql & "`REMARQUE_LIBRE` = @REMARQUE_LIBRE "
        ' The key is used only in the WHERE clause. An IdOption that matches no row updates
        ' nothing and raises no error.
        Sql = Sql & " WHERE `" & "ID_OPTIONS" & "` = @ID_OPTIONS "

        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            ' This must be the key of the options row already linked to the template, as filled in
            ' by a getter or by Insert.
            cmd.Parameters.AddWithValue("@ID_OPTIONS", value.OptionsPrintingConfig.IdOption)
            cmd.Parameters("@ID_OPTIONS").Direction = ParameterDirection.Input

            ' As in Insert, every value below comes from value.OptionsPrintingConfig, so that
            ' object must be set. Otherwise a NullReferenceException escapes unwrapped and no row
            ' is changed.
            cmd.Parameters.AddWithValue("@TYPE_DOCUMENT", value.OptionsPrintingConfig.ModeleDocument)
            cmd.Parameters("@TYPE_DOCUMENT").Direction = ParameterDirection.Input

            ' Every settings column is overwritten from the object, not only the ones that
            ' changed. An object built from scratch with a few properties set resets all other
            ' columns to the property defaults or to NULL. To change a few settings, start from
            ' the object a getter returned.
            cmd.Parameters.AddWithValue("@HAUTEUR_ENTETE", value.OptionsPrintingConfig.HauteurEntete)
            cmd.Parameters("@HAUTEUR_ENTETE").Direction = ParameterDirection.Input

            ' A path that is Nothing in the object clears the stored path to NULL.
            cmd.Parameters.AddWithValue("@CHEMIN_LOGO", value.OptionsPrintingConfig.CheminLogo)
            cmd.Parameters("@CHEMIN_LOGO").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHEMIN_CG", value.OptionsPrintingConfig.CheminCG)
            cmd.Parameters("@CHEMIN_CG").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@IMP_LOGO", value.OptionsPrintingConfig.ImprimerLogo)
            cmd.Parameters("@IMP_LOGO").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@IMP_INFO_SOC", value.OptionsPrintingConfig.ImprimerBlocInfoSociete)
            cmd.Parameters("@IMP_INFO_SOC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@IMP_DATE_EDITION", value.OptionsPrintingConfig.ImprimerBlocDateEdition)
            cmd.Parameters("@IMP_DATE_EDITION").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@IMP_CG", value.OptionsPrintingConfig.ImprimerConditionGenerales)
            cmd.Parameters("@IMP_CG").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@IMP_BLOC_LOC", value.OptionsPrintingConfig.ImprimerBlocElementLouer)
            cmd.Parameters("@IMP_BLOC_LOC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@IMP_BLOC_ACC", value.OptionsPrintingConfig.ImprimerBlocAccessoire)
            cmd.Parameters("@IMP_BLOC_ACC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@IMP_BLOC_LIVR", value.OptionsPrintingConfig.ImprimerBlocLivraison)
            cmd.Parameters("@IMP_BLOC_LIVR").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@IMP_BLOC_COMPL", value.OptionsPrintingConfig.ImprimerBlocComplement)
            cmd.Parameters("@IMP_BLOC_COMPL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@IMP_BLOC_SIGN_CLI", value.OptionsPrintingConfig.ImprimerBlocSignatureClient)
            cmd.Parameters("@IMP_BLOC_SIGN_CLI").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@IMP_BLOC_SIGN_SOC", value.OptionsPrintingConfig.ImprimerBlocSignatureSociete)
            cmd.Parameters("@IMP_BLOC_SIGN_SOC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@IMP_BLOC_OBSERV", value.OptionsPrintingConfig.ImprimerBlocObservation)
            cmd.Parameters("@IMP_BLOC_OBSERV").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@IMP_BLOC_REMARQUE", value.OptionsPrintingConfig.ImprimerBlocRemarque)
            cmd.Parameters("@IMP_BLOC_REMARQUE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TITRE_PAGE1", value.OptionsPrintingConfig.TitrePage1)
            cmd.Parameters("@TITRE_PAGE1").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TITRE_PAGE2", value.OptionsPrintingConfig.TitrePage2)
            cmd.Parameters("@TITRE_PAGE2").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TITRE_PAGE3", value.OptionsPrintingConfig.TitrePage3)
            cmd.Parameters("@TITRE_PAGE3").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@RECTO_VERSO", value.OptionsPrintingConfig.ImprimerRectoVerso)
            cmd.Parameters("@RECTO_VERSO").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@HEURE_DEBUT_FACT", value.OptionsPrintingConfig.HeureDebutFacturationJour)
            cmd.Parameters("@HEURE_DEBUT_FACT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@HEURE_FIN_FACT", value.OptionsPrintingConfig.HeureFinFacturationJour)
            cmd.Parameters("@HEURE_FIN_FACT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FACTURER_LUNDI", value.OptionsPrintingConfig.LundiEstAFacturer)
            cmd.Parameters("@FACTURER_LUNDI").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FACTURER_MARDI", value.OptionsPrintingConfig.MardiEstAFacturer)
            cmd.Parameters("@FACTURER_MARDI").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FACTURER_MERCREDI", value.OptionsPrintingConfig.MercrediEstAFacturer)
            cmd.Parameters("@FACTURER_MERCREDI").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FACTURER_JEUDI", value.OptionsPrintingConfig.JeudiEstAFacturer)
            cmd.Parameters("@FACTURER_JEUDI").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FACTURER_VENDREDI", value.OptionsPrintingConfig.VendrediEstAFacturer)
            cmd.Parameters("@FACTURER_VENDREDI").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FACTURER_SAMEDI", value.OptionsPrintingConfig.SamediEstAFacturer)
            cmd.Parameters("@FACTURER_SAMEDI").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FACTURER_DIMANCHE", value.OptionsPrintingConfig.DimancheEstAFacturer)
            cmd.Parameters("@FACTURER_DIMANCHE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_TITRE_BLOC", value.OptionsPrintingConfig.TitreBlocElementLouer)
            cmd.Parameters("@B_LOC_TITRE_BLOC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_AFFICH_COL1", value.OptionsPrintingConfig.AfficherElementLouerCol1)
            cmd.Parameters("@B_LOC_AFFICH_COL1").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_AFFICH_COL2", value.OptionsPrintingConfig.AfficherElementLouerCol2)
            cmd.Parameters("@B_LOC_AFFICH_COL2").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_AFFICH_COL3", value.OptionsPrintingConfig.AfficherElementLouerCol3)
            cmd.Parameters("@B_LOC_AFFICH_COL3").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_AFFICH_COL4", value.OptionsPrintingConfig.AfficherElementLouerCol4)
            cmd.Parameters("@B_LOC_AFFICH_COL4").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_AFFICH_COL5", value.OptionsPrintingConfig.AfficherElementLouerCol5)
            cmd.Parameters("@B_LOC_AFFICH_COL5").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_AFFICH_COL6", value.OptionsPrintingConfig.AfficherElementLouerCol6)
            cmd.Parameters("@B_LOC_AFFICH_COL6").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_AFFICH_COL7", value.OptionsPrintingConfig.AfficherElementLouerCol7)
            cmd.Parameters("@B_LOC_AFFICH_COL7").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_AFFICH_COL8", value.OptionsPrintingConfig.AfficherElementLouerCol8)
            cmd.Parameters("@B_LOC_AFFICH_COL8").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_AFFICH_COL9", value.OptionsPrintingConfig.AfficherElementLouerCol9)
            cmd.Parameters("@B_LOC_AFFICH_COL9").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_AFFICH_COL10", value.OptionsPrintingConfig.AfficherElementLouerCol10)
            cmd.Parameters("@B_LOC_AFFICH_COL10").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_AFFICH_COL11", value.OptionsPrintingConfig.AfficherElementLouerCol11)
            cmd.Parameters("@B_LOC_AFFICH_COL11").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_AFFICH_COL12", value.OptionsPrintingConfig.AfficherElementLouerCol12)
            cmd.Parameters("@B_LOC_AFFICH_COL12").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_TITRE_COL1", value.OptionsPrintingConfig.ElementLouerTitreCol1)
            cmd.Parameters("@B_LOC_TITRE_COL1").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_TITRE_COL2", value.OptionsPrintingConfig.ElementLouerTitreCol2)
            cmd.Parameters("@B_LOC_TITRE_COL2").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_TITRE_COL3", value.OptionsPrintingConfig.ElementLouerTitreCol3)
            cmd.Parameters("@B_LOC_TITRE_COL3").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_TITRE_COL4", value.OptionsPrintingConfig.ElementLouerTitreCol4)
            cmd.Parameters("@B_LOC_TITRE_COL4").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_TITRE_COL5", value.OptionsPrintingConfig.ElementLouerTitreCol5)
            cmd.Parameters("@B_LOC_TITRE_COL5").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_TITRE_COL6", value.OptionsPrintingConfig.ElementLouerTitreCol6)
            cmd.Parameters("@B_LOC_TITRE_COL6").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_TITRE_COL7", value.OptionsPrintingConfig.ElementLouerTitreCol7)
            cmd.Parameters("@B_LOC_TITRE_COL7").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_TITRE_COL8", value.OptionsPrintingConfig.ElementLouerTitreCol8)
            cmd.Parameters("@B_LOC_TITRE_COL8").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_TITRE_COL9", value.OptionsPrintingConfig.ElementLouerTitreCol9)
            cmd.Parameters("@B_LOC_TITRE_COL9").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_TITRE_COL10", value.OptionsPrintingConfig.ElementLouerTitreCol10)
            cmd.Parameters("@B_LOC_TITRE_COL10").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_TITRE_COL11", value.OptionsPrintingConfig.ElementLouerTitreCol11)
            cmd.Parameters("@B_LOC_TITRE_COL11").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_TITRE_COL12", value.OptionsPrintingConfig.ElementLouerTitreCol12)
            cmd.Parameters("@B_LOC_TITRE_COL12").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_ENTETE_COL3_COL4", value.OptionsPrintingConfig.ElementLouerSurTitreCol3et4)
            cmd.Parameters("@B_LOC_ENTETE_COL3_COL4").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_LOC_ENTETE_COL5_COL6", value.OptionsPrintingConfig.ElementLouerSurTitreCol5et6)
            cmd.Parameters("@B_LOC_ENTETE_COL5_COL6").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_OBS_TITRE", value.OptionsPrintingConfig.TitreBlocObservation)
            cmd.Parameters("@B_OBS_TITRE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_OBS_SSTITRE_COL1", value.OptionsPrintingConfig.SousTitreBlocObservationCol1)
            cmd.Parameters("@B_OBS_SSTITRE_COL1").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_OBS_SSTITRE_COL2", value.OptionsPrintingConfig.SousTitreBlocObservationCol2)
            cmd.Parameters("@B_OBS_SSTITRE_COL2").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_OBS_L2C1", value.OptionsPrintingConfig.TextBlocObservationL2C1)
            cmd.Parameters("@B_OBS_L2C1").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_OBS_L2C2", value.OptionsPrintingConfig.TextBlocObservationL2C2)
            cmd.Parameters("@B_OBS_L2C2").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_OBS_L3C1", value.OptionsPrintingConfig.TextBlocObservationL3C1)
            cmd.Parameters("@B_OBS_L3C1").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_OBS_L3C2", value.OptionsPrintingConfig.TextBlocObservationL3C2)
            cmd.Parameters("@B_OBS_L3C2").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_OBS_SIGN1", value.OptionsPrintingConfig.BlocObservationTitreSignature1)
            cmd.Parameters("@B_OBS_SIGN1").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_OBS_SIGN2", value.OptionsPrintingConfig.BlocObservationTitreSignature2)
            cmd.Parameters("@B_OBS_SIGN2").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_OBS_SIGN3", value.OptionsPrintingConfig.BlocObservationTitreSignature3)
            cmd.Parameters("@B_OBS_SIGN3").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_OBS_SIGN4", value.OptionsPrintingConfig.BlocObservationTitreSignature4)
            cmd.Parameters("@B_OBS_SIGN4").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@B_OBS_SSTITRE_SIGN", value.OptionsPrintingConfig.BlocObservationTextSousTitreSignature)
            cmd.Parameters("@B_OBS_SSTITRE_SIGN").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NUM_EVT_IN_TITRE", value.OptionsPrintingConfig.MettreNumContratDansTitre)
            cmd.Parameters("@NUM_EVT_IN_TITRE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LLD_TYPE_LOYER", value.OptionsPrintingConfig.LLD_TypeLoyerFacturer)
            cmd.Parameters("@LLD_TYPE_LOYER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@REMARQUE_LIBRE", value.OptionsPrintingConfig.RemarqueLibre)
            cmd.Parameters("@REMARQUE_LIBRE").Direction = ParameterDirection.Input

            ' The count is stored in a local before UpdateModele runs, because UpdateModele
            ' replaces the shared cmd.
            Dim nbLignesOptions As Integer = cmd.ExecuteNonQuery()
            ' This close is needed because UpdateModele puts its own connection in the shared conn
            ' field. Without it, the Finally below would close only UpdateModele's connection.
            ModuleConnectManager.FermeConnection(conn)
            ' The label is updated after the options row, on its own connection and outside any
            ' transaction. If this step fails, the options changes are already stored.
            Dim nbLignesModele As Integer = UpdateModele(value)
            ' The result is the sum of both row counts, for example 1 + 1 = 2 when both keys
            ' match. The caller cannot tell from the total which statement found its row.
            Return nbLignesOptions + nbLignesModele

        Catch myerror As MySqlException
            ' ToString keeps the full exception text, including the stack trace, whereas the
            ' getters keep only Message.
            Throw New Exception("Error request update to Database: " & myerror.ToString)
        Finally
            ' On the success path, conn holds UpdateModele's connection by the time this runs, and
            ' UpdateModele's own Finally has already passed it to FermeConnection.
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    '******************************************************** UPDATE MODELE ******************************************************
    Public Shared Function UpdateModele(ByVal value As ModeleOptionsPrinting) As Integer

        ' This method is public, so it can be called on its own to rename a template. It changes
        ' only LIBELLE and leaves the link to the options row as it is. It returns the row count
        ' the statement reports, which is 0 when ID_MODELE matches nothing.
        Sql = "UPDATE " & m_NomTable1 & " SET "
        ' Worked text: UPDATE `modele_options_printing` SET `LIBELLE` = @LIBELLE  WHERE
        ' `ID_MODELE` = @ID_MODELE.
        Sql = Sql & "`LIBELLE` = @LIBELLE "
        Sql = Sql & " WHERE "
        Sql = Sql & "`ID_MODELE` = @ID_MODELE"

        Try
            ' This is its own connection. When Update calls this method, the assignment replaces
            ' Update's connection in the shared field after Update has closed it.
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            ' This must be the template's existing key, as set by a getter or by Insert.
            cmd.Parameters.AddWithValue("@ID_MODELE", value.IdModele)
            cmd.Parameters("@ID_MODELE").Direction = ParameterDirection.Input

            ' A label of Nothing is written as NULL, and the mappers read it back as Nothing.
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            ' When Update is the caller, it adds this count to its own.
            Return cmd.ExecuteNonQuery()

        Catch myerror As MySqlException
            ' A MySqlException here becomes a plain Exception. Update's MySqlException handler
            ' lets that through, so Update's caller sees this message rather than Update's.
            Throw New Exception("Error request update modele printing to Database: " & myerror.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    '****************************************************** Delete bdd ******************************************************'
    Public Shared Function Delete(ByVal value As ModeleOptionsPrinting) As Integer
        ' The local Sql hides the shared field, so no other method can overwrite this text.
        ' Deletes the template row, then its options row by OptionsPrintingConfig.IdOption.
        Dim Sql As String = "DELETE FROM " & m_NomTable1 & " WHERE " & "`" & "ID_MODELE" & "`" & " = @ID_MODELE "
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            ' Worked text: DELETE FROM `modele_options_printing` WHERE `ID_MODELE` = @ID_MODELE,
            ' followed by a space.
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            ' Only IdModele and OptionsPrintingConfig.IdOption are read from value.
            ' OptionsPrintingConfig must still be set: if it is Nothing, the
            ' NullReferenceException comes after the template row has already been deleted.
            cmd.Parameters.AddWithValue("@ID_MODELE", value.IdModele)
            cmd.Parameters("@ID_MODELE").Direction = ParameterDirection.Input
            ' This is the number of template rows removed. It is stored before DeleteDetail
            ' replaces the shared cmd.
            Dim nbLignesModele As Integer = cmd.ExecuteNonQuery
            ' Closed here because DeleteDetail puts its own connection in the shared conn field.
            ' Otherwise the Finally below would see only DeleteDetail's connection.
            ModuleConnectManager.FermeConnection(conn)
            ' DeleteDetail runs whether or not a template row was deleted, so the options row is
            ' removed even when ID_MODELE matched nothing. The template row is deleted first
            ' because it holds the ID_OPTIONS link; once it is gone, nothing in these two tables
            ' points at the options row. The two deletes are not atomic: if this second one fails,
            ' the template is already gone.
            Dim nbLignesOptions As Integer = DeleteDetail(value.OptionsPrintingConfig.IdOption)
            ' For example, when both rows are found the result is 1 + 1 = 2. When the template is
            ' already gone but its options row remains, the result is 0 + 1 = 1.
            Return nbLignesModele + nbLignesOptions
        Catch myerror As MySqlException
            ' A MySqlException from the template delete is wrapped here. One from DeleteDetail
            ' arrives already wrapped as a plain Exception and passes this handler.
            Throw New Exception("Error request delete Options Printing to Database: " & myerror.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Public. Deleting an options row that a template still references makes that template
    ''' disappear from every read here, because all reads use an INNER JOIN.
    ''' </summary>
    Public Shared Function DeleteDetail(_id As Int32) As Int32
        ' Worked text: DELETE FROM `options_printing` WHERE `ID_OPTIONS` = @ID_OPTIONS, followed
        ' by a space. As in Delete, the local Sql leaves the shared field untouched.
        Dim Sql As String = "DELETE FROM " & m_NomTable2 & " WHERE " & "`" & "ID_OPTIONS" & "`" & " = @ID_OPTIONS "
        Try
            ' When Delete calls this method, the assignment replaces Delete's connection in the
            ' shared field after Delete has closed it.
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            ' _id is Int32, matching the GetInt32 read of ID_OPTIONS in the mappers and the CInt
            ' conversion in Insert.
            cmd.Parameters.AddWithValue("@ID_OPTIONS", _id)
            cmd.Parameters("@ID_OPTIONS").Direction = ParameterDirection.Input

            ' Returns the number of options rows removed, which is 0 when no row has this key.
            Return cmd.ExecuteNonQuery
        Catch myerror As MySqlException
            Throw New Exception("Error request delete detail options printing to Database: " & myerror.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Returns the largest ID_MODELE as Int16, to match IdModele. On an empty table, MAX yields a
    ''' single NULL row and the method returns 0.
    ''' </summary>
    Public Shared Function GetMaxIdModele() As Int16
        Dim MaxId As Int16
        ' Worked text: SELECT MAX(`ID_MODELE`) AS MAX_ID FROM `modele_options_printing`. The alias
        ' gives the reader a fixed column name to look up.
        Dim requeteMax As String = "SELECT MAX(`" & "ID_MODELE" & "`) AS MAX_ID FROM " & m_NomTable1
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, requeteMax)

            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)

            ' An aggregate without GROUP BY returns exactly one row, so the loop body runs once.
            While dr.Read
                ' IsDBNull is called with the index that GetOrdinal finds for the alias.
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
                    ' For example, with keys 3, 5 and 9 in the table, MAX_ID is 9, and so is the
                    ' result.
                    MaxId = dr.GetInt16("MAX_ID")
                End If
            End While

            ' The result reflects the table at the moment of the query. Another insert can raise
            ' the maximum right afterwards.
            Return MaxId
        Catch myerror As MySqlException
            Throw New Exception("Error request getmaxidModele to Database: " & myerror.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

End Class
