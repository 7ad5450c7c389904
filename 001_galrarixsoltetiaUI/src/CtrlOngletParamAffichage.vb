' A planning display-settings control that gathers the display mode, row height, agency, site,
' item-group-type and item filters, and three keyword boxes, then raises them together as one
' ParamAffichagePlanningChanged event. Assigning AppContext raises PropertyChanged, which the
' control handles itself to push the stored defaults into its widgets. performLoad fills the
' combos and reads m_AppContext, so AppContext must be set before it is called. Picking an agency
' reloads the site combo, and picking a site or a group type reloads the item combo. A radio
' becoming checked or a click on the filter button reads every widget and sends the parameters.
Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.UiLibForm
Imports galrarix.soltetia.UiLib
Public Class CtrlOngletParamAffichage
    Implements INotifyPropertyChanged
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' The control subscribes to its own PropertyChanged through RecupPropertyChanged, so raising
    ''' it here refreshes the widgets synchronously before the AppContext setter returns.
    ''' </summary>
    Protected Sub NotifyPropertyChanged(ByVal info As String)

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))

    End Sub
    ''' <summary>
    ''' Only the "AppContext" name with a non-null value is acted on. Both Mensuel and MensuelMulti
    ''' check the monthly radio, and any other mode leaves the radios as they are. Checking a radio
    ''' that was unchecked fires its CheckedChanged handler, so assigning AppContext can itself
    ''' raise ParamAffichagePlanningChanged.
    ''' </summary>
    Protected Sub RecupPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs) Handles Me.PropertyChanged

        If e.PropertyName = "AppContext" AndAlso m_AppContext IsNot Nothing Then
            ' Unlike performLoad, this applies the default height without first checking that it
            ' is greater than zero.
            Me.CboSimpleInteger1.setValeurComboInteger(m_AppContext.HauteurLigneDefaut)
            If m_AppContext.ModeAffichagePlanningParDefaut = ModeAffichagePlanningEnum.Mensuel Then
                Me.RadioAffichageMensuel.Checked = True
            ElseIf m_AppContext.ModeAffichagePlanningParDefaut = ModeAffichagePlanningEnum.MensuelMulti Then
                Me.RadioAffichageMensuel.Checked = True
            ElseIf m_AppContext.ModeAffichagePlanningParDefaut = ModeAffichagePlanningEnum.Journalier Then
                Me.RadioAffichageJournalier.Checked = True
            End If

            ' The colour set is assigned first and then ShowJeuCouleur is called to display it.
            Me.CtrJeuCouleurs1.CurrentJeuCouleur = m_AppContext.JeuCouleur
            Me.CtrJeuCouleurs1.ShowJeuCouleur()
        End If

    End Sub
    Private m_AppContext As ParametrageGeneral
    Public Property AppContext As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(value As ParametrageGeneral)
            ' Assigning Nothing still raises the notification, but the handler ignores it.
            m_AppContext = value
            Me.NotifyPropertyChanged("AppContext")
        End Set
    End Property

    Public Event LinkDefinitionJeuCouleurCliked As EventHandler

    Public Event ParamAffichagePlanningChanged(sender As Object, e As EventAffichageParamEventArgs)
    Public Event HauteurLignePlanningSelected(sender As Object, e As EventSimpleIntegerEventArgs)
    ''' <summary>
    ''' CheckedChanged fires on the button being unchecked as well as on the one being checked. The
    ''' Checked guard means that switching radios sends the parameters once, from the newly checked
    ''' button.
    ''' </summary>
    Private Sub RadioAffichageJournalier_CheckedChanged(sender As Object, e As EventArgs) Handles RadioAffichageJournalier.CheckedChanged

        If Me.RadioAffichageJournalier.Checked Then
            DeclencheEventAffichageChanged()
        End If

    End Sub

    Private Sub RadioAffichageMensuelQuartJour_CheckedChanged(sender As Object, e As EventArgs) Handles RadioAffichageMensuelQuartJour.CheckedChanged

        If Me.RadioAffichageMensuelQuartJour.Checked Then
            DeclencheEventAffichageChanged()
        End If

    End Sub
    Private Sub RadioAffichageMensuel_CheckedChanged(sender As Object, e As EventArgs) Handles RadioAffichageMensuel.CheckedChanged

        If Me.RadioAffichageMensuel.Checked Then
            DeclencheEventAffichageChanged()
        End If

    End Sub
    ''' <summary>
    ''' Each combo is filled and its first entry selected while BlockEnvoiEvtCboSelected is True.
    ''' The flag goes back to False only after SelectFirst, so the cascade handlers below respond to
    ''' later user choices.
    ''' </summary>
    Public Sub performLoad()

        Dim cboParamInteger As New CboListIntegerFiltre
        ' The height list is set up with a start of 25, an end of 100 and a step of 5.
        cboParamInteger.IntDebutPas1 = 25
        cboParamInteger.IntFinPas1 = 100
        cboParamInteger.Pas1 = 5

        Me.CboSimpleInteger1.ShowListeNombres(cboParamInteger)
        ' A default height of zero or less falls back to the first entry in the list.
        If m_AppContext.HauteurLigneDefaut > 0 Then
            Me.CboSimpleInteger1.setValeurComboInteger(m_AppContext.HauteurLigneDefaut)
        Else
            Me.CboSimpleInteger1.SelectFirst()
        End If

        Me.CboAgence1.BlockEnvoiEvtCboSelected = True
        Me.CboAgence1.ShowElementAucun = True
        Me.CboAgence1.ShowAgence()
        Me.CboAgence1.SelectFirst()
        Me.CboAgence1.BlockEnvoiEvtCboSelected = False

        Me.CboChantier1.BlockEnvoiEvtCboSelected = True
        Me.CboChantier1.ShowElementAucun = True
        Me.CboChantier1.ShowChantier()
        Me.CboChantier1.SelectFirst()
        Me.CboChantier1.BlockEnvoiEvtCboSelected = False

        Me.CboItemGroupType1.BlockEnvoiEvtCboSelected = True
        Me.CboItemGroupType1.LibelleElementAucun = "Pas de restriction"
        Me.CboItemGroupType1.ShowElementAucun = True
        Me.CboItemGroupType1.ShowTousLesElements = False
        Me.CboItemGroupType1.ShowItemGroupTypes()
        Me.CboItemGroupType1.SelectFirst()
        Me.CboItemGroupType1.BlockEnvoiEvtCboSelected = False

        Me.CboItems1.BlockEnvoiEvtCboSelected = True
        Me.CboItems1.LibelleElementAucun = "Pas de restriction"
        Me.CboItems1.ShowElementAucun = True
        Me.CboItems1.ShowItems()
        Me.CboItems1.SelectFirst()
        Me.CboItems1.BlockEnvoiEvtCboSelected = False

    End Sub
    ''' <summary>
    ''' This repeats the combo part of performLoad but clears each list before refilling it, and it
    ''' leaves the height combo alone. The IdAgence, IdChantier and ItemGroupType filters set by the
    ''' cascade handlers are not reset here.
    ''' </summary>
    Public Sub RefreshInfosImportanteSansFiredEvt()

        Me.CboAgence1.BlockEnvoiEvtCboSelected = True
        Me.CboAgence1.ShowElementAucun = True
        Me.CboAgence1.ClearAgences()
        Me.CboAgence1.ShowAgence()
        Me.CboAgence1.SelectFirst()
        Me.CboAgence1.BlockEnvoiEvtCboSelected = False

        Me.CboChantier1.BlockEnvoiEvtCboSelected = True
        Me.CboChantier1.ShowElementAucun = True
        Me.CboChantier1.ClearChantiers()
        Me.CboChantier1.ShowChantier()
        Me.CboChantier1.SelectFirst()
        Me.CboChantier1.BlockEnvoiEvtCboSelected = False

        Me.CboItemGroupType1.BlockEnvoiEvtCboSelected = True
        Me.CboItemGroupType1.LibelleElementAucun = "Pas de restriction"
        Me.CboItemGroupType1.ShowElementAucun = True
        Me.CboItemGroupType1.ShowTousLesElements = False
        Me.CboItemGroupType1.ClearItemTypes()
        Me.CboItemGroupType1.ShowItemGroupTypes()
        Me.CboItemGroupType1.SelectFirst()
        Me.CboItemGroupType1.BlockEnvoiEvtCboSelected = False

        Me.CboItems1.BlockEnvoiEvtCboSelected = True
        Me.CboItems1.LibelleElementAucun = "Pas de restriction"
        Me.CboItems1.ShowElementAucun = True
        Me.CboItems1.ClearItem()
        Me.CboItems1.ShowItems()
        Me.CboItems1.SelectFirst()
        Me.CboItems1.BlockEnvoiEvtCboSelected = False

    End Sub
    ''' <summary>
    ''' A height change raises only HauteurLignePlanningSelected. ParamAffichagePlanningChanged is
    ''' not sent until a radio or the filter button fires.
    ''' </summary>
    Private Sub CtrlComboInteger1_SelectedCboIntegerChanged(sender As Object, e As EventArgs) Handles CboSimpleInteger1.SelectedCboIntegerChanged

        RaiseEvent HauteurLignePlanningSelected(Me, New EventSimpleIntegerEventArgs(Me.CboSimpleInteger1.SelectedNombre))

    End Sub
    ''' <summary>
    ''' The click is only forwarded, and the control opens nothing itself.
    ''' </summary>
    Private Sub LinkDefinitionJeuCouleur_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkDefinitionJeuCouleur.LinkClicked

        RaiseEvent LinkDefinitionJeuCouleurCliked(Me, EventArgs.Empty)

    End Sub
    ''' <summary>
    ''' An agency with an id greater than zero is accepted only if the site service returns at least
    ''' one site for it. Otherwise a message is shown, every combo is reset and the site cascade is
    ''' skipped.
    ''' </summary>
    Private Sub CboAgence1_AgenceSelected(sender As Object, e As EventArgs) Handles CboAgence1.AgenceSelected

        Dim fireEnenementAgenceSelected As Boolean = True
        If Me.CboAgence1.SelectedAgence IsNot Nothing AndAlso Me.CboAgence1.SelectedAgence.IdAgence > 0 Then
            Dim oServChantier As IServiceChantier = ServiceFactory.CreateServiceChantier
            Dim filtreChantier As New ChantierFiltre
            filtreChantier.IdAgence = Me.CboAgence1.SelectedAgence.IdAgence
            Dim chantierList As ChantierList = oServChantier.GetChantierList(filtreChantier)
            If chantierList Is Nothing OrElse chantierList.Count = 0 Then
                MessageBox.Show("Aucun chantier affecté à l'agence, selection impossible")
                fireEnenementAgenceSelected = False

                ' The refresh runs with the selection events blocked, so resetting the agency to
                ' its first entry does not run this handler again.
                Me.RefreshInfosImportanteSansFiredEvt()

            End If

        End If

        If fireEnenementAgenceSelected Then

            ' For example, agency 7 with sites sets CboChantier1.IdAgence to 7, clears the site
            ' list, reloads it and selects its first site.
            Me.CboChantier1.IdAgence = Me.CboAgence1.SelectedAgence.IdAgence
            Me.CboChantier1.ClearChantiers()
            Me.CboChantier1.ShowChantier()
            Me.CboChantier1.SelectFirst()

        End If

    End Sub

    Private Sub CboChantier1_ChantierSelected(sender As Object, e As EventArgs) Handles CboChantier1.ChantierSelected

        ' The item list is restricted to the chosen site and reloaded. It is not cleared first,
        ' unlike the site list at the agency step.
        Me.CboItems1.IdChantier = Me.CboChantier1.SelectedChantier.IdChantier
        Me.CboItems1.ShowItems()
        Me.CboItems1.SelectFirst()

    End Sub

    Private Sub CboItemGroupType1_ItemGroupTypeSelected(sender As Object, e As EventArgs) Handles CboItemGroupType1.ItemGroupTypeSelected

        ' The last IdChantier and ItemGroupType assigned both remain on CboItems1 across reloads.
        Me.CboItems1.ItemGroupType = Me.CboItemGroupType1.SelectedItemGroupType.IdItemGroupType
        Me.CboItems1.ShowItems()
        Me.CboItems1.SelectFirst()

    End Sub
    ''' <summary>
    ''' An item choice raises nothing on its own. Its value is read only when the parameters are
    ''' sent.
    ''' </summary>
    Private Sub CboItems1_ItemSelected(sender As Object, e As EventArgs) Handles CboItems1.ItemSelected

    End Sub
    ''' <summary>
    ''' Any radio other than the daily one, including MensuelQuartJour, is sent as Mensuel. The
    ''' height falls back to 40 when the combo has no positive selection. Each id is 0 when nothing
    ''' is selected or the selected entry has an id of zero or less, as with the "aucun" entry.
    ''' Empty text boxes are sent as String.Empty.
    ''' </summary>
    Private Sub DeclencheEventAffichageChanged()

        Dim modeAffichage As Integer
        If Me.RadioAffichageJournalier.Checked Then
            modeAffichage = ModeAffichagePlanningEnum.Journalier
        Else
            modeAffichage = ModeAffichagePlanningEnum.Mensuel
        End If

        Dim hauteurLigne As Integer = 40
        If Me.CboSimpleInteger1.SelectedNombre > 0 Then
            hauteurLigne = Me.CboSimpleInteger1.SelectedNombre
        End If
        Dim idAgenceSelected As Integer = 0
        Dim idChantierSelected As Integer = 0
        Dim idItemGroupTypeSelected As Integer = 0
        Dim idItemSelected As Integer = 0
        Dim motCle As String = String.Empty
        Dim motCleReference As String = String.Empty
        Dim motCleImmat As String = String.Empty

        If Me.CboAgence1.SelectedAgence IsNot Nothing AndAlso Me.CboAgence1.SelectedAgence.IdAgence > 0 Then
            idAgenceSelected = Me.CboAgence1.SelectedAgence.IdAgence
        End If
        If Me.CboChantier1.SelectedChantier IsNot Nothing AndAlso Me.CboChantier1.SelectedChantier.IdChantier > 0 Then
            idChantierSelected = Me.CboChantier1.SelectedChantier.IdChantier
        End If
        If Me.CboItemGroupType1.SelectedItemGroupType IsNot Nothing AndAlso Me.CboItemGroupType1.SelectedItemGroupType.IdItemGroupType > 0 Then
            idItemGroupTypeSelected = Me.CboItemGroupType1.SelectedItemGroupType.IdItemGroupType
        End If
        If Me.CboItems1.SelectedItem IsNot Nothing AndAlso Me.CboItems1.SelectedItem.IdItem > 0 Then
            idItemSelected = Me.CboItems1.SelectedItem.IdItem
        End If
        If Me.txtMotCle.Text <> "" Then
            motCle = Me.txtMotCle.Text
        End If
        If Me.txtReference.Text <> "" Then
            motCleReference = Me.txtReference.Text
        End If
        If Me.txtImmat.Text <> "" Then
            motCleImmat = Me.txtImmat.Text
        End If


        ' The values are passed by position and must follow the order of the
        ' EventAffichageParamEventArgs constructor. The third argument is always True.
        RaiseEvent ParamAffichagePlanningChanged(Me, New EventAffichageParamEventArgs(modeAffichage, hauteurLigne, True, idAgenceSelected, idChantierSelected, idItemGroupTypeSelected, idItemSelected, motCle, motCleReference, motCleImmat))


    End Sub

    ''' <summary>
    ''' The filter button lets edited keywords or combo choices be sent without changing the display
    ''' mode. The radio handlers fire only when a radio becomes checked.
    ''' </summary>
    Private Sub BtnFiltrer_Click(sender As Object, e As EventArgs) Handles BtnFiltrer.Click

        DeclencheEventAffichageChanged()

    End Sub

End Class
