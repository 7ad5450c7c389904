' Reads and writes the general settings kept in the MySQL table parametrage_general, together with
' the matching invoice counter row in fact2018_compteur. Each public method follows the same
' steps. It builds its SQL text, gets a connection from InitialiseConnectionInXmlFile and wraps it
' in a command with named parameters. It then executes the command and hands the connection to
' FermeConnection in a Finally block. GetParametrageGeneralById joins the two tables and passes
' the reader to CreateSingleObjParametrageGeneral, which fills a ParametrageGeneral and its nested
' CompteurFacture. Update binds the same property set as Insert, then writes the counter through
' Facture2018Data.UpdateCompteurFacture. A MySqlException is rethrown as a plain Exception whose
' text names the operation.
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd

''' <summary>
''' Every member is Shared and there is no instance state, so callers go through the type name, as
''' in ParametrageGeneralData.GetMaxId(). No public method calls another method of this class while
''' its connection is open. The private mapper receives the reader as an argument and does not touch
''' conn, so a method's per-thread conn is not replaced before its own Finally block closes it.
''' </summary>
Public Class ParametrageGeneralData

    ''' <summary>
    ''' All state is Shared; Sql, conn, cmd and dr are per thread. Each method assigns conn, cmd
    ''' and dr for its own call and closes conn in its Finally block.
    ''' </summary>
    Private Shared InfoConn As New InfoConnection
    ''' <summary>
    ''' A ThreadStatic field starts as Nothing on every thread, so each method assigns Sql before it
    ''' builds the command. Delete and GetMaxId declare a local Sql instead, which hides this field
    ''' inside those two methods.
    ''' </summary>
    <System.ThreadStatic> Private Shared Sql As String
    ''' <summary>
    ''' Holds the connection of the call in progress on this thread. Because it is per thread, two
    ''' threads running Update at the same time each hand their own connection to FermeConnection.
    ''' </summary>
    <System.ThreadStatic> Private Shared conn As MySqlConnection
    ''' <summary>
    ''' Reassigned from CreateCommande on every call before any parameter is added to it.
    ''' </summary>
    <System.ThreadStatic> Private Shared cmd As MySqlCommand

    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand

    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet

    ''' <summary>
    ''' Set only by GetParametrageGeneralById and GetMaxId, from ExecuteSelectRequete and from the
    ''' aggregate query. The insert, update and delete methods run non-query statements and leave it
    ''' as it was.
    ''' </summary>
    <System.ThreadStatic> Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader

    ''' <summary>
    ''' The backquotes are part of the constant, so it can be concatenated straight into SQL. Only
    ''' GetParametrageGeneralById uses it; every other statement spells the table name literally, so
    ''' a table rename has to be made in each string.
    ''' </summary>
    Private Const m_NomTableParam As String = "`parametrage_general`"
    Private Const m_NomTableCompteurFact As String = "`fact2018_compteur`"

#Region "GET"

    ''' <summary>
    ''' Loads one settings record with its invoice counter. _id is an Int16, so IDs above 32767
    ''' cannot be requested. Raises an error when mapping fails, and returns a default-valued
    ''' object when no row matches.
    ''' </summary>
    Public Shared Function GetParametrageGeneralById(_id As Int16) As ParametrageGeneral

        ' The query text holds only constant parts; the requested ID travels as the @ID_PARAM
        ' parameter and never inside the string.
        Sql = "SELECT * FROM " & m_NomTableParam
        ' INNER JOIN keeps a settings row only when fact2018_compteur has a row whose ID equals
        ' its ID_PARAM. For example, settings row 1 with no counter row 1 yields no row, and the
        ' caller gets the default object even though the settings exist.
        Sql &= " INNER JOIN `fact2018_compteur` ON `fact2018_compteur`.ID = `parametrage_general`.ID_PARAM"
        Sql &= " WHERE `ID_PARAM` = @ID_PARAM"

        ' This starting value is always replaced before it is returned, because the mapper either
        ' throws or returns an object it created with New.
        Dim _paramGeneraux As New ParametrageGeneral

        Try

            ' The connection is obtained fresh for this call, and the Finally block below is the
            ' only place it is handed back.
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' AddWithValue types the parameter from the Int16 argument; the comparison target is
            ' the ID_PARAM column of the settings table.
            cmd.Parameters.AddWithValue("@ID_PARAM", _id)
            ' Input is already the default direction for a parameter. The explicit setting is
            ' repeated for every parameter in this class and changes nothing.
            cmd.Parameters("@ID_PARAM").Direction = ParameterDirection.Input

            ' The reader must stay open while the mapper walks it, so mapping runs before
            ' CloseDataReader and before Finally releases conn.
            dr = ExecuteSelectRequete(cmd)
            _paramGeneraux = CreateSingleObjParametrageGeneral(dr)
            ' Reached only when mapping succeeds. If the mapper throws, this call is skipped and
            ' only FermeConnection in Finally runs.
            CloseDataReader(dr)

            ' The return value is computed first and then Finally runs, so the object reaches the
            ' caller after conn has gone to FermeConnection.
            Return _paramGeneraux

        Catch ex As MySqlException
            ' Only a MySqlException is converted here, and the new Exception carries just its
            ' message, without the original as InnerException. Any other exception type, such as
            ' an InvalidCastException raised in the mapper, reaches the caller unchanged.
            Throw New Exception("Error getParamGeneral to Database: " & ex.Message.ToString)
        Finally
            ' Runs on success, on a wrapped MySqlException and on any other exception, so every
            ' path hands conn to FermeConnection.
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Copies columns by name from every row the reader returns into one new ParametrageGeneral.
    ''' With no rows, or a Nothing reader, the freshly constructed object comes back. With two rows,
    ''' the second row overwrites every unconditional field. A DBNull-checked column that is NULL in
    ''' the second row keeps the first row's value.
    ''' </summary>
    Private Shared Function CreateSingleObjParametrageGeneral(_dr As MySqlDataReader) As ParametrageGeneral

        Try

            Dim _obj As New ParametrageGeneral

            If Not _dr Is Nothing Then

                While _dr.Read() = True

                    ' Every getter selects its column by name through the MySqlDataReader
                    ' overloads, so the column order of SELECT * does not matter, but a missing
                    ' column name fails the read.
                    _obj.IdParamGeneral = _dr.GetInt32("ID_PARAM")
                    ' The three duration counts are read as Decimal, so a fractional setting such
                    ' as 7.5 hours per day is kept as 7.5.
                    _obj.NbHeureParJour = _dr.GetDecimal("NB_HEURE_JOUR")
                    _obj.NbJourSemaine = _dr.GetDecimal("NB_JOUR_SEMAINE")
                    _obj.NbJourMois = _dr.GetDecimal("NB_JOUR_MOIS")
                    _obj.AutoriseModifEvtAnterieur = _dr.GetBoolean("MODIF_EVT_ANTERIEUR")
                    _obj.AutoriseModifEvtEnCours = _dr.GetBoolean("MODIF_EVT_ENCOURS")
                    ' The four hour settings come back as full DateTime values; no date part is
                    ' stripped here.
                    _obj.HeureDebutJournee = _dr.GetDateTime("HEURE_DEBUT_JOURNEE")
                    _obj.HeureFinJournee = _dr.GetDateTime("HEURE_FIN_JOURNEE")
                    _obj.HeureDebutLoc = _dr.GetDateTime("HEURE_DEBUT_LOC")
                    _obj.HeureFinLoc = _dr.GetDateTime("HEURE_FIN_LOC")
                    ' GetInt16 needs the stored value to fit in 16 bits; a larger value
                    ' throws, and the whole read then fails.
                    _obj.PeriodeFacturationEvt = _dr.GetInt16("PERIODE_EVT_FACT")
                    _obj.ArrondirQtyUnitaire = _dr.GetBoolean("ARRONDI_QTY_UNIT")

                    ' One working-day flag per weekday, Monday through Sunday, read and written
                    ' under the same column names by Insert and Update.
                    _obj.LundiEstJourOuvrer = _dr.GetBoolean("LUNDI_OUVRER")
                    _obj.MardiEstJourOuvrer = _dr.GetBoolean("MARDI_OUVRER")
                    _obj.MercrediEstJourOuvrer = _dr.GetBoolean("MERCREDI_OUVRER")
                    _obj.JeudiEstJourOuvrer = _dr.GetBoolean("JEUDI_OUVRER")
                    _obj.VendrediEstJourOuvrer = _dr.GetBoolean("VENDREDI_OUVRER")
                    _obj.SamediEstJourOuvrer = _dr.GetBoolean("SAMEDI_OUVRER")
                    _obj.DimancheEstJourOuvrer = _dr.GetBoolean("DIMANCHE_OUVRER")

                    ' Planning display mode, row height and month count are Int16 values, and
                    ' Insert and Update write the same properties back.
                    _obj.ModeAffichagePlanningParDefaut = _dr.GetInt16("MODE_AFFICH_PLANNING")
                    _obj.HauteurLigneDefaut = _dr.GetInt16("HAUTEUR_LIGNE_PLANNING")
                    _obj.NbMoisAAfficher = _dr.GetInt16("NB_MOIS_PLANNING")

                    ' When CHEMIN_LOGO is NULL, the property is left as New ParametrageGeneral set
                    ' it. The invoice texts further down are handled differently: they are forced
                    ' to String.Empty when NULL.
                    If _dr("CHEMIN_LOGO") IsNot DBNull.Value Then _obj.CheminLogo = _dr.GetString("CHEMIN_LOGO")

                    ' The stored size is read as Int64 and copied only when the column is not
                    ' NULL.
                    If _dr("SIZE_IMG_LOGO") IsNot DBNull.Value Then _obj.SizeImgLogo = _dr.GetInt64("SIZE_IMG_LOGO")

                    ' The blob is cast straight to Byte(); a non-NULL value of another type makes
                    ' CType throw an InvalidCastException.
                    If _dr("IMG_LOGO") IsNot DBNull.Value Then _obj.ImageLogoByte = CType(_dr("IMG_LOGO"), Byte())

                    ' The general-conditions path, size and image follow the same NULL rule as the
                    ' three logo columns above.
                    If _dr("CHEMIN_CG") IsNot DBNull.Value Then _obj.CheminConditionGeneral = _dr.GetString("CHEMIN_CG")

                    If _dr("SIZE_IMG_CG") IsNot DBNull.Value Then _obj.SizeImgConditionGeneral = _dr.GetInt64("SIZE_IMG_CG")

                    If _dr("IMG_CG") IsNot DBNull.Value Then _obj.ImageConditionGeneralByte = CType(_dr("IMG_CG"), Byte())

                    ' DEVISE and TAUX_ASSURANCE_LOC have no DBNull check, so every joined row
                    ' needs a value in both.
                    _obj.Devise = _dr.GetInt16("DEVISE")
                    _obj.TauxAssuranceLoc = _dr.GetDecimal("TAUX_ASSURANCE_LOC")

                    ' A NULL tariff label leaves the constructor's value in place rather than
                    ' String.Empty.
                    If _dr("LIBEL_TARIF_1") IsNot DBNull.Value Then _obj.LibelleTarif1 = _dr.GetString("LIBEL_TARIF_1")

                    If _dr("LIBEL_TARIF_2") IsNot DBNull.Value Then _obj.LibelleTarif2 = _dr.GetString("LIBEL_TARIF_2")

                    If _dr("LIBEL_TARIF_3") IsNot DBNull.Value Then _obj.LibelleTarif3 = _dr.GetString("LIBEL_TARIF_3")

                    _obj.GererUtilisateur = _dr.GetBoolean("GERER_USER")

                    _obj.NbPeriodeInJour = _dr.GetInt16("NB_PERIODE_JOUR")
                    _obj.UseLocationLiee = _dr.GetBoolean("USE_LOC_LIEE")
                    _obj.UseProlongationAutoLoc = _dr.GetBoolean("PROLONGATION_AUTO")
                    _obj.ChargementAutoInfosEvtSelected = _dr.GetBoolean("LOAD_EVT_SELECTED")
                    _obj.GererLivraisonLoc = _dr.GetBoolean("GERE_LIVR_LOC")

                    ' ID comes from fact2018_compteur and equals ID_PARAM because of the join
                    ' condition. If CompteurFacture is Nothing here, the exception is passed
                    ' on to the caller.
                    _obj.CompteurFacture.Id = _dr.GetInt32("ID")

                    ' A NULL production or proforma prefix becomes String.Empty, so after a
                    ' successful read those two properties are never Nothing.
                    If _dr("PREFIXE_FACT_PROD") IsNot DBNull.Value Then
                        _obj.CompteurFacture.PrefixeCompteurFactProd = _dr.GetString("PREFIXE_FACT_PROD")
                    Else
                        _obj.CompteurFacture.PrefixeCompteurFactProd = String.Empty
                    End If

                    If _dr("PREFIXE_FACT_PROVISOIR") IsNot DBNull.Value Then
                        _obj.CompteurFacture.PrefixeCompteurProforma = _dr.GetString("PREFIXE_FACT_PROVISOIR")
                    Else
                        _obj.CompteurFacture.PrefixeCompteurProforma = String.Empty
                    End If

                    ' A NULL quote prefix becomes Nothing, not String.Empty. Code reading
                    ' PrefixeCompteurDevis can therefore meet Nothing where the other two prefixes
                    ' give an empty string.
                    If _dr("PREFIXE_DEVIS") IsNot DBNull.Value Then
                        _obj.CompteurFacture.PrefixeCompteurDevis = _dr.GetString("PREFIXE_DEVIS")
                    Else
                        _obj.CompteurFacture.PrefixeCompteurDevis = Nothing
                    End If
                    ' The four counters are read as Int32 and the counter width as Int16, none of
                    ' them with a DBNull check.
                    _obj.CompteurFacture.CompteurFactureProd = _dr.GetInt32("COMPTEUR_FACT_PROD")
                    _obj.CompteurFacture.CompteurFactureProforma = _dr.GetInt32("COMPTEUR_FACT_PROVISOIR")
                    _obj.CompteurFacture.CompteurDevis = _dr.GetInt32("COMPTEUR_DEVIS")
                    _obj.CompteurFacture.CompteurArticle = _dr.GetInt32("COMPTEUR_ARTICLE")
                    _obj.CompteurFacture.NbCaratereCompteur = _dr.GetInt16("NB_CARACTERE_COMPTEUR")
                    _obj.CompteurFacture.UseNumerotationFactureAuto = _dr.GetBoolean("USE_COMPTEUR_AUTO")

                    ' Footer and legal-mention texts fall back to String.Empty when NULL, in the
                    ' same way as the production and proforma prefixes.
                    If _dr("FACT_TEXT_PIED") IsNot DBNull.Value Then
                        _obj.FactureTextPied = _dr.GetString("FACT_TEXT_PIED")
                    Else
                        _obj.FactureTextPied = String.Empty
                    End If

                    If _dr("FACT_TEXT_MENTION") IsNot DBNull.Value Then
                        _obj.FactureTextMentionLegale = _dr.GetString("FACT_TEXT_MENTION")
                    Else
                        _obj.FactureTextMentionLegale = String.Empty
                    End If

                    ' These invoice permissions and display flags are booleans, and Insert and
                    ' Update write them back under the same column names.
                    _obj.ControleAccessoire = _dr.GetBoolean("CONTROL_ACCESSOIRES")
                    _obj.AutoriseModificationFactureIntegree = _dr.GetBoolean("FACT_MODIF_INTEGREE")
                    _obj.AutoriseSuppressionFactureIntegree = _dr.GetBoolean("FACT_SUP_INTEGREE")
                    _obj.AutoriseModificationFactureEditee = _dr.GetBoolean("FACT_MODIF_EDITEE")
                    _obj.AutoriseSuppressionFactureEditee = _dr.GetBoolean("FACT_SUP_EDITEE")
                    _obj.ModeClassementItem = _dr.GetInt16("MODE_ORDER_ITEM")
                    _obj.LimiteA2Decimal = _dr.GetBoolean("LIMIT_FACT_2_DECIMAL")
                    _obj.ShowTelInFacture = _dr.GetBoolean("SHOW_ADRESSE_TEL")
                    _obj.ShowTooltipEvt = _dr.GetBoolean("SHOW_TOOLTIP_EVT")
                    _obj.ShowPageCG = _dr.GetBoolean("AFFICHER_CG")

                    ' The rental-contract remark and the insurance label also fall back to
                    ' String.Empty, so neither is Nothing after mapping.
                    If _dr("REM_CONTRAT_LOC") IsNot DBNull.Value Then
                        _obj.RemarqueContratLoc = _dr.GetString("REM_CONTRAT_LOC")
                    Else
                        _obj.RemarqueContratLoc = String.Empty
                    End If

                    If _dr("LIBELLE_ASSURANCE") IsNot DBNull.Value Then
                        _obj.LibelleAssurance = _dr.GetString("LIBELLE_ASSURANCE")
                    Else
                        _obj.LibelleAssurance = String.Empty
                    End If

                End While

            End If

            ' Reached once the reader is exhausted. The object holds the last row's values, or
            ' constructor defaults when no row was read.
            Return _obj

        Catch ex As Exception

            ' Any exception while mapping is passed on to the caller. That includes a NULL in a
            ' column read without a DBNull check, and a value that does not fit its getter.
            Throw

        End Try

    End Function

#End Region

#Region "INSERT"

    ''' <summary>
    ''' Inserts one settings row using value.IdParamGeneral as its ID. No fact2018_compteur row
    ''' is written. Returns the inserted row's ID.
    ''' </summary>
    Public Shared Function Insert(ByVal value As ParametrageGeneral) As Integer

        ' The INSERT has no column list, so values bind by position to the table's column order,
        ' and the placeholder order in this string must match it. Parameters bind by name, so the
        ' AddWithValue order below is free. For example, @NB_JOUR_MOIS sits after @TITRE_COL3 here
        ' but is added fourth, and @FACT_TEXT_PIED comes before @FACT_TEXT_MENTION here but is
        ' added after it.
        Sql = "INSERT INTO `parametrage_general` VALUES (@ID_PARAM,@NB_HEURE_JOUR,@NB_JOUR_SEMAINE,@MODIF_EVT_ANTERIEUR,@MODIF_EVT_ENCOURS,@HEURE_DEBUT_JOURNEE,@HEURE_FIN_JOURNEE,@HEURE_DEBUT_LOC,@HEURE_FIN_LOC,@LUNDI_OUVRER,@MARDI_OUVRER,@MERCREDI_OUVRER,@JEUDI_OUVRER," &
            "@VENDREDI_OUVRER,@SAMEDI_OUVRER,@DIMANCHE_OUVRER,@PERIODE_EVT_FACT,@MODE_AFFICH_PLANNING,@HAUTEUR_LIGNE_PLANNING,@NB_MOIS_PLANNING,@IMP_RECTO_VERSO,@CHEMIN_LOGO,@SIZE_IMG_LOGO,@IMG_LOGO," &
            "@CHEMIN_CG,@SIZE_IMG_CG,@IMG_CG,@TITRE_COL2,@TITRE_COL3,@NB_JOUR_MOIS,@ARRONDI_QTY_UNIT,@DEVISE,@TAUX_ASSURANCE_LOC,@LIBEL_TARIF_1,@LIBEL_TARIF_2,@LIBEL_TARIF_3,@GERER_USER,@NB_PERIODE_JOUR,@USE_LOC_LIEE,@PROLONGATION_AUTO,@LOAD_EVT_SELECTED,@GERE_LIVR_LOC," &
            "@FACT_TEXT_PIED,@FACT_TEXT_MENTION,@CONTROL_ACCESSOIRES,@FACT_MODIF_INTEGREE,@FACT_SUP_INTEGREE,@FACT_MODIF_EDITEE,@FACT_SUP_EDITEE,@MODE_ORDER_ITEM,@LIMIT_FACT_2_DECIMAL,@SHOW_ADRESSE_TEL,@SHOW_TOOLTIP_EVT,@AFFICHER_CG,@REM_CONTRAT_LOC,@LIBELLE_ASSURANCE)"

        Try

            ' A new connection and command are set up for this insert, replacing whatever this
            ' thread's conn and cmd held before.
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_PARAM", value.IdParamGeneral)
            cmd.Parameters("@ID_PARAM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NB_HEURE_JOUR", value.NbHeureParJour)
            cmd.Parameters("@NB_HEURE_JOUR").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NB_JOUR_SEMAINE", value.NbJourSemaine)
            cmd.Parameters("@NB_JOUR_SEMAINE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NB_JOUR_MOIS", value.NbJourMois)
            cmd.Parameters("@NB_JOUR_MOIS").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ARRONDI_QTY_UNIT", value.ArrondirQtyUnitaire)
            cmd.Parameters("@ARRONDI_QTY_UNIT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@MODIF_EVT_ANTERIEUR", value.AutoriseModifEvtAnterieur)
            cmd.Parameters("@MODIF_EVT_ANTERIEUR").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@MODIF_EVT_ENCOURS", value.AutoriseModifEvtEnCours)
            cmd.Parameters("@MODIF_EVT_ENCOURS").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@HEURE_DEBUT_JOURNEE", value.HeureDebutJournee)
            cmd.Parameters("@HEURE_DEBUT_JOURNEE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@HEURE_FIN_JOURNEE", value.HeureFinJournee)
            cmd.Parameters("@HEURE_FIN_JOURNEE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@HEURE_DEBUT_LOC", value.HeureDebutLoc)
            cmd.Parameters("@HEURE_DEBUT_LOC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@HEURE_FIN_LOC", value.HeureFinLoc)
            cmd.Parameters("@HEURE_FIN_LOC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LUNDI_OUVRER", value.LundiEstJourOuvrer)
            cmd.Parameters("@LUNDI_OUVRER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@MARDI_OUVRER", value.MardiEstJourOuvrer)
            cmd.Parameters("@MARDI_OUVRER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@MERCREDI_OUVRER", value.MercrediEstJourOuvrer)
            cmd.Parameters("@MERCREDI_OUVRER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@JEUDI_OUVRER", value.JeudiEstJourOuvrer)
            cmd.Parameters("@JEUDI_OUVRER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@VENDREDI_OUVRER", value.VendrediEstJourOuvrer)
            cmd.Parameters("@VENDREDI_OUVRER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SAMEDI_OUVRER", value.SamediEstJourOuvrer)
            cmd.Parameters("@SAMEDI_OUVRER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DIMANCHE_OUVRER", value.DimancheEstJourOuvrer)
            cmd.Parameters("@DIMANCHE_OUVRER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PERIODE_EVT_FACT", value.PeriodeFacturationEvt)
            cmd.Parameters("@PERIODE_EVT_FACT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@MODE_AFFICH_PLANNING", value.ModeAffichagePlanningParDefaut)
            cmd.Parameters("@MODE_AFFICH_PLANNING").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@HAUTEUR_LIGNE_PLANNING", value.HauteurLigneDefaut)
            cmd.Parameters("@HAUTEUR_LIGNE_PLANNING").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NB_MOIS_PLANNING", value.NbMoisAAfficher)
            cmd.Parameters("@NB_MOIS_PLANNING").Direction = ParameterDirection.Input

            ' IMP_RECTO_VERSO is always written as False; no property of value feeds it.
            cmd.Parameters.AddWithValue("@IMP_RECTO_VERSO", False)
            cmd.Parameters("@IMP_RECTO_VERSO").Direction = ParameterDirection.Input

            ' The logo and general-conditions columns are always written on insert, whereas Update
            ' writes them only when MettreAjourCGetLogo is True.
            cmd.Parameters.AddWithValue("@CHEMIN_LOGO", value.CheminLogo)
            cmd.Parameters("@CHEMIN_LOGO").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SIZE_IMG_LOGO", value.SizeImgLogo)
            cmd.Parameters("@SIZE_IMG_LOGO").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@IMG_LOGO", value.ImageLogoByte)
            cmd.Parameters("@IMG_LOGO").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHEMIN_CG", value.CheminConditionGeneral)
            cmd.Parameters("@CHEMIN_CG").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SIZE_IMG_CG", value.SizeImgConditionGeneral)
            cmd.Parameters("@SIZE_IMG_CG").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@IMG_CG", value.ImageConditionGeneralByte)
            cmd.Parameters("@IMG_CG").Direction = ParameterDirection.Input

            ' The two column titles are written as empty strings on every insert.
            cmd.Parameters.AddWithValue("@TITRE_COL2", String.Empty)
            cmd.Parameters("@TITRE_COL2").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TITRE_COL3", String.Empty)
            cmd.Parameters("@TITRE_COL3").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DEVISE", value.Devise)
            cmd.Parameters("@DEVISE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TAUX_ASSURANCE_LOC", value.TauxAssuranceLoc)
            cmd.Parameters("@TAUX_ASSURANCE_LOC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LIBEL_TARIF_1", value.LibelleTarif1)
            cmd.Parameters("@LIBEL_TARIF_1").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LIBEL_TARIF_2", value.LibelleTarif2)
            cmd.Parameters("@LIBEL_TARIF_2").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LIBEL_TARIF_3", value.LibelleTarif3)
            cmd.Parameters("@LIBEL_TARIF_3").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@GERER_USER", value.GererUtilisateur)
            cmd.Parameters("@GERER_USER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NB_PERIODE_JOUR", value.NbPeriodeInJour)
            cmd.Parameters("@NB_PERIODE_JOUR").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@USE_LOC_LIEE", value.UseLocationLiee)
            cmd.Parameters("@USE_LOC_LIEE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PROLONGATION_AUTO", value.UseProlongationAutoLoc)
            cmd.Parameters("@PROLONGATION_AUTO").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LOAD_EVT_SELECTED", value.ChargementAutoInfosEvtSelected)
            cmd.Parameters("@LOAD_EVT_SELECTED").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@GERE_LIVR_LOC", value.GererLivraisonLoc)
            cmd.Parameters("@GERE_LIVR_LOC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FACT_TEXT_MENTION", value.FactureTextMentionLegale)
            cmd.Parameters("@FACT_TEXT_MENTION").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FACT_TEXT_PIED", value.FactureTextPied)
            cmd.Parameters("@FACT_TEXT_PIED").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CONTROL_ACCESSOIRES", value.ControleAccessoire)
            cmd.Parameters("@CONTROL_ACCESSOIRES").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FACT_MODIF_INTEGREE", value.AutoriseModificationFactureIntegree)
            cmd.Parameters("@FACT_MODIF_INTEGREE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FACT_SUP_INTEGREE", value.AutoriseSuppressionFactureIntegree)
            cmd.Parameters("@FACT_SUP_INTEGREE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FACT_MODIF_EDITEE", value.AutoriseModificationFactureEditee)
            cmd.Parameters("@FACT_MODIF_EDITEE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FACT_SUP_EDITEE", value.AutoriseSuppressionFactureEditee)
            cmd.Parameters("@FACT_SUP_EDITEE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@MODE_ORDER_ITEM", value.ModeClassementItem)
            cmd.Parameters("@MODE_ORDER_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LIMIT_FACT_2_DECIMAL", value.LimiteA2Decimal)
            cmd.Parameters("@LIMIT_FACT_2_DECIMAL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SHOW_ADRESSE_TEL", value.ShowTelInFacture)
            cmd.Parameters("@SHOW_ADRESSE_TEL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SHOW_TOOLTIP_EVT", value.ShowTooltipEvt)
            cmd.Parameters("@SHOW_TOOLTIP_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@AFFICHER_CG", value.ShowPageCG)
            cmd.Parameters("@AFFICHER_CG").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@REM_CONTRAT_LOC", value.RemarqueContratLoc)
            cmd.Parameters("@REM_CONTRAT_LOC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LIBELLE_ASSURANCE", value.LibelleAssurance)
            cmd.Parameters("@LIBELLE_ASSURANCE").Direction = ParameterDirection.Input

            ' The affected-row count is discarded; success is shown only by the absence of an
            ' exception.
            cmd.ExecuteNonQuery()

            ' The returned ID is the inserted row's ID. When the server reports an inserted
            ' ID, value.IdParamGeneral is set to it before it is returned.
            If cmd.LastInsertedId > 0 Then value.IdParamGeneral = CInt(cmd.LastInsertedId)

            Return value.IdParamGeneral

        Catch ex As MySqlException

            ' Only MySqlException is wrapped, and only its Message is kept. Because the failure
            ' happens before the LastInsertedId step, value.IdParamGeneral is left as the caller
            ' set it.
            Throw New Exception("Error request insert parametragegeneral to Database: " & ex.Message)

        Finally

            ' conn is handed to FermeConnection whether the insert succeeds or throws.
            FermeConnection(conn)

        End Try

    End Function

#End Region

#Region "UPDATE"

    ''' <summary>
    ''' Rewrites the settings row whose ID_PARAM equals value.IdParamGeneral, then writes
    ''' value.CompteurFacture through Facture2018Data. The result is the row count ExecuteNonQuery
    ''' reports for the settings UPDATE alone; the counter write adds nothing to it.
    ''' </summary>
    Public Shared Function Update(ByVal value As ParametrageGeneral) As Integer

        ' The SET clause names each column, so unlike Insert the order of assignments is free.
        ' ID_PARAM is not in SET, so an update never changes a row's key.
        Sql = "UPDATE `parametrage_general` SET `NB_HEURE_JOUR` = @NB_HEURE_JOUR,`NB_JOUR_SEMAINE` = @NB_JOUR_SEMAINE,`MODIF_EVT_ANTERIEUR` = @MODIF_EVT_ANTERIEUR, `MODIF_EVT_ENCOURS` = @MODIF_EVT_ENCOURS,`HEURE_DEBUT_JOURNEE` = @HEURE_DEBUT_JOURNEE,`HEURE_FIN_JOURNEE` = @HEURE_FIN_JOURNEE, `HEURE_DEBUT_LOC` = @HEURE_DEBUT_LOC,`HEURE_FIN_LOC` = @HEURE_FIN_LOC, `LUNDI_OUVRER` = @LUNDI_OUVRER,`MARDI_OUVRER` = @MARDI_OUVRER,`MERCREDI_OUVRER` = @MERCREDI_OUVRER,`JEUDI_OUVRER` = @JEUDI_OUVRER, `VENDREDI_OUVRER` = @VENDREDI_OUVRER,`SAMEDI_OUVRER` = @SAMEDI_OUVRER,`DIMANCHE_OUVRER` = @DIMANCHE_OUVRER, `PERIODE_EVT_FACT` = @PERIODE_EVT_FACT, `MODE_AFFICH_PLANNING` = @MODE_AFFICH_PLANNING,`HAUTEUR_LIGNE_PLANNING` = @HAUTEUR_LIGNE_PLANNING,`NB_MOIS_PLANNING` = @NB_MOIS_PLANNING, `IMP_RECTO_VERSO` = @IMP_RECTO_VERSO, `TITRE_COL2` = @TITRE_COL2,`TITRE_COL3` = @TITRE_COL3, `NB_JOUR_MOIS` = @NB_JOUR_MOIS, `ARRONDI_QTY_UNIT` = @ARRONDI_QTY_UNIT, `DEVISE` = @DEVISE, `TAUX_ASSURANCE_LOC` = @TAUX_ASSURANCE_LOC,`LIBEL_TARIF_1` = @LIBEL_TARIF_1, `LIBEL_TARIF_2` = @LIBEL_TARIF_2, `LIBEL_TARIF_3` = @LIBEL_TARIF_3,`GERER_USER` = @GERER_USER, `NB_PERIODE_JOUR` = @NB_PERIODE_JOUR,`USE_LOC_LIEE` = @USE_LOC_LIEE,`PROLONGATION_AUTO` = @PROLONGATION_AUTO,`LOAD_EVT_SELECTED` = @LOAD_EVT_SELECTED, `GERE_LIVR_LOC` = @GERE_LIVR_LOC,`FACT_TEXT_MENTION` = @FACT_TEXT_MENTION,`FACT_TEXT_PIED` = @FACT_TEXT_PIED,`CONTROL_ACCESSOIRES` = @CONTROL_ACCESSOIRES,`FACT_MODIF_INTEGREE` = @FACT_MODIF_INTEGREE,`FACT_SUP_INTEGREE` = @FACT_SUP_INTEGREE,`FACT_MODIF_EDITEE` = @FACT_MODIF_EDITEE,`FACT_SUP_EDITEE` = @FACT_SUP_EDITEE,`MODE_ORDER_ITEM` = @MODE_ORDER_ITEM,`LIMIT_FACT_2_DECIMAL` = @LIMIT_FACT_2_DECIMAL, `SHOW_ADRESSE_TEL` = @SHOW_ADRESSE_TEL,`SHOW_TOOLTIP_EVT` = @SHOW_TOOLTIP_EVT, `AFFICHER_CG` = @AFFICHER_CG,`REM_CONTRAT_LOC` = @REM_CONTRAT_LOC,`LIBELLE_ASSURANCE` = @LIBELLE_ASSURANCE "
        ' The six logo and general-conditions columns join SET only when MettreAjourCGetLogo is
        ' True. With it False, a new ImageLogoByte on value is bound below but not saved, and the
        ' stored image stays as it was.
        If value.MettreAjourCGetLogo = True Then Sql &= ",`CHEMIN_LOGO` = @CHEMIN_LOGO,`SIZE_IMG_LOGO` = @SIZE_IMG_LOGO,`IMG_LOGO` = @IMG_LOGO,`CHEMIN_CG` = @CHEMIN_CG,`SIZE_IMG_CG` = @SIZE_IMG_CG,`IMG_CG` = @IMG_CG "
        ' The leading space keeps WHERE apart from the last SET assignment in both forms of the
        ' string.
        Sql &= " WHERE `ID_PARAM` = @ID_PARAM"

        Try

            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' Used only by the WHERE clause, to pick the row to rewrite.
            cmd.Parameters.AddWithValue("@ID_PARAM", value.IdParamGeneral)
            cmd.Parameters("@ID_PARAM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NB_HEURE_JOUR", value.NbHeureParJour)
            cmd.Parameters("@NB_HEURE_JOUR").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NB_JOUR_SEMAINE", value.NbJourSemaine)
            cmd.Parameters("@NB_JOUR_SEMAINE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NB_JOUR_MOIS", value.NbJourMois)
            cmd.Parameters("@NB_JOUR_MOIS").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ARRONDI_QTY_UNIT", value.ArrondirQtyUnitaire)
            cmd.Parameters("@ARRONDI_QTY_UNIT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@MODIF_EVT_ANTERIEUR", value.AutoriseModifEvtAnterieur)
            cmd.Parameters("@MODIF_EVT_ANTERIEUR").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@MODIF_EVT_ENCOURS", value.AutoriseModifEvtEnCours)
            cmd.Parameters("@MODIF_EVT_ENCOURS").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@HEURE_DEBUT_JOURNEE", value.HeureDebutJournee)
            cmd.Parameters("@HEURE_DEBUT_JOURNEE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@HEURE_FIN_JOURNEE", value.HeureFinJournee)
            cmd.Parameters("@HEURE_FIN_JOURNEE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@HEURE_DEBUT_LOC", value.HeureDebutLoc)
            cmd.Parameters("@HEURE_DEBUT_LOC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@HEURE_FIN_LOC", value.HeureFinLoc)
            cmd.Parameters("@HEURE_FIN_LOC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LUNDI_OUVRER", value.LundiEstJourOuvrer)
            cmd.Parameters("@LUNDI_OUVRER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@MARDI_OUVRER", value.MardiEstJourOuvrer)
            cmd.Parameters("@MARDI_OUVRER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@MERCREDI_OUVRER", value.MercrediEstJourOuvrer)
            cmd.Parameters("@MERCREDI_OUVRER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@JEUDI_OUVRER", value.JeudiEstJourOuvrer)
            cmd.Parameters("@JEUDI_OUVRER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@VENDREDI_OUVRER", value.VendrediEstJourOuvrer)
            cmd.Parameters("@VENDREDI_OUVRER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SAMEDI_OUVRER", value.SamediEstJourOuvrer)
            cmd.Parameters("@SAMEDI_OUVRER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DIMANCHE_OUVRER", value.DimancheEstJourOuvrer)
            cmd.Parameters("@DIMANCHE_OUVRER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PERIODE_EVT_FACT", value.PeriodeFacturationEvt)
            cmd.Parameters("@PERIODE_EVT_FACT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@MODE_AFFICH_PLANNING", value.ModeAffichagePlanningParDefaut)
            cmd.Parameters("@MODE_AFFICH_PLANNING").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@HAUTEUR_LIGNE_PLANNING", value.HauteurLigneDefaut)
            cmd.Parameters("@HAUTEUR_LIGNE_PLANNING").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NB_MOIS_PLANNING", value.NbMoisAAfficher)
            cmd.Parameters("@NB_MOIS_PLANNING").Direction = ParameterDirection.Input

            ' Every update resets IMP_RECTO_VERSO to False, whatever was stored before.
            cmd.Parameters.AddWithValue("@IMP_RECTO_VERSO", False)
            cmd.Parameters("@IMP_RECTO_VERSO").Direction = ParameterDirection.Input

            ' The logo and conditions parameters are bound in both cases; the SQL refers to them
            ' only when the flag added their columns above.
            cmd.Parameters.AddWithValue("@CHEMIN_LOGO", value.CheminLogo)
            cmd.Parameters("@CHEMIN_LOGO").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SIZE_IMG_LOGO", value.SizeImgLogo)
            cmd.Parameters("@SIZE_IMG_LOGO").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@IMG_LOGO", value.ImageLogoByte)
            cmd.Parameters("@IMG_LOGO").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHEMIN_CG", value.CheminConditionGeneral)
            cmd.Parameters("@CHEMIN_CG").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SIZE_IMG_CG", value.SizeImgConditionGeneral)
            cmd.Parameters("@SIZE_IMG_CG").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@IMG_CG", value.ImageConditionGeneralByte)
            cmd.Parameters("@IMG_CG").Direction = ParameterDirection.Input

            ' The two column titles are reset to empty strings on every update.
            cmd.Parameters.AddWithValue("@TITRE_COL2", String.Empty)
            cmd.Parameters("@TITRE_COL2").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TITRE_COL3", String.Empty)
            cmd.Parameters("@TITRE_COL3").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DEVISE", value.Devise)
            cmd.Parameters("@DEVISE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TAUX_ASSURANCE_LOC", value.TauxAssuranceLoc)
            cmd.Parameters("@TAUX_ASSURANCE_LOC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LIBEL_TARIF_1", value.LibelleTarif1)
            cmd.Parameters("@LIBEL_TARIF_1").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LIBEL_TARIF_2", value.LibelleTarif2)
            cmd.Parameters("@LIBEL_TARIF_2").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LIBEL_TARIF_3", value.LibelleTarif3)
            cmd.Parameters("@LIBEL_TARIF_3").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@GERER_USER", value.GererUtilisateur)
            cmd.Parameters("@GERER_USER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NB_PERIODE_JOUR", value.NbPeriodeInJour)
            cmd.Parameters("@NB_PERIODE_JOUR").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@USE_LOC_LIEE", value.UseLocationLiee)
            cmd.Parameters("@USE_LOC_LIEE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PROLONGATION_AUTO", value.UseProlongationAutoLoc)
            cmd.Parameters("@PROLONGATION_AUTO").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LOAD_EVT_SELECTED", value.ChargementAutoInfosEvtSelected)
            cmd.Parameters("@LOAD_EVT_SELECTED").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@GERE_LIVR_LOC", value.GererLivraisonLoc)
            cmd.Parameters("@GERE_LIVR_LOC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FACT_TEXT_MENTION", value.FactureTextMentionLegale)
            cmd.Parameters("@FACT_TEXT_MENTION").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FACT_TEXT_PIED", value.FactureTextPied)
            cmd.Parameters("@FACT_TEXT_PIED").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CONTROL_ACCESSOIRES", value.ControleAccessoire)
            cmd.Parameters("@CONTROL_ACCESSOIRES").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FACT_MODIF_INTEGREE", value.AutoriseModificationFactureIntegree)
            cmd.Parameters("@FACT_MODIF_INTEGREE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FACT_SUP_INTEGREE", value.AutoriseSuppressionFactureIntegree)
            cmd.Parameters("@FACT_SUP_INTEGREE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FACT_MODIF_EDITEE", value.AutoriseModificationFactureEditee)
            cmd.Parameters("@FACT_MODIF_EDITEE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FACT_SUP_EDITEE", value.AutoriseSuppressionFactureEditee)
            cmd.Parameters("@FACT_SUP_EDITEE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@MODE_ORDER_ITEM", value.ModeClassementItem)
            cmd.Parameters("@MODE_ORDER_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LIMIT_FACT_2_DECIMAL", value.LimiteA2Decimal)
            cmd.Parameters("@LIMIT_FACT_2_DECIMAL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SHOW_ADRESSE_TEL", value.ShowTelInFacture)
            cmd.Parameters("@SHOW_ADRESSE_TEL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SHOW_TOOLTIP_EVT", value.ShowTooltipEvt)
            cmd.Parameters("@SHOW_TOOLTIP_EVT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@AFFICHER_CG", value.ShowPageCG)
            cmd.Parameters("@AFFICHER_CG").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@REM_CONTRAT_LOC", value.RemarqueContratLoc)
            cmd.Parameters("@REM_CONTRAT_LOC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LIBELLE_ASSURANCE", value.LibelleAssurance)
            cmd.Parameters("@LIBELLE_ASSURANCE").Direction = ParameterDirection.Input

            ' Nb is 0 when no row has that ID_PARAM, and the method carries on regardless.
            Dim Nb As Integer = cmd.ExecuteNonQuery()

            ' Runs only after the settings UPDATE returned without throwing, and even when Nb is
            ' 0. For example, an ID with no settings row still has its counter written. A
            ' MySqlException from this call is caught below and reported with this method's update
            ' message.
            Facture2018Data.UpdateCompteurFacture(value.CompteurFacture)

            Return Nb

        Catch ex As MySqlException

            ' The wrapped text keeps only Message, and the original exception is not attached, so
            ' its stack trace does not reach the caller.
            Throw New Exception("Error request update parametrage general to Database: " & ex.Message.ToString)

        Finally

            ' Reached after the counter write as well, so conn is released only once both steps
            ' have finished or one has thrown.
            FermeConnection(conn)

        End Try

    End Function

#End Region

#Region "DELETE"

    ''' <summary>
    ''' Deletes only the parametrage_general row with value.IdParamGeneral and returns the number of
    ''' rows removed. No statement here touches fact2018_compteur, so the matching counter row
    ''' stays, and a later settings row with the same ID joins to it again in
    ''' GetParametrageGeneralById.
    ''' </summary>
    Public Shared Function Delete(ByVal value As ParametrageGeneral) As Integer

        ' This local Sql hides the ThreadStatic field, so the field keeps whatever the last other
        ' method on this thread put in it.
        Dim Sql As String = "DELETE FROM `parametrage_general` WHERE `ID_PARAM` = @ID_PARAM "

        Try

            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_PARAM", value.IdParamGeneral)
            cmd.Parameters("@ID_PARAM").Direction = ParameterDirection.Input

            ' The count is 0 when no row matched the ID, and the caller gets that 0 rather than an
            ' exception.
            Dim Nb As Integer = cmd.ExecuteNonQuery

            Return Nb

        Catch ex As MySqlException

            ' Unlike Get, Insert and Update, the wrapped text uses ex.ToString, so it carries the
            ' exception type and stack trace as well as the message.
            Throw New Exception("Error request delete to Database: " & ex.ToString)

        Finally

            ' conn goes to FermeConnection after the delete whether it succeeded or threw.
            FermeConnection(conn)

        End Try

    End Function

#End Region

#Region "UTILITAIRE"

    ''' <summary>
    ''' Returns the highest ID_PARAM in parametrage_general.
    ''' </summary>
    Public Shared Function GetMaxId() As Integer

        ' MAX returns one row even on an empty table, but its value is then NULL, and the
        ' method returns 0.
        Dim Sql As String = "SELECT MAX(`ID_PARAM`) AS MAX_ID FROM `parametrage_general`"
        ' Integer locals start at 0, and that 0 is what comes back when the single row holds NULL.
        Dim IdMax As Integer

        Try

            ' Same connection and command steps as the other methods; dr here is this thread's
            ' shared reader field, overwritten by this call.
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)

            ' The aggregate query yields one row, so the loop body runs once.
            While dr.Read
                ' GetInt32 on a NULL value would throw, so the ordinal is checked with IsDBNull
                ' first. With IDs 1, 2 and 5 in the table, MAX_ID reads as 5.
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
                    IdMax = dr.GetInt32("MAX_ID")
                End If
            End While

            ' Returned before Finally hands conn to FermeConnection.
            Return IdMax

        Catch ex As MySqlException

            ' As in Delete, ex.ToString goes into the message, so the full exception text is kept.
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString)

        Finally

            ' Runs after the return value is fixed, on success and on failure alike.
            FermeConnection(conn)

        End Try

    End Function

#End Region

End Class
