' A Windows Forms user control for editing one delivery pricing record (Tarification).
' ShowTarification copies the record into text boxes, radio buttons and a combo, the user edits
' them, and updateTarification writes them back into the same record. The total is either a fixed
' amount or a formula built from base amount, price per km and distance, and the radio handlers
' enable and clear the boxes of whichever mode is not in use. The host calls PerformOK, which runs
' CheckValues; errors are shown with ErrorProvider1 and cleared by the TextChanged handlers.
' AppContext must be set before PerformLoad, and CurrentTarification before ShowTarification.
Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd


Public Class CtrlTarificationLivraison
    Implements IContainable
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' One instance for the control's lifetime, so every read of CustomEvents hands the host the
    ''' same object.
    ''' </summary>
    Private myEvents As New ContainableEvents
#Region "Declaration Propriété"


    ''' <summary>
    ''' The setter raises PropertyChanged, which this control handles itself in RecupPropertyChanged
    ''' to overwrite the discount box with this value.
    ''' </summary>
    Public Property PoucentageReductionDuClient() As Decimal
        Get
            Return m_PoucentageReductionDuClient
        End Get
        Set(ByVal value As Decimal)
            m_PoucentageReductionDuClient = value
            NotifyPropertyChanged("PoucentageReductionDuClient")
        End Set
    End Property

    ''' <summary>
    ''' Raises no notification. ShowTarification only reads it, while updateTarification changes its
    ''' fields in place, or creates a new record when it is Nothing.
    ''' </summary>
    Public Property CurrentTarification() As Tarification
        Get
            Return m_CurrentTarification
        End Get
        Set(ByVal value As Tarification)
            m_CurrentTarification = value
        End Set
    End Property

    ''' <summary>
    ''' PerformLoad overwrites this with a default expression, so a value set before PerformLoad is
    ''' lost. updateTarification stores it as Formule in formula mode only.
    ''' </summary>
    Public Property TmpFormule() As String
        Get
            Return m_TmpFormule
        End Get
        Set(ByVal value As String)
            m_TmpFormule = value
        End Set
    End Property

    Public Property AfficheElementAucun() As Boolean
        Get
            Return m_AfficheElementAucun
        End Get
        Set(ByVal value As Boolean)
            m_AfficheElementAucun = value
        End Set
    End Property

    ''' <summary>
    ''' When False, CheckValues skips the required-field checks in CheckTotal and only checks number
    ''' formats.
    ''' </summary>
    Public Property CtrlActif() As Boolean
        Get
            Return m_CtrlActif
        End Get
        Set(ByVal value As Boolean)
            m_CtrlActif = value
        End Set
    End Property

    ''' <summary>
    ''' Kept in step with the radio buttons by their handlers and by ShowTarification.
    ''' updateTarification decides the mode from the radio button, not from this value.
    ''' </summary>
    Public Property TypeTotal() As Short
        Get
            Return m_TypeTotal
        End Get
        Set(ByVal value As Short)
            m_TypeTotal = value
        End Set
    End Property

    ''' <summary>
    ''' Dereferenced without a null check by PerformLoad, and by ShowTarification as soon as any
    ''' amount is above zero.
    ''' </summary>
    Public Property AppContext() As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal value As ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property

#End Region

#Region "Declaration Variables"
    Private m_PoucentageReductionDuClient As Decimal
    Private m_CurrentTarification As Tarification
    Private m_TmpFormule As String
    Private m_AfficheElementAucun As Boolean = False
    Private m_CtrlActif As Boolean = True
    Private m_TypeTotal As Short = EnumTypeTotalTarification.TotalFixe
    Private m_AppContext As ParametrageGeneral

    Public Function GetMontantBaseHT() As Decimal
        ' Each getter rewrites its own box, turning dots into commas. This raises TextChanged and
        ' clears that box's error, so reading a value also changes what the user sees: "12.5"
        ' becomes "12,5" and returns 12.5.
        If Me.txtTarifBase.Text <> "" Then
            Me.txtTarifBase.Text = Me.txtTarifBase.Text.Replace(".", ",")
            If CheckRegexDecimal(Me.txtTarifBase.Text) Then
                ' The comma form is read as the decimal separator whatever the culture. Empty or
                ' non-matching text gives 0, so a caller cannot tell an empty box from a bad entry
                ' without running CheckValues first.
                Return CustomFonctionHelper.GetDecimalValue_FromString(Me.txtTarifBase.Text)
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Same pattern as GetMontantBaseHT. A rate above 100 is returned unchanged here; only
    ''' CheckDecimalValues rejects it.
    ''' </summary>
    Public Function GetTauxTVA() As Decimal
        If Me.txtTauxTVA.Text <> "" Then
            Me.txtTauxTVA.Text = Me.txtTauxTVA.Text.Replace(".", ",")
            If CheckRegexDecimal(Me.txtTauxTVA.Text) Then
                Return CustomFonctionHelper.GetDecimalValue_FromString(Me.txtTauxTVA.Text)
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Same pattern. A value such as "150" is returned as 150, because the 100 limit is enforced
    ''' only in CheckDecimalValues.
    ''' </summary>
    Public Function GetPourcentageReduc() As Decimal
        If Me.txtpourcentageReduc.Text <> "" Then
            Me.txtpourcentageReduc.Text = Me.txtpourcentageReduc.Text.Replace(".", ",")
            If CheckRegexDecimal(Me.txtpourcentageReduc.Text) Then
                Return CustomFonctionHelper.GetDecimalValue_FromString(Me.txtpourcentageReduc.Text)
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Same pattern as the other getters. Text that fails the regex, such as "-5", yields 0.
    ''' </summary>
    Public Function GetDistance() As Decimal
        If Me.txtDistance.Text <> "" Then
            Me.txtDistance.Text = Me.txtDistance.Text.Replace(".", ",")
            If CheckRegexDecimal(Me.txtDistance.Text) Then
                Return CustomFonctionHelper.GetDecimalValue_FromString(Me.txtDistance.Text)
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Same pattern as the other getters. An empty or badly formed price per km reads as 0.
    ''' </summary>
    Public Function GetPrixKm() As Decimal
        If Me.txtPrixKm.Text <> "" Then
            Me.txtPrixKm.Text = Me.txtPrixKm.Text.Replace(".", ",")
            If CheckRegexDecimal(Me.txtPrixKm.Text) Then
                Return CustomFonctionHelper.GetDecimalValue_FromString(Me.txtPrixKm.Text)
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Same pattern as the other getters. Only updateTarification uses it, and only in fixed mode.
    ''' </summary>
    Public Function GetTotalFixe() As Decimal
        If Me.txtTotalFixe.Text <> "" Then
            Me.txtTotalFixe.Text = Me.txtTotalFixe.Text.Replace(".", ",")
            If CheckRegexDecimal(Me.txtTotalFixe.Text) Then
                Return CustomFonctionHelper.GetDecimalValue_FromString(Me.txtTotalFixe.Text)
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function

    Public Sub PerformLoad()
        ' The expression reads as base amount plus price per km times distance. For example, 20 +
        ' (0,5 × 40) gives 40.
        m_TmpFormule = "[MontantBaseHT] + ([PrixParKM] * [DistanceKM])"

        ' The combo lists the whole numbers 1 to 10 in steps of 1. SelectFirst then picks 1 as the
        ' default number of trips, which ShowTarification later replaces with the stored value.
        Dim cboInt As New CboListIntegerFiltre
        cboInt.IntDebutPas1 = 1
        cboInt.IntFinPas1 = 10
        cboInt.Pas1 = 1
        Me.CboNbTrajetLivr.ShowListeNombres(cboInt)

        Me.CboNbTrajetLivr.SelectFirst()

        'Gestion tarif location liee
        If m_AppContext.UseLocationLiee = True Then
            ' The warning label is shown only when the general settings turn on UseLocationLiee.
            Me.lblMessAlertTarifLocLiee.Visible = True
        Else
            Me.lblMessAlertTarifLocLiee.Visible = False
        End If


    End Sub

    ''' <summary>
    ''' Returns only the result of CheckValues. Writing the boxes back into CurrentTarification is
    ''' left to a separate call to updateTarification.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        If Me.CheckValues Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Always lets the host close, with no check for unsaved edits.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            ' A new settings object is built on every read, so changes made to a returned instance
            ' are not kept.
            Dim myPropertie As New ContainableProperties
            myPropertie.Title = "Gestion Tarification "
            myPropertie.BackColor = Color.Transparent
            myPropertie.NoAcceptBouton = True
            Return myPropertie
        End Get
    End Property

    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    ''' <summary>
    ''' CheckTotal runs first, and the format checks run only if it passed. While a required box is
    ''' empty, format errors in other boxes stay unflagged until the missing value is entered.
    ''' </summary>
    Public Function CheckValues() As Boolean
        Dim reussi As Boolean = True
        If m_CtrlActif Then
            reussi = reussi And CheckTotal()
        End If
        If reussi = True Then
            reussi = reussi And CheckDecimalValues()
        End If
        Return reussi
    End Function

    ''' <summary>
    ''' Checks every non-empty box without stopping at the first failure, so all badly formed boxes
    ''' are flagged at once. Empty boxes are skipped here, because requiredness belongs to
    ''' CheckTotal. Errors for discount, distance and VAT go on their labels, which are the same
    ''' controls their TextChanged handlers clear.
    ''' </summary>
    Private Function CheckDecimalValues() As Boolean
        Dim reussi As Boolean = True

        ' On vérifie que le format saisie TarifBase est ok si le total est calculé
        Dim bres As Boolean
        If Me.txtTarifBase.Text <> "" Then
            ' Writing the comma form back raises TextChanged, which clears the old error before
            ' the result below sets it again.
            Me.txtTarifBase.Text = Me.txtTarifBase.Text.Replace(".", ",")
            bres = CheckRegexDecimal(Me.txtTarifBase.Text)
            reussi = reussi And bres
            If bres = True Then
                ErrorProvider1.SetError(Me.txtTarifBase, String.Empty)
            Else
                ErrorProvider1.SetError(Me.txtTarifBase, "Le format saisi est incorrect")
            End If
        End If

        ' On vérifie que le format saisie pour le pourcentage de réduc
        If Me.txtpourcentageReduc.Text <> "" Then
            Me.txtpourcentageReduc.Text = Me.txtpourcentageReduc.Text.Replace(".", ",")
            bres = CheckRegexDecimal(Me.txtpourcentageReduc.Text)
            reussi = reussi And bres
            If bres = True Then
                ' The test is strictly greater than 100, so exactly 100 passes. For example, "150"
                ' matches the regex, parses to 150 and is refused.
                If CustomFonctionHelper.GetDecimalValue_FromString(Me.txtpourcentageReduc.Text) > 100 Then
                    ErrorProvider1.SetError(lblPourcentReduc, "Le pourcentage doit être inférieur à 100% ")
                    reussi = False
                Else
                    ErrorProvider1.SetError(lblPourcentReduc, String.Empty)
                End If
            Else
                ErrorProvider1.SetError(lblPourcentReduc, "Le format saisi est incorrect")
            End If
        End If

        ' Prix par Km
        If Me.txtPrixKm.Text <> "" Then
            Me.txtPrixKm.Text = Me.txtPrixKm.Text.Replace(".", ",")
            bres = CheckRegexDecimal(Me.txtPrixKm.Text)
            reussi = reussi And bres
            If bres = True Then

                ErrorProvider1.SetError(txtPrixKm, String.Empty)
            Else
                ErrorProvider1.SetError(txtPrixKm, "Le format saisi est incorrect")
            End If
        End If

        ' Distance km
        If Me.txtDistance.Text <> "" Then
            Me.txtDistance.Text = Me.txtDistance.Text.Replace(".", ",")
            bres = CheckRegexDecimal(Me.txtDistance.Text)
            reussi = reussi And bres
            If bres = True Then

                ErrorProvider1.SetError(Me.lblUnitekm, String.Empty)
            Else
                ErrorProvider1.SetError(Me.lblUnitekm, "Le format saisi est incorrect")
            End If
        End If

        ' Total Fixe
        If Me.txtTotalFixe.Text <> "" Then
            Me.txtTotalFixe.Text = Me.txtTotalFixe.Text.Replace(".", ",")
            bres = CheckRegexDecimal(Me.txtTotalFixe.Text)
            reussi = reussi And bres
            If bres = True Then

                ErrorProvider1.SetError(Me.txtTotalFixe, String.Empty)
            Else
                ErrorProvider1.SetError(Me.txtTotalFixe, "Le format saisi est incorrect")
            End If
        End If


        ' TauxTVA
        If Me.txtTauxTVA.Text <> "" Then
            Me.txtTauxTVA.Text = Me.txtTauxTVA.Text.Replace(".", ",")
            bres = CheckRegexDecimal(Me.txtTauxTVA.Text)
            reussi = reussi And bres
            If bres = True Then
                ' As with the discount, 100 is still accepted, while 100,5 is refused.
                If CustomFonctionHelper.GetDecimalValue_FromString(Me.txtTauxTVA.Text) > 100 Then
                    ErrorProvider1.SetError(lblPourcentTva, "Le taux de TVA doit être inférieur à 100% ")
                    reussi = False
                Else
                    ErrorProvider1.SetError(lblPourcentTva, String.Empty)
                End If
            Else
                ErrorProvider1.SetError(lblPourcentTva, "Le format saisi est incorrect")
            End If
        End If

        Return reussi
    End Function


    Private Function CheckRegexDecimal(ByVal _str As String) As Boolean
        ' Accepts one or more digits, optionally followed by a comma and one or more digits.
        ' "12,50" and "0" match, while "12,", ",5", "-3" and "1 000" do not. Dot forms pass only
        ' because every caller replaces dots with commas first.
        Dim reg As New System.Text.RegularExpressions.Regex("^[0-9]\d*(\,\d+)?$")
        Return reg.IsMatch(_str)
    End Function

    ''' <summary>
    ''' In fixed mode only the total is required. In formula mode base amount, distance and price
    ''' per km are each required and each flagged separately, so all missing boxes show at once.
    ''' Only emptiness is tested, so "0" satisfies it. This method sets errors but never clears
    ''' them; the TextChanged and radio handlers do that.
    ''' </summary>
    Public Function CheckTotal() As Boolean
        Dim reussi As Boolean = True
        If Me.btRadioTotalFixe.Checked = True Then
            If Me.txtTotalFixe.Text = "" Then
                Me.ErrorProvider1.SetError(Me.txtTotalFixe, "Le total est obligatoire")
                reussi = False
            End If
        Else
            If Me.txtTarifBase.Text = "" Then
                Me.ErrorProvider1.SetError(Me.txtTarifBase, "Le montant de base est obligatoire avec le total calculé par formule")
                reussi = False
            End If
            If Me.txtDistance.Text = "" Then
                Me.ErrorProvider1.SetError(Me.lblUnitekm, "La distance est obligatoire avec le total calculé par formule (Mettre 0 si vous ne souhaitez tenir compte de la distance)")
                reussi = False
            End If
            If Me.txtPrixKm.Text = "" Then
                Me.ErrorProvider1.SetError(Me.txtPrixKm, "Le prix par km est obligatoire avec le total calculé par formule (Mettre 0 si vous ne souhaitez tenir compte de la distance)")
                reussi = False
            End If
        End If
        Return reussi
    End Function

#End Region
#Region "Gestion Textbox"

    ''' <summary>
    ''' Each TextChanged handler clears the error on the same control where the checks place it, so
    ''' a message goes away as soon as the user edits that box.
    ''' </summary>
    Private Sub txtpourcentageReduc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtpourcentageReduc.TextChanged
        ErrorProvider1.SetError(Me.lblPourcentReduc, String.Empty)
    End Sub

    Private Sub txtDistance_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDistance.TextChanged
        ErrorProvider1.SetError(Me.lblUnitekm, String.Empty)
    End Sub

    Private Sub txtMontantBase_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTarifBase.TextChanged
        ErrorProvider1.SetError(Me.txtTarifBase, String.Empty)
    End Sub

    Private Sub txtPrixKm_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPrixKm.TextChanged
        ErrorProvider1.SetError(Me.txtPrixKm, String.Empty)
    End Sub

    Private Sub txtTauxTVA_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTauxTVA.TextChanged
        ErrorProvider1.SetError(Me.lblPourcentTva, String.Empty)
    End Sub

    Private Sub txtTotalFixe_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTotalFixe.TextChanged
        ErrorProvider1.SetError(Me.txtTotalFixe, String.Empty)
    End Sub

    ''' <summary>
    ''' Both radio handlers run when the choice switches, and each acts only when its own button
    ''' became checked. Entering formula mode empties the fixed total but keeps whatever is already
    ''' in the formula boxes.
    ''' </summary>
    Private Sub btRadioTotalCalculer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRadioTotalCalculer.CheckedChanged
        If btRadioTotalCalculer.Checked = True Then
            Me.txtTotalFixe.Enabled = False
            Me.txtTotalFixe.Text = String.Empty
            Me.ErrorProvider1.SetError(Me.txtTotalFixe, String.Empty)
            Me.txtDistance.Enabled = True
            Me.txtTarifBase.Enabled = True
            Me.txtPrixKm.Enabled = True
            Me.lblUnitekm.Enabled = True
            Me.lblPrixKm.Enabled = True
            Me.lblTarifBase.Enabled = True
            Me.lblDistance.Enabled = True
            m_TypeTotal = EnumTypeTotalTarification.TotalCalculerParFormule
        End If
    End Sub

    ''' <summary>
    ''' Entering fixed mode empties and disables base amount, price per km and distance, so values
    ''' typed there are discarded. Their pending errors are cleared too.
    ''' </summary>
    Private Sub btRadioTotalFixe_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRadioTotalFixe.CheckedChanged
        If btRadioTotalFixe.Checked = True Then
            Me.txtTotalFixe.Enabled = True
            m_TypeTotal = EnumTypeTotalTarification.TotalFixe
            Me.txtDistance.Text = String.Empty
            Me.txtPrixKm.Text = String.Empty
            Me.txtTarifBase.Text = String.Empty
            Me.txtDistance.Enabled = False
            Me.txtPrixKm.Enabled = False
            Me.txtTarifBase.Enabled = False
            Me.lblUnitekm.Enabled = False
            Me.lblPrixKm.Enabled = False
            Me.lblTarifBase.Enabled = False
            Me.lblDistance.Enabled = False
            Me.ErrorProvider1.SetError(Me.lblUnitekm, String.Empty)
            Me.ErrorProvider1.SetError(Me.txtPrixKm, String.Empty)
            Me.ErrorProvider1.SetError(Me.txtTarifBase, String.Empty)
        End If
    End Sub

#End Region


#Region "Affichage Remplissage"

    ''' <summary>
    ''' Amounts of zero or less are shown as empty boxes, so a stored zero distance appears blank,
    ''' and in formula mode CheckTotal would then ask for it again. LimiteA2Decimal chooses the
    ''' display precision: 12.5 shows as "12.50" or as "12.5000", with the current culture's
    ''' separator.
    ''' </summary>
    Public Sub ShowTarification()
        If CurrentTarification Is Nothing Then
            Throw New NullReferenceException("Aucun Type Tarification assigné au control de gestion")
        End If

        ' Id Tarification
        If CurrentTarification.IdTarification > 0 Then
            ' The numeric id is converted implicitly to text. Zero or a negative id leaves the box
            ' empty, which updateTarification reads back as 0.
            txtIdTarification.Text = CurrentTarification.IdTarification
        Else
            txtIdTarification.Text = ""
        End If

        ' Montant Base
        If m_CurrentTarification.TarifBaseHT > 0 Then
            If m_AppContext.LimiteA2Decimal Then
                Me.txtTarifBase.Text = CurrentTarification.TarifBaseHT.ToString("0.00")
            Else
                Me.txtTarifBase.Text = CurrentTarification.TarifBaseHT.ToString("0.0000")
            End If

        Else
            Me.txtTarifBase.Text = ""
        End If

        If m_CurrentTarification.PrixKM > 0 Then
            If m_AppContext.LimiteA2Decimal Then
                Me.txtPrixKm.Text = CurrentTarification.PrixKM.ToString("0.00")
            Else
                Me.txtPrixKm.Text = CurrentTarification.PrixKM.ToString("0.0000")
            End If
        Else
            Me.txtPrixKm.Text = ""
        End If


        If m_CurrentTarification.Distance > 0 Then
            If m_AppContext.LimiteA2Decimal Then
                Me.txtDistance.Text = CurrentTarification.Distance.ToString("0.00")
            Else
                Me.txtDistance.Text = CurrentTarification.Distance.ToString("0.0000")
            End If
        Else
            Me.txtDistance.Text = ""
        End If

        If m_CurrentTarification.PourcentageReduction > 0 Then
            If m_AppContext.LimiteA2Decimal Then
                Me.txtpourcentageReduc.Text = CurrentTarification.PourcentageReduction.ToString("0.00")
            Else
                Me.txtpourcentageReduc.Text = CurrentTarification.PourcentageReduction.ToString("0.0000")
            End If
        Else
            Me.txtpourcentageReduc.Text = ""
        End If


        ' The VAT rate always shows two decimals, whatever LimiteA2Decimal says.
        If m_CurrentTarification.TauxTVA > 0 Then
            Me.txtTauxTVA.Text = m_CurrentTarification.TauxTVA.ToString("0.00")
        Else
            Me.txtTauxTVA.Text = ""
        End If


        ' Setting Checked raises the radio handler if the state changes. In fixed mode that
        ' handler empties the base, price per km and distance boxes filled above, and the fixed
        ' total is filled only after the radio is set.
        If m_CurrentTarification.TypeTotal = EnumTypeTotalTarification.TotalFixe Then
            m_TypeTotal = EnumTypeTotalTarification.TotalFixe
            Me.btRadioTotalFixe.Checked = True

            If m_CurrentTarification.TotalFixeHT > 0 Then
                If m_AppContext.LimiteA2Decimal Then
                    Me.txtTotalFixe.Text = CurrentTarification.TotalFixeHT.ToString("0.00")
                Else
                    Me.txtTotalFixe.Text = CurrentTarification.TotalFixeHT.ToString("0.0000")
                End If
            Else
                Me.txtTotalFixe.Text = ""
            End If
        Else
            m_TypeTotal = EnumTypeTotalTarification.TotalCalculerParFormule
            Me.btRadioTotalCalculer.Checked = True
        End If


        ' Forfait_Livr maps to the pair of global and per-item radio buttons, and exactly one of
        ' them is checked.
        If m_CurrentTarification.Forfait_Livr = True Then
            Me.RadioTarifGlobal.Checked = True
            Me.RadioTarifParItem.Checked = False
        Else
            Me.RadioTarifGlobal.Checked = False
            Me.RadioTarifParItem.Checked = True
        End If

        Me.txtRemarque.Text = m_CurrentTarification.Remarque
        ' Selects the stored number of trips in the combo, replacing the default of 1 chosen in
        ' PerformLoad.
        Me.CboNbTrajetLivr.setValeurComboInteger(m_CurrentTarification.NbTrajetLivr)

    End Sub

    ''' <summary>
    ''' Values come from the getters, so text that fails the regex is stored as 0; CheckValues
    ''' should succeed before this runs. For example, a distance of "abc" in formula mode stores
    ''' Distance = 0. The fields of the mode not chosen are zeroed, and Formule is set to Nothing in
    ''' fixed mode.
    ''' </summary>
    Public Sub updateTarification()

        If m_CurrentTarification Is Nothing Then
            m_CurrentTarification = New Tarification
        End If

        If Me.txtIdTarification.Text <> "" Then
            ' CShort throws on text that is not numeric or that lies outside -32768 to 32767.
            m_CurrentTarification.IdTarification = CShort(Me.txtIdTarification.Text)
        Else
            m_CurrentTarification.IdTarification = 0
        End If

        m_CurrentTarification.PourcentageReduction = GetPourcentageReduc()
        m_CurrentTarification.TauxTVA = Me.GetTauxTVA()

        If btRadioTotalFixe.Checked Then
            m_CurrentTarification.TypeTotal = EnumTypeTotalTarification.TotalFixe
            m_CurrentTarification.TotalFixeHT = GetTotalFixe()
            m_CurrentTarification.TotalCalculerParFormule = 0
            m_CurrentTarification.Formule = Nothing
            m_CurrentTarification.TarifBaseHT = 0
            m_CurrentTarification.Distance = 0
            m_CurrentTarification.PrixKM = 0
        Else
            m_CurrentTarification.TypeTotal = EnumTypeTotalTarification.TotalCalculerParFormule
            m_CurrentTarification.TotalFixeHT = 0
            m_CurrentTarification.Formule = TmpFormule
            m_CurrentTarification.TarifBaseHT = GetMontantBaseHT()
            m_CurrentTarification.Distance = Me.GetDistance
            m_CurrentTarification.PrixKM = Me.GetPrixKm
        End If

        If RadioTarifGlobal.Checked = True Then
            m_CurrentTarification.Forfait_Livr = True
        Else
            m_CurrentTarification.Forfait_Livr = False
        End If

        ' The combo's selected number is narrowed to Short for the record.
        m_CurrentTarification.NbTrajetLivr = CShort(Me.CboNbTrajetLivr.SelectedNombre)

        m_CurrentTarification.Remarque = Me.txtRemarque.Text

    End Sub
#End Region
#Region "Notify PropertyChanged"
    'Liaison
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raises PropertyChanged with the given property name, both for outside bindings and for this
    ''' control's own handler below.
    ''' </summary>
    Protected Sub NotifyPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub

    ''' <summary>
    ''' The control listens to its own event. The decimal is turned into text with the current
    ''' culture, so the box may show a dot, which the getters later turn into a comma. Whichever of
    ''' this setter and ShowTarification runs last decides what the discount box shows.
    ''' </summary>
    Protected Sub RecupPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Handles Me.PropertyChanged
        Select Case e.PropertyName
            Case "PoucentageReductionDuClient"
                txtpourcentageReduc.Text = m_PoucentageReductionDuClient
        End Select

    End Sub
#End Region

End Class
