' Loads, creates, updates and deletes pricing models stored across two MySQL tables: each
' `modele_tarification` row points through ID_TARIFICATION to one `tarification` row that holds
' the amounts, rates and formula. Reads run a joined SELECT and hand the reader to one of two
' mappers, which turn rows into ModeleTarification objects. Writes go one table at a time: Insert
' adds the `tarification` row, reads back its generated id, adds a linked TarificationSpecifique
' through TarificationData and then adds the `modele_tarification` row, and Update and Delete
' chain their steps the same way. Every step opens its own connection through
' InitialiseConnectionInXmlFile and closes it through FermeConnection, and all steps share the
' thread-static Sql, conn, cmd and dr fields.
Imports galrarix.soltetia.CoreStd
Imports MySql.Data.MySqlClient

''' <summary>
''' All members are Shared, so the class is used without an instance, and the per-call state lives
''' in the thread-static fields below.
''' </summary>
Public Class ModeleTarificationData
    Private Const m_NomTable1 As String = "`modele_tarification`"
    Private Const m_NomTable2 As String = "`tarification`"

#Region "SELECT"
    ''' <summary>
    ''' These fields are Shared and ThreadStatic, so every call on one thread uses the same Sql,
    ''' conn, cmd and dr. A method called from another one reassigns them, so the caller closes
    ''' its own connection before that call. For example, Insert calls InsertDetail.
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

    Private Shared InfoConn As New InfoConnection


    ''' <summary>
    ''' FONCTION DE RECUPERATION DES MODELE TARIF EN BASE
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function GetModeleTarificationList() As ModeleTarificationList

        Sql = "SELECT * FROM `modele_tarification`"
        Sql += "INNER JOIN `tarification` ON `tarification`.`ID_TARIFICATION` = `modele_tarification`.`ID_TARIFICATION` "
        ' EST_DEFAUT is sorted descending, so rows flagged as default (1) come before the others
        ' (0), and the default model, if there is one, is first in the list. No second sort key is
        ' given, so the order among the remaining rows is not fixed.
        Sql += " ORDER BY `modele_tarification`.`EST_DEFAUT` DESC"

        ' The returned list comes from CreateListObjModeleTarification.


        Try

            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            ' The reader is tied to the open conn, so it has to be fully read by the mapper before
            ' the Finally block closes that connection.
            dr = ExecuteSelectRequete(cmd)

            Dim _list As ModeleTarificationList = CreateListObjModeleTarification(dr)
            ' The reader is closed here, before the return. The connection is closed afterwards in
            ' Finally, on both the success path and the error path.
            CloseDataReader(dr)

            Return _list
        Catch ex As MySqlException
            ' Only MySqlException is caught and rewrapped as a plain Exception carrying just the
            ' message. Cast or null errors raised by the mapper's Get calls are not
            ' MySqlException, so they reach the caller unchanged.
            Throw New Exception("Error getModeleTarificationList to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' retourne les modeles de tarif d'une source, le modele par defaut en premier
    ''' </summary>
    ''' <param name="_idSource"></param>
    ''' <returns></returns>
    Public Shared Function GetModeleTarificationListByIdSource(_idSource As Int16) As ModeleTarificationList

        Sql = "SELECT * FROM `modele_tarification`"
        Sql += "INNER JOIN `tarification` ON `tarification`.`ID_TARIFICATION` = `modele_tarification`.`ID_TARIFICATION` "
        Sql += " WHERE `SOURCE_MODELE` = @SOURCE_MODELE "
        Sql += " ORDER BY `modele_tarification`.`EST_DEFAUT` DESC"


        Try

            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            ' A source with no models gives an empty list, not Nothing, because
            ' CreateListObjModeleTarification returns an empty list when the reader has no rows.
            cmd.Parameters.AddWithValue("@SOURCE_MODELE", _idSource)
            cmd.Parameters("@SOURCE_MODELE").Direction = ParameterDirection.Input
            dr = ExecuteSelectRequete(cmd)

            Dim _list As ModeleTarificationList = CreateListObjModeleTarification(dr)
            CloseDataReader(dr)

            Return _list
        Catch ex As MySqlException
            Throw New Exception("Error getModeleTarificationList to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Returns one model joined to its tarification row. Because of the INNER JOIN, a model whose
    ''' tarification row is missing is not found either and also yields the default object.
    ''' </summary>
    Public Shared Function GetModeleTarificationByIdModele(_id As Integer) As ModeleTarification

        Sql = "SELECT * FROM `modele_tarification`"
        Sql += " INNER JOIN `tarification` ON `tarification`.`ID_TARIFICATION` = `modele_tarification`.`ID_TARIFICATION` "

        Sql += " WHERE `ID_MODELE` = @ID_MODELE"


        ' A missing id gives the default object built by CreateSingleObjModeleTarification.

        Try

            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_MODELE", _id)
            cmd.Parameters("@ID_MODELE").Direction = ParameterDirection.Input

            dr = ExecuteSelectRequete(cmd)

            Dim _objet As ModeleTarification = CreateSingleObjModeleTarification(dr)
            CloseDataReader(dr)

            Return _objet


        Catch ex As MySqlException
            Throw New Exception("Error getModeleTarificationByIdModele to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Builds one ModeleTarification per row. A null reader or an empty result gives an empty list.
    ''' Any exception while reading is passed on to the caller.
    ''' </summary>
    Private Shared Function CreateListObjModeleTarification(_dr As MySqlDataReader) As ModeleTarificationList
        Try
            Dim _List As New ModeleTarificationList

            If _dr IsNot Nothing Then
                While _dr.Read()

                    Dim _Value As New ModeleTarification

                    ' Columns are read by name, so their order in SELECT * does not matter, but
                    ' each name must exist in the joined result or the read throws.
                    _Value.IdModele = _dr.GetInt32("ID_MODELE")
                    _Value.IdTarification = _dr.GetInt32("ID_TARIFICATION")
                    ' Only LIBELLE, FORMULE and REMARQUE are checked for DBNull. A NULL in any
                    ' other column makes its Get call throw, and the exception reaches the caller.
                    If _dr("LIBELLE") IsNot DBNull.Value Then
                        _Value.Libelle = _dr.GetString("LIBELLE")
                    Else
                        _Value.Libelle = Nothing
                    End If

                    _Value.SourceModele = _dr.GetInt16("SOURCE_MODELE")
                    ' The column TYPE_TARIF_BASE maps to the property SourceTarifBase. Insert and
                    ' Update write SourceTarifBase back to TYPE_TARIF_BASE, so the mapping goes
                    ' both ways.
                    _Value.SourceTarifBase = _dr.GetInt16("TYPE_TARIF_BASE")
                    _Value.FrequenceTarifBase = _dr.GetInt16("FREQUENCE_TARIF_BASE")
                    _Value.MontantBaseHT = _dr.GetDecimal("TARIF_BASE_HT")

                    _Value.Distance = _dr.GetDecimal("DISTANCE")
                    _Value.PrixKM = _dr.GetDecimal("PRIX_KM")
                    _Value.PourcentageReduction = _dr.GetDecimal("POURCENTAGE_REDUC")
                    _Value.TauxTVA = _dr.GetDecimal("TAUX_TVA")

                    _Value.TotalFixeHT = _dr.GetDecimal("TOTAL_FIXE_HT")
                    _Value.TotalFixeJournalierHT = _dr.GetDecimal("TOTAL_FIXE_JOURNALIER")
                    _Value.TotalCalculerParFormule = _dr.GetDecimal("TOTAL_FORMULE_HT")

                    If _dr("FORMULE") IsNot DBNull.Value Then
                        _Value.Formule = _dr.GetString("FORMULE")
                    Else
                        _Value.Formule = Nothing
                    End If

                    _Value.TypeTotal = _dr.GetInt16("TYPE_TOTAL")

                    ' FORFAIT_LIVR and EST_DEFAUT are read with GetBoolean, so the stored value is
                    ' taken as true or false rather than as a number.
                    _Value.Forfait_Livr = _dr.GetBoolean("FORFAIT_LIVR")
                    _Value.TauxAssurance = _dr.GetDecimal("TAUX_ASSURANCE")
                    _Value.NbTrajetLivr = _dr.GetInt16("NB_TRAJET_LIVR")

                    If _dr("REMARQUE") IsNot DBNull.Value Then
                        _Value.Remarque = _dr.GetString("REMARQUE")
                    Else
                        _Value.Remarque = Nothing
                    End If
                    _Value.EstModeleParDefaut = _dr.GetBoolean("EST_DEFAUT")

                    _List.Add(_Value)

                End While
            End If

            Return _List
        Catch ex As Exception
            ' A bare Throw rethrows the same exception with its original stack trace. The Try adds
            ' no handling of its own.
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Maps every row onto the same object, so with several rows the last one wins. With no row, it
    ''' returns a new ModeleTarification with default values rather than Nothing. A read error
    ''' is passed on to the caller.
    ''' </summary>
    Private Shared Function CreateSingleObjModeleTarification(_dr As MySqlDataReader) As ModeleTarification
        Try
            Dim _Value As New ModeleTarification

            If _dr IsNot Nothing Then
                While _dr.Read()


                    ' This mapper reads the same columns with the same DBNull rules as
                    ' CreateListObjModeleTarification. A column added to one of them needs the
                    ' same change in the other.
                    _Value.IdModele = _dr.GetInt32("ID_MODELE")
                    _Value.IdTarification = _dr.GetInt32("ID_TARIFICATION")
                    If _dr("LIBELLE") IsNot DBNull.Value Then
                        _Value.Libelle = _dr.GetString("LIBELLE")
                    Else
                        _Value.Libelle = Nothing
                    End If

                    _Value.SourceModele = _dr.GetInt16("SOURCE_MODELE")
                    _Value.SourceTarifBase = _dr.GetInt16("TYPE_TARIF_BASE")
                    _Value.FrequenceTarifBase = _dr.GetInt16("FREQUENCE_TARIF_BASE")
                    _Value.MontantBaseHT = _dr.GetDecimal("TARIF_BASE_HT")

                    _Value.Distance = _dr.GetDecimal("DISTANCE")
                    _Value.PrixKM = _dr.GetDecimal("PRIX_KM")
                    _Value.PourcentageReduction = _dr.GetDecimal("POURCENTAGE_REDUC")
                    _Value.TauxTVA = _dr.GetDecimal("TAUX_TVA")

                    _Value.TotalFixeHT = _dr.GetDecimal("TOTAL_FIXE_HT")
                    _Value.TotalFixeJournalierHT = _dr.GetDecimal("TOTAL_FIXE_JOURNALIER")
                    _Value.TotalCalculerParFormule = _dr.GetDecimal("TOTAL_FORMULE_HT")

                    If _dr("FORMULE") IsNot DBNull.Value Then
                        _Value.Formule = _dr.GetString("FORMULE")
                    Else
                        _Value.Formule = Nothing
                    End If

                    _Value.TypeTotal = _dr.GetInt16("TYPE_TOTAL")

                    _Value.Forfait_Livr = _dr.GetBoolean("FORFAIT_LIVR")
                    _Value.TauxAssurance = _dr.GetDecimal("TAUX_ASSURANCE")
                    _Value.NbTrajetLivr = _dr.GetInt16("NB_TRAJET_LIVR")

                    If _dr("REMARQUE") IsNot DBNull.Value Then
                        _Value.Remarque = _dr.GetString("REMARQUE")
                    Else
                        _Value.Remarque = Nothing
                    End If

                    _Value.EstModeleParDefaut = _dr.GetBoolean("EST_DEFAUT")


                End While
            End If

            Return _Value
        Catch ex As Exception
            Throw
        End Try

    End Function

#Region "CRUD"
    ''' <summary>
    ''' insertion du model de tarif et de l'item tarif detail
    ''' et aussi le tarififcation specifique de ce detail
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    Public Shared Function Insert(value As ModeleTarification) As Integer
        ' The VALUES list is positional and has 19 entries, so it must follow the exact column
        ' order of `tarification`. A column added to that table breaks this insert until the list
        ' is changed to match.
        Sql = "INSERT INTO `tarification` VALUES (@ID_TARIFICATION,@TYPE_TARIF_BASE,@FREQUENCE_TARIF_BASE,@NUM_TARIF_ITEM,@TAUX_TVA,@TARIF_BASE_HT,@PRIX_KM,@DISTANCE,@POURCENTAGE_REDUC, @TOTAL_FIXE_HT,@TOTAL_FIXE_JOURNALIER,@TOTAL_FORMULE_HT,@FORMULE,@TYPE_TOTAL,@FORFAIT_LIVR,@TAUX_ASSURANCE,@USE_ASSUR_IN_FICHE_ITEM,@NB_TRAJET_LIVR,@REMARQUE)"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' No id is supplied. The id the database stores is read back afterwards from this
            ' command.
            cmd.Parameters.AddWithValue("@ID_TARIFICATION", Nothing)
            cmd.Parameters("@ID_TARIFICATION").Direction = ParameterDirection.Input
            ' Parameters are bound by name, so the order in which they are added here does not
            ' have to match the order of the VALUES list.
            cmd.Parameters.AddWithValue("@TYPE_TARIF_BASE", value.SourceTarifBase)
            cmd.Parameters("@TYPE_TARIF_BASE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FREQUENCE_TARIF_BASE", value.FrequenceTarifBase)
            cmd.Parameters("@FREQUENCE_TARIF_BASE").Direction = ParameterDirection.Input
            ' NumTarifItem is written here and in Update, but neither mapper reads NUM_TARIF_ITEM
            ' back into the object.
            cmd.Parameters.AddWithValue("@NUM_TARIF_ITEM", value.NumTarifItem)
            cmd.Parameters("@NUM_TARIF_ITEM").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_BASE_HT", value.MontantBaseHT)
            cmd.Parameters("@TARIF_BASE_HT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DISTANCE", value.Distance)
            cmd.Parameters("@DISTANCE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PRIX_KM", value.PrixKM)
            cmd.Parameters("@PRIX_KM").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TAUX_TVA", value.TauxTVA)
            cmd.Parameters("@TAUX_TVA").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@POURCENTAGE_REDUC", value.PourcentageReduction)
            cmd.Parameters("@POURCENTAGE_REDUC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TOTAL_FIXE_HT", value.TotalFixeHT)
            cmd.Parameters("@TOTAL_FIXE_HT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TOTAL_FIXE_JOURNALIER", value.TotalFixeJournalierHT)
            cmd.Parameters("@TOTAL_FIXE_JOURNALIER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TOTAL_FORMULE_HT", value.TotalCalculerParFormule)
            cmd.Parameters("@TOTAL_FORMULE_HT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FORMULE", value.Formule)
            cmd.Parameters("@FORMULE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TYPE_TOTAL", value.TypeTotal)
            cmd.Parameters("@TYPE_TOTAL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FORFAIT_LIVR", value.Forfait_Livr)
            cmd.Parameters("@FORFAIT_LIVR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TAUX_ASSURANCE", value.TauxAssurance)
            cmd.Parameters("@TAUX_ASSURANCE").Direction = ParameterDirection.Input
            ' A model has no such flag: the column's default (0) is sent.
            cmd.Parameters.AddWithValue("@USE_ASSUR_IN_FICHE_ITEM", False)
            cmd.Parameters("@USE_ASSUR_IN_FICHE_ITEM").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NB_TRAJET_LIVR", value.NbTrajetLivr)
            cmd.Parameters("@NB_TRAJET_LIVR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input

            cmd.ExecuteNonQuery()

            ' The id is the one the database assigned to this command's insert. It is also
            ' written back into the caller's object.
            value.IdTarification = CInt(cmd.LastInsertedId)
            FermeConnection(conn)

            ' The new TarificationSpecifique gets only IdTarification, which links it to the row
            ' just inserted. Its other properties keep whatever values the type gives them by
            ' default.
            Dim _tarifSpecifique As New TarificationSpecifique

            _tarifSpecifique.IdTarification = value.IdTarification
            TarificationData.InsertTarificationSpecifique(_tarifSpecifique)

            ' The return value is the new ID_MODELE, not the tarification id. For example, if the
            ' tarification row gets id 42 and the model row gets id 7, Insert returns 7 and leaves
            ' value.IdTarification = 42 and value.IdModele = 7.
            Return InsertDetail(value)


        Catch ex As MySqlException
            ' InsertDetail already turns its own MySqlException into a plain Exception, so that
            ' exception passes through this Catch without being wrapped a second time.
            Throw New Exception("Error request inserting to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' The VALUES list is positional and must follow the column order of `modele_tarification`. The
    ''' ID_MODELE is passed as Nothing and the id the database assigned is read back from this
    ''' command, as in Insert.
    ''' </summary>
    Private Shared Function InsertDetail(value As ModeleTarification) As Integer
        ' The five values match the five columns of `modele_tarification` in table order.
        Sql = "INSERT INTO `modele_tarification` VALUES (@ID_MODELE,@LIBELLE, @ID_TARIFICATION,@SOURCE_MODELE,@EST_DEFAUT)"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_MODELE", Nothing)
            cmd.Parameters("@ID_MODELE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            ' IdTarification must already hold the id that Insert wrote back from the
            ' `tarification` insert. This value is the link the joined SELECTs follow.
            cmd.Parameters.AddWithValue("@ID_TARIFICATION", value.IdTarification)
            cmd.Parameters("@ID_TARIFICATION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@SOURCE_MODELE", value.SourceModele)
            cmd.Parameters("@SOURCE_MODELE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EST_DEFAUT", value.EstModeleParDefaut)
            cmd.Parameters("@EST_DEFAUT").Direction = ParameterDirection.Input

            cmd.ExecuteNonQuery()

            value.IdModele = CInt(cmd.LastInsertedId)
            Return value.IdModele


        Catch ex As MySqlException
            Throw New Exception("Error request inserting Detail Item to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Updates the `tarification` row by IdTarification, then the `modele_tarification` row by
    ''' IdModele. It returns the sum of both ExecuteNonQuery counts, for example 1 + 1 = 2 when each
    ''' statement reports one row and 0 when neither id matches.
    ''' </summary>
    Public Shared Function Update(value As ModeleTarification) As Integer

        ' USE_ASSUR_IN_FICHE_ITEM and ID_TARIFICATION are not in the SET list, so an update leaves
        ' both as they are stored.
        Sql = "UPDATE `tarification` SET `TYPE_TARIF_BASE` = @TYPE_TARIF_BASE,`FREQUENCE_TARIF_BASE` = @FREQUENCE_TARIF_BASE,`TARIF_BASE_HT` = @TARIF_BASE_HT,`TAUX_TVA` = @TAUX_TVA,`DISTANCE` = @DISTANCE,`PRIX_KM` = @PRIX_KM, `NUM_TARIF_ITEM` = @NUM_TARIF_ITEM,`POURCENTAGE_REDUC` = @POURCENTAGE_REDUC,`TOTAL_FIXE_HT` = @TOTAL_FIXE_HT,`TOTAL_FIXE_JOURNALIER` = @TOTAL_FIXE_JOURNALIER,`TOTAL_FORMULE_HT` = @TOTAL_FORMULE_HT, `FORMULE` = @FORMULE,`TYPE_TOTAL` = @TYPE_TOTAL,`FORFAIT_LIVR` = @FORFAIT_LIVR,`TAUX_ASSURANCE` = @TAUX_ASSURANCE,  `NB_TRAJET_LIVR` = @NB_TRAJET_LIVR, `REMARQUE` = @REMARQUE WHERE `ID_TARIFICATION` = @ID_TARIFICATION "


        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_TARIFICATION", value.IdTarification)
            cmd.Parameters("@ID_TARIFICATION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TYPE_TARIF_BASE", value.SourceTarifBase)
            cmd.Parameters("@TYPE_TARIF_BASE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FREQUENCE_TARIF_BASE", value.FrequenceTarifBase)
            cmd.Parameters("@FREQUENCE_TARIF_BASE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NUM_TARIF_ITEM", value.NumTarifItem)
            cmd.Parameters("@NUM_TARIF_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TARIF_BASE_HT", value.MontantBaseHT)
            cmd.Parameters("@TARIF_BASE_HT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DISTANCE", value.Distance)
            cmd.Parameters("@DISTANCE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PRIX_KM", value.PrixKM)
            cmd.Parameters("@PRIX_KM").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TAUX_TVA", value.TauxTVA)
            cmd.Parameters("@TAUX_TVA").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@POURCENTAGE_REDUC", value.PourcentageReduction)
            cmd.Parameters("@POURCENTAGE_REDUC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TOTAL_FIXE_HT", value.TotalFixeHT)
            cmd.Parameters("@TOTAL_FIXE_HT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TOTAL_FIXE_JOURNALIER", value.TotalFixeJournalierHT)
            cmd.Parameters("@TOTAL_FIXE_JOURNALIER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TOTAL_FORMULE_HT", value.TotalCalculerParFormule)
            cmd.Parameters("@TOTAL_FORMULE_HT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FORMULE", value.Formule)
            cmd.Parameters("@FORMULE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TYPE_TOTAL", value.TypeTotal)
            cmd.Parameters("@TYPE_TOTAL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FORFAIT_LIVR", value.Forfait_Livr)
            cmd.Parameters("@FORFAIT_LIVR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TAUX_ASSURANCE", value.TauxAssurance)
            cmd.Parameters("@TAUX_ASSURANCE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NB_TRAJET_LIVR", value.NbTrajetLivr)
            cmd.Parameters("@NB_TRAJET_LIVR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input

            Dim _update1 As Integer = cmd.ExecuteNonQuery
            FermeConnection(conn)

            ' UpdateDetail is also Public, so a caller can change only the model row without
            ' touching the pricing values.
            Dim _update2 As Integer = UpdateDetail(value)

            Return _update1 + _update2

        Catch ex As MySqlException
            ' Unlike the SELECT methods, the write methods use ex.ToString, so the new message
            ' also contains the original stack trace.
            Throw New Exception("Error request update to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try


    End Function

    ''' <summary>
    ''' ID_TARIFICATION is not in the SET list, so this update cannot point a model at a different
    ''' tarification row.
    ''' </summary>
    Public Shared Function UpdateDetail(value As ModeleTarification) As Integer

        Sql = "UPDATE `modele_tarification` SET `LIBELLE` = @LIBELLE,`SOURCE_MODELE` = @SOURCE_MODELE,`EST_DEFAUT` = @EST_DEFAUT  WHERE `ID_MODELE` = @ID_MODELE"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_MODELE", value.IdModele)
            cmd.Parameters("@ID_MODELE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@SOURCE_MODELE", value.SourceModele)
            cmd.Parameters("@SOURCE_MODELE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EST_DEFAUT", value.EstModeleParDefaut)
            cmd.Parameters("@EST_DEFAUT").Direction = ParameterDirection.Input
            ' Returns the row count reported for the statement, which is 0 when no row has this
            ' IdModele.
            Return cmd.ExecuteNonQuery

        Catch ex As MySqlException
            Throw New Exception("Error request update to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Removes the model row by IdModele, then its tarification row and the linked
    ''' TarificationSpecifique rows by IdTarification, so value must carry both ids. An object
    ''' loaded through GetModeleTarificationByIdModele has both.
    ''' </summary>
    Public Shared Function Delete(value As ModeleTarification) As Integer
        ' A local string is used here instead of the shared Sql field, but conn and cmd are still
        ' the shared ones that DeleteDetail reassigns.
        Dim SQLDELETE As String = "DELETE FROM `modele_tarification` WHERE `ID_MODELE` = @ID_MODELE "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, SQLDELETE)

            cmd.Parameters.AddWithValue("@ID_MODELE", value.IdModele)
            cmd.Parameters("@ID_MODELE").Direction = ParameterDirection.Input

            Dim _delete As Integer = cmd.ExecuteNonQuery
            FermeConnection(conn)

            ' The connection is closed on the line before because DeleteDetail replaces the shared
            ' conn with its own.
            Dim _delete2 As Integer = DeleteDetail(value.IdTarification)

            ' The third count is whatever TarificationData reports for the TarificationSpecifique
            ' rows it deletes, so the total can be above 2 when several rows are linked.
            Dim _delete3 As Integer = TarificationData.DeleteTarificationSpecifiqueByIdTarification(value.IdTarification)

            Return _delete + _delete2 + _delete3

        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Deletes only the `tarification` row. A model row that still points at this id then drops out
    ''' of every joined SELECT in this class.
    ''' </summary>
    Public Shared Function DeleteDetail(_id As Integer) As Integer
        Dim SQLDELETE As String = "DELETE FROM `tarification` WHERE `ID_TARIFICATION` = @ID_TARIFICATION "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, SQLDELETE)

            cmd.Parameters.AddWithValue("@ID_TARIFICATION", _id)
            cmd.Parameters("@ID_TARIFICATION").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery

        Catch ex As MySqlException
            Throw New Exception("Error request delete detail to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try

    End Function

#End Region


    ''' <summary>
    ''' Returns the highest ID_MODELE in `modele_tarification`. MAX gives one row, so the loop runs
    ''' once. On an empty table MAX is NULL and the method returns 0.
    ''' </summary>
    Public Shared Function GetMaxIdModele() As Integer

        Dim _SQL As String = "SELECT MAX(`ID_MODELE`) AS MAX_ID FROM `modele_tarification`"

        Dim _id As Integer
        Try
            conn = InitialiseConnectionInXmlFile(True)

            cmd = CreateCommande(conn, _SQL)


            dr = ExecuteSelectRequete(cmd)

            While dr.Read()
                Dim p_obj As Integer

                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
                    p_obj = dr.GetInt32("MAX_ID")
                End If

                _id = p_obj

            End While
            Return _id
        Catch ex As MySqlException
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try

    End Function


End Class
