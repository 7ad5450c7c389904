' Loads a stored print-options model into the control's fields, handles the buttons, pickers and
' combos that edit it, and saves it back. ShowOptionsPrinting copies the settings of
' m_CurrentModeleOptionsPrinting.OptionsPrintingConfig into text boxes, check boxes, radio buttons
' and time pickers. It runs again whenever the model combo selects another model. Most event
' handlers clear ErrorProvider1 marks or toggle which controls are enabled, while choosing a
' document model resets the print-block check boxes. Saving validates with CheckValues and asks
' for a name, then either updates the model already listed under that name or inserts a new one
' through svcPrint, and refills the combo so the saved model is selected.
Imports System.IO
Imports galrarix.soltetia.CoreStd

Partial Public Class CtrlOptionsPrinting
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Needs m_CurrentModeleOptionsPrinting set first: with no model it throws, and with a model
    ''' whose OptionsPrintingConfig is Nothing it returns without touching any control. It only
    ''' writes to controls and m_CurrentNomModele, never back to the model, so edits reach the model
    ''' later through updateOptionsPrinting on save.
    ''' </summary>
    Public Sub ShowOptionsPrinting()
        If Me.m_CurrentModeleOptionsPrinting Is Nothing Then Throw New NullReferenceException("Aucunes options assigné au control ")
        If Me.m_CurrentModeleOptionsPrinting IsNot Nothing AndAlso Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig IsNot Nothing Then
            ' Remembers the loaded model's name so the save dialog proposes it as the default.
            m_CurrentNomModele = m_CurrentModeleOptionsPrinting.Libelle
            Me.txtHauteurEntete.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.HauteurEntete.ToString()
            Me.txtTitreP1.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.TitrePage1
            Me.txtTitreP2.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.TitrePage2
            Me.txtTitreP3.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.TitrePage3
            Me.ChkNumContratDansTitre.Checked = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.MettreNumContratDansTitre
            ' A stored path is shown only when it is non-empty and the file still exists on disk;
            ' otherwise the box is cleared, so a logo file that has been moved shows up as no logo
            ' at all.
            If Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.CheminLogo IsNot Nothing AndAlso Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.CheminLogo <> "" Then
                If File.Exists(Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.CheminLogo) Then
                    Me.txtCheminLogo.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.CheminLogo
                    ' chkForceMajlogoCG is only ever set to True in this method, by an existing
                    ' logo or terms file; when neither file exists it keeps whatever state it had
                    ' before. Its CheckedChanged handler decides whether GroupBoxLogoCG is
                    ' editable.
                    Me.chkForceMajlogoCG.Checked = True
                Else
                    Me.txtCheminLogo.Text = ""
                End If
            Else
                Me.txtCheminLogo.Text = ""
            End If
            If Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.CheminCG IsNot Nothing AndAlso Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.CheminCG <> "" Then
                If File.Exists(Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.CheminCG) Then
                    Me.chkForceMajlogoCG.Checked = True
                    Me.txtCheminCG.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.CheminCG
                Else
                    Me.txtCheminCG.Text = ""
                End If
            Else
                Me.txtCheminCG.Text = ""
            End If


            ' The document-model combo is set before the block check boxes below; if this
            ' selection raises ModeleDocPrintingSelected, the defaults that handler applies are
            ' then overwritten by the stored block values.
            CboModeleDocPrinting1.SelectModeleDocPrintingById(Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ModeleDocument)


            ' Each weekday check box mirrors its own per-day flag of the config; the seven flags
            ' are set independently.
            Me.ChkLundiEstOuvrer.Checked = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.LundiEstAFacturer
            Me.ChkMardiEstOuvrer.Checked = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.MardiEstAFacturer
            Me.ChkMercrediEstOuvrer.Checked = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.MercrediEstAFacturer
            Me.ChkJeudiEstOuvrer.Checked = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.JeudiEstAFacturer
            Me.ChkVendrediEstOuvrer.Checked = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.VendrediEstAFacturer
            Me.ChkSamediEstOuvrer.Checked = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.SamediEstAFacturer
            Me.ChkDimancheEstOuvrer.Checked = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.DimancheEstAFacturer

            Me.ChkImprimeRectoVerso.Checked = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ImprimerRectoVerso
            Me.ChkImprimeLogo.Checked = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ImprimerLogo
            Me.ChkImpInfoSociete.Checked = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ImprimerBlocInfoSociete
            Me.ChkImprimeDateEdition.Checked = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ImprimerBlocDateEdition

            Me.ChkImprimeCG.Checked = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ImprimerConditionGenerales
            Me.ChkImprimeBlocLocation.Checked = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ImprimerBlocElementLouer
            Me.ChkImprimeBlocAccessoire.Checked = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ImprimerBlocAccessoire

            Me.ChkImprimeBlocLivraison.Checked = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ImprimerBlocLivraison
            Me.ChkImprimeBlocComplement.Checked = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ImprimerBlocComplement

            Me.ChkImprimeBlocSignClient.Checked = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ImprimerBlocSignatureClient
            Me.ChkImprimeBlocSignEntreprise.Checked = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ImprimerBlocSignatureSociete
            Me.ChkImprimeBlocObservation.Checked = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ImprimerBlocObservation


            ' An unset hour puts the picker at midnight on a fixed date rather than leaving it
            ' blank, so each picker always holds a value.
            If Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.HeureDebutFacturationJour.HasValue Then
                Me.DTP_HeureDebutJournee.SetDateTime(Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.HeureDebutFacturationJour.Value)
            Else
                Me.DTP_HeureDebutJournee.SetDateTime(New DateTime(1901, 1, 1, 0, 0, 0))
            End If

            If Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.HeureFinFacturationJour.HasValue Then
                Me.DTP_HeureFinJournee.SetDateTime(Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.HeureFinFacturationJour.Value)
            Else
                Me.DTP_HeureFinJournee.SetDateTime(New DateTime(1901, 1, 1, 0, 0, 0))
            End If

            Me.chkElemLouerShowCol1.Checked = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol1
            Me.chkElemLouerShowCol2.Checked = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol2
            Me.chkElemLouerShowCol3.Checked = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol3
            Me.chkElemLouerShowCol4.Checked = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol4
            Me.chkElemLouerShowCol5.Checked = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol5
            Me.chkElemLouerShowCol6.Checked = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol6
            Me.chkElemLouerShowCol7.Checked = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol7
            Me.chkElemLouerShowCol8.Checked = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol8
            Me.chkElemLouerShowCol9.Checked = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol9
            Me.chkElemLouerShowCol10.Checked = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol10
            Me.chkElemLouerShowCol11.Checked = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol11
            Me.chkElemLouerShowCol12.Checked = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.AfficherElementLouerCol12

            Me.txtTitreBlocElemLouer.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.TitreBlocElementLouer
            Me.txtTitreElemLouerCol1.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.TitreBlocElementLouer
            Me.txtTitreElemLouerCol1.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol1
            Me.txtTitreElemLouerCol2.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol2
            Me.txtTitreElemLouerCol3.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol3
            Me.txtTitreElemLouerCol4.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol4
            Me.txtTitreElemLouerCol5.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol5
            Me.txtTitreElemLouerCol6.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol6
            Me.txtTitreElemLouerCol7.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol7
            Me.txtTitreElemLouerCol8.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol8
            Me.txtTitreElemLouerCol9.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol9
            Me.txtTitreElemLouerCol10.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol10
            Me.txtTitreElemLouerCol11.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol11
            Me.txtTitreElemLouerCol12.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerTitreCol12

            Me.txtEnteteCol3_4.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerSurTitreCol3et4
            Me.txtEnteteCol5_6.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ElementLouerSurTitreCol5et6


            Me.txtTitreBlocObservation.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.TitreBlocObservation
            Me.txtSsTitreCol1.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.SousTitreBlocObservationCol1
            Me.txtSsTitreCol2.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.SousTitreBlocObservationCol2

            Me.txtTextL2C1.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.TextBlocObservationL2C1
            Me.txtTextL2C2.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.TextBlocObservationL2C2

            Me.txtTextL3C1.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.TextBlocObservationL3C1
            Me.txtTextL3C2.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.TextBlocObservationL3C2

            Me.txtTitreBlocSign1.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.BlocObservationTitreSignature1
            Me.txtTitreBlocSign2.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.BlocObservationTitreSignature2
            Me.txtTitreBlocSign3.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.BlocObservationTitreSignature3
            Me.txtTitreBlocSign4.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.BlocObservationTitreSignature4

            Me.txtTextSsTitreSignature.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.BlocObservationTextSousTitreSignature

            ' Only the two LLD rent types enable GroupBoxLLD; any other type still checks the
            ' first-rent radio, so the group keeps a selected option, but disables the group.
            If m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.LLD_TypeLoyerFacturer = EnumTypeTotalTarification.LLD_1erLoyer Then
                RadioLLD_1erLoyer.Checked = True
                GroupBoxLLD.Enabled = True
            ElseIf m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.LLD_TypeLoyerFacturer = EnumTypeTotalTarification.LLD_LoyerSuivant Then
                RadioLLD_LoyerSuivant.Checked = True
                GroupBoxLLD.Enabled = True
            Else
                RadioLLD_1erLoyer.Checked = True
                GroupBoxLLD.Enabled = False
            End If
            Me.chkImprimRemarque.Checked = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ImprimerBlocRemarque
            Me.txtRemarqueLibre.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.RemarqueLibre

            ' A numbering mode of zero or below changes none of the three radios, so they keep
            ' their previous state. Manual mode also fills the number box and unchecks
            ' ChkNumContratDansTitre, overriding the value set from MettreNumContratDansTitre
            ' above. Any other positive mode that is neither PasDeNumero nor Manuelle selects
            ' automatic numbering.
            If Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ModeNumerotationContrat > 0 Then
                If Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ModeNumerotationContrat = ModeNumerotationContratEnum.PasDeNumero Then
                    Me.RadioNumContratAucun.Checked = True
                ElseIf Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.ModeNumerotationContrat = ModeNumerotationContratEnum.Manuelle Then
                    Me.RadioNumContratManuel.Checked = True
                    Me.TxtNumContratManuel.Text = Me.m_CurrentModeleOptionsPrinting.OptionsPrintingConfig.NumContrat
                    Me.ChkNumContratDansTitre.Checked = False

                Else
                    Me.RadioNumContratAuto.Checked = True
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Clears any earlier error on the button, then lets the user pick an image starting from the
    ''' Desktop. Only an OK result replaces txtCheminLogo, so cancelling keeps the current path; the
    ''' chosen path is not checked here.
    ''' </summary>
    Private Sub BtnLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLogo.Click
        Me.ErrorProvider1.SetError(Me.BtnLogo, String.Empty)
        Dim filter As String = "Fichiers images|*.BMP;*.DIB;*.RLE;*.JPG;*.JPEG;*.JPE;*.JFIF;*.GIF;*.TIF;*.TIFF;*.PNG"
        Me.OpenFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        Me.OpenFileDialog1.Title = "Selectionnez une image..."
        Me.OpenFileDialog1.Filter = filter
        Dim r As DialogResult = Me.OpenFileDialog1.ShowDialog()
        If (r = DialogResult.OK) Then
            Me.txtCheminLogo.Text = Me.OpenFileDialog1.FileName

        End If
    End Sub

    ''' <summary>
    ''' Same dialog flow as BtnLogo_Click, with the chosen file going into txtCheminCG. Both
    ''' handlers share OpenFileDialog1 and set its directory, title and filter on each call, so
    ''' neither depends on how the other left it.
    ''' </summary>
    Private Sub btnConditionGeneral_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConditionGeneral.Click
        Me.ErrorProvider1.SetError(Me.btnConditionGeneral, String.Empty)
        Dim filter As String = "Fichiers images|*.BMP;*.DIB;*.RLE;*.JPG;*.JPEG;*.JPE;*.JFIF;*.GIF;*.TIF;*.TIFF;*.PNG"
        Me.OpenFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        Me.OpenFileDialog1.Title = "Selectionnez une image..."
        Me.OpenFileDialog1.Filter = filter
        Dim r As DialogResult = Me.OpenFileDialog1.ShowDialog()
        If (r = DialogResult.OK) Then
            Me.txtCheminCG.Text = Me.OpenFileDialog1.FileName

        End If
    End Sub

    ''' <summary>
    ''' A selection that yields Nothing is ignored, leaving the previous model and fields in place;
    ''' otherwise the selected model becomes current and every field is reloaded from it.
    ''' </summary>
    Private Sub CboModeleOptionsPrinting1_ModeleOptionsPrintingSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboModeleOptionsPrinting1.ModeleOptionsPrintingSelected
        If Me.CboModeleOptionsPrinting1.SelectedModeleOptionsPrinting IsNot Nothing Then
            Me.m_CurrentModeleOptionsPrinting = Me.CboModeleOptionsPrinting1.SelectedModeleOptionsPrinting
            Me.ShowOptionsPrinting()
        End If
    End Sub

    ''' <summary>
    ''' An error may sit on either picker, so a change to the start hour clears both marks; the
    ''' end-hour handler below does the same in reverse order.
    ''' </summary>
    Private Sub CtrlDTP_DebutLoc_DTP_DateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DTP_HeureDebutJournee.DTP_DateChanged, DTP_HeureDebutJournee.DTP_TimeChanged
        Me.ErrorProvider1.SetError(Me.DTP_HeureDebutJournee, String.Empty)
        Me.ErrorProvider1.SetError(Me.DTP_HeureFinJournee, String.Empty)
    End Sub

    Private Sub CtrlDTP_FinLoc_DTP_DateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DTP_HeureFinJournee.DTP_DateChanged, DTP_HeureFinJournee.DTP_TimeChanged
        Me.ErrorProvider1.SetError(Me.DTP_HeureFinJournee, String.Empty)
        Me.ErrorProvider1.SetError(Me.DTP_HeureDebutJournee, String.Empty)
    End Sub

    ''' <summary>
    ''' Picking MasterContratLocation1Blocs unchecks and locks the accessory, rental, delivery and
    ''' complement blocks and leaves only the observation block checked; any other model re-enables
    ''' and checks those four. Both branches uncheck the two signature blocks, so a manual choice of
    ''' them is lost each time the document model changes.
    ''' </summary>
    Private Sub CboModeleDocPrinting1_ModeleDocPrintingSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboModeleDocPrinting1.ModeleDocPrintingSelected
        If Me.CboModeleDocPrinting1.SelectedModeleDocPrinting IsNot Nothing Then
            If Me.CboModeleDocPrinting1.SelectedModeleDocPrinting.id = ModeleDocPrintingEnum.MasterContratLocation1Blocs Then
                Me.ChkImprimeBlocAccessoire.Checked = False
                Me.ChkImprimeBlocAccessoire.Enabled = False
                Me.ChkImprimeBlocLocation.Checked = False
                Me.ChkImprimeBlocLocation.Enabled = False
                Me.ChkImprimeBlocLivraison.Checked = False
                Me.ChkImprimeBlocLivraison.Enabled = False
                Me.ChkImprimeBlocComplement.Checked = False
                Me.ChkImprimeBlocComplement.Enabled = False

                Me.ChkImprimeBlocSignClient.Checked = False
                Me.ChkImprimeBlocSignEntreprise.Checked = False

                Me.ChkImprimeBlocObservation.Checked = True
            Else
                Me.ChkImprimeBlocAccessoire.Checked = True
                Me.ChkImprimeBlocAccessoire.Enabled = True
                Me.ChkImprimeBlocLocation.Checked = True
                Me.ChkImprimeBlocLocation.Enabled = True
                Me.ChkImprimeBlocLivraison.Checked = True
                Me.ChkImprimeBlocLivraison.Enabled = True
                Me.ChkImprimeBlocComplement.Checked = True
                Me.ChkImprimeBlocComplement.Enabled = True
                Me.ChkImprimeBlocSignClient.Checked = False
                Me.ChkImprimeBlocSignEntreprise.Checked = False
                Me.ChkImprimeBlocObservation.Checked = True
            End If
        End If
    End Sub

    Private Sub txtCheminLogo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.ErrorProvider1.SetError(Me.txtCheminLogo, String.Empty)
    End Sub

    Private Sub txtCheminCG_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.ErrorProvider1.SetError(Me.txtCheminCG, String.Empty)
    End Sub

    ''' <summary>
    ''' GroupBoxLogoCG is editable only while the box is checked; toggling it in either direction
    ''' drops the path errors on both path boxes.
    ''' </summary>
    Private Sub chkForceMajlogoCG_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkForceMajlogoCG.CheckedChanged
        GroupBoxLogoCG.Enabled = Me.chkForceMajlogoCG.Checked
        Me.ErrorProvider1.SetError(Me.txtCheminCG, String.Empty)
        Me.ErrorProvider1.SetError(Me.txtCheminLogo, String.Empty)
    End Sub

    ''' <summary>
    ''' Nothing happens unless CheckValues returns True. The name is asked in a
    ''' CtrlDemandeSimpleTexte shown modally inside FrmContainer, prefilled with the current model's
    ''' name; a cancelled dialog or an empty name saves nothing.
    ''' </summary>
    Private Sub btnSaveModele_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveModele.Click

        If Me.CheckValues = True Then

            Dim ctrlDemanSimpleTxt As New CtrlDemandeSimpleTexte
            ctrlDemanSimpleTxt.CurrentLabel = "Nom modèle"
            ctrlDemanSimpleTxt.CurrentTexte = m_CurrentNomModele
            ctrlDemanSimpleTxt.ShowSimpleText()

            Dim frm As New FrmContainer(ctrlDemanSimpleTxt)

            If frm.ShowDialog = DialogResult.OK Then

                If (ctrlDemanSimpleTxt.CurrentTexte <> "") Then
                    ctrlDemanSimpleTxt.UpdateSimpleTexte()
                    ' The name is kept before branching because the duplicate check, both save
                    ' branches and the combo reselection below all rely on it.
                    m_CurrentNomModele = ctrlDemanSimpleTxt.CurrentTexte

                    ' Example: with "Standard" listed in the combo, typing "standard" matches, so
                    ' the stored model is fetched by that name, replacing the current object, and
                    ' updateOptionsPrinting copies the on-screen settings onto it before the
                    ' update call.
                    If VerifiePresenceNomModele(Me.m_CurrentNomModele) = True Then
                        Me.m_CurrentModeleOptionsPrinting = Nothing
                        Me.m_CurrentModeleOptionsPrinting = Me.svcPrint.GetModeleOptionsPrintingByLibelle(Me.m_CurrentNomModele)
                        updateOptionsPrinting()
                        Me.svcPrint.UpdateModeleOptionsPrinting(Me.m_CurrentModeleOptionsPrinting)
                    Else
                        ' A new name renames the current object itself, copies the fields into it
                        ' and inserts it; the identifier returned by InsertModeleOptionsPrinting
                        ' is stored on that object, so it carries its new identifier.
                        Me.m_CurrentModeleOptionsPrinting.Libelle = ctrlDemanSimpleTxt.CurrentTexte
                        updateOptionsPrinting()
                        Me.m_CurrentModeleOptionsPrinting.IdModele = Me.svcPrint.InsertModeleOptionsPrinting(Me.m_CurrentModeleOptionsPrinting)
                    End If

                    ' The combo is cleared and refilled so a newly inserted model appears, then
                    ' reselected by name; if that reselection raises
                    ' ModeleOptionsPrintingSelected, the fields are reloaded from the selected
                    ' model.
                    Me.CboModeleOptionsPrinting1.ClearModeleOptionsPrintings()
                    Me.CboModeleOptionsPrinting1.ShowModeleOptionsPrintings()
                    Me.CboModeleOptionsPrinting1.SelectModeleOptionsPrintingByLibelle(Me.m_CurrentNomModele)

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Scans the model combo's items, not the service, so only models currently listed count.
    ''' Comparison is case-insensitive through ToUpper on both sides: "Devis" and "DEVIS" match.
    ''' Returns True at the first match and False for an empty list.
    ''' </summary>
    Private Function VerifiePresenceNomModele(ByVal _nomNewModele As String) As Boolean

        For Each objModele As ModeleOptionsPrinting In Me.CboModeleOptionsPrinting1.cbo.Items
            If objModele.Libelle.ToUpper() = _nomNewModele.ToUpper() Then

                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' CheckedChanged fires both when this radio gains the check and when it loses it, so the
    ''' manual-number box is enabled exactly while manual numbering is selected.
    ''' </summary>
    Private Sub RadioNumContratManuel_CheckedChanged(sender As Object, e As EventArgs) Handles RadioNumContratManuel.CheckedChanged
        TxtNumContratManuel.Enabled = RadioNumContratManuel.Checked
    End Sub
End Class
