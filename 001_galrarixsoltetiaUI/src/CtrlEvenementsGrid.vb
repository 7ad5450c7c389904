' Provides a Windows Forms control that lists events (locations, deliveries and alarms) in a grid
' and lets the user add, modify, delete or view the selected one. The embedded filter control
' raises FiltreEvenementChanged, and ShowEvenements then reloads m_EvenementsByType from
' svcEvenement and rebinds DataGridView1 to it. Each action first checks a user right against
' m_AppContext. It then branches on the event type to a type-specific routine: that routine shows
' a progress window while an editor loads, opens the editor modally, and on confirmation writes
' through EvenementHelper before refreshing the grid or editing the bound list directly. The
' dispatchers set m_IdEvenementType and m_EvenementTmp, and the routines they call read them back,
' so AppContext must be set before PerformLoad or any action.
Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.UiLibForm
Imports galrarix.soltetia.ServiceStd

''' <summary>
''' Implements IContainable so that a FrmContainer can host it, taking its title and button layout
''' from Properties.
''' </summary>
Public Class CtrlEvenementsGrid
    Inherits UserControl
    Implements IContainable

    ''' <summary>
    ''' Gets its AppContext only through the AppContext setter. ModifierLocation uses it to update a
    ''' single location and to build its popups.
    ''' </summary>
    Private m_helperEvt As New EvenementHelper
    ''' <summary>
    ''' Shares the same AppContext as m_helperEvt. It keeps the delivery tied to a location in step
    ''' and updates linked locations through the master location.
    ''' </summary>
    Private m_helperEvtUI As New UiLibForm.EvenementHelperUI

    ''' <summary>
    ''' CustomEvents returns this same instance on every read.
    ''' </summary>
    Private myEvents As New UiLibForm.ContainableEvents

    ''' <summary>
    ''' Data source of the grid. It stays Nothing until ShowEvenements runs with a restricted
    ''' filter, and ShowEvenements replaces it on each such run. The add and delete routines edit it
    ''' in place so the grid changes without a reload.
    ''' </summary>
    Dim m_EvenementsByType As BindingList(Of CoreStd.Evenement)

    ''' <summary>
    ''' Assigned once, in InitialiseInterface, from ServiceFactory while the constructor runs.
    ''' </summary>
    Dim svcMasterLocation As ServiceStd.IServiceMasterLocation
    Dim svcEvenement As ServiceStd.IServiceEvenement
    ''' <summary>
    ''' The dispatchers use svcLocation, svcLivraison and svcAlarme to fetch the full record of the
    ''' selected row by its IdEvenement.
    ''' </summary>
    Dim svcLocation As ServiceStd.IserviceLocation
    Dim svcLivraison As ServiceStd.IserviceLivraison
    Dim svcAlarme As ServiceStd.IserviceAlarme
    Dim svcTarification As ServiceStd.IServiceTarification
    Dim svcLienEvt As ServiceStd.IServiceLienEvenement
    Dim svcParametrageGeneral As ServiceStd.IServiceParametrageGeneral
    Dim svcMessage As ServiceStd.IServiceMessage
    Dim svcLienMessageEvt As ServiceStd.IServiceLienMessageEvt
    Dim svcLienItemAccessoireEvt As ServiceStd.IServiceLienItemAccessoireEvent
    Dim svcItem As ServiceStd.IServiceItem
    Dim svcCaution As IserviceCaution

    ''' <summary>
    ''' Set by AjouteAlarme and AjouteLivraison. The other routines declare a local frm that hides
    ''' this field.
    ''' </summary>
    Dim frm As UiLibForm.FrmContainer

    'Gestion des droit
    Dim m_UserDroitHelper As New ServiceStd.UtilisateurDroitHelper

    ''' <summary>
    ''' Raised only by AjouteAlarme, after the new alarm has been saved and added to the list.
    ''' </summary>
    Public Event EvenementAeteModifier As System.EventHandler

    Dim m_IdEvenementType As Short
    ''' <summary>
    ''' Decides which add routine Ajouter runs, and PerformLoad copies it into the filter.
    ''' ShowEvenements overwrites it from the type combo, and Modifier, Supprimer and Visualiser
    ''' overwrite it with the type of the selected row.
    ''' </summary>
    Public Property IdEvenementType As Short
        Get
            Return m_IdEvenementType
        End Get
        Set(ByVal value As Short)
            m_IdEvenementType = value
        End Set
    End Property

    Dim m_TitreFormulaire As String
    ''' <summary>
    ''' Stored here but not read anywhere in this control.
    ''' </summary>
    Public Property TitreFormulaire As String
        Get
            Return m_TitreFormulaire
        End Get
        Set(ByVal value As String)
            m_TitreFormulaire = value
        End Set
    End Property

    Dim m_EvenementTmp As Evenement
    ''' <summary>
    ''' The row object the dispatchers picked. The Supprimer routines remove exactly this instance
    ''' from the list, and ModifierAlarme writes the new values into it so that a repaint shows
    ''' them.
    ''' </summary>
    Public Property EvenementTmp As Evenement
        Get
            Return m_EvenementTmp
        End Get
        Set(ByVal value As Evenement)
            m_EvenementTmp = value
        End Set
    End Property

    ''' <summary>
    ''' The setter passes the context to both helpers so that all three hold the same instance. The
    ''' backing field is declared just after the property.
    ''' </summary>
    Public Property AppContext As ParametrageGeneral
        Set(ByVal value As ParametrageGeneral)
            m_AppContext = value
            m_helperEvt.AppContext = m_AppContext
            m_helperEvtUI.AppContext = m_AppContext
        End Set
        Get
            Return m_AppContext
        End Get
    End Property
    Dim m_AppContext As ParametrageGeneral

    'filtre sur la date de début de periode du planning
    Dim m_DebutPeriodePlanning As Date = New Date(DateTime.Now.Year, DateTime.Now.Month, 1)

    ''' <summary>
    ''' Defaults to the first day of the current month through the field initializer. Only
    ''' PerformLoad reads it, to place the filter window.
    ''' </summary>
    Public Property DebutPeriodePlanning As Date
        Get
            Return m_DebutPeriodePlanning
        End Get
        Set(ByVal value As Date)
            m_DebutPeriodePlanning = value
        End Set
    End Property

    ''' <summary>
    ''' Call this after IdEvenementType and DebutPeriodePlanning are set, because it copies both
    ''' into the filter before loading the filter. For example, a start on the 17th of a month gives
    ''' DateDebut the 1st of that month and DateFin the 1st of the month two months later.
    ''' </summary>
    Public Sub PerformLoad()
        'init filtre
        CtrlEvenementFiltre1.DateDebut = New Date(m_DebutPeriodePlanning.Year, m_DebutPeriodePlanning.Month, 1)
        ' Computed from the DateDebut just assigned, so the two assignments must stay in this
        ' order.
        CtrlEvenementFiltre1.DateFin = CtrlEvenementFiltre1.DateDebut.AddMonths(2)
        CtrlEvenementFiltre1.Filtre.IdTypeEvenement = IdEvenementType
        CtrlEvenementFiltre1.performload()
    End Sub


    ''' <summary>
    ''' InitializeComponent has to run first, because it creates DataGridView1 and
    ''' CtrlEvenementFiltre1, which the lines below configure.
    ''' </summary>
    Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        InitialiseInterface()
        ' With generation off, the grid shows only the five columns that CreateColumns adds,
        ' whatever properties the bound events have.
        Me.DataGridView1.AutoGenerateColumns = False
        Me.DataGridView1.EnableHeadersVisualStyles = False 'alternate color
        Me.DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        Me.DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        ' Called once per instance. Calling it again would add a second set of columns.
        CreateColumns()

    End Sub


    ''' <summary>
    ''' Each assignment stores a new service instance taken from the factory.
    ''' </summary>
    Private Sub InitialiseInterface()
        svcMasterLocation = ServiceFactory.CreateServiceMasterLocation
        svcLocation = ServiceFactory.CreateServiceLocation
        svcCaution = ServiceFactory.CreateServiceCaution
        svcTarification = ServiceFactory.CreateServiceTarification
        svcLienEvt = ServiceFactory.CreateServiceLienEvenement
        svcAlarme = ServiceFactory.CreateServiceAlarme
        svcLienEvt = ServiceFactory.CreateServiceLienEvenement
        svcLienItemAccessoireEvt = ServiceFactory.CreateServiceLienItemAccessoireEvent
        svcLivraison = ServiceFactory.CreateServiceLivraison
        svcTarification = ServiceFactory.CreateServiceTarification
        svcEvenement = ServiceFactory.CreateServiceEvenement
        svcItem = ServiceFactory.CreateServiceItem
        svcParametrageGeneral = ServiceFactory.CreateServiceParametrageGeneral
        svcMessage = ServiceFactory.CreateServiceMessage
        svcLienMessageEvt = ServiceFactory.CreateServiceLienMessageEvt

    End Sub


#Region "FILTRE"
    ''' <summary>
    ''' Every filter change reloads the list and rebinds the grid.
    ''' </summary>
    Private Sub CtrlEvenementFiltre1_FiltreEvenementChanged() Handles CtrlEvenementFiltre1.FiltreEvenementChanged
        ShowEvenements()
    End Sub
#End Region

#Region "BOUTON"

    ''' <summary>
    ''' Each button handler wraps its action so that any exception appears in an error box titled
    ''' with the action instead of escaping the click event.
    ''' </summary>
    Private Sub btnAjouter_Click(sender As System.Object, e As System.EventArgs) Handles btnAjouter.Click
        Try
            Ajouter()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Ajouter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnModifier_Click(sender As System.Object, e As System.EventArgs) Handles btnModifier.Click
        Try
            Modifier()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Modifier", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub btnSupprimer_Click(sender As System.Object, e As System.EventArgs) Handles btnSupprimer.Click
        Try
            Supprimer()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub BtnVisualiser_Click(sender As System.Object, e As System.EventArgs) Handles BtnVisualiser.Click
        Try
            Visualiser()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Visualiser", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "AJOUTER"

    ''' <summary>
    ''' Requires the CanCreateEvt right. It creates an event of the type in m_IdEvenementType, and
    ''' for any type other than the three handled here it does nothing.
    ''' </summary>
    Public Sub Ajouter()

        If m_UserDroitHelper.IsAutoriser(CoreStd.UtilisateurDroitEnum.CanCreateEvt, Me.m_AppContext) = False Then
            MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanCreateEvt))
            Exit Sub
        End If

        Select Case m_IdEvenementType
            Case EvenementTypeEnum.LOCATION
                AjouteLocation()
            Case EvenementTypeEnum.LIVRAISON
                AjouteLivraison()
            Case EvenementTypeEnum.ALARME
                AjouteAlarme()
            Case Else
                Exit Sub
        End Select

    End Sub

    ''' <summary>
    ''' Builds a new location in the WPF editor. On acceptance, EvenementHelper turns the editor
    ''' content into a master location whose ListeLocationLiee holds one location or more, and each
    ''' of them is saved together with its caution, pricing, deposits and delivery.
    ''' </summary>
    Private Sub AjouteLocation()


        'creation d'une progressbarsimple
        Dim ctrlPgbSimple As New CtrlProgressBarSimple

        ctrlPgbSimple.ProgressBar1.Value = 0
        ' The progress bar runs 0 to 10, and the steps below set it to 4, 7 and then 10 as loading
        ' moves on.
        ctrlPgbSimple.ProgressBar1.Maximum = 10
        ctrlPgbSimple.TitreProgressBar = "Recherche des informations, merci de patienter..."
        ctrlPgbSimple.Label1.Text = ""
        ctrlPgbSimple.Label1.Visible = False
        ctrlPgbSimple.AfficheUniquementBoutonFermer = True

        Dim frmPgb As New UiLibForm.FrmContainer(ctrlPgbSimple)
        frmPgb.StartPosition = FormStartPosition.CenterScreen
        frmPgb.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog

        frmPgb.Show()
        ' The bar is reached through InnerControl because FrmContainer hosts the control that was
        ' passed to it.
        DirectCast(frmPgb.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4


        Dim ctrl As New UiLib.CtrlLocationWpf
        ctrl.CurrentLocation = New CoreStd.Location
        ctrl.AppContext = AppContext

        DirectCast(frmPgb.InnerControl, UiLibForm.CtrlProgressBarSimple).ProgressBar1.Value = 7

        ctrl.PerformLoad()
        DirectCast(frmPgb.InnerControl, UiLibForm.CtrlProgressBarSimple).ProgressBar1.Value = 10

        ' The progress window is only hidden, not closed, before the modal editor opens.
        frmPgb.Hide()

        Dim frm As New UiLib.WpfContainer(ctrl)

        Dim result As Boolean
        ' ShowDialog returns a nullable Boolean. Only True sets result, so a cancel or Nothing
        ' leaves result False and saves nothing.
        If frm.ShowDialog() = True Then
            result = True
            frm.Close()
        End If

        If result Then
            ' Copies the editor input into its Current* objects, which are read just below.
            ctrl.UpdateLocation()

            Dim helper As New ServiceStd.EvenementHelper
            helper.AppContext = AppContext

            ' When this returns Nothing or an empty ListeLocationLiee, nothing is saved and only
            ' ShowEvenements runs.
            Dim tmpMasterLocation As CoreStd.MasterLocation = helper.CreateMasterLocation(ctrl.CurrentMasterLocation, ctrl.CurrentLocation, m_AppContext)
            If Not tmpMasterLocation Is Nothing Then
                If tmpMasterLocation.ListeLocationLiee.Count > 0 Then
                    ' Single-location case: the location is saved, its delivery is created or
                    ' updated, and its popup is built. It is not added to m_EvenementsByType, so
                    ' it appears only through the ShowEvenements reload below.
                    If tmpMasterLocation.ListeLocationLiee.Count = 1 Then
                        'cas general
                        For Each tmpLoc As CoreStd.Location In tmpMasterLocation.ListeLocationLiee
                            Dim locAAdd As CoreStd.Location = helper.AddLocation(tmpLoc, ctrl.CurrentCaution, ctrl.CurrentTarification, ctrl.CurrentTarification2018, ctrl.CurrentArrhes, ctrl.CurrentDepotGarantie, ctrl.CurrentAcompte)
                            m_helperEvtUI.AddOrUpdateLivraisonFromLocation(ctrl._IdLivraisonBeforUpdate, tmpLoc)
                            helper.CreateOrUpdatePopupInfoEvt(locAAdd)
                        Next
                    Else
                        ' Several linked locations: ind counts from 1. Only the first location
                        ' gets its delivery from the editor. Each later one clones that delivery
                        ' when the first has a positive IdEvenement. With three linked locations,
                        ' one delivery is created and then cloned twice.
                        Dim ind As Integer = 0
                        Dim firstLivraison As Livraison = Nothing
                        For Each tmpLoc As CoreStd.Location In tmpMasterLocation.ListeLocationLiee
                            ind = ind + 1
                            Dim locAAdd As CoreStd.Location = helper.AddLocation(tmpLoc, ctrl.CurrentCaution, ctrl.CurrentTarification, ctrl.CurrentTarification2018, ctrl.CurrentArrhes, ctrl.CurrentDepotGarantie, ctrl.CurrentAcompte)
                            If ind = 1 Then
                                m_helperEvtUI.AddOrUpdateLivraisonFromLocation(ctrl._IdLivraisonBeforUpdate, tmpLoc)
                                firstLivraison = helper.GetLivraisonDeLaLoc(tmpLoc)
                            Else
                                If Not firstLivraison Is Nothing Then
                                    If firstLivraison.IdEvenement > 0 Then
                                        helper.CloneLaLivraison(firstLivraison, locAAdd)
                                    End If
                                End If

                            End If

                            helper.CreateOrUpdatePopupInfoEvt(locAAdd)

                            ' Appends the location from the master list, not the one AddLocation
                            ' returned. It also aligns IdEvenementType with that location's type.
                            m_EvenementsByType.Add(tmpLoc)
                            IdEvenementType = tmpLoc.IdTypeEvenement

                        Next


                    End If
                End If
            End If

            ' Reloads only when the filter has a restriction. Otherwise it rebinds the current
            ' list, which includes any location appended above.
            ShowEvenements()

        End If

    End Sub


    ''' <summary>
    ''' Opens CtrlAlarme for a new alarm. On OK, updateAlarme fills CurrentAlarme, AddAlarme saves
    ''' it, and the returned alarm is appended to the bound list so it shows without a reload.
    ''' </summary>
    Private Sub AjouteAlarme()

        Dim ctrl As New CtrlAlarme
        ctrl.AppContext = Me.AppContext
        ctrl.PerformLoad()

        frm = New UiLibForm.FrmContainer(ctrl)
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then

            ctrl.updateAlarme()
            Dim Helper As New ServiceStd.EvenementHelper
            Helper.AppContext = AppContext

            Dim tmpAlarme As CoreStd.Alarme = Helper.AddAlarme(ctrl.CurrentAlarme)

            m_EvenementsByType.Add(tmpAlarme)

            RaiseEvent EvenementAeteModifier(Me, EventArgs.Empty)

        End If
    End Sub

    ''' <summary>
    ''' Same loading pattern as AjouteLocation, with the bar set to 4, 8 and 10 before the
    ''' FrmContainer editor opens.
    ''' </summary>
    Private Sub AjouteLivraison()

        'creation d'une progressbarsimple
        Dim ctrlPgbSimple As New CtrlProgressBarSimple

        ctrlPgbSimple.ProgressBar1.Value = 0
        ctrlPgbSimple.ProgressBar1.Maximum = 10
        ctrlPgbSimple.TitreProgressBar = "Chargement, merci de patienter..."
        ctrlPgbSimple.Label1.Text = ""
        ctrlPgbSimple.Label1.Visible = False
        ctrlPgbSimple.AfficheUniquementBoutonFermer = True

        Dim frmPgb As New UiLibForm.FrmContainer(ctrlPgbSimple)
        frmPgb.StartPosition = FormStartPosition.CenterScreen
        frmPgb.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog

        Dim ctrl As New UiLibForm.CtrlLivraison

        frmPgb.Show()
        DirectCast(frmPgb.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4

        ctrl.AppContext = AppContext
        DirectCast(frmPgb.InnerControl, UiLibForm.CtrlProgressBarSimple).ProgressBar1.Value = 8

        ctrl.PerformLoad()
        DirectCast(frmPgb.InnerControl, UiLibForm.CtrlProgressBarSimple).ProgressBar1.Value = 10

        frm = New UiLibForm.FrmContainer(ctrl)

        frmPgb.Hide()

        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then

            ctrl.updateLivraison()
            Dim Helper As New ServiceStd.EvenementHelper
            Helper.AppContext = AppContext

            ' The fourth argument is passed as Nothing. The saved delivery is appended to the
            ' bound list rather than the grid being reloaded.
            Dim tmpLivraison As CoreStd.Livraison = Helper.AddLivraison(ctrl.CurrentLivraison, ctrl.CurrentTarification, ctrl.CurrentAlarme, Nothing)
            m_EvenementsByType.Add(tmpLivraison)

        End If
    End Sub

#End Region

#Region "MODIFIER"
    ''' <summary>
    ''' Requires the CanUpdateEvt right. The type comes from the selected row, not from the filter,
    ''' so any row type can be edited. The full record is fetched by event id, and the New instance
    ''' is replaced straight away.
    ''' </summary>
    Public Sub Modifier()
        If m_UserDroitHelper.IsAutoriser(CoreStd.UtilisateurDroitEnum.CanUpdateEvt, Me.m_AppContext) = False Then
            MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanUpdateEvt))
            Exit Sub
        End If

        m_EvenementTmp = Me.GetSelectedEvenement
        m_IdEvenementType = m_EvenementTmp.IdTypeEvenement

        Select Case m_IdEvenementType
            Case EvenementTypeEnum.LOCATION
                Dim tmpLoc As New CoreStd.Location
                tmpLoc = svcLocation.GetLocationByIdEvt(m_EvenementTmp.IdEvenement)
                ModifierLocation(tmpLoc)
            Case EvenementTypeEnum.LIVRAISON
                Dim tmpLivraison As New CoreStd.Livraison
                tmpLivraison = svcLivraison.GetLivraisonByIdEvt(m_EvenementTmp.IdEvenement)
                ModifierLivraison(tmpLivraison)
            Case EvenementTypeEnum.ALARME
                Dim tmpAlarme As New CoreStd.Alarme
                tmpAlarme = svcAlarme.GetAlarmeByIdEvt(m_EvenementTmp.IdEvenement)
                ModifierAlarme(tmpAlarme)
            Case Else
                Exit Sub
        End Select

    End Sub


    ''' <summary>
    ''' Loads the location into the WPF editor and, on acceptance, saves it either as a single
    ''' location or through its master location together with the linked locations. The *BeforUpdate
    ''' values the editor keeps let the helpers compare old and new linked records.
    ''' </summary>
    Public Sub ModifierLocation(tmpLocation As CoreStd.Location)


        'creation d'une progressbarsimple
        Dim ctrlPgbSimple As New CtrlProgressBarSimple

        ctrlPgbSimple.ProgressBar1.Value = 0
        ctrlPgbSimple.ProgressBar1.Maximum = 10
        ctrlPgbSimple.TitreProgressBar = "Recherche des informations, merci de patienter..."
        ctrlPgbSimple.Label1.Text = ""
        ctrlPgbSimple.Label1.Visible = False
        ctrlPgbSimple.AfficheUniquementBoutonFermer = True

        Dim frmPgb As New UiLibForm.FrmContainer(ctrlPgbSimple)
        frmPgb.StartPosition = FormStartPosition.CenterScreen
        frmPgb.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog

        frmPgb.Show()
        DirectCast(frmPgb.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4

        Dim ctrl As New UiLib.CtrlLocationWpf

        DirectCast(frmPgb.InnerControl, UiLibForm.CtrlProgressBarSimple).ProgressBar1.Value = 7
        ctrl.AppContext = AppContext
        ctrl.CurrentLocation = tmpLocation
        Dim useLocLie As Boolean = m_AppContext.UseLocationLiee

        DirectCast(frmPgb.InnerControl, UiLibForm.CtrlProgressBarSimple).ProgressBar1.Value = 8

        ctrl.PerformLoad()
        DirectCast(frmPgb.InnerControl, UiLibForm.CtrlProgressBarSimple).ProgressBar1.Value = 9

        ' ShowLocation runs after PerformLoad, so the loaded editor is then filled from
        ' CurrentLocation.
        ctrl.ShowLocation()

        DirectCast(frmPgb.InnerControl, UiLibForm.CtrlProgressBarSimple).ProgressBar1.Value = 10

        frmPgb.Hide()

        Dim frm As New UiLib.WpfContainer(ctrl)

        Dim result As Boolean

        If frm.ShowDialog() = True Then
            result = True
            frm.Close()
        End If

        If result Then
            ctrl.UpdateLocation() 'WPF 20/01/2016
            If Not tmpLocation Is Nothing Then
                ' Saving happens only for a location that already exists, that is with a positive
                ' IdEvenement.
                If tmpLocation.IdEvenement > 0 Then
                    Dim majLocationSimple As Boolean = False

                    If Not m_AppContext Is Nothing Then
                        ' Takes the single-location path when the context does not use linked
                        ' locations, or when the accessory links saved before editing number more
                        ' than one. For example, UseLocationLiee True with one link takes the
                        ' master-location path, and with two links it takes this path. A Nothing
                        ' context also leads to the master-location path.
                        If m_AppContext.UseLocationLiee = False Or (Not ctrl._lstLienItemAccessoireEvtLouerBeforUpdate Is Nothing AndAlso ctrl._lstLienItemAccessoireEvtLouerBeforUpdate.Count > 1) Then
                            ' Each current object is passed with its id from before editing
                            ' (caution, both pricings, arrhes, deposit, acompte), so the helper
                            ' can tell what changed.
                            tmpLocation = m_helperEvt.UpdateLocation(ctrl.CurrentMasterLocation, ctrl.CurrentLocation, ctrl.CurrentCaution, ctrl._IdCautionBeforUpdate, ctrl.CurrentTarification, ctrl.CurrentTarification2018, ctrl._IdTarificationBeforUpdate, ctrl._IdTarification2018BeforUpdate, ctrl._lstLienItemAccessoireEvtLouerBeforUpdate, ctrl.CurrentArrhes, ctrl._IdArrhesBeforUpdate, ctrl.CurrentDepotGarantie, ctrl._IdDepotGarantieBeforUpdate, ctrl.CurrentAcompte, ctrl._IdAcompteBeforUpdate)
                            'MAJ Livraison
                            m_helperEvtUI.AddOrUpdateLivraisonFromLocation(ctrl._IdLivraisonBeforUpdate, tmpLocation)

                            'création des popup
                            m_helperEvt.CreateOrUpdatePopupInfoEvt(tmpLocation)
                            'passage sur l'item
                            majLocationSimple = True
                        End If
                    End If

                    ' Master-location path: UpdateLocationLiee saves the linked locations, which
                    ' also receive the previous client and delivery ids, and returns them.
                    If Not majLocationSimple Then
                        'passage sur la masterloc

                        Dim lstLoc As CoreStd.LocationList = m_helperEvtUI.UpdateLocationLiee(ctrl.CurrentMasterLocation, ctrl.CurrentCaution, ctrl._IdCautionBeforUpdate, ctrl.CurrentTarification, ctrl.CurrentTarification2018, ctrl._IdTarificationBeforUpdate, ctrl._IdTarification2018BeforUpdate, ctrl._lstLienItemAccessoireEvtLouerBeforUpdate, ctrl.CurrentArrhes, ctrl._IdArrhesBeforUpdate, ctrl.CurrentDepotGarantie, ctrl._IdDepotGarantieBeforUpdate, ctrl.CurrentAcompte, ctrl._IdAcompteBeforUpdate, ctrl._IdClientBeforUpdate, ctrl._IdLivraisonBeforUpdate, tmpLocation)
                        If Not lstLoc Is Nothing AndAlso lstLoc.Count > 0 Then
                            For Each loc As CoreStd.Location In lstLoc
                                If loc.IdEvenement <> loc.IdEvenement Then
                                    m_EvenementsByType.Add(loc)
                                End If
                            Next
                        End If

                        'création des popup
                        m_helperEvt.CreateOrUpdatePopupInfoEvt(tmpLocation)
                    End If

                End If
            End If
            ' The type is reset from the edited location before the reload, so the following add
            ' action matches it.
            m_IdEvenementType = tmpLocation.IdTypeEvenement
            ShowEvenements()

        End If
    End Sub

    ''' <summary>
    ''' Edits an alarm in CtrlAlarme. On OK it saves through UpdateAlarme and copies the label, type
    ''' and dates into m_EvenementTmp, the object bound to the row, so Refresh shows the new values
    ''' without a reload.
    ''' </summary>
    Public Sub ModifierAlarme(tmpAlarme As CoreStd.Alarme)
        Dim ctrl As New CtrlAlarme
        ctrl.AppContext = Me.AppContext
        ctrl.CurrentAlarme = tmpAlarme
        ctrl.PerformLoad()
        ctrl.ShowAlarme()

        Dim frm As New UiLibForm.FrmContainer(ctrl)
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then

            ctrl.updateAlarme()
            Dim Helper As New ServiceStd.EvenementHelper
            Helper.AppContext = AppContext
            tmpAlarme = Helper.UpdateAlarme(ctrl.CurrentAlarme)

            m_EvenementTmp.Libelle = tmpAlarme.Libelle
            m_EvenementTmp.IdTypeEvenement = tmpAlarme.IdTypeEvenement
            m_EvenementTmp.DateDebut = tmpAlarme.DateDebut
            m_EvenementTmp.DateFin = tmpAlarme.DateFin

            DataGridView1.Refresh()

        End If
    End Sub

    ''' <summary>
    ''' Same loading pattern as VisualiserLivraison, with the bar set to 4, 6, 8, 9 and 10. On OK,
    ''' updateLivraison fills the editor's objects and UpdateLivraison saves them together with the
    ''' pricing, accessory links and alarm as they were before editing.
    ''' </summary>
    Public Sub ModifierLivraison(tmpLivraison As CoreStd.Livraison)


        'creation d'une progressbarsimple
        Dim ctrlPgbSimple As New CtrlProgressBarSimple

        ctrlPgbSimple.ProgressBar1.Value = 0
        ctrlPgbSimple.ProgressBar1.Maximum = 10
        ctrlPgbSimple.TitreProgressBar = "Recherche des informations, merci de patienter..."
        ctrlPgbSimple.Label1.Text = ""
        ctrlPgbSimple.Label1.Visible = False
        ctrlPgbSimple.AfficheUniquementBoutonFermer = True

        Dim frmPgb As New UiLibForm.FrmContainer(ctrlPgbSimple)
        frmPgb.StartPosition = FormStartPosition.CenterScreen
        frmPgb.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog

        frmPgb.Show()
        DirectCast(frmPgb.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4

        Dim ctrl As New UiLibForm.CtrlLivraison
        Dim _Helper As New EvenementHelper
        _Helper.AppContext = AppContext

        DirectCast(frmPgb.InnerControl, UiLibForm.CtrlProgressBarSimple).ProgressBar1.Value = 6

        ctrl.AppContext = AppContext
        ctrl.CurrentLivraison = tmpLivraison

        DirectCast(frmPgb.InnerControl, UiLibForm.CtrlProgressBarSimple).ProgressBar1.Value = 8

        ctrl.PerformLoad()

        DirectCast(frmPgb.InnerControl, UiLibForm.CtrlProgressBarSimple).ProgressBar1.Value = 9

        ctrl.ShowLivraison()

        DirectCast(frmPgb.InnerControl, UiLibForm.CtrlProgressBarSimple).ProgressBar1.Value = 10

        ' The editor form is built before the progress window is hidden.
        Dim frm As New UiLibForm.FrmContainer(ctrl)
        frmPgb.Hide()

        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            ctrl.updateLivraison()
            Dim Helper As New ServiceStd.EvenementHelper
            tmpLivraison = Helper.UpdateLivraison(ctrl.CurrentLivraison, ctrl.CurrentTarification, ctrl._IdTarificationBeforUpdate, ctrl._lstLienItemAccessoireEvtALivrerBeforUpdate, ctrl.CurrentAlarme, ctrl._IdAlarmeBeforUpdate)

            ' Only repaints the grid from the objects already bound.
            DataGridView1.Refresh()

        End If
    End Sub


#End Region

#Region "SUPPRIMER"
    ''' <summary>
    ''' Requires the CanDeleteEvt right. It fetches the full record of the selected row by event id
    ''' and passes it to the delete routine for its type.
    ''' </summary>
    Public Sub Supprimer()
        If m_UserDroitHelper.IsAutoriser(CoreStd.UtilisateurDroitEnum.CanDeleteEvt, Me.m_AppContext) = False Then
            MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanDeleteEvt))
            Exit Sub
        End If

        m_EvenementTmp = Me.GetSelectedEvenement
        m_IdEvenementType = m_EvenementTmp.IdTypeEvenement

        Select Case m_IdEvenementType
            Case EvenementTypeEnum.LOCATION
                Dim tmpLoc As New CoreStd.Location
                tmpLoc = svcLocation.GetLocationByIdEvt(m_EvenementTmp.IdEvenement)
                SupprimerLocation(tmpLoc)
            Case EvenementTypeEnum.LIVRAISON
                Dim tmpLivraison As New CoreStd.Livraison
                tmpLivraison = svcLivraison.GetLivraisonByIdEvt(m_EvenementTmp.IdEvenement)
                SupprimerLivraison(tmpLivraison)
            Case EvenementTypeEnum.ALARME
                Dim tmpAlarme As New CoreStd.Alarme
                tmpAlarme = svcAlarme.GetAlarmeByIdEvt(m_EvenementTmp.IdEvenement)
                SupprimerAlarme(tmpAlarme)
            Case Else
                Exit Sub
        End Select

    End Sub

    ''' <summary>
    ''' Nothing makes this a no-op. The confirmation box defaults to No (Button2). After deleting,
    ''' it removes the row object from the bound list and calls ShowEvenements.
    ''' </summary>
    Public Sub SupprimerLocation(tmpLocation As CoreStd.Location)
        If Not tmpLocation Is Nothing Then
            If MessageBox.Show(String.Format("Confirmez-vous la suppression de l'élément ({0})?", tmpLocation.Libelle), "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Dim Helper As New ServiceStd.EvenementHelper
                Helper.AppContext = AppContext
                Helper.DeleteLocation(tmpLocation)
                m_EvenementsByType.Remove(Me.m_EvenementTmp)
                ShowEvenements()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Same confirmation as SupprimerLocation. It removes the row object from the BindingList,
    ''' which updates the grid, and then only repaints instead of reloading.
    ''' </summary>
    Public Sub SupprimerAlarme(tmpAlarme As CoreStd.Alarme)
        If Not tmpAlarme Is Nothing Then
            If MessageBox.Show(String.Format("Confirmez-vous la suppression de l'élément ({0})?", tmpAlarme.Libelle), "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                If Not tmpAlarme Is Nothing Then

                    Dim Helper As New ServiceStd.EvenementHelper
                    Helper.AppContext = AppContext
                    Helper.DeleteAlarme(tmpAlarme)

                    m_EvenementsByType.Remove(Me.m_EvenementTmp)
                    DataGridView1.Refresh()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes the delivery after a confirmation that defaults to No, removes the selected row
    ''' object from the list and repaints the grid.
    ''' </summary>
    Public Sub SupprimerLivraison(tmpLivraison As CoreStd.Livraison)
        If Not tmpLivraison Is Nothing Then
            If MessageBox.Show(String.Format("Confirmez-vous la suppression de l'élément ({0})?", tmpLivraison.Libelle), "Suppression", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Dim Helper As New ServiceStd.EvenementHelper
                Helper.AppContext = AppContext
                Helper.deleteLivraison(tmpLivraison)
                m_EvenementsByType.Remove(Me.m_EvenementTmp)
                DataGridView1.Refresh()
            End If
        End If
    End Sub


#End Region

#Region "VISUALISER"
    ''' <summary>
    ''' Requires the CanShowEvt right. It dispatches on the selected row's type, like Modifier, to a
    ''' read-only viewer.
    ''' </summary>
    Private Sub Visualiser()
        If m_UserDroitHelper.IsAutoriser(CoreStd.UtilisateurDroitEnum.CanShowEvt, Me.m_AppContext) = False Then
            MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanShowEvt))
            Exit Sub
        End If

        m_EvenementTmp = Me.GetSelectedEvenement
        m_IdEvenementType = m_EvenementTmp.IdTypeEvenement

        Select Case m_IdEvenementType
            Case EvenementTypeEnum.LOCATION
                Dim tmpLoc As New CoreStd.Location
                tmpLoc = svcLocation.GetLocationByIdEvt(m_EvenementTmp.IdEvenement)
                VisualiserLocation(tmpLoc)
            Case EvenementTypeEnum.LIVRAISON
                Dim tmpLivraison As New CoreStd.Livraison
                tmpLivraison = svcLivraison.GetLivraisonByIdEvt(m_EvenementTmp.IdEvenement)
                VisualiserLivraison(tmpLivraison)
            Case EvenementTypeEnum.ALARME
                Dim tmpAlarme As New CoreStd.Alarme
                tmpAlarme = svcAlarme.GetAlarmeByIdEvt(m_EvenementTmp.IdEvenement)
                VisualiserAlarme(tmpAlarme)
            Case Else
                Exit Sub
        End Select


    End Sub

    ''' <summary>
    ''' Loads the location into the WPF editor in the same steps as ModifierLocation. Whatever the
    ''' dialog returns, nothing is saved.
    ''' </summary>
    Public Sub VisualiserLocation(tmpLocation As CoreStd.Location)


        'creation d'une progressbarsimple
        Dim ctrlPgbSimple As New CtrlProgressBarSimple

        ctrlPgbSimple.ProgressBar1.Value = 0
        ctrlPgbSimple.ProgressBar1.Maximum = 10
        ctrlPgbSimple.TitreProgressBar = "Recherche des informations, merci de patienter..."
        ctrlPgbSimple.Label1.Text = ""
        ctrlPgbSimple.Label1.Visible = False
        ctrlPgbSimple.AfficheUniquementBoutonFermer = True

        Dim frmPgb As New UiLibForm.FrmContainer(ctrlPgbSimple)
        frmPgb.StartPosition = FormStartPosition.CenterScreen
        frmPgb.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog

        frmPgb.Show()
        DirectCast(frmPgb.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4

        Dim ctrl As New UiLib.CtrlLocationWpf
        Dim _Helper As New EvenementHelper
        _Helper.AppContext = AppContext

        DirectCast(frmPgb.InnerControl, UiLibForm.CtrlProgressBarSimple).ProgressBar1.Value = 7

        ctrl.AppContext = AppContext
        ctrl.CurrentLocation = tmpLocation

        DirectCast(frmPgb.InnerControl, UiLibForm.CtrlProgressBarSimple).ProgressBar1.Value = 8

        ctrl.PerformLoad()

        DirectCast(frmPgb.InnerControl, UiLibForm.CtrlProgressBarSimple).ProgressBar1.Value = 9

        ctrl.ShowLocation()

        DirectCast(frmPgb.InnerControl, UiLibForm.CtrlProgressBarSimple).ProgressBar1.Value = 10

        frmPgb.Hide()

        ' This overload also receives CanUpdateEvt, the context and True.
        Dim frm As New UiLib.WpfContainer(ctrl, UtilisateurDroitEnum.CanUpdateEvt, m_AppContext, True)
        If frm.ShowDialog() = True Then
            frm.Close()
        End If

    End Sub

    ''' <summary>
    ''' Opens the delivery in CtrlLivraison through a FrmContainer built with CanUpdateEvt, the
    ''' context and True. The dialog result is ignored.
    ''' </summary>
    Public Sub VisualiserLivraison(tmpLivraison As CoreStd.Livraison)

        'creation d'une progressbarsimple
        Dim ctrlPgbSimple As New CtrlProgressBarSimple

        ctrlPgbSimple.ProgressBar1.Value = 0
        ctrlPgbSimple.ProgressBar1.Maximum = 10
        ctrlPgbSimple.TitreProgressBar = "Recherche des informations, merci de patienter..."
        ctrlPgbSimple.Label1.Text = ""
        ctrlPgbSimple.Label1.Visible = False
        ctrlPgbSimple.AfficheUniquementBoutonFermer = True

        Dim frmPgb As New UiLibForm.FrmContainer(ctrlPgbSimple)
        frmPgb.StartPosition = FormStartPosition.CenterScreen
        frmPgb.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog

        frmPgb.Show()
        DirectCast(frmPgb.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4

        Dim ctrl As New UiLibForm.CtrlLivraison
        Dim _Helper As New EvenementHelper
        _Helper.AppContext = AppContext

        DirectCast(frmPgb.InnerControl, UiLibForm.CtrlProgressBarSimple).ProgressBar1.Value = 6

        ctrl.AppContext = AppContext
        ctrl.CurrentLivraison = tmpLivraison

        DirectCast(frmPgb.InnerControl, UiLibForm.CtrlProgressBarSimple).ProgressBar1.Value = 8

        ctrl.PerformLoad()

        DirectCast(frmPgb.InnerControl, UiLibForm.CtrlProgressBarSimple).ProgressBar1.Value = 9

        ctrl.ShowLivraison()

        DirectCast(frmPgb.InnerControl, UiLibForm.CtrlProgressBarSimple).ProgressBar1.Value = 10

        Dim frm As New UiLibForm.FrmContainer(ctrl, UtilisateurDroitEnum.CanUpdateEvt, m_AppContext, True)
        frmPgb.Hide()

        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then

        End If
    End Sub

    ''' <summary>
    ''' Like VisualiserLivraison, but the container receives CanShowEvt.
    ''' </summary>
    Public Sub VisualiserAlarme(tmpAlarme As CoreStd.Alarme)

        Dim ctrl As New CtrlAlarme
        ctrl.AppContext = Me.AppContext
        ctrl.CurrentAlarme = tmpAlarme
        ctrl.PerformLoad()
        ctrl.ShowAlarme()

        Dim frm As New UiLibForm.FrmContainer(ctrl, UtilisateurDroitEnum.CanShowEvt, m_AppContext, True)
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then

        End If

    End Sub
#End Region

#Region "DataGrid"

    ''' <summary>
    ''' Builds a centred text column sized to its cells. An empty boundProperty leaves the column
    ''' unbound, and the CellValueNeeded handler is the code here that gives such columns their
    ''' values.
    ''' </summary>
    Public Function CreateColumn(name As String, headerText As String, boundProperty As String) As DataGridViewTextBoxColumn
        Dim textColumn As New DataGridViewTextBoxColumn()
        textColumn.Name = name
        textColumn.DataPropertyName = boundProperty
        textColumn.HeaderText = headerText
        textColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        textColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        Return textColumn
    End Function


    Private colIdEvt As DataGridViewTextBoxColumn
    Private colLibelleEvt As DataGridViewTextBoxColumn
    Private colTypeEvt As DataGridViewTextBoxColumn
    Private colDateDebutEvt As DataGridViewTextBoxColumn
    Private colDateFinEvt As DataGridViewTextBoxColumn
    ''' <summary>
    ''' Adds the columns in display order: Id, Libellé, Type Evt, Date début, Date fin. Type Evt and
    ''' Date fin are unbound, and Libellé takes the remaining width.
    ''' </summary>
    Public Sub CreateColumns()

        colIdEvt = CreateColumn("colIdEvt", "Id", "IdEvenement")
        colLibelleEvt = CreateColumn("colLibelleItem", "Libellé", "Libelle")
        colTypeEvt = CreateColumn("TypeEvenement", "Type Evt", "")
        colDateDebutEvt = CreateColumn("colDateDebutEvt", "Date début", "DateDebut")
        colDateFinEvt = CreateColumn("colDateFinEvt", "Date fin", "")

        colLibelleEvt.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        DataGridView1.Columns.AddRange(New DataGridViewColumn() {colIdEvt, colLibelleEvt, colTypeEvt, colDateDebutEvt, colDateFinEvt})

    End Sub


    ''' <summary>
    ''' Reloads only when the filter exists and HasRestriction is true. Otherwise it rebinds the
    ''' current list unchanged. The result is wrapped in a SortableBindingList, the type follows the
    ''' combo selection, and Ajouter is disabled while the type is LIVRAISON.
    ''' </summary>
    Private Sub ShowEvenements()
        If Not Me.CtrlEvenementFiltre1.Filtre Is Nothing AndAlso Me.CtrlEvenementFiltre1.Filtre.HasRestriction Then
            Me.m_EvenementsByType = New CoreStd.SortableBindingList(Of CoreStd.Evenement)(svcEvenement.GetEvenementListByFiltre(Me.CtrlEvenementFiltre1.Filtre, ""))
            If Me.CtrlEvenementFiltre1.CboEvtType1.SelectedEvenementType IsNot Nothing Then
                m_IdEvenementType = Me.CtrlEvenementFiltre1.CboEvtType1.SelectedEvenementType.IdEvenementType
            End If
            If m_IdEvenementType = CoreStd.EvenementTypeEnum.LIVRAISON Then
                Me.btnAjouter.Enabled = False
            Else
                Me.btnAjouter.Enabled = True
            End If

        End If

        DataGridView1.DataSource = Me.m_EvenementsByType

    End Sub

    ''' <summary>
    ''' Sets the type and selects it in the filter combo. It does not call ShowEvenements itself.
    ''' </summary>
    Public Sub ShowEvenementsByType(_idType As Short)
        Me.IdEvenementType = _idType
        Me.CtrlEvenementFiltre1.CboEvtType1.SelectEvenementTypeById(_idType)
    End Sub

    ''' <summary>
    ''' Returns the bound event only when exactly one row is selected. In every other case it
    ''' returns Nothing.
    ''' </summary>
    Private Function GetSelectedEvenement() As CoreStd.Evenement
        If Me.DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            Dim row As DataGridViewRow = Me.DataGridView1.SelectedRows(0)
            If Not (row.DataBoundItem Is Nothing) Then Return CType(row.DataBoundItem, Evenement)

        End If
        Return Nothing
    End Function


    ''' <summary>
    ''' The parameterless overload reloads at once. The typed overload below does the same as
    ''' ShowEvenementsByType.
    ''' </summary>
    Private Sub ReloadGrid()
        ShowEvenements()
    End Sub

    Private Sub ReloadGrid(_id As EvenementTypeEnum)
        Me.IdEvenementType = _id
        Me.CtrlEvenementFiltre1.CboEvtType1.SelectEvenementTypeById(_id)
    End Sub

    ''' <summary>
    ''' Fills the two unbound columns. Date fin shows " - " when DateFin equals 1 January 1900 and
    ''' the date otherwise. Type Evt shows the label EvenementTypeEnumTools gives for
    ''' IdTypeEvenement. Any exception is shown in full in a message box.
    ''' </summary>
    Private Sub DataGridView_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles DataGridView1.CellValueNeeded
        Try
            If e.ColumnIndex = Me.colDateFinEvt.Index Then
                If TypeOf Me.DataGridView1.Rows(e.RowIndex).DataBoundItem Is Evenement Then
                    Dim dtFin As Date = CType(Me.DataGridView1.Rows(e.RowIndex).DataBoundItem, CoreStd.Evenement).DateFin
                    ' The string is converted to a Date each time a cell is drawn.
                    If dtFin = CType("1900-01-01", Date) Then
                        e.Value = " - "
                    Else
                        e.Value = dtFin
                    End If
                End If

            End If

            If e.ColumnIndex = Me.colTypeEvt.Index Then
                If TypeOf DataGridView1.Rows(e.RowIndex).DataBoundItem Is Evenement Then
                    Dim _type As String
                    _type = EvenementTypeEnumTools.GetLibelle(CType(CType(DataGridView1.Rows(e.RowIndex).DataBoundItem, Evenement).IdTypeEvenement, EvenementTypeEnum))
                    e.Value = _type
                End If

            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the editor when the user holds the update right, the viewer when they hold only the
    ''' show right, and otherwise a rights message.
    ''' </summary>
    Private Sub DataGridView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        Try

            Cursor.Current = Cursors.WaitCursor

            If m_UserDroitHelper.IsAutoriser(CoreStd.UtilisateurDroitEnum.CanUpdateEvt, Me.m_AppContext) Then
                Me.Modifier()
            ElseIf m_UserDroitHelper.IsAutoriser(CoreStd.UtilisateurDroitEnum.CanShowEvt, Me.m_AppContext) Then
                Me.Visualiser()
            Else
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanShowEvt))
            End If

            Cursor.Current = Cursors.Default

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Enables Modifier and Supprimer only for exactly one selected row, the same condition
    ''' GetSelectedEvenement uses. Visualiser is not toggled here.
    ''' </summary>
    Private Sub DataGridView1_SelectionChanged(sender As Object, e As System.EventArgs) Handles DataGridView1.SelectionChanged
        If Me.DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            Me.btnModifier.Enabled = True
            Me.btnSupprimer.Enabled = True
        Else
            Me.btnModifier.Enabled = False
            Me.btnSupprimer.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Returns a new list holding the events of the given type, in their current order. It returns
    ''' an empty list when no list has been loaded yet.
    ''' </summary>
    Private Function GetListEvenementsByType(ByVal _type As EvenementTypeEnum) As BindingList(Of Evenement)
        Dim _list As New BindingList(Of CoreStd.Evenement)
        If Not m_EvenementsByType Is Nothing Then
            For Each tmp As Evenement In m_EvenementsByType
                If tmp.IdTypeEvenement = _type Then
                    _list.Add(tmp)
                End If
            Next
        End If

        Return _list
    End Function

#End Region

#Region "IContainable"
    ''' <summary>
    ''' The empty body returns False, the default value of Boolean.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK

    End Function

    ''' <summary>
    ''' Always returns True, so it never blocks the host from closing.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function


    ''' <summary>
    ''' Builds a new ContainableProperties on each read: title, a close button, no accept button and
    ''' a taskbar entry.
    ''' </summary>
    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            Return New ContainableProperties With {.AffichageBoutonFermer = True, .Title = "Gestion des évènements...", .NoAcceptBouton = True, .ShowInTaskBar = True}
        End Get
    End Property


    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

#End Region

    Private Sub BtnDupliquer_Click(sender As Object, e As EventArgs) Handles btnDupliquer.Click

    End Sub

End Class
