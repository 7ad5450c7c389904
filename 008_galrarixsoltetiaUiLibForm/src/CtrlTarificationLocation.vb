' Provides a WinForms control that shows and edits one rental `Tarification` object.
' `ShowTarification` copies the object into the text boxes, combos and radio buttons, and
' `updateTarification` writes the on-screen values back into the same object. The four total-mode
' radio buttons and the two base-rate radio buttons use their `CheckedChanged` handlers to enable,
' disable and clear the fields of the other modes, and they keep `m_TypeTotal` in step.
' `PerformLoad` needs `AppContext` to be set first, and so do the mode handlers. Validation goes
' through `CheckValues`, which marks each bad field with `ErrorProvider1`; each `TextChanged`
' handler clears that field's mark again.
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Text.RegularExpressions
Imports galrarix.soltetia.CoreStd

''' <summary>
''' Cette classe permet de gérer l'affichage et la saisie des tarifications de location
''' Elle peut aussi servir de base pour un control de tarification de vente à condition de définir un nouveau control parent incluant un autre control de 
''' tarification de base
''' A ce jour elle contient par defaut l'element aucun qui n'existe pas dans la base 
''' </summary>
''' <remarks></remarks>
Public Class CtrlTarificationLocation

    Implements IContainable, INotifyPropertyChanged

    ''' <summary>
    ''' The same instance is returned by every read of `CustomEvents`, so handlers a container
    ''' attaches to it stay attached.
    ''' </summary>
    Private myEvents As New ContainableEvents

    Protected chrono As New Stopwatch
    Protected strChrono As New System.Text.StringBuilder

    ''' <summary>
    ''' This field is mirrored into `txtpourcentageReduc` through this control's own
    ''' `PropertyChanged` event, which `RecupPropertyChanged` handles.
    ''' </summary>
    Private m_PoucentageReductionDuClient As Decimal
    ''' <summary>
    ''' `ShowTarification` reads this object and `updateTarification` writes back into this same
    ''' instance, creating one only when it is Nothing.
    ''' </summary>
    Private m_CurrentTarification As Tarification
    Private m_AfficheElementAucun As Boolean = False
    ''' <summary>
    ''' When False, `CheckValues` skips the required-field checks but still checks the format and
    ''' range of every filled decimal field.
    ''' </summary>
    Private m_CtrlActif As Boolean = True 'true par defaut
    ''' <summary>
    ''' Set by the total-mode radio handlers and by `ShowTarification`. `updateTarification` decides
    ''' the mode from the radio buttons themselves, not from this field.
    ''' </summary>
    Private m_TypeTotal As Short = EnumTypeTotalTarification.TotalFixe   'par defaut forfaitaire
    ''' <summary>
    ''' Holds the formula loaded by `ShowTarification` until `updateTarification` writes it back. It
    ''' is written back only in calculated-total mode, and every other mode sets the formula to
    ''' Nothing.
    ''' </summary>
    Private m_TmpFormule As String 'contient la formule sous forme de tableau json
    ''' <summary>
    ''' `PerformLoad`, the fixed, daily and long-term mode handlers, and the insurance rate in
    ''' `updateTarification` all read this.
    ''' </summary>
    Private m_AppContext As ParametrageGeneral

    ''' <summary>
    ''' Setting this raises `PropertyChanged` even when the value is unchanged. The event overwrites
    ''' whatever reduction the user typed in `txtpourcentageReduc`.
    ''' </summary>
    Public Property PoucentageReductionDuClient As Decimal
        Get
            Return m_PoucentageReductionDuClient
        End Get
        Set(value As Decimal)
            m_PoucentageReductionDuClient = value
            NotifyPropertyChanged("PoucentageReductionDuClient")
        End Set
    End Property

    Public Property CurrentTarification As Tarification
        Get
            Return m_CurrentTarification
        End Get
        Set(value As Tarification)
            m_CurrentTarification = value
        End Set
    End Property

    Public Property AfficheElementAucun As Boolean
        Get
            Return m_AfficheElementAucun
        End Get
        Set(value As Boolean)
            m_AfficheElementAucun = value
        End Set
    End Property

    Public Property CtrlActif As Boolean
        Get
            Return m_CtrlActif
        End Get
        Set(value As Boolean)
            m_CtrlActif = value
        End Set
    End Property

    Public Property TypeTotal As Short
        Get
            Return m_TypeTotal
        End Get
        Set(value As Short)
            m_TypeTotal = value
        End Set
    End Property

    Public Property TmpFormule As String
        Get
            Return m_TmpFormule
        End Get
        Set(value As String)
            m_TmpFormule = value
        End Set
    End Property

    Public Property AppContext As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(value As ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property

    Public Function GetMontantBaseHT() As Decimal

        If Not txtMontantBase.Text = "" Then
            ' The point is replaced in the text box itself, so the displayed text changes. That
            ' raises `TextChanged`, which clears the error mark on `CtrlLabelMonnaie1`.
            txtMontantBase.Text = txtMontantBase.Text.Replace(".", ",")
            If CheckRegexDecimal(txtMontantBase.Text) Then
                ' The comma is read as the decimal separator whatever the culture. Empty or badly
                ' formatted text gives 0, so run CheckValues before relying on this value.
                Return CustomFonctionHelper.GetDecimalValue_FromString(txtMontantBase.Text)
            End If
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Returns the rate as typed, not as a fraction: "20.5" becomes "20,5" in the box and gives
    ''' 20.5. Empty or malformed text gives 0.
    ''' </summary>
    Public Function GetTauxTVA() As Decimal

        If Not txtTauxTVA.Text = "" Then
            txtTauxTVA.Text = txtTauxTVA.Text.Replace(".", ",")
            If CheckRegexDecimal(txtTauxTVA.Text) Then
                Return CustomFonctionHelper.GetDecimalValue_FromString(txtTauxTVA.Text)
            End If
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Uses the same normalise, match and parse steps as `GetMontantBaseHT`, and returns 0 when the
    ''' box is empty or malformed. `CheckDecimalValues` enforces the upper limit of 100, but this
    ''' method does not.
    ''' </summary>
    Public Function GetPourcentageReduc() As Decimal

        If Not txtpourcentageReduc.Text = "" Then
            txtpourcentageReduc.Text = txtpourcentageReduc.Text.Replace(".", ",")
            If CheckRegexDecimal(txtpourcentageReduc.Text) Then
                Return CustomFonctionHelper.GetDecimalValue_FromString(txtpourcentageReduc.Text)
            End If
        End If

        Return 0

    End Function

    ''' <summary>
    ''' Used by `updateTarification` for the fixed total. Empty or malformed text is stored as 0.
    ''' </summary>
    Public Function GetTotalPredefini() As Decimal

        If Not TxtTotalPredefini.Text = "" Then
            TxtTotalPredefini.Text = TxtTotalPredefini.Text.Replace(".", ",")
            If CheckRegexDecimal(TxtTotalPredefini.Text) Then
                Return CustomFonctionHelper.GetDecimalValue_FromString(TxtTotalPredefini.Text)
            End If
        End If

        Return 0

    End Function

    ''' <summary>
    ''' Used by `updateTarification` for the fixed daily total, with the same fallback to 0 as the
    ''' other getters.
    ''' </summary>
    Public Function GetTotalJournalierPredefini() As Decimal

        If Not TxtTotalPredefiniJournalier.Text = "" Then
            TxtTotalPredefiniJournalier.Text = TxtTotalPredefiniJournalier.Text.Replace(".", ",")
            If CheckRegexDecimal(TxtTotalPredefiniJournalier.Text) Then
                Return CustomFonctionHelper.GetDecimalValue_FromString(TxtTotalPredefiniJournalier.Text)
            End If
        End If

        Return 0

    End Function

    ''' <summary>
    ''' `AppContext` must be assigned before this call, because it is handed to the rate-type combo
    ''' and to the three currency labels before they load. The frequency combo starts on the day
    ''' frequency, and the rate-type combo on its first entry without the empty choice.
    ''' </summary>
    Public Sub PerformLoad()
        CboFrequenceTarification1.ShowFrequenceTarifications()
        CboFrequenceTarification1.SelectFrequenceTarificationById(FrequenceTarificationEnum.Jour)
        CboTypeTarif1.AppContext = AppContext
        CboTypeTarif1.ShowElementAucun = False
        CboTypeTarif1.ShowTypeTarifs()
        CboTypeTarif1.SelectFirst()


        CtrlLabelMonnaie1.AppContext = AppContext
        CtrlLabelMonnaie2.AppContext = AppContext
        CtrlLabelMonnaie3.AppContext = AppContext
        CtrlLabelMonnaie1.PerformLoad() 'charge la monnaie de ref pour le control 
        CtrlLabelMonnaie2.PerformLoad() 'charge la monnaie de ref pour le control 
        CtrlLabelMonnaie3.PerformLoad() 'charge la monnaie de ref pour le control 


    End Sub

    ''' <summary>
    ''' The container's OK is accepted only when every check in `CheckValues` passes.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        If CheckValues() Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    ''' <summary>
    ''' A new settings object is built on each read, so changes a caller makes to it are not kept.
    ''' </summary>
    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            Dim ctrlConfig As New ContainableProperties
            ctrlConfig.Title = "Gestion Tarification "
            ctrlConfig.BackColor = Color.Transparent
            ctrlConfig.NoAcceptBouton = True
            Return ctrlConfig
        End Get
    End Property

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    ''' <summary>
    ''' `And` (not `AndAlso`) evaluates both `CheckTarifBase` and `CheckTotal`, so both sets of
    ''' error marks are shown at once. The format checks run only when the required fields are
    ''' present.
    ''' </summary>
    Public Function CheckValues() As Boolean
        Dim isOk As Boolean = True
        If m_CtrlActif Then
            isOk = isOk And CheckTarifBase() And CheckTotal()
        End If

        If isOk Then
            isOk = isOk And CheckDecimalValues()
        End If
        Return isOk

    End Function

    ''' <summary>
    ''' All errors from this method, including the frequency error, are shown on
    ''' `CtrlLabelMonnaie1`. In by-item mode a rate type is not required, only a frequency.
    ''' </summary>
    Public Function CheckTarifBase() As Boolean
        Dim isOk As Boolean = True
        ' A base rate is needed only for the computed total; both fixed totals and the
        ' long-term lease skip it.
        If Not RadioTotalFixe.Checked And Not RadioTotalFixeJournalier.Checked And Not RadioTotalLLD.Checked Then
            If RadioTarifBaseUnique.Checked Then

                If txtMontantBase.Text = "" Then
                    ErrorProvider1.SetError(CtrlLabelMonnaie1, "Le tarif de base est obligatoire")
                    isOk = False
                Else
                    ErrorProvider1.SetError(CtrlLabelMonnaie1, String.Empty)
                End If

            Else

                If CboFrequenceTarification1.SelectedFrequenceTarification Is Nothing Then
                    ErrorProvider1.SetError(CtrlLabelMonnaie1, "La fréquence de facturation est obligatoire")
                    isOk = False
                End If

            End If
        End If

        Return isOk

    End Function

    ''' <summary>
    ''' Only the box of the selected fixed mode is required. For example, with daily fixed checked
    ''' and an empty daily box, `CtrlLabelMonnaie3` is marked and False is returned.
    ''' </summary>
    Public Function CheckTotal() As Boolean
        Dim isOk As Boolean = True
        If RadioTotalFixe.Checked Then
            If TxtTotalPredefini.Text = "" Then
                ErrorProvider1.SetError(CtrlLabelMonnaie2, "Le total est obligatoire")
                isOk = False
            Else
                ErrorProvider1.SetError(CtrlLabelMonnaie2, String.Empty)
            End If
        End If

        If RadioTotalFixeJournalier.Checked Then
            If TxtTotalPredefiniJournalier.Text = "" Then
                ErrorProvider1.SetError(CtrlLabelMonnaie3, "Le total est obligatoire")
                isOk = False
            Else
                ErrorProvider1.SetError(CtrlLabelMonnaie3, String.Empty)
            End If
        End If

        Return isOk
    End Function

    ''' <summary>
    ''' Each non-empty field is normalised to a comma, matched and marked on its own, and `isOk`
    ''' keeps the running result, so every bad field is marked in one pass. The `Replace` runs
    ''' before `SetError` so that the `TextChanged` clearing it triggers cannot erase the new mark.
    ''' </summary>
    Private Function CheckDecimalValues() As Boolean

        Dim isOk As Boolean = True
        Dim isControlOk As Boolean

        If Not txtMontantBase.Text = "" Then
            txtMontantBase.Text = txtMontantBase.Text.Replace(".", ",")
            isControlOk = CheckRegexDecimal(txtMontantBase.Text)
            isOk = isOk And isControlOk

            If isControlOk Then
                ErrorProvider1.SetError(CtrlLabelMonnaie1, String.Empty)
            Else
                ErrorProvider1.SetError(CtrlLabelMonnaie1, "Le format saisi est incorrect")
            End If

        End If

        If Not txtpourcentageReduc.Text = "" Then
            txtpourcentageReduc.Text = txtpourcentageReduc.Text.Replace(".", ",")

            isControlOk = CheckRegexDecimal(txtpourcentageReduc.Text)
            isOk = isOk And isControlOk

            If isControlOk Then
                ' This is an upper bound only: "100" passes and "100,5" fails. The regex already
                ' rejects negative values because it allows no sign.
                If CustomFonctionHelper.GetDecimalValue_FromString(txtpourcentageReduc.Text) > 100 Then
                    ErrorProvider1.SetError(LblReduc, "Le taux de TVA doit être inférieur à 100% ")
                    isOk = False
                Else
                    ErrorProvider1.SetError(LblReduc, String.Empty)
                End If

            Else
                ErrorProvider1.SetError(LblReduc, "Le format saisi est incorrect")
            End If

        End If

        If Not TxtTotalPredefini.Text = "" Then
            TxtTotalPredefini.Text = TxtTotalPredefini.Text.Replace(".", ",")
            isControlOk = CheckRegexDecimal(TxtTotalPredefini.Text)
            isOk = isOk And isControlOk

            If isControlOk Then
                ErrorProvider1.SetError(CtrlLabelMonnaie2, String.Empty)
            Else
                ErrorProvider1.SetError(CtrlLabelMonnaie2, "Le format saisi est incorrect")
            End If
        End If

        If Not TxtTotalPredefiniJournalier.Text = "" Then
            TxtTotalPredefiniJournalier.Text = TxtTotalPredefiniJournalier.Text.Replace(".", ",")
            isControlOk = CheckRegexDecimal(TxtTotalPredefiniJournalier.Text)
            isOk = isOk And isControlOk

            If isControlOk Then
                ErrorProvider1.SetError(CtrlLabelMonnaie3, String.Empty)
            Else
                ErrorProvider1.SetError(CtrlLabelMonnaie3, "Le format saisi est incorrect")
            End If
        End If

        If Not txtTauxTVA.Text = "" Then
            txtTauxTVA.Text = txtTauxTVA.Text.Replace(".", ",")
            isControlOk = CheckRegexDecimal(txtTauxTVA.Text)
            isOk = isOk And isControlOk

            If isControlOk Then
                ' Same limit for the VAT rate: 100 passes and 100,01 fails.
                If CustomFonctionHelper.GetDecimalValue_FromString(txtTauxTVA.Text) > 100 Then
                    ErrorProvider1.SetError(lblTva, "Le taux de TVA doit être inférieur à 100% ")
                    isOk = False
                Else
                    ErrorProvider1.SetError(lblTva, String.Empty)
                End If
            Else
                ErrorProvider1.SetError(lblTva, "Le format saisi est incorrect")
            End If
        End If
        Return isOk

    End Function

    Private Function CheckRegexDecimal(ByVal _str As String) As Boolean

        ' Allows digits with an optional comma followed by at least one digit. "12,5" and "007"
        ' match, while "12,", ",5", "-3" and "1 000" do not. A point must already have been
        ' replaced by a comma.
        Dim myRegex As New Regex("^[0-9]\d*(\,\d+)?$")
        Return myRegex.IsMatch(_str)

    End Function

    ''' <summary>
    ''' Each `TextChanged` handler removes the mark of its own field as soon as the user edits it,
    ''' so an old error does not stay visible.
    ''' </summary>
    Private Sub txtpourcentageReduc_TextChanged(sender As Object, e As EventArgs) Handles txtpourcentageReduc.TextChanged
        ErrorProvider1.SetError(LblReduc, String.Empty)
    End Sub

    Private Sub txtTauxTVA_TextChanged(sender As Object, e As EventArgs) Handles txtTauxTVA.TextChanged
        ErrorProvider1.SetError(lblTva, String.Empty)
    End Sub

    Private Sub TxtTotalPredefini_TextChanged(sender As Object, e As EventArgs) Handles TxtTotalPredefini.TextChanged
        ErrorProvider1.SetError(CtrlLabelMonnaie2, String.Empty)
    End Sub

    Private Sub TxtTotalPredefiniJournalier_TextChanged(sender As Object, e As EventArgs) Handles TxtTotalPredefiniJournalier.TextChanged
        ErrorProvider1.SetError(CtrlLabelMonnaie3, String.Empty)
    End Sub

    Private Sub txtMontantBase_TextChanged(sender As Object, e As EventArgs) Handles txtMontantBase.TextChanged
        ErrorProvider1.SetError(CtrlLabelMonnaie1, String.Empty)
    End Sub

    Private Sub CboFrequenceTarification1_FrequenceTarificationSelected(sender As Object, e As EventArgs)
        ErrorProvider1.SetError(CboFrequenceTarification1, String.Empty)
    End Sub

    ''' <summary>
    ''' Entering calculated mode clears and disables both fixed totals. The amount box or the
    ''' rate-type combo is then enabled according to the base-rate radio currently checked.
    ''' </summary>
    Private Sub RadioTotalCalculer_CheckedChanged(sender As Object, e As EventArgs) Handles RadioTotalCalculer.CheckedChanged
        ErrorProvider1.SetError(CtrlLabelMonnaie1, String.Empty)
        If RadioTotalCalculer.Checked Then
            lblMessAlertTarifLocLiee.Visible = False
            TxtTotalPredefini.Enabled = False
            TxtTotalPredefini.Text = ""
            CtrlLabelMonnaie2.Enabled = False

            GroupBoxTarifBase.Enabled = True
            TxtTotalPredefiniJournalier.Enabled = False
            TxtTotalPredefiniJournalier.Text = ""
            CtrlLabelMonnaie3.Enabled = False
            CboFrequenceTarification1.Enabled = True
            If RadioTarifBaseByItem.Checked Then
                CboTypeTarif1.Enabled = True
                txtMontantBase.Enabled = False
            Else
                CboTypeTarif1.Enabled = False
                txtMontantBase.Enabled = True
            End If


            m_TypeTotal = EnumTypeTotalTarification.TotalCalculerParFormule
        End If
    End Sub

    Private Sub RadioTotalFixe_CheckedChanged(sender As Object, e As EventArgs) Handles RadioTotalFixe.CheckedChanged
        ErrorProvider1.SetError(CtrlLabelMonnaie1, String.Empty)
        If RadioTotalFixe.Checked Then

            ' `m_AppContext` is read without a Nothing check, so `AppContext` must be set before
            ' this radio can be checked, including by `ShowTarification`.
            If m_AppContext.UseLocationLiee Then
                lblMessAlertTarifLocLiee.Visible = True
            Else
                lblMessAlertTarifLocLiee.Visible = False
            End If

            TxtTotalPredefini.Enabled = True
            CtrlLabelMonnaie2.Enabled = True
            TxtTotalPredefiniJournalier.Enabled = False
            TxtTotalPredefiniJournalier.Text = ""
            CtrlLabelMonnaie3.Enabled = False
            ' Fixed-total mode has no base rate, so the base amount is cleared and the base-rate
            ' group and combos are disabled.
            GroupBoxTarifBase.Enabled = False
            txtMontantBase.Text = ""
            txtMontantBase.Enabled = False
            CboFrequenceTarification1.Enabled = False
            CboTypeTarif1.Enabled = False

            m_TypeTotal = EnumTypeTotalTarification.TotalFixe
        End If
    End Sub

    Private Sub RadioTotalFixeJournalier_CheckedChanged(sender As Object, e As EventArgs) Handles RadioTotalFixeJournalier.CheckedChanged
        ErrorProvider1.SetError(CtrlLabelMonnaie1, String.Empty)
        If RadioTotalFixeJournalier.Checked Then

            ' This has the same `AppContext` precondition as the fixed-total handler.
            If m_AppContext.UseLocationLiee Then
                lblMessAlertTarifLocLiee.Visible = True
            Else
                lblMessAlertTarifLocLiee.Visible = False
            End If

            TxtTotalPredefini.Text = ""
            TxtTotalPredefini.Enabled = False
            CtrlLabelMonnaie2.Enabled = False
            TxtTotalPredefiniJournalier.Enabled = True
            CtrlLabelMonnaie3.Enabled = True
            GroupBoxTarifBase.Enabled = False 'ici pas de tarification
            txtMontantBase.Text = ""
            txtMontantBase.Enabled = False
            CboFrequenceTarification1.Enabled = False 'desactive
            CboTypeTarif1.Enabled = False
            m_TypeTotal = EnumTypeTotalTarification.TotalFixeJournalier
        End If
    End Sub
    ''' <summary>
    ''' Switching to per-item rates clears the typed base amount, so `updateTarification` cannot
    ''' store an old amount. The combos are enabled instead.
    ''' </summary>
    Private Sub RadioTarifBaseUnique_CheckedChanged(sender As Object, e As EventArgs) Handles RadioTarifBaseUnique.CheckedChanged

        If RadioTarifBaseUnique.Checked Then
            CboFrequenceTarification1.Enabled = False
            CboTypeTarif1.Enabled = False
            txtMontantBase.Enabled = True
            CtrlLabelMonnaie1.Enabled = True
        Else
            CboTypeTarif1.Enabled = True
            CboFrequenceTarification1.Enabled = True
            txtMontantBase.Enabled = False
            CtrlLabelMonnaie1.Enabled = False
            txtMontantBase.Clear()
        End If

    End Sub
    ''' <summary>
    ''' Long-term lease mode disables every amount entry and shows the linked-rental warning when
    ''' `AppContext` enables linked rentals.
    ''' </summary>
    Private Sub RadioTotalLLD_CheckedChanged(sender As Object, e As EventArgs) Handles RadioTotalLLD.CheckedChanged
        ErrorProvider1.SetError(CtrlLabelMonnaie1, String.Empty)
        If RadioTotalLLD.Checked Then
            CboFrequenceTarification1.Enabled = False
            CboTypeTarif1.Enabled = False
            txtMontantBase.Enabled = False
            TxtTotalPredefiniJournalier.Enabled = False
            TxtTotalPredefini.Enabled = False
            CtrlLabelMonnaie1.Enabled = False
            CtrlLabelMonnaie2.Enabled = False
            CtrlLabelMonnaie3.Enabled = False
            If m_AppContext.UseLocationLiee Then
                lblMessAlertTarifLocLiee.Visible = True
            Else
                lblMessAlertTarifLocLiee.Visible = False
            End If
            m_TypeTotal = EnumTypeTotalTarification.Total_LLD
        End If
    End Sub

    ''' <summary>
    ''' `CurrentTarification` must be set first. Checking a radio here runs its `CheckedChanged`
    ''' handler, which enables fields and clears the fields of the other modes. For that reason each
    ''' amount is written after its radio is checked.
    ''' </summary>
    Public Sub ShowTarification()
        If m_CurrentTarification Is Nothing Then
            Throw New NullReferenceException("Aucun Type Tarification assigné au control ")
        End If

        ' An id of 0 or less is shown as an empty box, and `updateTarification` turns an empty box
        ' back into 0.
        If CurrentTarification.IdTarification > 0 Then
            txtIdTarification.Text = CStr(CurrentTarification.IdTarification)
        Else
            txtIdTarification.Text = ""
        End If

        If CurrentTarification.FrequenceTarifBase > 0 Then
            CboFrequenceTarification1.SelectFrequenceTarificationById(m_CurrentTarification.FrequenceTarifBase)
        End If

        ' Any other base-rate type leaves the base-rate radio buttons as they were.
        If m_CurrentTarification.TypeTarifBase = EnumTypeTarifBase.TarifUniqueFixeParItem Then 'si tarif unique on inscrit le montant 
            txtMontantBase.Text = CStr(m_CurrentTarification.TarifBaseHT)
            RadioTarifBaseUnique.Checked = True
            CboFrequenceTarification1.Enabled = True
            CboTypeTarif1.Enabled = False
        ElseIf m_CurrentTarification.TypeTarifBase = EnumTypeTarifBase.TarifRenseignerDansFicheItem Then 'si tarif par element on selectionne la frequence de tarification
            txtMontantBase.Text = ""
            txtMontantBase.Enabled = False
            RadioTarifBaseByItem.Checked = True
            CboFrequenceTarification1.Enabled = True
            CboTypeTarif1.Enabled = True
            If m_CurrentTarification.FrequenceTarifBase > 0 Then
                CboFrequenceTarification1.SelectFrequenceTarificationById(m_CurrentTarification.FrequenceTarifBase)
            End If
            If m_CurrentTarification.NumTarifABC > 0 Then
                CboTypeTarif1.SelectTypeTarifById(m_CurrentTarification.NumTarifABC)
            End If
        End If

        ' Only whether a rate exists is shown. On save, a checked box takes the current
        ' `TauxAssuranceLoc` from `AppContext`, not the stored rate.
        If m_CurrentTarification.TauxAssurance > 0 Then
            ChkApplicAssurance.Checked = True
        Else
            ChkApplicAssurance.Checked = False
        End If

        ' A stored value of 0 is shown as an empty box, which reads back as 0.
        If m_CurrentTarification.PourcentageReduction > 0 Then
            txtpourcentageReduc.Text = CStr(m_CurrentTarification.PourcentageReduction)
        Else
            txtpourcentageReduc.Text = ""
        End If

        If m_CurrentTarification.TauxTVA > 0 Then
            txtTauxTVA.Text = CStr(m_CurrentTarification.TauxTVA)
        Else
            txtTauxTVA.Text = ""
        End If

        ' Checking `RadioTotalFixe` clears `txtMontantBase`, even if it was filled above, because
        ' fixed mode has no base rate.
        If m_CurrentTarification.TypeTotal = EnumTypeTotalTarification.TotalFixe Then
            m_TypeTotal = EnumTypeTotalTarification.TotalFixe
            RadioTotalFixe.Checked = True
            If m_CurrentTarification.TotalFixeHT > 0 Then
                TxtTotalPredefini.Text = CStr(m_CurrentTarification.TotalFixeHT)
            Else
                TxtTotalPredefini.Text = ""
            End If
        ElseIf m_CurrentTarification.TypeTotal = EnumTypeTotalTarification.TotalFixeJournalier Then
            m_TypeTotal = EnumTypeTotalTarification.TotalFixeJournalier
            RadioTotalFixeJournalier.Checked = True
            If m_CurrentTarification.TotalFixeJournalierHT > 0 Then
                TxtTotalPredefiniJournalier.Text = CStr(m_CurrentTarification.TotalFixeJournalierHT)
            Else
                TxtTotalPredefiniJournalier.Text = ""
            End If
        ElseIf m_CurrentTarification.TypeTotal = EnumTypeTotalTarification.TotalCalculerParFormule Then
            m_TypeTotal = EnumTypeTotalTarification.TotalCalculerParFormule
            RadioTotalCalculer.Checked = True
            TxtTotalPredefini.Text = ""
            TxtTotalPredefini.Enabled = False
            ' The formula is not edited by this control. It is kept here so that
            ' `updateTarification` can write it back unchanged.
            m_TmpFormule = m_CurrentTarification.Formule 'on stocke temporairement la formule 
        ElseIf m_CurrentTarification.TypeTotal = EnumTypeTotalTarification.Total_LLD Then
            RadioTotalLLD.Checked = True
            TxtTotalPredefini.Text = ""
            TxtTotalPredefini.Enabled = False
            TxtTotalPredefiniJournalier.Text = ""
            TxtTotalPredefiniJournalier.Enabled = False
            m_TypeTotal = EnumTypeTotalTarification.Total_LLD
        End If

        txtRemarque.Text = m_CurrentTarification.Remarque

    End Sub

    ''' <summary>
    ''' Reads only the controls. Empty or malformed amounts are stored as 0 by the `Get*` methods,
    ''' so `CheckValues` should pass before this is called.
    ''' </summary>
    Public Sub updateTarification()
        If m_CurrentTarification Is Nothing Then
            m_CurrentTarification = New Tarification
        End If

        If Not txtIdTarification.Text = "" Then
            ' The id box holds only values written by `ShowTarification`, so it is converted
            ' directly with `CShort`.
            m_CurrentTarification.IdTarification = CShort(txtIdTarification.Text)
        Else
            m_CurrentTarification.IdTarification = 0
        End If

        If Not CboFrequenceTarification1.SelectedFrequenceTarification Is Nothing Then
            m_CurrentTarification.FrequenceTarifBase = CboFrequenceTarification1.SelectedFrequenceTarification.id
        Else
            m_CurrentTarification.FrequenceTarifBase = 0
        End If

        If Not CboTypeTarif1.SelectedTypeTarif Is Nothing Then
            m_CurrentTarification.NumTarifABC = CboTypeTarif1.SelectedTypeTarif.id
        Else
            m_CurrentTarification.NumTarifABC = 0
        End If

        ' Each mode sets the totals of the other modes to 0. The formula is kept only in
        ' calculated mode, for example fixed mode stores `TotalFixeHT` = 150 and zeros everything
        ' else. `TypeTarifBase` is written only in calculated mode.
        If RadioTotalFixe.Checked Then
            m_CurrentTarification.TypeTotal = EnumTypeTotalTarification.TotalFixe
            m_CurrentTarification.TotalFixeHT = GetTotalPredefini()
            m_CurrentTarification.TotalFixeJournalierHT = 0
            m_CurrentTarification.TotalCalculerParFormule = 0
            m_CurrentTarification.Formule = Nothing
            m_CurrentTarification.TarifBaseHT = 0
        ElseIf RadioTotalFixeJournalier.Checked Then
            m_CurrentTarification.TypeTotal = EnumTypeTotalTarification.TotalFixeJournalier
            m_CurrentTarification.TotalFixeJournalierHT = GetTotalJournalierPredefini()
            m_CurrentTarification.TotalCalculerParFormule = 0
            m_CurrentTarification.TotalFixeHT = 0
            m_CurrentTarification.Formule = Nothing
            m_CurrentTarification.TarifBaseHT = 0
        ElseIf RadioTotalCalculer.Checked Then
            m_CurrentTarification.TypeTotal = EnumTypeTotalTarification.TotalCalculerParFormule
            m_CurrentTarification.TotalFixeHT = 0
            m_CurrentTarification.TotalFixeJournalierHT = 0
            m_CurrentTarification.Formule = m_TmpFormule
            If RadioTarifBaseUnique.Checked Then
                m_CurrentTarification.TypeTarifBase = EnumTypeTarifBase.TarifUniqueFixeParItem
                m_CurrentTarification.TarifBaseHT = GetMontantBaseHT()
            Else
                m_CurrentTarification.TypeTarifBase = EnumTypeTarifBase.TarifRenseignerDansFicheItem
                m_CurrentTarification.TarifBaseHT = 0
            End If
        ElseIf RadioTotalLLD.Checked Then
            m_CurrentTarification.TypeTotal = EnumTypeTotalTarification.Total_LLD
            m_CurrentTarification.TotalFixeHT = 0
            m_CurrentTarification.TotalFixeJournalierHT = 0
            m_CurrentTarification.TotalCalculerParFormule = 0
            m_CurrentTarification.Formule = Nothing
            m_CurrentTarification.TarifBaseHT = 0
        End If

        ' Without an `AppContext`, a checked insurance box still stores a rate of 0.
        If ChkApplicAssurance.Checked Then
            If Not Me.AppContext Is Nothing Then
                m_CurrentTarification.TauxAssurance = m_AppContext.TauxAssuranceLoc
            Else
                m_CurrentTarification.TauxAssurance = 0 'pas de context pas d'assurance 
            End If

        Else
            m_CurrentTarification.TauxAssurance = 0

        End If

        ' For example, a reduction box holding "7.5" becomes "7,5" and is stored as 7.5, while an
        ' empty box stores 0.
        m_CurrentTarification.PourcentageReduction = GetPourcentageReduc()
        m_CurrentTarification.TauxTVA = GetTauxTVA()

        m_CurrentTarification.Remarque = txtRemarque.Text

    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub NotifyPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub

    ''' <summary>
    ''' Handles this control's own event, so a caller that sets `PoucentageReductionDuClient`
    ''' refreshes the reduction box without further calls.
    ''' </summary>
    Protected Sub RecupPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs) Handles Me.PropertyChanged
        If e.PropertyName = "PoucentageReductionDuClient" Then
            txtpourcentageReduc.Text = CStr(m_PoucentageReductionDuClient)
        End If
    End Sub

End Class
