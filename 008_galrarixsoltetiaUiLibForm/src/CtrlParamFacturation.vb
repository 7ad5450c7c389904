' Builds the billing-settings panel that a container form hosts through IContainable. Text boxes
' for work hours, days, tariff labels, counters and file paths turn their TextChanged into named
' public events, so a host can follow edits without touching the inner controls. The Get*
' functions read the numeric boxes back as Decimal after normalising the separator, and return 0
' when a box is empty or malformed. Buttons open file pickers for the logo and terms files, and
' others open child management controls inside a FrmContainer. Each child is given this panel's
' AppContext and is shown either modeless or as a modal dialog whose result decides follow-up
' work.
Imports galrarix.soltetia.CoreStd

Public Class CtrlParamFacturation
	Implements IContainable
	''' <summary>
	''' Every event below is raised with Me as sender and EventArgs.Empty, so it carries no value
	''' and listeners must read the new text or call a Get* function themselves.
	''' </summary>
	Public Event NbHeureTravailParJourChanged As System.EventHandler
	Public Event NbJourTravailParSemaineChanged As System.EventHandler
	Public Event NbJourTravailParMoisChanged As System.EventHandler
	Public Event TitreCol2FactureChanged As System.EventHandler
	Public Event TitreCol3FactureChanged As System.EventHandler
	Public Event LibelleTarif1Changed As System.EventHandler
	Public Event LibelleTarif2Changed As System.EventHandler
	Public Event LibelleTarif3Changed As System.EventHandler
	Public Event CheminLogoChanged As System.EventHandler
	Public Event CheminCGChanged As System.EventHandler
	Public Event ConmpteurFacDebutChanged As System.EventHandler
	Public Event ConmpteurFacPrefixeChanged As System.EventHandler
	Public Event ConmpteurProformaDebutChanged As System.EventHandler
	Public Event ConmpteurProformaPrefixeChanged As System.EventHandler
	Public Event ConmpteurTailleChanged As System.EventHandler

	Private m_AutorisePro As Boolean = False

    Public Property AutorisePro() As Boolean
        Get
            Return m_AutorisePro
        End Get
        Set(ByVal value As Boolean)
			m_AutorisePro = value
        End Set
    End Property

    Private Sub txtNbHeureParJour_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNbHeureParJour.TextChanged
		RaiseEvent NbHeureTravailParJourChanged(Me, System.EventArgs.Empty)
	End Sub
    Private Sub txtNbJourParSemaine_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNbJourSemaine.TextChanged
		RaiseEvent NbJourTravailParSemaineChanged(Me, System.EventArgs.Empty)
	End Sub

    Private Sub txtNbJourMois_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNbJourMois.TextChanged
		RaiseEvent NbJourTravailParMoisChanged(Me, System.EventArgs.Empty)
	End Sub
    Private Sub txtLibelleTarif1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLibelleTarif1.TextChanged
        RaiseEvent LibelleTarif1Changed(Me, System.EventArgs.Empty)
    End Sub
    Private Sub txtLibelleTarif2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLibelleTarif2.TextChanged
        RaiseEvent LibelleTarif2Changed(Me, System.EventArgs.Empty)
    End Sub
    Private Sub txtLibelleTarif3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLibelleTarif3.TextChanged
        RaiseEvent LibelleTarif3Changed(Me, System.EventArgs.Empty)
    End Sub

	Private Sub txtCompteurTaille_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		RaiseEvent ConmpteurTailleChanged(Me, System.EventArgs.Empty)
	End Sub

	Private Sub txtCompteurFacDebut_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		RaiseEvent ConmpteurFacDebutChanged(Me, System.EventArgs.Empty)

	End Sub

	Private Sub txtCompteurFacPrefixe_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		RaiseEvent ConmpteurFacPrefixeChanged(Me, System.EventArgs.Empty)
	End Sub

	Private Sub txtCompteurProformaDebut_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		RaiseEvent ConmpteurProformaDebutChanged(Me, System.EventArgs.Empty)

	End Sub
	Private Sub txtCompteurProformaPrefixe_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		RaiseEvent ConmpteurProformaPrefixeChanged(Me, System.EventArgs.Empty)
	End Sub

    Private Sub txtCheminCondition_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCheminCondition.TextChanged
        RaiseEvent CheminCGChanged(Me, System.EventArgs.Empty)
    End Sub

    Private Sub txtCheminLogo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCheminLogo.TextChanged
        RaiseEvent CheminLogoChanged(Me, System.EventArgs.Empty)
    End Sub

    Private Sub BtnLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLogo.Click

        ' The start folder is reset to the Desktop on every click, so the picker never reopens in
        ' the folder of the previous choice.
        OpenFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        OpenFileDialog1.Filter = "Image Files|*.jpg;*.jpeg;*.png;*.gif;*.tif;*.bmp;|All files (*.*)|*.*"

		Dim res As DialogResult = Me.OpenFileDialog1.ShowDialog
		' On Cancel the current path is kept, and on OK setting Text raises CheminLogoChanged
		' through the txtCheminLogo handler.
		If res = Windows.Forms.DialogResult.OK Then
			Me.txtCheminLogo.Text = Me.OpenFileDialog1.FileName
		End If
	End Sub

	''' <summary>
	''' Context handed unchanged to every child control opened from this panel, and set before the
	''' child's Show* or PerformLoad call.
	''' </summary>
	Private m_AppContext As ParametrageGeneral
	Public Property AppContext() As ParametrageGeneral
		Get
			Return m_AppContext
		End Get
		Set(ByVal value As ParametrageGeneral)
			m_AppContext = value
		End Set
	End Property

	Private Sub btnConditionGeneral_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnConditionGeneral.Click

		' OpenFileDialog1 is shared with BtnLogo and Filter is not set here, so after a logo pick
		' the terms picker still shows the image filter.
		Me.OpenFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)

		Dim res As DialogResult = Me.OpenFileDialog1.ShowDialog
		If res = Windows.Forms.DialogResult.OK Then
			Me.txtCheminCondition.Text = Me.OpenFileDialog1.FileName
		End If
	End Sub

	Private Sub ChkModifCGetLogo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkModifCGetLogo.CheckedChanged

		' The group that holds the logo and terms fields is editable only while the box is
		' checked, and is disabled again as soon as it is unchecked.
		If Me.ChkModifCGetLogo.Checked = True Then
			Me.GroupBoxLogoContratLoc.Enabled = True
		Else
			Me.GroupBoxLogoContratLoc.Enabled = False
		End If
	End Sub
	''' <summary>
	''' Returns the box's value as Decimal, or the default 0 when the box is empty or fails
	''' CheckRegexDecimal. For example, "7.5" becomes "7,5", matches and is converted, while "7h" or
	''' "-1" gives 0.
	''' </summary>
	Public Function GetNbHeureTravailParJour() As Decimal
		If Not Me.txtNbHeureParJour.Text = "" Then
			' Writing the normalised text back to the box raises TextChanged when a dot was
			' replaced, so NbHeureTravailParJourChanged fires again during this read.
			Me.txtNbHeureParJour.Text = Me.txtNbHeureParJour.Text.Replace(".", ",")
			If CheckRegexDecimal(Me.txtNbHeureParJour.Text) Then
				Return CustomFonctionHelper.GetDecimalValue_FromString(Me.txtNbHeureParJour.Text)
			End If
		End If
	End Function

	''' <summary>
	''' Same steps as GetNbHeureTravailParJour: a dot becomes a comma, the text is written back, and
	''' empty or non-matching text yields 0.
	''' </summary>
	Public Function GetNbJourTravailParSemaine() As Decimal
		If Not Me.txtNbJourSemaine.Text = "" Then
			Me.txtNbJourSemaine.Text = Me.txtNbJourSemaine.Text.Replace(".", ",")
			If CheckRegexDecimal(Me.txtNbJourSemaine.Text) Then
				Return CustomFonctionHelper.GetDecimalValue_FromString(Me.txtNbJourSemaine.Text)
			End If
		End If
	End Function

	''' <summary>
	''' Same steps and fallback to 0; rewriting the box raises NbJourTravailParMoisChanged when a
	''' dot was replaced.
	''' </summary>
	Public Function GetNbJourParMois() As Decimal
		If Not Me.txtNbJourMois.Text = "" Then
			Me.txtNbJourMois.Text = Me.txtNbJourMois.Text.Replace(".", ",")
			If CheckRegexDecimal(Me.txtNbJourMois.Text) Then
				Return CustomFonctionHelper.GetDecimalValue_FromString(Me.txtNbJourMois.Text)
			End If
		End If
	End Function

	''' <summary>
	''' Same parsing as the other getters, but txtPourcentAssurance has no TextChanged handler here,
	''' so the rewrite raises none of this panel's events.
	''' </summary>
	Public Function GetTauxAssurance() As Decimal
		If Not Me.txtPourcentAssurance.Text = "" Then
			Me.txtPourcentAssurance.Text = Me.txtPourcentAssurance.Text.Replace(".", ",")
			If CheckRegexDecimal(Me.txtPourcentAssurance.Text) Then
				Return CustomFonctionHelper.GetDecimalValue_FromString(Me.txtPourcentAssurance.Text)
			End If
		End If
	End Function

#Region "IContainable"

    ''' <summary>
    ''' The container's OK is accepted exactly when CheckValues returns True, and CheckValues
    ''' returns True whatever the fields hold.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements galrarix.soltetia.UiLibForm.IContainable.PerformOK
        If Me.CheckValues Then
            Return True
        Else
            Return False
        End If
    End Function

	''' <summary>
	''' Always allows the container to close, with no check on unsaved edits.
	''' </summary>
	Public Function PerformClosing() As Boolean Implements galrarix.soltetia.UiLibForm.IContainable.PerformClosing
		Return True
	End Function

    'Propriétés de la fiche : titre, couleur et affichage du bouton Fermer.
    Public ReadOnly Property Properties() As galrarix.soltetia.UiLibForm.ContainableProperties Implements galrarix.soltetia.UiLibForm.IContainable.Properties
        Get
			' A new ContainableProperties is built on each read, so changes a caller makes to the
			' returned object are not kept.
			Dim p As New ContainableProperties
			p.Title = "Paramétrage ..."
			p.BackColor = Color.Transparent
			p.AffichageBoutonFermer = False
			Return p
		End Get
	End Property


    'Points d'entrée pour la fiche container
	Private myEvents As New ContainableEvents

    'Récupération des points d'entrée
    Public ReadOnly Property CustomEvents() As galrarix.soltetia.UiLibForm.ContainableEvents Implements galrarix.soltetia.UiLibForm.IContainable.CustomEvents
        Get
			' Unlike Properties, the same ContainableEvents instance is returned every time, so
			' handlers attached to it persist.
			Return myEvents
		End Get
	End Property

#End Region

	Public Function CheckValues() As Boolean
		Return True

	End Function
	Private Function CheckRegexDecimal(ByVal _str As String) As Boolean
		' Accepts one or more digits, optionally followed by a comma and at least one digit. "12"
		' and "12,50" match; "12,", ",5", "1.5" and "-3" do not, and the getters run this only
		' after dots have become commas.
		Dim reg As New System.Text.RegularExpressions.Regex("^[0-9]\d*(\,\d+)?$")
		Return reg.IsMatch(_str)
	End Function

	Public Sub PerformLoad()
		' The "aucun" choice is turned off before ShowDevises fills the currency list.
		Me.cboDevise1.ShowElementAucun = False
		Me.cboDevise1.ShowDevises()
	End Sub

	Private Sub btnModeReglement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModeReglement.Click
		' Each management button follows the same order: create the child, set its title, close
		' button, docking and AppContext, load its data, then wrap it in a container.
		Dim fc As New CtrlModeReglements
		fc.TitreFormulaire = "Gestion des Modes de règlement ..."
		fc.Properties.AffichageBoutonFermer = True
		fc.Dock = DockStyle.Fill
		fc.AppContext = Me.AppContext
		fc.ShowModeReglements()

		' Shown modeless, so the handler returns at once, no result is read and several such
		' windows can be open together.
		Dim myCont As New FrmContainer(fc)
		myCont.Show()
	End Sub

	Private Sub btnTauxTVA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTauxTVA.Click
		Dim fc As New CtrlTauxTVAs
		fc.TitreFormulaire = "Gestion des Taux de TVA ..."
		fc.Properties.AffichageBoutonFermer = True
		fc.Dock = DockStyle.Fill
		fc.AppContext = Me.AppContext
		fc.ShowTauxTVAs()

		Dim myCont As New FrmContainer(fc)
		myCont.Show()

	End Sub

	Private Sub btnCompteComptable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCompteComptable.Click
		Dim fc As New CtrlCompteComptables
		fc.TitreFormulaire = "Gestion des Comptes Comptables ..."
		fc.Properties.AffichageBoutonFermer = True
		fc.Dock = DockStyle.Fill
		fc.AppContext = Me.AppContext
		fc.ShowCompteComptables()

		Dim myCont As New FrmContainer(fc)
		myCont.Show()

	End Sub

	Private Sub btnEcritureComptable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEcritureComptable.Click
		Dim fc As New CtrlEcritureComptables
		fc.TitreFormulaire = "Gestion des Ecritures Comptables ..."
		fc.Properties.AffichageBoutonFermer = True
		fc.Dock = DockStyle.Fill
		fc.AppContext = Me.AppContext
		fc.ShowEcritureComptables()

		Dim myCont As New FrmContainer(fc)
		myCont.Show()
	End Sub

	Private Sub btnFamilleColmptable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFamilleColmptable.Click
		Dim fc As New CtrlFamilleComptables
		fc.TitreFormulaire = "Gestion des Familles Comptables ..."
		fc.Dock = DockStyle.Fill
		fc.Properties.AffichageBoutonFermer = True
		fc.AppContext = Me.AppContext
		fc.ShowFamilleComptables()
		Dim myCont As New FrmContainer(fc)
		myCont.Show()
	End Sub

	Private Sub btnArticles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArticles.Click
		Dim fc As New CtrlArticleComptables
		fc.TitreFormulaire = "Gestion des Articles Comptables ..."
		' Unlike the other management sheets, the close button is hidden here, so the modal
		' container's result is what ends the dialog.
		fc.Properties.AffichageBoutonFermer = False
		fc.Dock = DockStyle.Fill
		fc.AppContext = Me.AppContext
		fc.ShowArticleComptables()
		' Shown modally inside Using, so the container is disposed once the dialog closes and the
		' result has been read.
		Using myCont As New FrmContainer(fc)
		Dim res As DialogResult = myCont.ShowDialog

		If res = Windows.Forms.DialogResult.OK Then
			' Article changes are saved only when the dialog ends with OK; any other result
			' discards them.
			fc.UpdateAndSaveArticleComptableForContrat()
		End If
		End Using
	End Sub

	Private Sub btnJournaux_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJournaux.Click
		Dim fc As New CtrlJournalComptables
		fc.TitreFormulaire = "Gestion des Journaux Comptables ..."
		fc.Properties.AffichageBoutonFermer = True
		fc.Dock = DockStyle.Fill
		fc.AppContext = Me.AppContext
		fc.ShowJournalComptables()
		Dim myCont As New FrmContainer(fc)
		myCont.Show()
	End Sub
	Private Sub btnJoursFeries_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJoursFeries.Click
		' No title is set here; PerformLoad runs before ShowJourFeries, and the modal result is
		' read but triggers no action.
		Dim fc As New CtrlJourFeries
		fc.AppContext = Me.AppContext
		fc.PerformLoad()
		fc.ShowJourFeries()
		Using myCont As New FrmContainer(fc)
		Dim res As DialogResult = myCont.ShowDialog()
		If res = Windows.Forms.DialogResult.OK Then
		End If
		End Using
	End Sub

	Private Sub btnExerciceComptable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExerciceComptable.Click
		Dim fc As New CtrlExerciceComptables
		fc.AppContext = Me.AppContext
		fc.Performload()
		fc.ShowExerciceComptables()
		' Hosted in the WPF-capable container with the True flag and disposed by Using after the
		' modal dialog returns.
		Using myCont As New FrmContainerWpf(fc, True)
		myCont.Dock = DockStyle.Fill
		' Keeps the modal window at least 800 by 600 pixels whatever size it is given when it
		' opens.
		myCont.MinimumSize = New System.Drawing.Size(800, 600)
		Dim res As DialogResult = myCont.ShowDialog
		If res = Windows.Forms.DialogResult.OK Then


		End If
		End Using
	End Sub
End Class
