' Edits the optional charges of a TarificationSpecifImmo through check boxes, integer combo boxes
' and four amount text boxes, and implements IContainable for its host. The expected order is: set
' AppContext, call PerformLoad to fill and reset the combos, assign CurrentTarificationImmo and
' call ShowTarificationImmo to copy the object into the controls, run PerformOK (CheckValues),
' then call UpdateTarificationImmo to copy the controls back into the same object. Validation
' errors are shown with ErrorProvider1, and the change handlers at the bottom clear them as soon
' as the flagged control is edited. Amounts are kept with a comma as decimal separator, and both
' validation and reading rewrite a point in the text box into a comma.
Imports galrarix.soltetia.CoreStd
Imports System.Text.RegularExpressions

Public Class CtrlTarificationSpecifBienImmo
    Implements IContainable

    ''' <summary>
    ''' CustomEvents returns this same instance on every read.
    ''' </summary>
    Dim myEvents As New ContainableEvents()
    ''' <summary>
    ''' Shared by ShowTarificationImmo, which reads it and throws when it is Nothing, and
    ''' UpdateTarificationImmo, which writes into it and creates a new one when it is Nothing.
    ''' </summary>
    Dim m_CurrentTarificationImmo As TarificationSpecifImmo
    Dim m_AppContext As ParametrageGeneral
    Public Property CtrlActif As Boolean = True

    ''' <summary>
    ''' The setter only stores the context. PerformLoad pushes it to the four currency labels, so
    ''' set it before that call; a later change does not reach labels that are already loaded.
    ''' </summary>
    Public Property AppContext As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(value As ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property

#Region "Public Function"
    ''' <summary>
    ''' Returns the result of CheckValues, so a failed check leaves the error icons set by
    ''' CheckDecimalValues and CheckCbos visible for the user to correct.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        If CheckValues() = True Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' No closing condition is checked: closing is always accepted.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    ''' <summary>
    ''' Each read builds a new ContainableProperties with a fixed title, a transparent background
    ''' and NoAcceptBouton set to True.
    ''' </summary>
    Public ReadOnly Property Properties() As ContainableProperties Implements galrarix.soltetia.UiLibForm.IContainable.Properties
        Get
            Dim ContainerProp As New ContainableProperties()
            ContainerProp.Title = "Gestion Tarification "
            ContainerProp.BackColor = Color.Transparent
            ContainerProp.NoAcceptBouton = True
            Return ContainerProp
        End Get
    End Property

    Public ReadOnly Property CustomEvents() As galrarix.soltetia.UiLibForm.ContainableEvents Implements galrarix.soltetia.UiLibForm.IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    Public Property CurrentTarificationImmo As TarificationSpecifImmo
        Set(value As TarificationSpecifImmo)
            m_CurrentTarificationImmo = value
        End Set
        Get
            Return m_CurrentTarificationImmo
        End Get
    End Property

    Public Sub PerformLoad()
        ' The same filter object, with start 0, end 20 and step 1, is passed to all seven count
        ' combos, so they all get the same list.
        Dim MyListFiltre As New CboListIntegerFiltre
        MyListFiltre.IntDebutPas1 = 0
        MyListFiltre.IntFinPas1 = 20
        MyListFiltre.Pas1 = 1

        CtrlLabelUniteMonnaie1.AppContext = m_AppContext
        CtrlLabelUniteMonnaie2.AppContext = m_AppContext
        CtrlLabelUniteMonnaie3.AppContext = m_AppContext
        CtrlLabelUniteMonnaie4.AppContext = m_AppContext

        CboNbPersonneTaxeSejour.ShowListeNombres(MyListFiltre)
        CboAdultSupp.ShowListeNombres(MyListFiltre)
        CboEnfantSupp.ShowListeNombres(MyListFiltre)
        CboNbAnimaux.ShowListeNombres(MyListFiltre)
        CboRepasMatin.ShowListeNombres(MyListFiltre)
        CboRepasMidi.ShowListeNombres(MyListFiltre)
        CboRepasSoir.ShowListeNombres(MyListFiltre)

        ' Each combo is then put on its first entry, so the form starts with zero counts until
        ' ShowTarificationImmo sets stored values.
        CboNbPersonneTaxeSejour.SelectFirst()
        CboAdultSupp.SelectFirst()
        CboEnfantSupp.SelectFirst()
        CboNbAnimaux.SelectFirst()
        CboRepasMatin.SelectFirst()
        CboRepasMidi.SelectFirst()
        CboRepasSoir.SelectFirst()
    End Sub

    Public Function CheckValues() As Boolean
        Dim bResult As Boolean = True
        ' And is used instead of AndAlso so that CheckCbos still runs when an amount fails, and
        ' every bad field gets its icon in one pass. For example, an amount of "1,2,3" and a
        ' ticked tourist-tax box with 0 persons are both flagged, and the result is False.
        bResult = bResult And CheckDecimalValues()
        bResult = bResult And CheckCbos()
        Return bResult
    End Function

    ''' <summary>
    ''' The four amount boxes are checked the same way. An empty box is skipped and counts as valid,
    ''' and the getters later read it as 0. Inside the box itself, a point is first replaced with a
    ''' comma, so "12.5" becomes "12,5" and passes.
    ''' </summary>
    Public Function CheckDecimalValues() As Boolean
        Dim bResult As Boolean = True
        If txtMontantVehicule.Text <> "" Then
            ' The rewrite comes before SetError. Assigning changed text raises TextChanged, and
            ' its handler clears the error, so the reverse order would erase the message just set.
            txtMontantVehicule.Text = txtMontantVehicule.Text.Replace(".", ",")
            Dim bIsOk As Boolean = CheckRegexDecimal(txtMontantVehicule.Text)
            bResult = bResult And bIsOk
            If bIsOk = True Then
                ErrorProvider1.SetError(txtMontantVehicule, String.Empty)
            Else
                ErrorProvider1.SetError(txtMontantVehicule, "Le format saisi est incorrect")
            End If
        End If

        If txtMontantLoisir.Text <> "" Then
            txtMontantLoisir.Text = txtMontantLoisir.Text.Replace(".", ",")
            Dim bIsOk As Boolean = CheckRegexDecimal(txtMontantLoisir.Text)
            bResult = bResult And bIsOk
            If bIsOk = True Then
                ErrorProvider1.SetError(txtMontantLoisir, String.Empty)
            Else
                ErrorProvider1.SetError(txtMontantLoisir, "Le format saisi est incorrect")
            End If
        End If

        If txtMontantTel.Text <> "" Then
            txtMontantTel.Text = txtMontantTel.Text.Replace(".", ",")
            Dim bIsOk As Boolean = CheckRegexDecimal(txtMontantTel.Text)
            bResult = bResult And bIsOk
            If bIsOk = True Then
                ErrorProvider1.SetError(txtMontantTel, String.Empty)
            Else
                ErrorProvider1.SetError(txtMontantTel, "Le format saisi est incorrect")
            End If
        End If

        If txtMontantFraisDivers.Text <> "" Then
            txtMontantFraisDivers.Text = txtMontantFraisDivers.Text.Replace(".", ",")
            Dim bIsOk As Boolean = CheckRegexDecimal(txtMontantFraisDivers.Text)
            bResult = bResult And bIsOk
            If bIsOk = True Then
                ErrorProvider1.SetError(txtMontantFraisDivers, String.Empty)
            Else
                ErrorProvider1.SetError(txtMontantFraisDivers, "Le format saisi est incorrect")
            End If
        End If

        Return bResult
    End Function

    Private Function CheckRegexDecimal(ByVal _str As String) As Boolean
        ' Accepts one or more digits, optionally followed by a comma and at least one digit. "0",
        ' "125" and "12,50" match. "12,", ",5", "-3", "1 000" and "12,5,0" do not, so negative
        ' amounts are rejected.
        Dim reg As New Regex("^[0-9]\d*(\,\d+)?$")
        Return reg.IsMatch(_str)
    End Function

    ''' <summary>
    ''' A rule applies only when its check box is ticked, so an unticked section is never flagged.
    ''' The errors are attached to the labels, not the combos. They are set here and cleared only by
    ''' the SelectedCboIntegerChanged handlers.
    ''' </summary>
    Public Function CheckCbos() As Boolean
        Dim bResult As Boolean = True
        '---------------------------------------------------------------
        'verif taxe de séjour
        If ChkTaxeSejour.Checked = True Then
            If CboNbPersonneTaxeSejour.SelectedNombre <= 0 Then
                ErrorProvider1.SetError(lblNbPersonneTaxeSejour, "Le nombre de personnes doit être suppérieur à 0")
                bResult = False
            End If
        End If

        If ChkAnimaux.Checked = True Then
            If CboNbAnimaux.SelectedNombre <= 0 Then
                ErrorProvider1.SetError(lblNbAnimaux, "Le nombre d'animaux doit être suppérieur à 0")
                bResult = False
            End If
        End If

        If ChkPersonneSupp.Checked = True Then
            ' One non-zero combo is enough: 0 adults and 1 child passes, while 0 and 0 fails. The
            ' message goes on lblEnfantSupp whichever combo is at fault.
            If CboAdultSupp.SelectedNombre <= 0 AndAlso CboEnfantSupp.SelectedNombre <= 0 Then
                ErrorProvider1.SetError(lblEnfantSupp, "Vous devez définir au moins 1 adulte ou un enfant supplémentaire")
                bResult = False
            End If
        End If

        '----------------------------------------------------------------
        Return bResult
    End Function

    ''' <summary>
    ''' Returns 0 for an empty box. Rewriting a point into a comma changes the text box, which
    ''' raises TextChanged and clears any error icon on it. The three getters below work the same
    ''' way for their own boxes.
    ''' </summary>
    Public Function GetMontantVehicule() As Decimal
        If txtMontantVehicule.Text <> "" Then
            txtMontantVehicule.Text = txtMontantVehicule.Text.Replace(".", ",")
            ' The comma matches what CheckRegexDecimal accepts and is read as the decimal
            ' separator whatever the culture. Text the regex rejects can make this conversion
            ' throw, so run CheckValues first.
            Return CustomFonctionHelper.GetDecimalValue_FromString(txtMontantVehicule.Text)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Same steps as GetMontantVehicule: empty text gives 0, and the box is left in its comma form.
    ''' </summary>
    Public Function GetMontantLoisir() As Decimal
        If txtMontantLoisir.Text <> "" Then
            txtMontantLoisir.Text = txtMontantLoisir.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(txtMontantLoisir.Text)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Same steps as GetMontantVehicule, applied to txtMontantTel.
    ''' </summary>
    Public Function GetMontantTel() As Decimal
        If txtMontantTel.Text <> "" Then
            txtMontantTel.Text = txtMontantTel.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(txtMontantTel.Text)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Same steps as GetMontantVehicule, applied to txtMontantFraisDivers.
    ''' </summary>
    Public Function GetMontantFraisDivers() As Decimal
        If txtMontantFraisDivers.Text <> "" Then
            txtMontantFraisDivers.Text = txtMontantFraisDivers.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(txtMontantFraisDivers.Text)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Copies CurrentTarificationImmo into the controls. Unlike UpdateTarificationImmo, it refuses
    ''' a missing object and throws. Setting a check box raises CheckedChanged when its value
    ''' changes, and the handlers below then enable or disable the matching combos and labels.
    ''' </summary>
    Public Sub ShowTarificationImmo()
        If m_CurrentTarificationImmo Is Nothing Then
            Throw New NullReferenceException("Aucune tarification immo assignée au control")
        End If

        ChkHonoraireAgence.Checked = m_CurrentTarificationImmo.AppliquerHonoraireAgence
        ChkHonoraireAgence.Checked = m_CurrentTarificationImmo.AppliquerHonoraireAgence
        ChkNettoyage.Checked = m_CurrentTarificationImmo.AppliquerNettoyageFinSejour
        chkDraps.Checked = m_CurrentTarificationImmo.AppliquerFournitureDrap
        chkLinge.Checked = m_CurrentTarificationImmo.AppliquerFournitureLinge
        ChkVaisselle.Checked = m_CurrentTarificationImmo.AppliquerFournitureVaisselle
        ChkOrdinateur.Checked = m_CurrentTarificationImmo.AppliquerFournitureOrdi
        ChkMenage.Checked = m_CurrentTarificationImmo.AppliquerMenageJournalier
        ChkInternet.Checked = m_CurrentTarificationImmo.AppliquerInternet
        ChkWifi.Checked = m_CurrentTarificationImmo.AppliquerWifi
        ChkElectricite.Checked = m_CurrentTarificationImmo.AppliquerElec
        ChkChauffage.Checked = m_CurrentTarificationImmo.AppliquerChauffage
        ChkEau.Checked = m_CurrentTarificationImmo.AppliquerEau
        ChkGaz.Checked = m_CurrentTarificationImmo.AppliquerGaz

        ' For the tourist tax, a zero count only unticks the box and leaves the combo on whatever
        ' it showed before. UpdateTarificationImmo ignores that selection, because it stores 0 for
        ' an unticked box.
        If m_CurrentTarificationImmo.NombrePersTaxeSejour > 0 Then
            ChkTaxeSejour.Checked = True
            CboNbPersonneTaxeSejour.setValeurComboInteger(m_CurrentTarificationImmo.NombrePersTaxeSejour)
        Else
            ChkTaxeSejour.Checked = False
        End If

        ' Unlike the tourist tax and pets, the extra-person combos are reset to their first entry
        ' when the count is zero.
        If m_CurrentTarificationImmo.NombreAdultSupp > 0 Then
            ChkPersonneSupp.Checked = True
            CboAdultSupp.setValeurComboInteger(m_CurrentTarificationImmo.NombreAdultSupp)
        Else
            CboAdultSupp.SelectFirst()
            ChkPersonneSupp.Checked = False
        End If

        ' The inner If keeps the box checked when the adult block above has already checked it. For
        ' example, 2 adults and 0 children leaves the box checked.
        If m_CurrentTarificationImmo.NombreEnfantSupp > 0 Then
            ChkPersonneSupp.Checked = True
            CboEnfantSupp.setValeurComboInteger(m_CurrentTarificationImmo.NombreEnfantSupp)
        Else
            CboEnfantSupp.SelectFirst()
            If m_CurrentTarificationImmo.NombreAdultSupp <= 0 Then
                ChkPersonneSupp.Checked = False
            End If
        End If

        ' Same as the tourist tax: a zero count only unticks the box, and the combo keeps its
        ' previous entry.
        If m_CurrentTarificationImmo.NombreAnimaux > 0 Then
            ChkAnimaux.Checked = True
            CboNbAnimaux.setValeurComboInteger(m_CurrentTarificationImmo.NombreAnimaux)
        Else
            ChkAnimaux.Checked = False
        End If

        ' A zero count resets the meal combos to their first entry, 0.
        If m_CurrentTarificationImmo.NombreRepasMatin > 0 Then
            CboRepasMatin.setValeurComboInteger(m_CurrentTarificationImmo.NombreRepasMatin)
        Else
            CboRepasMatin.SelectFirst()
        End If

        If m_CurrentTarificationImmo.NombreRepasMidi > 0 Then
            CboRepasMidi.setValeurComboInteger(m_CurrentTarificationImmo.NombreRepasMidi)
        Else
            CboRepasMidi.SelectFirst()
        End If

        If m_CurrentTarificationImmo.NombreRepasSoir > 0 Then
            CboRepasSoir.setValeurComboInteger(m_CurrentTarificationImmo.NombreRepasSoir)
        Else
            CboRepasSoir.SelectFirst()
        End If

        ' Amounts of zero or less are shown as an empty box, which the getters read back as 0, so
        ' a negative stored amount returns as 0. Positive amounts are written with ToString, so
        ' the separator follows the current culture. The next check or read turns a point into a
        ' comma.
        If m_CurrentTarificationImmo.MontantVehicule > 0 Then
            txtMontantVehicule.Text = m_CurrentTarificationImmo.MontantVehicule.ToString()
        Else
            txtMontantVehicule.Text = ""
        End If

        If m_CurrentTarificationImmo.MontantLoisir > 0 Then
            txtMontantLoisir.Text = m_CurrentTarificationImmo.MontantLoisir.ToString()
        Else
            txtMontantLoisir.Text = ""
        End If

        If m_CurrentTarificationImmo.MontantTel > 0 Then
            txtMontantTel.Text = m_CurrentTarificationImmo.MontantTel.ToString()
        Else
            txtMontantTel.Text = ""
        End If

        If m_CurrentTarificationImmo.MontantFraisDivers > 0 Then
            txtMontantFraisDivers.Text = m_CurrentTarificationImmo.MontantFraisDivers.ToString()
        Else
            txtMontantFraisDivers.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Writes the controls back into CurrentTarificationImmo. When none is assigned it creates a
    ''' new object, so it can also build a tarification from a blank form.
    ''' </summary>
    Public Sub UpdateTarificationImmo()
        If m_CurrentTarificationImmo Is Nothing Then
            m_CurrentTarificationImmo = New TarificationSpecifImmo
        End If

        m_CurrentTarificationImmo.AppliquerHonoraireAgence = ChkHonoraireAgence.Checked
        m_CurrentTarificationImmo.AppliquerHonoraireAgence = ChkHonoraireAgence.Checked
        m_CurrentTarificationImmo.AppliquerNettoyageFinSejour = ChkNettoyage.Checked
        m_CurrentTarificationImmo.AppliquerFournitureDrap = chkDraps.Checked
        m_CurrentTarificationImmo.AppliquerFournitureLinge = chkLinge.Checked
        m_CurrentTarificationImmo.AppliquerFournitureVaisselle = ChkVaisselle.Checked
        m_CurrentTarificationImmo.AppliquerFournitureOrdi = ChkOrdinateur.Checked
        m_CurrentTarificationImmo.AppliquerMenageJournalier = ChkMenage.Checked
        m_CurrentTarificationImmo.AppliquerInternet = ChkInternet.Checked
        m_CurrentTarificationImmo.AppliquerWifi = ChkWifi.Checked
        m_CurrentTarificationImmo.AppliquerElec = ChkElectricite.Checked
        m_CurrentTarificationImmo.AppliquerChauffage = ChkChauffage.Checked
        m_CurrentTarificationImmo.AppliquerEau = ChkEau.Checked
        m_CurrentTarificationImmo.AppliquerGaz = ChkGaz.Checked
        ' These getters can rewrite the amount boxes as a side effect, turning a point into a
        ' comma.
        m_CurrentTarificationImmo.MontantVehicule = GetMontantVehicule()
        m_CurrentTarificationImmo.MontantLoisir = GetMontantLoisir()
        m_CurrentTarificationImmo.MontantTel = GetMontantTel()
        m_CurrentTarificationImmo.MontantFraisDivers = GetMontantFraisDivers()

        ' A count is kept only when its box is ticked and the count is above 0; otherwise 0 is
        ' stored, so unticking discards the combo choice. Example: pets unticked with the combo on
        ' 3 stores NombreAnimaux = 0, and ShowTarificationImmo later shows that box unticked.
        If ChkTaxeSejour.Checked AndAlso CboNbPersonneTaxeSejour.SelectedNombre > 0 Then
            m_CurrentTarificationImmo.NombrePersTaxeSejour = CType(CboNbPersonneTaxeSejour.SelectedNombre, Int16)
        Else
            m_CurrentTarificationImmo.NombrePersTaxeSejour = 0
        End If

        If ChkAnimaux.Checked AndAlso CboNbAnimaux.SelectedNombre > 0 Then
            m_CurrentTarificationImmo.NombreAnimaux = CType(CboNbAnimaux.SelectedNombre, Int16)
        Else
            m_CurrentTarificationImmo.NombreAnimaux = 0
        End If

        ' When ticked, each combo is stored separately: 2 adults and 0 children stores 2 and 0.
        ' When unticked, both are stored as 0, whatever the combos show.
        If ChkPersonneSupp.Checked Then
            If CboAdultSupp.SelectedNombre > 0 Then
                m_CurrentTarificationImmo.NombreAdultSupp = CType(CboAdultSupp.SelectedNombre, Int16)
            Else
                m_CurrentTarificationImmo.NombreAdultSupp = 0
            End If

            If CboEnfantSupp.SelectedNombre > 0 Then
                m_CurrentTarificationImmo.NombreEnfantSupp = CType(CboEnfantSupp.SelectedNombre, Int16)
            Else
                m_CurrentTarificationImmo.NombreEnfantSupp = 0
            End If
        Else
            m_CurrentTarificationImmo.NombreAdultSupp = 0
            m_CurrentTarificationImmo.NombreEnfantSupp = 0
        End If

        ' Meal counts have no check box. They are always stored as selected, including 0.
        m_CurrentTarificationImmo.NombreRepasMatin = CType(CboRepasMatin.SelectedNombre, Int16)
        m_CurrentTarificationImmo.NombreRepasMidi = CType(CboRepasMidi.SelectedNombre, Int16)
        m_CurrentTarificationImmo.NombreRepasSoir = CType(CboRepasSoir.SelectedNombre, Int16)
    End Sub
#End Region

#Region "Private Function"
    'taxe de séjour
    Private Sub ChkTaxeSejour_CheckedChanged(sender As Object, e As EventArgs) Handles ChkTaxeSejour.CheckedChanged
        ' Ticking enables the count combo and its label. Unticking greys them out but keeps the
        ' selection, which UpdateTarificationImmo then ignores.
        CboNbPersonneTaxeSejour.Enabled = ChkTaxeSejour.Checked
        lblNbPersonneTaxeSejour.Enabled = ChkTaxeSejour.Checked
    End Sub
    'animaux
    Private Sub ChkAnimaux_CheckedChanged(sender As Object, e As EventArgs) Handles ChkAnimaux.CheckedChanged
        ' Same enabling rule as the tourist tax, for the pet count.
        CboNbAnimaux.Enabled = ChkAnimaux.Checked
        lblNbAnimaux.Enabled = ChkAnimaux.Checked
    End Sub
    'personnes supplémentaires
    Private Sub ChkPersonneSupp_CheckedChanged(sender As Object, e As EventArgs) Handles ChkPersonneSupp.CheckedChanged
        ' One check box drives both the adult and child combos and both of their labels.
        CboAdultSupp.Enabled = ChkPersonneSupp.Checked
        CboEnfantSupp.Enabled = ChkPersonneSupp.Checked
        lblAdultSupp.Enabled = ChkPersonneSupp.Checked
        lblEnfantSupp.Enabled = ChkPersonneSupp.Checked
    End Sub
    '------------------------------------------------------------------------------------
    Private Sub txtMontantVehicule_TextChanged(sender As Object, e As EventArgs) Handles txtMontantVehicule.TextChanged
        'Netoyage erreurs
        ErrorProvider1.SetError(txtMontantVehicule, String.Empty)
    End Sub

    ''' <summary>
    ''' Like the vehicle handler above, any edit removes the icon, including the comma rewrite done
    ''' by the checks and getters. CheckDecimalValues sets it again if the text is still invalid.
    ''' </summary>
    Private Sub txtMontantLoisir_TextChanged(sender As Object, e As EventArgs) Handles txtMontantLoisir.TextChanged
        'Netoyage erreurs
        ErrorProvider1.SetError(txtMontantLoisir, String.Empty)
    End Sub

    Private Sub txtMontantTel_TextChanged(sender As Object, e As EventArgs) Handles txtMontantTel.TextChanged
        'Netoyage erreurs
        ErrorProvider1.SetError(txtMontantTel, String.Empty)
    End Sub

    Private Sub txtMontantFraisDivers_TextChanged(sender As Object, e As EventArgs) Handles txtMontantFraisDivers.TextChanged
        'Netoyage erreurs
        ErrorProvider1.SetError(txtMontantFraisDivers, String.Empty)
    End Sub

    ''' <summary>
    ''' Choosing another count removes the icon that CheckCbos attached to the label, not to the
    ''' combo.
    ''' </summary>
    Private Sub CboNbPersonneTaxeSejour_SelectedCboIntegerChanged(sender As Object, e As EventArgs) Handles CboNbPersonneTaxeSejour.SelectedCboIntegerChanged
        'Netoyage erreurs
        ErrorProvider1.SetError(lblNbPersonneTaxeSejour, String.Empty)
    End Sub

    Private Sub CboNbAnimaux_SelectedCboIntegerChanged(sender As Object, e As EventArgs) Handles CboNbAnimaux.SelectedCboIntegerChanged
        'Netoyage erreurs
        ErrorProvider1.SetError(lblNbAnimaux, String.Empty)
    End Sub

    ''' <summary>
    ''' Both the adult and the child combo clear lblEnfantSupp, because CheckCbos puts the single
    ''' extra-persons error there. Changing either combo is enough to remove it.
    ''' </summary>
    Private Sub CboAdultSupp_SelectedCboIntegerChanged(sender As Object, e As EventArgs) Handles CboAdultSupp.SelectedCboIntegerChanged
        'Netoyage erreurs
        ErrorProvider1.SetError(lblEnfantSupp, String.Empty)
    End Sub

    Private Sub CboEnfantSupp_SelectedCboIntegerChanged(sender As Object, e As EventArgs) Handles CboEnfantSupp.SelectedCboIntegerChanged
        'Netoyage erreurs
        ErrorProvider1.SetError(lblEnfantSupp, String.Empty)
    End Sub

    '--------------------------------------------------------------------------------------
#End Region


End Class
