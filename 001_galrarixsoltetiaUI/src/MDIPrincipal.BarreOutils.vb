' Routes the main MDI window's menu and tool-bar commands to the management screens. Each handler
' first checks the user's right through m_userDroitHelper where it has one. It then builds a user
' control, gives it the shared m_AppContext, loads it and hosts it in a FrmContainer,
' FrmContainerWpf or WpfContainer window. Most screens open modally, and a Cancel result triggers
' follow-up refreshes of the open planning windows, of the messages or of the item list held in
' the context. Rental creation chains a progress window, a WPF editing dialog and service calls
' that create a master rental, its linked rentals and their deliveries.
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.ServiceStd.Wcf.BusinessImpl
Imports galrarix.soltetia.ServiceStd.Wcf.Ctx
Imports System.Drawing
Imports galrarix.soltetia.Printing.InfoPublipostageExcel
Imports System.Security.Principal
Imports galrarix.soltetia.UiLib

Imports galrarix.soltetia.ServiceStd.Manager

Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.UiLibForm

Partial Public Class MDIPrincipal
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Opens the turnover screen as a separate window, not as an MDI child, and fills it with the
    ''' current month without the chart.
    ''' </summary>
    Public Sub GereChiffreAffaireFromMDI()
        Dim CtrlChiffreAffaire1 As New CtrlChiffreAffaire
        ' The context must be in place before PerformLoad, which loads the control's data with it.
        CtrlChiffreAffaire1.AppContext = Me.m_AppContext
        CtrlChiffreAffaire1.PerformLoad()
        Dim frm As New FrmContainerWpf(CtrlChiffreAffaire1, True)
        frm.MinimumSize = New System.Drawing.Size(1100, 600)
        frm.Show()
        ' The range runs from the first day of the current month at midnight to one second before
        ' the first day of the next month. For a 30-day month that is day 1 at 00:00:00 through
        ' day 30 at 23:59:59. The figures are requested only after the window is already shown.
        CtrlChiffreAffaire1.ShowChiffreAffaireSansGraphique(New Date(Date.Now.Year, Date.Now.Month, 1), New Date(Date.Now.Year, Date.Now.Month, 1).AddMonths(1).AddSeconds(-1), Nothing)
    End Sub

    ''' <summary>
    ''' Only forwards to AfficheTableauDeBord, so the menu and any other caller share one path.
    ''' </summary>
    Private Sub TableauDeBordToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TableauDeBordToolStripMenuItem.Click
        AfficheTableauDeBord()
    End Sub

    Private Sub CascadeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CascadeToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub TileVerticalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TileVerticalToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TileHorizontalToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub ArrangeIconsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ArrangeIconsToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    ''' <summary>
    ''' The View menu items are CheckOnClick: their checked state shows or hides the tool bar and
    ''' the status bar.
    ''' </summary>
    Private Sub ToolBarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBarToolStripMenuItem.Click
        Me.ToolStripPrincipal.Visible = Me.ToolBarToolStripMenuItem.Checked
    End Sub

    Private Sub StatusBarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusBarToolStripMenuItem.Click
        Me.StatusStrip.Visible = Me.StatusBarToolStripMenuItem.Checked
    End Sub

    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseAllToolStripMenuItem.Click
        ' Close all child forms of the parent.
        For Each ChildForm As Form In Me.MdiChildren
            ' MdiChildren hands back an array of the children, so closing them one by one does not
            ' disturb the loop. A child that cancels its own closing stays open.
            ChildForm.Close()
        Next
    End Sub

    Private Sub AccessoireToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AccessoireToolStripMenuItem.Click
        GereAccessoiresDepuisMDI()
    End Sub

    ''' <summary>
    ''' Shows the accessories list in a separate, non-modal window after the CanShowItem check. Any
    ''' exception is shown in full with ex.ToString, stack trace included.
    ''' </summary>
    Public Sub GereAccessoiresDepuisMDI()
        Try
            If Me.m_userDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanShowItem, Me.m_AppContext) Then
                Dim UserCtrlAccessoires1 As New CtrlAccessoires
                UserCtrlAccessoires1.Dock = DockStyle.Fill
                UserCtrlAccessoires1.AppContext = Me.m_AppContext
                UserCtrlAccessoires1.ShowAccessoires()
                Dim frm1 As New FrmContainer(UserCtrlAccessoires1)
                frm1.Show()
            Else
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanShowItem))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub ConfigurationToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ConfigurationToolStripMenuItem.Click
        GereParametrageDepuisMDI()
    End Sub

    Private Sub ModifierNLicenceToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ModifierNLicenceToolStripMenuItem.Click
        GereInfoLicenceDepuisMDI()
    End Sub

    ''' <summary>
    ''' Lets a user with the CanParam right edit the database connection. The right is checked
    ''' outside the Try, so a failure inside IsAutoriser is not caught here.
    ''' </summary>
    Private Sub ConnexionBddToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConnexionBddToolStripMenuItem.Click
        If Me.m_userDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanParam, Me.m_AppContext) Then
            Try
                Dim statusNetwork = Me.m_svcInstaller.GetFonctionnementNetwork()
                Dim UserCtrlIdentifiantConnectBdd1 As New CtrlIdentifiantConnectBdd
                UserCtrlIdentifiantConnectBdd1.Dock = DockStyle.Fill
                ' In local-database mode the name box is forced to m_NomBddLocalParDefaut and
                ' locked. That default name is then the one written into the complete connection
                ' string below.
                If statusNetwork = InstallerNetworkEnum.bdd_local Then
                    UserCtrlIdentifiantConnectBdd1.txtBddName.Text = Me.m_NomBddLocalParDefaut
                    UserCtrlIdentifiantConnectBdd1.txtBddName.Enabled = False
                Else
                    UserCtrlIdentifiantConnectBdd1.txtBddName.Enabled = True
                End If

                Dim frm As New FrmContainer(UserCtrlIdentifiantConnectBdd1)

                Dim Result As System.Windows.Forms.DialogResult
                ' The dialog is modal, so nothing is saved until the user closes it, and only an
                ' OK result saves.
                Result = frm.ShowDialog

                If Result = Windows.Forms.DialogResult.OK Then

                    ' Both stored strings are rewritten: the light one as typed, and the complete
                    ' one built from that same light string plus the database name from the text
                    ' box.
                    Me.m_svcInstaller.UpdateConnectionStringLight(UserCtrlIdentifiantConnectBdd1.ConnectionStringLight)
                    Me.m_svcInstaller.UpdateConnectionStringComplete(UserCtrlIdentifiantConnectBdd1.ConnectionStringLight, UserCtrlIdentifiantConnectBdd1.txtBddName.Text)



                    ' Nothing here reconnects the running session; the new strings are only stored
                    ' through m_svcInstaller.
                    MessageBox.Show("Les changements prendront effet au prochain démarrge du logiciel")
                End If


            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else
            MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanParam))
        End If
    End Sub

    ''' <summary>
    ''' Creates a new rental from the toolbar's New button. It builds the editing control behind a
    ''' progress window, shows it as a modal WPF dialog, then saves the master rental and each
    ''' linked rental with its delivery and popup information. The open plannings are refreshed at
    ''' the end.
    ''' </summary>
    Private Sub AddLocationFromMDI(sender As Object, e As EventArgs) Handles NewToolStripButton.Click
        Dim _evtHelper As New EvenementHelperUI
        _evtHelper.AppContext = Me.m_AppContext
        Dim CtrlProgressBarSimple1 = New CtrlProgressBarSimple
        CtrlProgressBarSimple1.ProgressBar1.Value = 0
        ' The bar's maximum is 10, and the loading steps below set it to 4, 7 and then 10 as they
        ' complete.
        CtrlProgressBarSimple1.ProgressBar1.Maximum = 10
        CtrlProgressBarSimple1.TitreProgressBar = "Recherche des informations, merci de patienter..."
        CtrlProgressBarSimple1.Label1.Text = ""
        CtrlProgressBarSimple1.Label1.Visible = False
        CtrlProgressBarSimple1.AfficheUniquementBoutonFermer = True

        ' The progress window is non-modal, so loading continues below while it is visible. It is
        ' closed before the rental dialog opens.
        Dim _frmSimpleProgressBar = New FrmContainer(CtrlProgressBarSimple1) With {.StartPosition = FormStartPosition.CenterScreen, .FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog}
        _frmSimpleProgressBar.Show()

        Dim CtrlLocationWPf1 As New galrarix.soltetia.UiLib.CtrlLocationWpf
        Try
            ' The bar is reached through the container's InnerControl and cast back to
            ' CtrlProgressBarSimple, which is the control passed to its constructor.
            DirectCast(_frmSimpleProgressBar.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4
            CtrlLocationWPf1.TitreForm = "Création location"
            CtrlLocationWPf1.AppContext = Me.AppContext
            ' The control starts from a blank Location; the master rental it later exposes is read
            ' only after the dialog.
            CtrlLocationWPf1.CurrentLocation = New Location()
            DirectCast(_frmSimpleProgressBar.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 7
            CtrlLocationWPf1.IdChantierDeImagePlanning = 1
            CtrlLocationWPf1.PerformLoad()
            DirectCast(_frmSimpleProgressBar.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
        Finally
            ' The Finally closes the progress window even when loading throws. The exception then
            ' leaves this method, because there is no Catch, and no dialog opens.
            _frmSimpleProgressBar.Close()
        End Try
        Dim frm As New galrarix.soltetia.UiLib.WpfContainer(CtrlLocationWPf1)
        Dim Resultat As Boolean
        ' Only a result equal to True marks the rental for saving. Any other result leaves
        ' Resultat at its default of False.
        If frm.ShowDialog = True Then
            Resultat = True
            frm.Close()
        End If

        If Resultat = True Then
            ' UpdateLocation runs before the control's CurrentMasterLocation and CurrentLocation
            ' are read and sent to CreateMasterLocation.
            CtrlLocationWPf1.UpdateLocation()
            Dim _evtHelperSvc As New EvenementHelper
            _evtHelperSvc.AppContext = Me.AppContext
            ' Two helpers take part: _evtHelperSvc creates the records, while the UI-side
            ' _evtHelper creates or updates the deliveries.
            Dim res As MasterLocation = _evtHelperSvc.CreateMasterLocation(CtrlLocationWPf1.CurrentMasterLocation, CtrlLocationWPf1.CurrentLocation, Me.m_AppContext)
            ' When the service returns Nothing or a master with no linked rental, nothing more is
            ' saved, but the planning is still refreshed at the end.
            If res IsNot Nothing AndAlso res.ListeLocationLiee.Count > 0 Then
                Dim _currentLoc As Location
                If res.ListeLocationLiee.Count = 1 Then
                    'si c'est une master avec qu'une locations liée
                    For Each lLocaLiee As Location In res.ListeLocationLiee
                        ' Every linked rental is saved with the same caution, tariffs, deposit and
                        ' down payments taken from the editing control.
                        _currentLoc = _evtHelperSvc.AddLocation(lLocaLiee, CtrlLocationWPf1.CurrentCaution, CtrlLocationWPf1.CurrentTarification, CtrlLocationWPf1.CurrentTarification2018, CtrlLocationWPf1.CurrentArrhes, CtrlLocationWPf1.CurrentDepotGarantie, CtrlLocationWPf1.CurrentAcompte)
                        _evtHelper.AddOrUpdateLivraisonFromLocation(CtrlLocationWPf1._IdLivraisonBeforUpdate, lLocaLiee)
                        _evtHelperSvc.CreateOrUpdatePopupInfoEvt(_currentLoc)
                    Next


                Else
                    'si c'est une master avec  plusieurs locations liée
                    Dim index = 0
                    Dim livPrinc As Livraison = Nothing
                    For Each lLocaLiee As Location In res.ListeLocationLiee
                        index += 1
                        _currentLoc = _evtHelperSvc.AddLocation(lLocaLiee, CtrlLocationWPf1.CurrentCaution, CtrlLocationWPf1.CurrentTarification, CtrlLocationWPf1.CurrentTarification2018, CtrlLocationWPf1.CurrentArrhes, CtrlLocationWPf1.CurrentDepotGarantie, CtrlLocationWPf1.CurrentAcompte)
                        If index = 1 Then
                            _evtHelper.AddOrUpdateLivraisonFromLocation(CtrlLocationWPf1._IdLivraisonBeforUpdate, lLocaLiee)
                            livPrinc = _evtHelperSvc.GetLivraisonDeLaLoc(lLocaLiee)
                            _evtHelperSvc.CreateOrUpdatePopupInfoEvt(_currentLoc)
                        Else
                            'on clone la livraison de la locationn de réference pour toutes les autres créations
                            If livPrinc IsNot Nothing AndAlso livPrinc.IdEvenement > 0 Then
                                _evtHelperSvc.CloneLaLivraison(livPrinc, _currentLoc)
                                _evtHelperSvc.CreateOrUpdatePopupInfoEvt(_currentLoc)
                            End If
                        End If
                    Next
                End If

            End If

        End If


        ' Runs on every path, including when the dialog was not confirmed.
        DeclencheRafraichissementPlanningDepuisMDI()


    End Sub

    Private Sub ToolStripButtonRefresh_Click(sender As Object, e As EventArgs) Handles ToolStripButtonRefresh.Click
        DeclencheRafraichissementPlanningDepuisMDI()
    End Sub

    ''' <summary>
    ''' Clicks the left mouse button where the cursor stands, so that the control holding the
    ''' focus lets it go.
    ''' </summary>
    Public Sub SimuleMouseClickForLibererFocus()
        ' A press must be followed by a release, or the button stays held down for the system.
        ' With zero offsets the pointer does not move, so the click lands where the cursor already
        ' is.
        mouse_event(MOUSEEVENTF_LEFTDOWN, 0, 0, 0, 0)
        mouse_event(MOUSEEVENTF_LEFTUP, 0, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Opens the colour set of the planning; on OK it is saved and the open plannings redrawn.
    ''' </summary>
    Public Sub OpenFormParamJeuCouleur()
        Try
            If m_userDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanParam, Me.m_AppContext) Then
                Dim ctrl As New CtrJeuCouleurs
                ' The control is loaded before it receives the context's colour set, and
                ' ShowJeuCouleur displays it afterwards.
                ctrl.PerformLoad()
                ctrl.CurrentJeuCouleur = Me.m_AppContext.JeuCouleur
                ctrl.ShowJeuCouleur()
                Dim frm As New FrmContainer(ctrl)
                If frm.ShowDialog() = DialogResult.OK Then
                    ' The set is saved first and only then placed in the context. If saving
                    ' throws, the context keeps the old colours and no refresh happens; the error
                    ' message is shown instead.
                    ServiceFactory.CreateServiceJeuCouleur().UpdateJeuCouleur(ctrl.CurrentJeuCouleur)
                    Me.m_AppContext.JeuCouleur = ctrl.CurrentJeuCouleur
                    ' The refresh comes last so that the redrawn plannings read the new colours
                    ' from the context.
                    DeclencheRafraichissementPlanningDepuisMDI()
                End If
            Else
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanParam))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Public Sub DeclencheRafraichissementPlanningDepuisMDI()
        ' RafraichitPlanningsOuverts is entered only when at least one MDI child is open. Children
        ' of any other type are passed over inside it.
        If Me.MdiChildren IsNot Nothing AndAlso Me.MdiChildren.Count > 0 Then
            RafraichitPlanningsOuverts()
        End If
    End Sub

    ''' <summary>
    ''' The planning window hosts WPF, a type Mono can't load: the lines that name it stand in
    ''' methods of their own, run only where such a window can be open.
    ''' </summary>
    Private Sub RafraichitPlanningsOuverts()
        For Each frmchild As Form In Me.MdiChildren
            If frmchild IsNot Nothing Then
                If TypeOf frmchild Is FrmContainerPrincipal2 Then
                    CType(frmchild, FrmContainerPrincipal2).DeclencheRafraichissementPlanningDepuisMDI()
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Starts an events list at the selection of the open planning window (the last one when
    ''' several are open); without one, the list keeps its own default.
    ''' </summary>
    Private Sub AppliqueDebutPeriodePlanning(userCtrl1 As CtrlEvenementsGrid)
        If Me.MdiChildren.Count = 0 Then Exit Sub
        AppliqueDebutPeriodePlanningOuverte(userCtrl1)
    End Sub

    Private Sub AppliqueDebutPeriodePlanningOuverte(userCtrl1 As CtrlEvenementsGrid)
        For Each frmchild As Form In Me.MdiChildren
            If frmchild IsNot Nothing Then
                If TypeOf frmchild Is FrmContainerPrincipal2 Then
                    ' Each matching child overwrites the value, and children of any other type
                    ' leave it unchanged.
                    userCtrl1.DebutPeriodePlanning = CType(frmchild, FrmContainerPrincipal2).MSCAlendarSelectionStart
                End If
            End If
        Next
    End Sub

    Private Sub PrintToolStripButton_Click(sender As Object, e As EventArgs) Handles PrintToolStripButton.Click
        GereImpressionFromMDI()
    End Sub

    ''' <summary>
    ''' Opens the print manager as a modal 650 by 400 window centred on its parent. It has no error
    ''' handling of its own, so exceptions reach its caller.
    ''' </summary>
    Public Sub GereImpressionFromMDI()
        Dim ctrlEditManagerWpf0 As New CtrlEditManagerWpf
        ctrlEditManagerWpf0.AppContext = Me.m_AppContext
        ctrlEditManagerWpf0.PerformLoad()


        Dim frm As FrmContainerWpf = New FrmContainerWpf(ctrlEditManagerWpf0, False) With {.StartPosition = FormStartPosition.CenterParent, .Width = 650, .Height = 400}
        frm.ShowDialog()

    End Sub

    Private Sub PrintingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintingToolStripMenuItem.Click
        Try
            ' The menu path wraps the call in a Try and shows ex.Message, while the toolbar button
            ' at PrintToolStripButton_Click calls it bare.
            GereImpressionFromMDI()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub PrintPreviewToolStripButton_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Opens the management window as a true MDI child of this form, with no rights check, after
    ''' giving it the context and loading it.
    ''' </summary>
    Private Sub ToolStripButtonMarketing_Click(sender As Object, e As EventArgs) Handles ToolStripButtonMarketing.Click
        Try
            Dim frm As New FrmContainerManagement
            frm.MdiParent = Me
            frm.AppContext = Me.AppContext
            frm.PerformLoad()
            frm.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub ToolStripButtonChantier_Click(sender As Object, e As EventArgs) Handles ToolStripButtonChantier.Click
        GereChantierDepuisMDI()
    End Sub

    ''' <summary>
    ''' Opens the construction-site list modally after the CanShowChantier check, first with an
    ''' empty search text.
    ''' </summary>
    Public Sub GereChantierDepuisMDI()
        Try
            If Me.m_userDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanShowChantier, Me.m_AppContext) Then

                Dim userCtrl1 As New CtrlChantiers
                userCtrl1.AppContext = Me.AppContext
                userCtrl1.Dock = DockStyle.Fill
                userCtrl1.Performload()
                userCtrl1.ShowChantiers("")
                Dim frm1 As New FrmContainer(userCtrl1)

                Dim result = frm1.ShowDialog()
                ' Closing a modal form with its close box gives Cancel, so that is the usual way
                ' back here. Any other result skips the planning refresh.
                If result = Windows.Forms.DialogResult.Cancel Then
                    DeclencheRafraichissementPlanningDepuisMDI()
                End If
            Else
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanShowChantier))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub ToolStripButtonLocation_Click(sender As Object, e As EventArgs) Handles ToolStripButtonLocation.Click
        GereLocationDepuisMDI()
    End Sub

    ''' <summary>
    ''' Opens the rentals grid modally after the CanShowEvt check. The grid starts at the planning's
    ''' selected date when a planning window is open.
    ''' </summary>
    Public Sub GereLocationDepuisMDI()
        Try
            If Me.m_userDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanShowEvt, Me.m_AppContext) Then
                Dim userCtrl1 As New CtrlEvenementsGrid
                ' The period start is applied before the context and PerformLoad, so it is already
                ' set when the grid loads.
                AppliqueDebutPeriodePlanning(userCtrl1)
                userCtrl1.AppContext = Me.AppContext
                userCtrl1.IdEvenementType = EvenementTypeEnum.Location
                userCtrl1.TitreFormulaire = "Gestion des locations ..."
                userCtrl1.Dock = DockStyle.Fill
                userCtrl1.PerformLoad()
                userCtrl1.ShowEvenementsByType(EvenementTypeEnum.Location)
                Dim frm1 As New FrmContainer(userCtrl1)

                Dim result = frm1.ShowDialog()
                ' A modal form is not disposed when it closes, so it is disposed here once its
                ' result has been read.
                frm1.Dispose()
                If result = Windows.Forms.DialogResult.Cancel Then
                    ' On Cancel, both the plannings and the messages are refreshed.
                    DeclencheRafraichissementPlanningDepuisMDI()
                    DeclencheRaffraichissementMessageFromMDI()
                End If
            Else
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanShowEvt))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub ToolStripButtonLivraison_Click(sender As Object, e As EventArgs) Handles ToolStripButtonLivraison.Click
        GereLivraisonDepuisMDI()
    End Sub

    ''' <summary>
    ''' Follows the same steps as GereLocationDepuisMDI, for deliveries instead of rentals.
    ''' </summary>
    Public Sub GereLivraisonDepuisMDI()
        Try
            If Me.m_userDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanShowEvt, Me.m_AppContext) Then

                Dim userCtrl1 As New CtrlEvenementsGrid
                AppliqueDebutPeriodePlanning(userCtrl1)
                userCtrl1.AppContext = Me.AppContext
                userCtrl1.IdEvenementType = EvenementTypeEnum.Livraison
                userCtrl1.TitreFormulaire = "Gestion des livraisons ..."
                userCtrl1.Dock = DockStyle.Fill
                userCtrl1.PerformLoad()
                userCtrl1.ShowEvenementsByType(EvenementTypeEnum.Livraison)
                Dim frm1 As New FrmContainer(userCtrl1)

                Dim result = frm1.ShowDialog()
                frm1.Dispose()
                If result = Windows.Forms.DialogResult.Cancel Then
                    ' Unlike the rentals grid, only the messages are refreshed here, not the
                    ' plannings.
                    DeclencheRaffraichissementMessageFromMDI()
                End If
            Else
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanShowEvt))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the alarms grid with no rights check. It repeats the period lookup inline instead of
    ''' using AppliqueDebutPeriodePlanning.
    ''' </summary>
    Private Sub ToolStripButtonAlarme_Click(sender As Object, e As EventArgs)
        Try

            Dim userCtrl1 As New CtrlEvenementsGrid
            For Each frmchild As Form In Me.MdiChildren
                If frmchild IsNot Nothing Then
                    If TypeOf frmchild Is FrmContainerPrincipal2 Then
                        userCtrl1.DebutPeriodePlanning = CType(frmchild, FrmContainerPrincipal2).MSCAlendarSelectionStart
                    End If
                End If
            Next
            userCtrl1.AppContext = Me.AppContext
            userCtrl1.IdEvenementType = EvenementTypeEnum.Alarme
            userCtrl1.TitreFormulaire = "Gestion des alarmes ..."
            userCtrl1.Dock = DockStyle.Fill
            userCtrl1.PerformLoad()
            userCtrl1.ShowEvenementsByType(EvenementTypeEnum.Alarme)
            Dim frm1 As New FrmContainer(userCtrl1)

            Dim result = frm1.ShowDialog()
            frm1.Dispose()
            If result = Windows.Forms.DialogResult.Cancel Then
                For Each frmchild As Form In Me.MdiChildren
                    If frmchild IsNot Nothing Then
                        If TypeOf frmchild Is FrmContainerPrincipal2 Then

                            ' Here each open planning window refreshes its own messages, rather
                            ' than going through this form's
                            ' DeclencheRaffraichissementMessageFromMDI.
                            CType(frmchild, FrmContainerPrincipal2).DeclencheRaffraichissementMessageFromMDI()
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub ToolStripButtonBienImmo_Click(sender As Object, e As EventArgs) Handles ToolStripButtonBienImmo.Click
        GereBienImmoDepuisMDI()
    End Sub

    ''' <summary>
    ''' Opens the item grid locked to real-estate items after the CanShowItem check. On Cancel it
    ''' refreshes the plannings and reloads the item list held in the context.
    ''' </summary>
    Public Sub GereBienImmoDepuisMDI()
        Try
            If Me.m_userDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanShowItem, Me.m_AppContext) Then
                Dim userCtrl1 As New CtrlItemsGrid
                userCtrl1.AppContext = Me.AppContext
                ' Unlike the events grids, this grid is loaded before its group is set. The group
                ' and title are assigned afterwards, and ShowItemsByGroupItem then fills it.
                userCtrl1.PerformLoad()
                userCtrl1.IdGroupeItem = ItemGroupTypeEnum.BienImmobilier
                userCtrl1.TitreFormulaire = "Gestion des biens immobiliers..."
                userCtrl1.Dock = DockStyle.Fill
                ' Hiding the group label and combo keeps the grid on the single group chosen here.
                userCtrl1.LblTypeGouptem.Visible = False
                userCtrl1.CboItemGroupType1.Visible = False
                userCtrl1.ShowItemsByGroupItem(ItemGroupTypeEnum.BienImmobilier)
                Dim frm1 As New FrmContainer(userCtrl1)

                Dim result = frm1.ShowDialog()
                If result = Windows.Forms.DialogResult.Cancel Then
                    DeclencheRafraichissementPlanningDepuisMDI()
                    ' Reloading the context's item list lets other screens that read it from the
                    ' context see items added or changed in the grid.
                    Me.m_helperAppContext.RefreshOrLoadListAllItem(Me.m_AppContext)
                End If
            Else
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanShowItem))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub ToolStripButtonItemGeneric_Click(sender As Object, e As EventArgs)
        GereItemGenericDepuisMDI()
    End Sub

    ''' <summary>
    ''' Follows the same steps as GereBienImmoDepuisMDI for the generic item group, with a
    ''' configurable title.
    ''' </summary>
    Public Sub GereItemGenericDepuisMDI()
        Try
            If Me.m_userDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanShowItem, Me.m_AppContext) Then
                Dim userCtrl1 As New CtrlItemsGrid
                userCtrl1.AppContext = Me.AppContext
                userCtrl1.PerformLoad()
                userCtrl1.Dock = DockStyle.Fill


                userCtrl1.IdGroupeItem = ItemGroupTypeEnum.Generic
                ' The configured name is used only when idKey is positive and the name is not
                ' empty. For example, a name of X gives the title "Gestion X ...". If
                ' GenericItemLibelleParam were Nothing, the resulting exception would be caught
                ' below and shown in full.
                If Me.AppContext.GenericItemLibelleParam.idKey > 0 AndAlso Me.AppContext.GenericItemLibelleParam.NomGenericItem <> "" Then
                    userCtrl1.TitreFormulaire = "Gestion " & Me.AppContext.GenericItemLibelleParam.NomGenericItem & " ..."
                Else
                    userCtrl1.TitreFormulaire = "Gestion Module Générique..."
                End If

                userCtrl1.LblTypeGouptem.Visible = False
                userCtrl1.CboItemGroupType1.Visible = False
                userCtrl1.ShowItemsByGroupItem(ItemGroupTypeEnum.Generic)
                Dim frm1 As New FrmContainer(userCtrl1)

                Dim result = frm1.ShowDialog()
                If result = Windows.Forms.DialogResult.Cancel Then
                    DeclencheRafraichissementPlanningDepuisMDI()
                    Me.m_helperAppContext.RefreshOrLoadListAllItem(Me.m_AppContext)
                End If
            Else
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanShowItem))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub ToolStripButtonMatTP_Click(sender As Object, e As EventArgs)
        GereMaterielTPDepuisMDI()
    End Sub

    ''' <summary>
    ''' Follows the same steps as GereBienImmoDepuisMDI for the equipment and vehicle group.
    ''' </summary>
    Public Sub GereMaterielTPDepuisMDI()
        Try
            If Me.m_userDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanShowItem, Me.m_AppContext) Then
                Dim userCtrl1 As New CtrlItemsGrid
                userCtrl1.AppContext = Me.AppContext
                userCtrl1.PerformLoad()
                userCtrl1.IdGroupeItem = ItemGroupTypeEnum.MaterielTP
                userCtrl1.TitreFormulaire = "Gestion Matériels / Véhicules ..."
                userCtrl1.Dock = DockStyle.Fill
                userCtrl1.LblTypeGouptem.Visible = False
                userCtrl1.CboItemGroupType1.Visible = False
                userCtrl1.ShowItemsByGroupItem(ItemGroupTypeEnum.MaterielTP)
                Dim frm1 As New FrmContainer(userCtrl1)

                Dim result = frm1.ShowDialog()
                If result = Windows.Forms.DialogResult.Cancel Then
                    DeclencheRafraichissementPlanningDepuisMDI()
                    Me.m_helperAppContext.RefreshOrLoadListAllItem(Me.m_AppContext)
                End If
            Else
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanShowItem))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub ToolStripButtonItem2018_Click(sender As Object, e As EventArgs) Handles ToolStripButtonItem2018.Click
        GereItem2018DepuisMDI()
    End Sub

    ''' <summary>
    ''' Follows the same steps as GereBienImmoDepuisMDI for the rentable-element group.
    ''' </summary>
    Public Sub GereItem2018DepuisMDI()
        Try
            If Me.m_userDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanShowItem, Me.m_AppContext) Then
                Dim userCtrl1 As New CtrlItemsGrid
                userCtrl1.AppContext = Me.AppContext
                userCtrl1.PerformLoad()
                userCtrl1.IdGroupeItem = ItemGroupTypeEnum.Item2018
                userCtrl1.TitreFormulaire = "Gestion des éléments louables ..."
                userCtrl1.Dock = DockStyle.Fill
                userCtrl1.LblTypeGouptem.Visible = False
                userCtrl1.CboItemGroupType1.Visible = False
                userCtrl1.ShowItemsByGroupItem(ItemGroupTypeEnum.Item2018)
                Dim frm1 As New FrmContainer(userCtrl1)

                Dim result = frm1.ShowDialog()
                If result = Windows.Forms.DialogResult.Cancel Then
                    DeclencheRafraichissementPlanningDepuisMDI()
                    Me.m_helperAppContext.RefreshOrLoadListAllItem(Me.m_AppContext)
                End If
            Else
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanShowItem))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub ToolStripButtonCaution_Click(sender As Object, e As EventArgs)
        Try
            ' This screen is guarded by the CanFactCaution right rather than CanShowItem.
            If Me.m_userDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanFactCaution, Me.m_AppContext) Then
                Dim userCtrl1 As New CtrlCautions
                userCtrl1.TitreFormulaire = "Gestion des cautions ..."
                userCtrl1.Dock = DockStyle.Fill
                userCtrl1.ShowCautions()
                Dim frm1 As New FrmContainer(userCtrl1)
                ' The window opens non-modally, so the method returns at once and no refresh
                ' follows it.
                frm1.Show()
            Else
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanFactCaution))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub ToolStripButtonClient_Click(sender As Object, e As EventArgs) Handles ToolStripButtonClient.Click
        GereClientsDepuisMDI()
    End Sub

End Class
