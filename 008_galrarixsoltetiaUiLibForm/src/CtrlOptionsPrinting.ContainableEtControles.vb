' Shows and validates the printing options for a contract. performLoad fills the model combos,
' sets the time pickers and the numbering radios, and reads the accounting articles from the
' invoicing service. PerformOK and CheckValues check the billing-day hours and the logo and
' conditions files, and mark each problem with ErrorProvider1. updateOptionsPrinting then copies
' the controls and the stored fields into m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.
' Call performLoad before updateOptionsPrinting so the three accounting articles are there to
' copy.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

Partial Public Class CtrlOptionsPrinting
    Inherits System.Windows.Forms.UserControl
    Implements IContainable

    ''' <summary>
    ''' Starts False and is copied unchanged into OptionsPrintingConfig.AutorisationPro by
    ''' updateOptionsPrinting.
    ''' </summary>
    Private m_AutorisePro As Boolean = False

    ''' <summary>
    ''' Copied as is into ForcerQtyJourLoc1 of the config, since no control on this panel holds it.
    ''' </summary>
    Private m_ForceQtyJourLoc1 As Boolean = False
    ''' <summary>
    ''' Read by performLoad to choose which numbering radio starts checked; holds a
    ''' ModeNumerotationContratEnum value and starts at Auto.
    ''' </summary>
    Private m_ModeNumerotationContrat As Short = ModeNumerotationContratEnum.Auto
    Private m_NumeroContrat As String = String.Empty
    ''' <summary>
    ''' Backing field of DateContrat, set to the moment the control is built; updateOptionsPrinting
    ''' switches to Date.Now only if it holds the default Date.
    ''' </summary>
    Private m_DateContrat As Date = Date.Now


    ''' <summary>
    ''' The designer setup runs first so the controls exist; the invoicing service created here is
    ''' needed later by performLoad to read the accounting articles.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()
        Me.svcPrint = ServiceFactory.CreateServicePrinting()
        Me.m_svcFact2018 = ServiceFactory.CreateServiceFacture2018()
    End Sub
    ''' <summary>
    ''' One instance for the life of the control, so CustomEvents returns the same object at every
    ''' read.
    ''' </summary>
    Private myEvents As New ContainableEvents()

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return Me.myEvents
        End Get
    End Property


    ''' <summary>
    ''' Closing is never refused, whatever the entered values.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    ''' <summary>
    ''' Acceptance follows CheckValues exactly, so OK is refused while any hour or file error is
    ''' found, and the markers it sets stay visible.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK

        If CheckValues() = True Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' A new ContainableProperties is built at each read, so changing the returned object does not
    ''' affect later reads; the title is fixed, the background transparent and AffichageBoutonFermer
    ''' is False.
    ''' </summary>
    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            Dim res As New ContainableProperties
            res.Title = "Options impression ..."
            res.BackColor = System.Drawing.Color.Transparent
            res.AffichageBoutonFermer = False

            Return res
        End Get

    End Property

    ''' <summary>
    ''' The checks are combined with And, not AndAlso, so CheckLogoAndCG still runs when the hours
    ''' fail, and every faulty control gets its marker in one pass.
    ''' </summary>
    Public Function CheckValues() As Boolean

        Dim res As Boolean = True

        res = res And CheckDate()

        res = res And CheckLogoAndCG()

        Return res
    End Function

    ''' <summary>
    ''' Each billing-day hour must be set, and their order is compared only when both are. Example:
    ''' start 08:00 and end 18:00 gives Compare = -1 and is accepted; 18:00 and 08:00 gives 1 and is
    ''' rejected on the end picker; equal hours give 0 and are accepted.
    ''' </summary>
    Private Function CheckDate() As Boolean

        Dim resu As Boolean = True

        ' And keeps both presence checks running, so both pickers can be flagged at once.
        resu = resu And CheckHeureFactDebut()
        resu = resu And CheckHeureFactFin()

        If resu = True Then
            If Date.Compare(Me.DTP_HeureDebutJournee.GetDateTime, Me.DTP_HeureFinJournee.GetDateTime) <= 0 Then
                resu = True
                ' Clearing the end picker's message here removes an earlier order error once the
                ' hours are put right.
                Me.ErrorProvider1.SetError(Me.DTP_HeureFinJournee, String.Empty)
            Else
                Me.ErrorProvider1.SetError(Me.DTP_HeureFinJournee, "Heure de fin inférieur à l'heure de début")
                resu = False
            End If

        End If

        Return resu



    End Function

    ''' <summary>
    ''' Nothing for a Date is its default value, midnight on 1 January of year 1, so a picker
    ''' returning that value counts as empty and gets the required-field message.
    ''' </summary>
    Private Function CheckHeureFactDebut() As Boolean

        If Date.Compare(Me.DTP_HeureDebutJournee.GetDateTime, Nothing) <> 0 Then

            Return True
        Else
            Me.ErrorProvider1.SetError(Me.DTP_HeureDebutJournee, "Heure début facturation obligatoire")
            Return False
        End If

    End Function

    ''' <summary>
    ''' Same rule as CheckHeureFactDebut, applied to the end-of-day picker.
    ''' </summary>
    Private Function CheckHeureFactFin() As Boolean

        If Date.Compare(Me.DTP_HeureFinJournee.GetDateTime, Nothing) <> 0 Then

            Return True
        Else
            Me.ErrorProvider1.SetError(Me.DTP_HeureFinJournee, "Heure fin facturation obligatoire")
            Return False
        End If

    End Function

    ''' <summary>
    ''' Empty paths are accepted; a non-empty path must name an existing file that loads as an
    ''' image. The logo and the conditions file are checked separately, so both can be flagged
    ''' together, and either failure makes the result False.
    ''' </summary>
    Private Function CheckLogoAndCG() As Boolean
        Dim resu As Boolean = True

        If Me.txtCheminLogo.Text <> "" Then
            If System.IO.File.Exists(Me.txtCheminLogo.Text) Then

                ' resu can be assigned directly here because nothing has set it to False before
                ' this point.
                resu = Me.CheckIfIsValideImage(txtCheminLogo.Text)
                If resu = False Then
                    Me.ErrorProvider1.SetError(Me.txtCheminLogo, "Le fichier doit être au format image")
                    resu = False
                End If

            Else
                Me.ErrorProvider1.SetError(Me.txtCheminLogo, "Fichier introuvable")
                resu = False
            End If

        End If

        If Me.txtCheminCG.Text <> "" Then
            If System.IO.File.Exists(Me.txtCheminCG.Text) Then

                ' The conditions file faces the same image test as the logo.
                If Me.CheckIfIsValideImage(txtCheminCG.Text) = False Then
                    Me.ErrorProvider1.SetError(Me.txtCheminCG, "Le fichier doit être au format image")
                    resu = False
                End If

            Else
                Me.ErrorProvider1.SetError(Me.txtCheminCG, "Fichier introuvable")
                resu = False
            End If

        End If

        Return resu

    End Function

    ''' <summary>
    ''' Image.FromFile throws OutOfMemoryException when GDI+ cannot read the file as an image, so
    ''' only that exception means "not an image". Any other exception is not caught here and reaches
    ''' the caller.
    ''' </summary>
    Private Function CheckIfIsValideImage(ByVal _path As String) As Boolean

        Try
            Image.FromFile(_path)
        Catch ex As OutOfMemoryException
            'Image invalide
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Fills the two model combos without a none entry and selects their first item. It switches
    ''' the pickers to time-only, carries over the remark and sets the numbering controls from
    ''' m_ModeNumerotationContrat. It then reads the accounting articles, which replaces any list
    ''' given through ArticlesComptables.
    ''' </summary>
    Public Sub performLoad()

        Me.AppliqueRestrictionPro()

        ' The none entry is switched off before the list is filled, and the first model is then
        ' selected, so the combo starts on a model.
        Me.CboModeleOptionsPrinting1.ShowElementAucun = False
        Me.CboModeleOptionsPrinting1.ShowModeleOptionsPrintings()
        Me.CboModeleOptionsPrinting1.SelectFirst()

        Me.CboModeleDocPrinting1.ShowElementAucun = False
        Me.CboModeleDocPrinting1.ShowModeleDocPrintings()
        Me.CboModeleDocPrinting1.SelectFirst()

        Me.DTP_HeureDebutJournee.ModeHeureSeul = True
        Me.DTP_HeureFinJournee.ModeHeureSeul = True


        ' A remark already typed is kept; only an empty box receives m_RemarqueFromNewContrat.
        If Me.txtRemarqueLibre.Text = "" Then
            Me.txtRemarqueLibre.Text = Me.m_RemarqueFromNewContrat
        End If


        ' Manual mode shows the stored number and enables its box. Auto and no-number clear and
        ' lock that box, and no-number also unchecks the number-in-title option. A value outside
        ' these three cases leaves all of these controls as they are.
        Select Case m_ModeNumerotationContrat
            Case ModeNumerotationContratEnum.Manuelle
                Me.RadioNumContratManuel.Checked = True
                Me.TxtNumContratManuel.Text = Me.m_NumeroContrat
                Me.TxtNumContratManuel.Enabled = True
            Case ModeNumerotationContratEnum.Auto
                Me.RadioNumContratAuto.Checked = True
                Me.TxtNumContratManuel.Text = String.Empty
                Me.TxtNumContratManuel.Enabled = False
            Case ModeNumerotationContratEnum.PasDeNumero
                Me.RadioNumContratAucun.Checked = True
                Me.TxtNumContratManuel.Text = String.Empty
                Me.TxtNumContratManuel.Enabled = False

                Me.ChkNumContratDansTitre.Checked = False
        End Select


        '1 on récupéres la listes des ArticeComptables 
        Me.m_ArticlesComptables = Me.m_svcFact2018.GetArticleComptableList(True)
        'l'article permet de prédéfinir les comptes comptables utilisées par une ligne de contrat location, par une ligne contrat livraison, par une ligne contrat assurance
        If Not Me.m_ArticlesComptables Is Nothing Then
            ' The three articles are picked only from a non-empty list; with Nothing or an empty
            ' list they keep their earlier values, which may have been set through the
            ' ArticleForLigne properties.
            If Me.m_ArticlesComptables.Count > 0 Then
                Me.m_ArticleForLigneLoc = Me.m_ArticlesComptables.GetArticleForGenerateFactLignes_Location()
                Me.m_ArticleForLigneLivr = Me.m_ArticlesComptables.GetArticleForGenerateFactLignes_Livraison()
                Me.m_ArticleForLigneAssur = Me.m_ArticlesComptables.GetArticleForGenerateFactLignes_Assurance()
            End If
        End If
    End Sub

    Private Sub AppliqueRestrictionPro()
        If Not m_AutorisePro Then
        End If
    End Sub

    ''' <summary>
    ''' Creates the model and its config first if no model is set, then overwrites the config from
    ''' the controls and fields. LLD_TypeLoyerFacturer and the three numbering fields are the
    ''' exception: they keep their previous values when none of their radios is checked.
    ''' </summary>
    Public Sub updateOptionsPrinting()
        If m_CurrentModeleOptionsPrinting Is Nothing Then
            m_CurrentModeleOptionsPrinting = New ModeleOptionsPrinting
            m_CurrentModeleOptionsPrinting.OptionsPrintingConfig = New OptionsPrinting
        End If

        'nouveau 
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.AutorisationPro = m_AutorisePro
        'id ModeleDocument
        If Me.CboModeleDocPrinting1.SelectedModeleDocPrinting IsNot Nothing Then
            ' A selected model with an id of 0 or below, or no selection at all, falls back to
            ' MasterContratLocation3Blocs. The id is narrowed with CShort, so an id above 32767
            ' raises OverflowException.
            If Me.CboModeleDocPrinting1.SelectedModeleDocPrinting.id > 0 Then
                m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ModeleDocument = CShort(Me.CboModeleDocPrinting1.SelectedModeleDocPrinting.id)
            Else
                m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ModeleDocument = ModeleDocPrintingEnum.MasterContratLocation3Blocs  'vaud mais dévrait retourner PasDefini
            End If
        Else
            m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ModeleDocument = ModeleDocPrintingEnum.MasterContratLocation3Blocs  'vaud mais dévrait retourner PasDefini
        End If

        ' Empty or non-numeric text gives a height of 0. CShort rounds to the nearest whole
        ' number, with halves going to the even side: 12.7 gives 13 and 12.5 gives 12. A numeric
        ' text beyond the Short range, such as 40000, raises OverflowException.
        If Me.txtHauteurEntete.Text <> "" AndAlso IsNumeric(Me.txtHauteurEntete.Text) Then
            m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.HauteurEntete = CShort(Me.txtHauteurEntete.Text)
        Else
            m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.HauteurEntete = 0
        End If

        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.TitrePage1 = Me.txtTitreP1.Text
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.TitrePage2 = Me.txtTitreP2.Text
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.TitrePage3 = Me.txtTitreP3.Text

        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.CheminLogo = Me.txtCheminLogo.Text
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.CheminCG = Me.txtCheminCG.Text

        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ForcerMajLogoEtCG = Me.chkForceMajlogoCG.Checked

        '################## LLD
        'true si cocher premier loyer
        If Me.RadioLLD_1erLoyer.Checked Then
            m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.LLD_TypeLoyerFacturer = EnumTypeTotalTarification.LLD_1erLoyer
        ElseIf Me.RadioLLD_LoyerSuivant.Checked Then
            m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.LLD_TypeLoyerFacturer = EnumTypeTotalTarification.LLD_LoyerSuivant
        End If

        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ImprimerRectoVerso = Me.ChkImprimeRectoVerso.Checked

        '###### DATE et HEURES
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.HeureDebutFacturationJour = Me.DTP_HeureDebutJournee.GetDateTime
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.HeureFinFacturationJour = Me.DTP_HeureFinJournee.GetDateTime

        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ImprimerLogo = Me.ChkImprimeLogo.Checked
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ImprimerBlocInfoSociete = Me.ChkImpInfoSociete.Checked
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ImprimerBlocDateEdition = Me.ChkImprimeDateEdition.Checked
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ImprimerConditionGenerales = Me.ChkImprimeCG.Checked

        'nouveau
        '2017-10-23
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ImprimerBlocElementLouer = Me.ChkImprimeBlocLocation.Checked
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ImprimerBlocAccessoire = Me.ChkImprimeBlocAccessoire.Checked
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ImprimerBlocLivraison = Me.ChkImprimeBlocLivraison.Checked
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ImprimerBlocComplement = Me.ChkImprimeBlocComplement.Checked

        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ImprimerBlocSignatureClient = Me.ChkImprimeBlocSignClient.Checked
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ImprimerBlocSignatureSociete = Me.ChkImprimeBlocSignEntreprise.Checked

        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ImprimerBlocObservation = Me.ChkImprimeBlocObservation.Checked

        '## jours ouvré
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.LundiEstAFacturer = Me.ChkLundiEstOuvrer.Checked
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.MardiEstAFacturer = Me.ChkMardiEstOuvrer.Checked
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.MercrediEstAFacturer = Me.ChkMercrediEstOuvrer.Checked
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.JeudiEstAFacturer = Me.ChkJeudiEstOuvrer.Checked
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.VendrediEstAFacturer = Me.ChkVendrediEstOuvrer.Checked
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.SamediEstAFacturer = Me.ChkSamediEstOuvrer.Checked
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.DimancheEstAFacturer = Me.ChkDimancheEstOuvrer.Checked


        ' Visibility of the twelve columns of the rented-items block: column n comes from
        ' chkElemLouerShowColn.
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol1 = Me.chkElemLouerShowCol1.Checked
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol2 = Me.chkElemLouerShowCol2.Checked
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol3 = Me.chkElemLouerShowCol3.Checked
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol4 = Me.chkElemLouerShowCol4.Checked
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol5 = Me.chkElemLouerShowCol5.Checked
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol6 = Me.chkElemLouerShowCol6.Checked
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol7 = Me.chkElemLouerShowCol7.Checked
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol8 = Me.chkElemLouerShowCol8.Checked
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol9 = Me.chkElemLouerShowCol9.Checked
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol10 = Me.chkElemLouerShowCol10.Checked
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol11 = Me.chkElemLouerShowCol11.Checked
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol12 = Me.chkElemLouerShowCol12.Checked


        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.TitreBlocElementLouer = Me.txtTitreElemLouerCol1.Text
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerSurTitreCol3et4 = Me.txtEnteteCol3_4.Text
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerSurTitreCol5et6 = Me.txtEnteteCol5_6.Text

        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol1 = Me.txtTitreElemLouerCol1.Text
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol2 = Me.txtTitreElemLouerCol2.Text
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol3 = Me.txtTitreElemLouerCol3.Text
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol4 = Me.txtTitreElemLouerCol4.Text
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol5 = Me.txtTitreElemLouerCol5.Text
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol6 = Me.txtTitreElemLouerCol6.Text
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol7 = Me.txtTitreElemLouerCol7.Text
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol8 = Me.txtTitreElemLouerCol8.Text
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol9 = Me.txtTitreElemLouerCol9.Text
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol10 = Me.txtTitreElemLouerCol10.Text
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol11 = Me.txtTitreElemLouerCol11.Text
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol12 = Me.txtTitreElemLouerCol12.Text




        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.TitreBlocObservation = Me.txtTitreBlocObservation.Text
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.SousTitreBlocObservationCol1 = Me.txtSsTitreCol1.Text
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.SousTitreBlocObservationCol2 = Me.txtSsTitreCol2.Text
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.TextBlocObservationL2C1 = Me.txtTextL2C1.Text
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.TextBlocObservationL2C2 = Me.txtTextL2C2.Text
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.TextBlocObservationL3C1 = Me.txtTextL3C1.Text
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.TextBlocObservationL3C2 = Me.txtTextL3C2.Text

        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.BlocObservationTitreSignature1 = Me.txtTitreBlocSign1.Text
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.BlocObservationTitreSignature2 = Me.txtTitreBlocSign2.Text
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.BlocObservationTitreSignature3 = Me.txtTitreBlocSign3.Text
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.BlocObservationTitreSignature4 = Me.txtTitreBlocSign4.Text
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.BlocObservationTextSousTitreSignature = Me.txtTextSsTitreSignature.Text

        '2015-07-06
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ImprimerBlocRemarque = Me.chkImprimRemarque.Checked
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.RemarqueLibre = Me.txtRemarqueLibre.Text

        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ForcerQtyJourLoc1 = m_ForceQtyJourLoc1

        ' The radios set three fields together. Auto clears the number and keeps the title option.
        ' No-number clears the number and forces the title option off. Manual takes the typed
        ' number as it is, without checking that it is filled.
        If Me.RadioNumContratAuto.Checked Then
            m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ModeNumerotationContrat = ModeNumerotationContratEnum.Auto
            m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.NumContrat = String.Empty
            m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.MettreNumContratDansTitre = Me.ChkNumContratDansTitre.Checked
        ElseIf Me.RadioNumContratAucun.Checked Then
            m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ModeNumerotationContrat = ModeNumerotationContratEnum.PasDeNumero
            m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.NumContrat = String.Empty
            m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.MettreNumContratDansTitre = False
        ElseIf Me.RadioNumContratManuel.Checked Then
            m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ModeNumerotationContrat = ModeNumerotationContratEnum.Manuelle
            m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.NumContrat = Me.TxtNumContratManuel.Text
            m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.MettreNumContratDansTitre = Me.ChkNumContratDansTitre.Checked
        End If

        'Date transmit depuis La form : ContratLocation
        If Date.Compare(Me.DateContrat, Nothing) <> 0 Then
            m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ContratLoc_Date = Me.DateContrat
        Else
            m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ContratLoc_Date = Date.Now
        End If

        ' The articles chosen by performLoad, or set through the properties below, go into the
        ' config even when performLoad found no article list.
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ArticleForLigneLoc = Me.m_ArticleForLigneLoc
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ArticleForLigneLivr = Me.m_ArticleForLigneLivr
        m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ArticleForLigneAssur = Me.m_ArticleForLigneAssur


    End Sub


    ''' <summary>
    ''' Set before updateOptionsPrinting runs; the value ends up in ContratLoc_Date.
    ''' </summary>
    Public Property DateContrat As Date
        Get
            Return m_DateContrat
        End Get
        Set(value As Date)
            m_DateContrat = value
        End Set
    End Property

    ''' <summary>
    ''' performLoad replaces this list with a fresh read from the invoicing service, so a value set
    ''' here before the load is lost.
    ''' </summary>
    Public Property ArticlesComptables As ArticleComptableList
        Get
            Return m_ArticlesComptables
        End Get
        Set(value As ArticleComptableList)
            m_ArticlesComptables = value
        End Set
    End Property

    ''' <summary>
    ''' performLoad overwrites this when the service returns a non-empty article list; otherwise the
    ''' value set here is the one updateOptionsPrinting passes on.
    ''' </summary>
    Public Property ArticleForLigneLoc As ArticleComptable
        Get
            Return m_ArticleForLigneLoc
        End Get
        Set(value As ArticleComptable)
            m_ArticleForLigneLoc = value
        End Set
    End Property

    ''' <summary>
    ''' Same rule as ArticleForLigneLoc: performLoad overwrites it only from a non-empty article
    ''' list.
    ''' </summary>
    Public Property ArticleForLigneLivr As ArticleComptable
        Get
            Return m_ArticleForLigneLivr
        End Get
        Set(value As ArticleComptable)
            m_ArticleForLigneLivr = value
        End Set
    End Property

    ''' <summary>
    ''' Same rule as ArticleForLigneLoc, for the article used by the insurance contract lines.
    ''' </summary>
    Public Property ArticleForLigneAssur As ArticleComptable
        Get
            Return m_ArticleForLigneAssur
        End Get
        Set(value As ArticleComptable)
            m_ArticleForLigneAssur = value
        End Set
    End Property
End Class
