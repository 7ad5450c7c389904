' Shows, in a grid, every rental that belongs to the same master contract as a rental picked in
' the planning, and lets the user edit, reopen or print them. ShowLocationsLiees loads the picked
' rental through the location service and asks EvenementHelper to gather its linked rentals into a
' MasterLocation. It turns each one into a LigneGrilleLocLiee row, binds the list to the grid and
' highlights the starting row. Grid events then resolve a row back to a Location by its id: inline
' edits of label or dates are checked and saved, a header double-click opens the full rental
' editor, and a right-click prepares the contract-printing menu. Each successful save raises
' DeclencheRafraichissementPlanningDepuisMDI, and AppContext must be set before performLoad or any
' edit because rights checks, helpers and the pro lookup all read it.
Imports galrarix.soltetia.UiLibForm
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.CoreStd
Imports System.ComponentModel
Imports System.Text

Public Class CtrlGridLocationLiee
    Implements IContainable


    ''' <summary>
    ''' Raised only through DeclencheRafraichissementPlanning, after an inline edit or a full editor
    ''' save has been persisted, so a subscriber can redraw the planning.
    ''' </summary>
    Public Event DeclencheRafraichissementPlanningDepuisMDI As EventHandler

    ''' <summary>
    ''' These two helpers get their AppContext from the AppContext setter, so they always carry the
    ''' context last assigned to the control.
    ''' </summary>
    Protected m_helperEvtUI As EvenementHelperUI = New EvenementHelperUI()
    Protected m_helperEvt As EvenementHelper = New EvenementHelper()
    ''' <summary>
    ''' The service fields stay Nothing until InitialiseInterface runs from the constructor; every
    ''' grid handler and loader below relies on them being set.
    ''' </summary>
    Private svcMasterLocation As IServiceMasterLocation
    Private svcEvenement As IServiceEvenement
    Private svcLocation As IserviceLocation
    Private svcLivraison As IserviceLivraison
    Private svcLienItemAccessoireEvt As IServiceLienItemAccessoireEvent
    Private svcItem As IServiceItem
    Private svcAccessoire As IServiceAccessoire

    ''' <summary>
    ''' A separate helper that the AppContext setter does not update; here it only rebuilds the
    ''' master contract in ShowLocationsLiees.
    ''' </summary>
    Private m_EvtHelper As EvenementHelper = New EvenementHelper()
    Protected m_UserDroitHelper As UtilisateurDroitHelper = New UtilisateurDroitHelper()
    Private svcInstaller As IServiceInstaller
    ''' <summary>
    ''' Filled by AppliqueRestrictionPro when performLoad runs.
    ''' </summary>
    Private m_AutorisationPro As Boolean = False

    ''' <summary>
    ''' The rental the grid was opened for, reloaded by ShowLocationsLiees on each call.
    ''' </summary>
    Private m_LocationSelectedInPlanning As Location
    ''' <summary>
    ''' The rental last resolved from a grid row by a right-click, a double-click or a cell edit;
    ''' the contract menu prints this one, so it reflects whichever row the user touched last.
    ''' </summary>
    Private m_LocationSelectedInGrille As Location
    ''' <summary>
    ''' Rebuilt by ShowLocationsLiees; its ListeLocationLiee supplies the grid rows.
    ''' </summary>
    Private m_CurrentMasterLocation As MasterLocation
    Public Property LocationSelectedInPlanning As Location
        Get
            Return m_LocationSelectedInPlanning
        End Get
        Set(ByVal value As Location)
            m_LocationSelectedInPlanning = value
        End Set
    End Property

    Public Property LocationSelectedInGrille As Location
        Get
            Return m_LocationSelectedInGrille
        End Get
        Set(ByVal value As Location)
            m_LocationSelectedInGrille = value
        End Set
    End Property


    Public Property CurrentMasterLocation As MasterLocation
        Get
            Return m_CurrentMasterLocation
        End Get
        Set(ByVal value As MasterLocation)
            m_CurrentMasterLocation = value
        End Set
    End Property

    ''' <summary>
    ''' Created on the first ShowLocationsLiees call and then cleared and refilled, so later loads
    ''' reuse the same list instance as the grid's DataSource.
    ''' </summary>
    Private m_lstLigneLocLiee As BindingList(Of LigneGrilleLocLiee)
    Public Property lstLigneLocLiee As BindingList(Of LigneGrilleLocLiee)
        Get
            Return m_lstLigneLocLiee
        End Get
        Set(value As BindingList(Of LigneGrilleLocLiee))
            m_lstLigneLocLiee = value
        End Set
    End Property

    Private m_AppContext As ParametrageGeneral
    ''' <summary>
    ''' Assigning a new context also pushes it into both helper fields, while helpers created inside
    ''' methods copy AppContext at the moment they are built.
    ''' </summary>
    Public Property AppContext() As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal value As ParametrageGeneral)
            m_AppContext = value
            m_helperEvt.AppContext = m_AppContext
            m_helperEvtUI.AppContext = m_AppContext
        End Set
    End Property

    Public Function PerformOK() As Boolean Implements IContainable.PerformOK

    End Function

    ''' <summary>
    ''' Closing is never refused by this control.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    ''' <summary>
    ''' A new settings object is built on every read: close button shown, no accept button, and a
    ''' taskbar entry.
    ''' </summary>
    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            Return New ContainableProperties With {.AffichageBoutonFermer = True, .Title = "Locations liées...", .NoAcceptBouton = True, .ShowInTaskBar = True}
        End Get
    End Property


    Private myEvents As ContainableEvents = New ContainableEvents()

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    ''' <summary>
    ''' Each service comes from ServiceFactory once, before any event handler can use it.
    ''' </summary>
    Private Sub InitialiseInterface()

        svcMasterLocation = ServiceFactory.CreateServiceMasterLocation()
        svcLocation = ServiceFactory.CreateServiceLocation()
        svcLivraison = ServiceFactory.CreateServiceLivraison()
        svcEvenement = ServiceFactory.CreateServiceEvenement()
        svcItem = ServiceFactory.CreateServiceItem()
        svcAccessoire = ServiceFactory.CreateServiceAccessoire
        svcLienItemAccessoireEvt = ServiceFactory.CreateServiceLienItemAccessoireEvent()
        svcInstaller = ServiceFactory.CreateServiceInstaller()

    End Sub

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        InitialiseInterface()
        ' With auto-generation off, the grid shows only the seven columns built by CreateColumns,
        ' not one column per property of the bound rows.
        DataGridView1.AutoGenerateColumns = False
        DataGridView1.EnableHeadersVisualStyles = False
        ' Rows alternate between two fill colours; SelectRowForLocationSelected later overrides
        ' the colour of one row.
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        CreateColumns()
    End Sub

    ''' <summary>
    ''' Must run after AppContext is assigned, since the pro lookup reads the current user from it.
    ''' </summary>
    Public Sub performLoad()
        AppliqueRestrictionPro()
    End Sub

    Private Sub AppliqueRestrictionPro()
        m_AutorisationPro = svcInstaller.GetAutaurisationPro(m_AppContext.CurrentUserRegister)
    End Sub


    ''' <summary>
    ''' Kept as fields so the cell handlers can compare e.ColumnIndex with each column's Index.
    ''' </summary>
    Dim colIdMasterLoc As DataGridViewTextBoxColumn
    Dim colIdEvt As DataGridViewTextBoxColumn
    Dim colLibelle As DataGridViewTextBoxColumn
    Dim colLibelleItem As DataGridViewTextBoxColumn
    Dim colLibelleAccessoire As DataGridViewTextBoxColumn
    Dim colDateDebutEvt As DataGridViewTextBoxColumn
    Dim colDateFinEvt As DataGridViewTextBoxColumn

    ''' <summary>
    ''' Builds a text column bound by DataPropertyName to a LigneGrilleLocLiee property, sized to
    ''' its content and centred.
    ''' </summary>
    Public Function CreateColumn(name As String, headerText As String, boundProperty As String) As DataGridViewTextBoxColumn
        Dim tmpColumn As New DataGridViewTextBoxColumn()
        tmpColumn.Name = name
        tmpColumn.DataPropertyName = boundProperty
        tmpColumn.HeaderText = headerText
        tmpColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        tmpColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' The column name decides editability: the two id columns and the two joined lists are
        ' read-only, which leaves label, start date and end date as the only editable cells,
        ' exactly the three that CellEndEdit handles.
        If name = "colIdMasterLoc" OrElse name = "colIdEvt" OrElse name = "colLibelleItem" OrElse name = "colLibelleAccessoire" Then
            tmpColumn.ReadOnly = True
        End If
        Return tmpColumn
    End Function

    ''' <summary>
    ''' Display order comes from AddRange, not from creation order: rental number, contract number,
    ''' start date, end date, label, items, accessories.
    ''' </summary>
    Public Sub CreateColumns()

        colIdMasterLoc = CreateColumn("colIdMasterLoc", "N° Contrat", "IdMasterLoc")
        colIdEvt = CreateColumn("colIdEvt", "N° location", "IdLoc")
        colLibelle = CreateColumn("colLibelle", "Libellé", "Libelle")
        colDateDebutEvt = CreateColumn("colDateDebutEvt", "Date début", "DateDebutLoc")
        colDateFinEvt = CreateColumn("colDateFinEvt", "Date fin", "DateFinLoc")
        colLibelleItem = CreateColumn("colLibelleItem", "Eléments loués", "strListItemLouer")
        colLibelleAccessoire = CreateColumn("colLibelleAccessoire", "Accessoires", "strListAccessoireLouer")
        ' The label column takes the remaining width, while the others fit their content.
        colLibelle.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        ' In this order the start-date column sits at index 2, which is the cell
        ' SelectRowForLocationSelected makes current.
        Me.DataGridView1.Columns.AddRange(New DataGridViewColumn() {colIdEvt, colIdMasterLoc, colDateDebutEvt, colDateFinEvt, colLibelle, colLibelleItem, colLibelleAccessoire})

    End Sub

    ''' <summary>
    ''' Prepares the context menu and remembers which rental it applies to.
    ''' </summary>
    Private Sub DataGridView1_RowHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.RowHeaderMouseClick
        Try
            ' Only a single right-click on a real row header counts; RowIndex -1 is the column
            ' header row.
            If e.RowIndex >= 0 AndAlso e.Button = Windows.Forms.MouseButtons.Right AndAlso e.Clicks = 1 Then
                Me.ContextMenuStrip1.Visible = True
                ' The menu is placed 10 pixels right of and below the cursor.
                Me.ContextMenuStrip1.Left = MousePosition.X + 10
                Me.ContextMenuStrip1.Top = MousePosition.Y + 10

                ' The rental is re-read from the service by id instead of being taken from the row
                ' copy, so the menu acts on stored data.
                If TypeOf DataGridView1.Rows(e.RowIndex).DataBoundItem Is LigneGrilleLocLiee Then
                    Dim ligne As LigneGrilleLocLiee = CType(DataGridView1.Rows(e.RowIndex).DataBoundItem, LigneGrilleLocLiee)
                    Dim locSelected As Location = svcLocation.GetLocationByIdEvt(ligne.IdLoc)
                    m_LocationSelectedInGrille = locSelected
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' A double-click on a row header reloads that rental and opens the full editor for it.
    ''' </summary>
    Private Sub DataGridView1_RowHeaderMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.RowHeaderMouseDoubleClick
        Try
            If e.RowIndex >= 0 AndAlso TypeOf DataGridView1.Rows(e.RowIndex).DataBoundItem Is LigneGrilleLocLiee Then
                Dim ligne As LigneGrilleLocLiee = CType(DataGridView1.Rows(e.RowIndex).DataBoundItem, LigneGrilleLocLiee)
                Dim tmpLocationSelected As Location = svcLocation.GetLocationByIdEvt(ligne.IdLoc)
                ' If the id no longer matches a stored rental, nothing happens and the previous
                ' grid selection is kept.
                If tmpLocationSelected IsNot Nothing Then
                    m_LocationSelectedInGrille = tmpLocationSelected

                    ModifierLocation(tmpLocationSelected)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Runs after the binding has already written the user's new value into the row object, so
    ''' ligne holds the edited value and the service copy still holds the stored one.
    ''' </summary>
    Private Sub DataGridView1_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        Try
            ' Without the CanUpdateEvt right, every finished edit only shows the rights message
            ' and nothing is saved.
            If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanUpdateEvt, m_AppContext) Then
                If (e.ColumnIndex = colLibelle.Index OrElse e.ColumnIndex = colDateDebutEvt.Index OrElse e.ColumnIndex = colDateFinEvt.Index) Then
                    If (TypeOf DataGridView1.Rows(e.RowIndex).DataBoundItem Is LigneGrilleLocLiee) Then
                        Dim ok As Boolean = True
                        Dim sb As StringBuilder = New StringBuilder()
                        ' The stored rental is fetched fresh and its label and dates are kept, so
                        ' a change can be detected and the row rolled back on rejection.
                        Dim ligne As LigneGrilleLocLiee = CType(DataGridView1.Rows(e.RowIndex).DataBoundItem, LigneGrilleLocLiee)
                        Dim locSelected As Location = svcLocation.GetLocationByIdEvt(ligne.IdLoc)
                        m_LocationSelectedInGrille = locSelected
                        Dim tmpLibelleAvantModif As String = locSelected.Libelle
                        Dim tmpDateDebutAvantModif As DateTime = locSelected.DateDebut
                        Dim tmpDateFinAvantModif As DateTime = locSelected.DateFin

                        If e.ColumnIndex = colLibelle.Index Then
                            ' A blank label is ignored, and the stored label stays as it was.
                            If ligne.Libelle <> "" AndAlso locSelected.Libelle <> ligne.Libelle Then
                                locSelected.Libelle = ligne.Libelle
                            End If
                        End If

                        If e.ColumnIndex = colDateDebutEvt.Index Then
                            ' A cleared date binds as Nothing, which for DateTime is
                            ' DateTime.MinValue, so it is ignored rather than saved.
                            If ligne.DateDebutLoc <> Nothing AndAlso IsDate(ligne.DateDebutLoc) Then
                                locSelected.DateDebut = ligne.DateDebutLoc
                            End If
                        End If

                        If e.ColumnIndex = colDateFinEvt.Index Then
                            If ligne.DateFinLoc <> Nothing AndAlso IsDate(ligne.DateFinLoc) Then
                                locSelected.DateFin = ligne.DateFinLoc
                            End If
                        End If

                        ' Nothing is written unless one of the three values actually differs from
                        ' the stored rental.
                        If locSelected.Libelle <> tmpLibelleAvantModif OrElse locSelected.DateDebut <> tmpDateDebutAvantModif OrElse locSelected.DateFin <> tmpDateFinAvantModif Then
                            ' A label-only change skips the date checks, so ok stays True and it
                            ' is saved directly.
                            If locSelected.DateDebut <> tmpDateDebutAvantModif OrElse locSelected.DateFin <> tmpDateFinAvantModif Then
                                ' The comparison is strict: start 10:00 and end 10:00 on the same
                                ' day fails and reports "Date incorrect".
                                If locSelected.DateDebut < locSelected.DateFin Then
                                    Dim oHelperCheckOK As EvenementHelper = New EvenementHelper() With {.AppContext = m_AppContext}
                                    ' Both checks append their reasons to sb; the
                                    ' non-short-circuit And lets the conflict check run even when
                                    ' the authorisation check already failed, so the user sees
                                    ' every reason at once.
                                    ok = oHelperCheckOK.CheckAutorisationModifEvtByAppContext(locSelected.DateDebut, locSelected.DateFin, sb)
                                    ok = oHelperCheckOK.CheckConflitLocation(locSelected, sb) And ok
                                Else
                                    ok = False
                                    sb.Append("Date incorrect")
                                End If
                            End If
                            ' On rejection all three row values are put back from the snapshot,
                            ' and locSelected is dropped without being saved.
                            If Not ok Then
                                ligne.DateDebutLoc = tmpDateDebutAvantModif
                                ligne.DateFinLoc = tmpDateFinAvantModif
                                ligne.Libelle = tmpLibelleAvantModif
                                MessageBox.Show("Modification de la location impossible :" & Environment.NewLine & sb.ToString())
                            Else
                                ' Saves the updated rental, then notifies the planning.
                                svcLocation.UpdateLocation(locSelected)
                                DeclencheRafraichissementPlanning()
                            End If
                        End If

                    End If
                End If
            Else
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanUpdateEvt))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub DataGridView_CellValueNeeded(sender As Object, e As DataGridViewCellValueEventArgs) Handles DataGridView1.CellValueNeeded
        Try
            Dim Value As Object = Nothing
            If e.ColumnIndex = colDateFinEvt.Index Then
                If TypeOf (DataGridView1.Rows(e.RowIndex).DataBoundItem) Is Evenement Then
                    Dim tmp_valeur As DateTime = CType(DataGridView1.Rows(e.RowIndex).DataBoundItem, Evenement).DateFin
                    If tmp_valeur = CDate("1900-01-01") Then
                        Value = " - "
                    Else
                        Value = tmp_valeur
                    End If
                    e.Value = Value
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Opens the full rental editor as a modal dialog and, if the user confirms, persists every
    ''' part of the rental and its linked records; it is also public, so a caller can pass any
    ''' rental.
    ''' </summary>
    Public Sub ModifierLocation(tmpLocation As Location)

        If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanUpdateEvt, m_AppContext) Then

            Dim ok As Boolean = False

            ' A small progress window stands in while the editor loads; its bar goes up to Maximum
            ' 10.
            Dim ctrlProgress As CtrlProgressBarSimple = New CtrlProgressBarSimple()
            ctrlProgress.ProgressBar1.Value = 0
            ctrlProgress.ProgressBar1.Maximum = 10
            ctrlProgress.TitreProgressBar = "Recherche des informations, merci de patienter..."
            ctrlProgress.Label1.Text = ""
            ctrlProgress.Label1.Visible = False
            ctrlProgress.AfficheUniquementBoutonFermer = True
            Dim tmpContainer As FrmContainer = New FrmContainer(ctrlProgress)
            tmpContainer.StartPosition = FormStartPosition.CenterScreen
            tmpContainer.FormBorderStyle = FormBorderStyle.FixedDialog
            tmpContainer.Show()

            ' The values 4, 7, 8, 9 and 10 are fixed milestones along the loading steps, not
            ' measured progress.
            CType(tmpContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4

            Dim ctrl As UiLib.CtrlLocationWpf = New UiLib.CtrlLocationWpf()


            ctrl.AppContext = AppContext
            ctrl.CurrentLocation = tmpLocation
            Dim helper As EvenementHelper = New EvenementHelper()
            helper.AppContext = AppContext
            CType(tmpContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 7
            Dim liaisonLocMasterModifiable As Boolean = m_AppContext.UseLocationLiee
            CType(tmpContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
            ctrl.PerformLoad()
            CType(tmpContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 9
            ctrl.ShowLocation()
            CType(tmpContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
            ' The progress window is hidden, not closed, before the editor dialog opens.
            tmpContainer.Hide()
            Dim LocationContainer As UiLib.WpfContainer = New UiLib.WpfContainer(ctrl)

            ' ShowDialog returns a nullable Boolean; False and Nothing both leave ok False, so the
            ' edit is dropped.
            Dim result As Boolean? = LocationContainer.ShowDialog()
            If result = True Then
                ok = True
                LocationContainer.Close()
            End If

            If ok Then
                ' Pulls the user's edits into the editor's Current objects before anything is
                ' persisted.
                ctrl.UpdateLocation()

                ' Only a rental that already has a positive id is persisted; otherwise only the
                ' grid repaint and the planning notification follow.
                If tmpLocation IsNot Nothing AndAlso tmpLocation.IdEvenement > 0 Then
                    ' And binds tighter than Or here, so the standalone path is taken when linked
                    ' rentals are off or when the pre-edit item and accessory link list has more
                    ' than one entry. For example, with linked rentals on and one link, the
                    ' linked-update branch runs; with two links, this branch runs.
                    If m_AppContext IsNot Nothing AndAlso (m_AppContext.UseLocationLiee = False Or ctrl._lstLienItemAccessoireEvtLouerBeforUpdate IsNot Nothing AndAlso ctrl._lstLienItemAccessoireEvtLouerBeforUpdate.Count > 1) Then
                        ' The helper receives each Current object with the id it had before
                        ' editing, and its returned Location replaces tmpLocation for the delivery
                        ' and popup steps.
                        tmpLocation = m_helperEvt.UpdateLocation(ctrl.CurrentMasterLocation, ctrl.CurrentLocation, ctrl.CurrentCaution, ctrl._IdCautionBeforUpdate, ctrl.CurrentTarification, ctrl.CurrentTarification2018, ctrl._IdTarificationBeforUpdate, ctrl._IdTarification2018BeforUpdate, ctrl._lstLienItemAccessoireEvtLouerBeforUpdate, ctrl.CurrentArrhes, ctrl._IdArrhesBeforUpdate, ctrl.CurrentDepotGarantie, ctrl._IdDepotGarantieBeforUpdate, ctrl.CurrentAcompte, ctrl._IdAcompteBeforUpdate)

                        ' The delivery is matched through the delivery id captured before editing.
                        m_helperEvtUI.AddOrUpdateLivraisonFromLocation(ctrl._IdLivraisonBeforUpdate, tmpLocation)

                        helper.CreateOrUpdatePopupInfoEvt(tmpLocation)
                    Else
                        ' The linked path updates through the master contract with the same
                        ' before-update ids plus the previous client and delivery ids.
                        m_helperEvtUI.UpdateLocationLiee(ctrl.CurrentMasterLocation, ctrl.CurrentCaution, ctrl._IdCautionBeforUpdate, ctrl.CurrentTarification, ctrl.CurrentTarification2018, ctrl._IdTarificationBeforUpdate, ctrl._IdTarification2018BeforUpdate, ctrl._lstLienItemAccessoireEvtLouerBeforUpdate, ctrl.CurrentArrhes, ctrl._IdArrhesBeforUpdate, ctrl.CurrentDepotGarantie, ctrl._IdDepotGarantieBeforUpdate, ctrl.CurrentAcompte, ctrl._IdAcompteBeforUpdate, ctrl._IdClientBeforUpdate, ctrl._IdLivraisonBeforUpdate, tmpLocation)
                        helper.CreateOrUpdatePopupInfoEvt(tmpLocation)

                    End If
                End If
                ' Refresh only repaints; the bound rows are not rebuilt from stored data here.
                Me.DataGridView1.Refresh()

                DeclencheRafraichissementPlanning()
            End If

        Else
            MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanUpdateEvt))
        End If

    End Sub

    Private Sub AddOrUpdateLivraisonFromLocation(_control As CtrlLocation, _tmpLocation As Location)

        Dim ctrlProgress2 As CtrlProgressBarSimple = New CtrlProgressBarSimple()
        ctrlProgress2.ProgressBar1.Value = 0
        ctrlProgress2.ProgressBar1.Maximum = 10
        ctrlProgress2.TitreProgressBar = "Recherche des informations, merci de patienter..."
        ctrlProgress2.Label1.Text = ""
        ctrlProgress2.Label1.Visible = False
        ctrlProgress2.AfficheUniquementBoutonFermer = True
        Dim tmpContainer3 As FrmContainer = New FrmContainer(ctrlProgress2)
        tmpContainer3.StartPosition = FormStartPosition.CenterScreen
        tmpContainer3.FormBorderStyle = FormBorderStyle.FixedDialog
        Dim ctrlLivraison As CtrlLivraison = New CtrlLivraison()

        ctrlLivraison.AppContext = AppContext
        If _control._IdLivraisonBeforUpdate > 0 Then
            Dim tmpLivraison As Livraison = svcLivraison.GetLivraisonByIdEvt(_control._IdLivraisonBeforUpdate)

            Dim result As DialogResult

            If tmpLivraison.IdChantier <> _tmpLocation.IdChantier Then
                result = DialogResult.Yes
            Else
                result = MessageBox.Show("Voulez-vous également modifier la livraison de cette location ? ", "Plannification livraison", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            End If

            If result = Windows.Forms.DialogResult.Yes Then
                tmpContainer3.Show()
                CType(tmpContainer3.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4
                ctrlLivraison.CurrentLivraison = tmpLivraison
                CType(tmpContainer3.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6
                ctrlLivraison.ParentIsLocation = True
                ctrlLivraison.IdChantierDeImagePlanning = _tmpLocation.IdChantier
                ctrlLivraison.ListLienItemAccessoireDeLALoc = svcLienItemAccessoireEvt.GetLienItemAccessoireEventListByIdEvent(_tmpLocation.IdEvenement)
                CType(tmpContainer3.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
                ctrlLivraison.PerformLoad()
                CType(tmpContainer3.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 9
                ctrlLivraison.ShowLivraison()
                CType(tmpContainer3.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
                tmpContainer3.Hide()
                Dim LivraisonContainer As FrmContainer = New FrmContainer(ctrlLivraison)
                If LivraisonContainer.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ctrlLivraison.updateLivraison()
                    Dim helper As EvenementHelper = New EvenementHelper()
                    helper.AppContext = AppContext
                    helper.UpdateLivraison(ctrlLivraison.CurrentLivraison, ctrlLivraison.CurrentTarification, ctrlLivraison._IdTarificationBeforUpdate, ctrlLivraison._lstLienItemAccessoireEvtALivrerBeforUpdate, ctrlLivraison.CurrentAlarme, ctrlLivraison._IdAlarmeBeforUpdate)
                End If
            End If
        Else
            Dim result As DialogResult = MessageBox.Show("Voulez vous planifier une livraison pour cette location ? ", "Planification livraison", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)

            If result = Windows.Forms.DialogResult.Yes Then
                tmpContainer3.Show()
                CType(tmpContainer3.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4
                ctrlLivraison.CurrentLivraison = Nothing
                ctrlLivraison.ParentIsLocation = True
                ctrlLivraison.IdChantierDeImagePlanning = _tmpLocation.IdChantier
                ctrlLivraison.TitreLivraisonViaLoc = "Livraison location n° " & _tmpLocation.IdEvenement & "  (" & _tmpLocation.Libelle & ")"
                CType(tmpContainer3.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6
                ctrlLivraison.ListLienItemAccessoireDeLALoc = svcLienItemAccessoireEvt.GetLienItemAccessoireEventListByIdEvent(_tmpLocation.IdEvenement)
                ctrlLivraison.CtrlDateTimeAller.SetDateTime(_tmpLocation.DateDebut)
                ctrlLivraison.CtrlDateTimeRetour.SetDateTime(_tmpLocation.DateFin)
                CType(tmpContainer3.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
                ctrlLivraison.IdClientDeLaLocation = _tmpLocation.IdClientAFacturer
                CType(tmpContainer3.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 9
                ctrlLivraison.PerformLoad()
                CType(tmpContainer3.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
                tmpContainer3.Hide()
                Dim LivraisonContainer As FrmContainer = New FrmContainer(ctrlLivraison)
                If LivraisonContainer.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ctrlLivraison.updateLivraison()
                    Dim helper As EvenementHelper = New EvenementHelper()
                    helper.AppContext = AppContext
                    helper.AddLivraison(ctrlLivraison.CurrentLivraison, ctrlLivraison.CurrentTarification, ctrlLivraison.CurrentAlarme, _tmpLocation)

                End If
            End If
        End If
        Me.DataGridView1.Refresh()

    End Sub

    Private Function GetSelectedEvenement() As Evenement
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            Dim selectedRow = DataGridView1.SelectedRows(0)
            If selectedRow.DataBoundItem IsNot Nothing Then
                Return CType(selectedRow.DataBoundItem, Evenement)
            End If
        End If
        Return Nothing
    End Function


    ''' <summary>
    ''' Entry point for filling the grid. An id of zero or below, or a rental that cannot be found,
    ''' leaves the grid empty.
    ''' </summary>
    Public Sub ShowLocationsLiees(_IdEvtSelected As Integer)

        ' The list is reused, so the grid keeps pointing at the same instance across calls.
        If m_lstLigneLocLiee Is Nothing Then
            m_lstLigneLocLiee = New BindingList(Of LigneGrilleLocLiee)()
        Else
            m_lstLigneLocLiee.Clear()
        End If

        If _IdEvtSelected > 0 Then

            m_LocationSelectedInPlanning = svcLocation.GetLocationByIdEvt(_IdEvtSelected)

            ' The loaded rental must carry the requested id before its master contract is used.
            If m_LocationSelectedInPlanning IsNot Nothing AndAlso m_LocationSelectedInPlanning.IdEvenement = _IdEvtSelected Then

                ' The linked rentals are gathered through the selected rental's master id.
                m_CurrentMasterLocation = m_EvtHelper.GetAllLocationLieeAnCreateMasterLoc(m_LocationSelectedInPlanning.IdMasterLocation)

                If m_CurrentMasterLocation IsNot Nothing AndAlso m_CurrentMasterLocation.ListeLocationLiee.Count > 0 Then
                    For Each locationLiee As Location In m_CurrentMasterLocation.ListeLocationLiee
                        Dim ligneInfo As LigneGrilleLocLiee = ConstruitLigneInfoLoc(locationLiee)
                        If ligneInfo IsNot Nothing Then
                            m_lstLigneLocLiee.Add(ligneInfo)
                        End If
                    Next

                End If
            End If

        End If

        ' The DataSource is set even when the list is empty, so rows from an earlier call
        ' disappear.
        DataGridView1.DataSource = m_lstLigneLocLiee
        ' Selection must follow the binding, because grid rows exist only once the DataSource is
        ' set.
        SelectRowForLocationSelected(_IdEvtSelected)

    End Sub

    ''' <summary>
    ''' Marks the first row whose IdLoc equals the given id; an id of zero or below, or no match,
    ''' leaves the grid unchanged.
    ''' </summary>
    Public Sub SelectRowForLocationSelected(_idLocSelectedInPlanning As Integer)
        If _idLocSelectedInPlanning > 0 Then
            If DataGridView1.RowCount > 0 Then

                For Each row As DataGridViewRow In DataGridView1.Rows
                    If TypeOf row.DataBoundItem Is LigneGrilleLocLiee Then
                        Dim tmpLigne As LigneGrilleLocLiee = CType(row.DataBoundItem, LigneGrilleLocLiee)
                        If tmpLigne.IdLoc = _idLocSelectedInPlanning Then
                            Me.DataGridView1.Focus()
                            ' The colour is stored on the row's own style and stays there until
                            ' the rows are rebuilt.
                            row.DefaultCellStyle.BackColor = Color.Chocolate
                            ' Index 2 is the start-date column in the AddRange order, so the grid
                            ' scrolls to and focuses that cell.
                            Me.DataGridView1.CurrentCell = row.Cells(2)
                            Exit For
                        End If
                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies the ids, dates and label straight from the rental; the two joined text columns come
    ''' from CompleteInfoItemAccessoire.
    ''' </summary>
    Private Function ConstruitLigneInfoLoc(_loc As Location) As LigneGrilleLocLiee
        Dim tmpLigne As LigneGrilleLocLiee = New LigneGrilleLocLiee()

        tmpLigne.IdMasterLoc = _loc.IdMasterLocation
        tmpLigne.IdLoc = _loc.IdEvenement
        tmpLigne.DateDebutLoc = _loc.DateDebut
        tmpLigne.DateFinLoc = _loc.DateFin
        tmpLigne.Libelle = _loc.Libelle
        CompleteInfoItemAccessoire(_loc, tmpLigne)

        Return tmpLigne
    End Function


    ''' <summary>
    ''' Makes one service call for the rental's links, then one lookup per distinct item id and one
    ''' per distinct accessory id, and joins the labels with ", " in first-seen order.
    ''' </summary>
    Private Sub CompleteInfoItemAccessoire(_loc As Location, _tmpLigne As LigneGrilleLocLiee)
        Dim lstLien As LienItemAccessoireChantierEventEtapeList = svcLienItemAccessoireEvt.GetLienItemAccessoireEventListByIdEvent(_loc.IdEvenement)
        Dim strItem As StringBuilder = New StringBuilder()
        Dim strAccessoire As StringBuilder = New StringBuilder()
        ' With no links, or a Nothing list, both joined strings are left empty.
        If lstLien IsNot Nothing AndAlso lstLien.Count > 0 Then
            Dim lstItem As ItemList = New ItemList()
            Dim lstAccessoire As AccessoireList = New AccessoireList()

            Dim lstIdItem As List(Of Integer) = New List(Of Integer)
            Dim lstIdAccessoire As List(Of Integer) = New List(Of Integer)
            ' Example: links (item 3, accessory 7), (item 3, accessory 9), (item 5, accessory 7)
            ' give item ids [3, 5] and accessory ids [7, 9], so two labels are looked up for each
            ' list.
            For Each lien As LienItemAccessoireChantierEtapeEvent In lstLien
                If Not lstIdItem.Contains(lien.IdItem) Then
                    lstIdItem.Add(lien.IdItem)
                End If
                If Not lstIdAccessoire.Contains(lien.IdAccessoire) Then
                    lstIdAccessoire.Add(lien.IdAccessoire)
                End If
            Next

            ' i counts written labels, so the separator goes before every label except the first.
            Dim i As Integer = 1
            If lstIdItem.Count > 0 Then
                For Each idItem As Integer In lstIdItem
                    If i > 1 Then
                        strItem.Append(", ")
                    End If
                    strItem.Append(svcItem.GetItemById(idItem).Libelle)
                    i += 1
                Next
            End If


            i = 1
            If lstIdAccessoire.Count > 0 Then
                For Each idAccessoire As Integer In lstIdAccessoire
                    If i <> 1 Then
                        If i > 1 Then
                            strAccessoire.Append(", ")
                        End If
                    End If
                    strAccessoire.Append(svcAccessoire.GetAccessoireById(idAccessoire).Libelle)
                    i += 1
                Next
            End If

        End If
        ' Both strings are assigned in every case, empty when there is nothing to list.
        _tmpLigne.strListAccessoireLouer = strAccessoire.ToString()
        _tmpLigne.strListItemLouer = strItem.ToString()
    End Sub

    ''' <summary>
    ''' Prints the contract for the rental last picked in the grid; it needs the CanFact right, and
    ''' a right-click on a row beforehand sets which rental that is.
    ''' </summary>
    Private Sub ContratDeLocationFactureToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ContratDeLocationFactureToolStripMenuItem.Click
        Try
            If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanFact, m_AppContext) Then
                ' With no rental picked yet, the menu does nothing.
                If m_LocationSelectedInGrille IsNot Nothing AndAlso m_LocationSelectedInGrille.IdEvenement > 0 Then
                    Dim helper As ContratLocation2018Helper = New ContratLocation2018Helper()
                    helper.AppContext = AppContext
                    ' The master contract is reloaded by id to read the layout options stored on
                    ' it: titles, footers, remarks, numbering and long-term rent type.
                    Dim masterAVoirDernierContrat As MasterLocation = ServiceFactory.CreateServiceMasterLocation().GetMasterLocationByIdMaster(m_LocationSelectedInGrille.IdMasterLocation)
                    If Not masterAVoirDernierContrat Is Nothing AndAlso masterAVoirDernierContrat.IdMasterLoc > 0 Then
                        ' The printable contract is built from the rental id, and the master only
                        ' supplies the print options.
                        Dim Master_Location As MasterContratLocation = helper.CreateMasterContratLocation(m_LocationSelectedInGrille.IdEvenement)
                        If Master_Location IsNot Nothing Then
                            Dim _optionsPrinting As OptionsPrinting = New OptionsPrinting()
                            _optionsPrinting.CoordonneesAgence = masterAVoirDernierContrat.ContratLoc_CoordonneesAgence
                            _optionsPrinting.CoordonneesClient = masterAVoirDernierContrat.ContratLoc_CoordonneesClient
                            _optionsPrinting.RemarqueLibre = masterAVoirDernierContrat.ContratLoc_Remarque

                            _optionsPrinting.HeureDebutFacturationJour = m_AppContext.HeureDebutJournee
                            _optionsPrinting.HeureFinFacturationJour = m_AppContext.HeureFinJournee
                            _optionsPrinting.AutorisationPro = m_AppContext.CurrentUserRegister.AutorisationPro_OK
                            _optionsPrinting.TitreContrat = masterAVoirDernierContrat.ContratLoc_Titre
                            _optionsPrinting.AfficherTarif = True

                            _optionsPrinting.BlocObservationTitreSignature1 = masterAVoirDernierContrat.ContratLoc_PiedTitre1
                            _optionsPrinting.BlocObservationTitreSignature2 = masterAVoirDernierContrat.ContratLoc_PiedTitre2
                            _optionsPrinting.BlocObservationTitreSignature3 = masterAVoirDernierContrat.ContratLoc_PiedTitre3
                            _optionsPrinting.BlocObservationTitreSignature4 = masterAVoirDernierContrat.ContratLoc_PiedTitre4
                            _optionsPrinting.RemarqueLibre = masterAVoirDernierContrat.ContratLoc_Remarque
                            _optionsPrinting.RegrouperLigneLivraison = masterAVoirDernierContrat.ContratLoc_RegroupeLignesLivraison
                            _optionsPrinting.LundiEstAFacturer = True
                            _optionsPrinting.MardiEstAFacturer = True
                            _optionsPrinting.MercrediEstAFacturer = True
                            _optionsPrinting.JeudiEstAFacturer = True
                            _optionsPrinting.VendrediEstAFacturer = True
                            _optionsPrinting.SamediEstAFacturer = True
                            _optionsPrinting.DimancheEstAFacturer = True
                            _optionsPrinting.LibelleAssurance = m_AppContext.LibelleAssurance
                            ' Manual numbering prints the stored number, Auto prints the master id
                            ' as text, and PasDeNumero prints nothing; any other value leaves
                            ' NumContrat at its default.
                            Select Case (masterAVoirDernierContrat.ContratLoc_ModeNumerotation)
                                Case Is = ModeNumerotationContratEnum.Manuelle
                                    _optionsPrinting.NumContrat = masterAVoirDernierContrat.ContratLoc_Numero
                                Case Is = ModeNumerotationContratEnum.Auto
                                    _optionsPrinting.NumContrat = masterAVoirDernierContrat.IdMasterLoc.ToString()
                                Case Is = ModeNumerotationContratEnum.PasDeNumero
                                    _optionsPrinting.NumContrat = String.Empty
                            End Select

                            ' Each recognised long-term rent type is stored as its Short value,
                            ' and other values leave the option at its default.
                            Select Case (masterAVoirDernierContrat.ContratLoc_TypeLoyerLLD)
                                Case Is = EnumTypeTotalTarification.LLD_1erLoyer
                                    _optionsPrinting.LLD_TypeLoyerFacturer = CType(EnumTypeTotalTarification.LLD_1erLoyer, Short)
                                Case Is = EnumTypeTotalTarification.LLD_LoyerSuivant
                                    _optionsPrinting.LLD_TypeLoyerFacturer = CType(EnumTypeTotalTarification.LLD_LoyerSuivant, Short)
                                Case Is = EnumTypeTotalTarification.Total_LLD
                                    _optionsPrinting.LLD_TypeLoyerFacturer = CType(EnumTypeTotalTarification.Total_LLD, Short)
                            End Select

                            Dim bufferLog As StringBuilder = New StringBuilder()
                            ' Edition model 0, as the other callers of PreparePrintableContratLoc pass.
                            Dim rapportdata As RapportData = helper.PreparePrintableContratLoc(Master_Location, bufferLog, 0, _optionsPrinting)
                            ' After preparation, the number, title, date label, four footer titles
                            ' and remark are copied onto the report from the options built above.
                            rapportdata.NumMasterContratLocation = _optionsPrinting.NumContrat
                            rapportdata.Titre = _optionsPrinting.TitreContrat
                            rapportdata.LibelleDateFacture = "Date"
                            rapportdata.TabPiedPageTitre1 = _optionsPrinting.BlocObservationTitreSignature1
                            rapportdata.TabPiedPageTitre2 = _optionsPrinting.BlocObservationTitreSignature2
                            rapportdata.TabPiedPageTitre3 = _optionsPrinting.BlocObservationTitreSignature3
                            rapportdata.TabPiedPageTitre4 = _optionsPrinting.BlocObservationTitreSignature4
                            rapportdata.RemarqueContatLocation = _optionsPrinting.RemarqueLibre
                            AfficheRapport(rapportdata)
                        End If
                    End If

                End If
            Else
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanFact))
            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Opens the report viewer 700 pixels wide and as tall as the primary screen's working area
    ''' minus 50; for example, a working area 1040 pixels high gives a window 990 pixels high.
    ''' </summary>
    Private Sub AfficheRapport(rdata As RapportData)
        Dim frmNavigateReportViewer As Printing.FrmRapportContainer = New Printing.FrmRapportContainer()
        frmNavigateReportViewer.Width = 700
        frmNavigateReportViewer.Height = Screen.PrimaryScreen.WorkingArea.Height - 50
        frmNavigateReportViewer.StartPosition = FormStartPosition.CenterScreen
        frmNavigateReportViewer.Text = rdata.Titre
        frmNavigateReportViewer.AfficheRapport(rdata)
    End Sub

    ''' <summary>
    ''' The only place the refresh event is raised, with this control as sender and empty arguments.
    ''' </summary>
    Private Sub DeclencheRafraichissementPlanning()
        RaiseEvent DeclencheRafraichissementPlanningDepuisMDI(Me, EventArgs.Empty)
    End Sub
End Class
