' Hosts a grid of rental items and runs their whole life cycle: listing, filtering by item group,
' creating, editing, viewing, duplicating, deleting and archiving. An item-group combo sets
' m_IdGroupeItem. Every action branches on that group to open the matching editor (MaterielTP,
' GenericItem, BienImmobilier or Item2018) in an FrmContainer or WpfContainer dialog. Saves go
' through service objects built once in the constructor, and the result is mirrored into the
' in-memory m_ItemsAll list so ReloadGrid can refilter without another service query. AppContext
' must be set before PerformLoad, because the rights checks, the pro check and several editors
' read it.
Imports System.ComponentModel
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.UiLibForm
''' <summary>
''' Implements IContainable so a FrmContainer can host the grid; the interface members at the end
''' supply the host's title and button layout.
''' </summary>
Public Class CtrlItemsGrid
    Implements IContainable

    ''' <summary>
    ''' CustomEvents returns this one instance on every read, so the host always sees the same
    ''' ContainableEvents object.
    ''' </summary>
    Private myEvents As New galrarix.soltetia.UiLibForm.ContainableEvents
    ''' <summary>
    ''' Master list of every loaded item. The Ajoute*, Dupliquer* and Supprimer* methods add to it
    ''' or remove from it directly, and ShowItemsByGroupId filters it in memory instead of asking
    ''' the service again. It stays Nothing until ShowItems or ShowItemsByGroupItem runs.
    ''' </summary>
    Private m_ItemsAll As BindingList(Of galrarix.soltetia.CoreStd.Item)
    ''' <summary>
    ''' The list bound to DataGridView1. After ShowItems it is the same object as m_ItemsAll. After
    ''' a group filter it is a separate BindingList that holds the same Item references, so changes
    ''' made through m_ItemTmp show in both lists.
    ''' </summary>
    Private m_ItemsByGroup As BindingList(Of galrarix.soltetia.CoreStd.Item)

    ''' <summary>
    ''' InitialiseInterface creates these service instances from ServiceFactory before anything else
    ''' in the constructor runs, and the methods below use them without null checks.
    ''' </summary>
    Private svcItem As IServiceItem
    Private svcGrosMatTP As IServiceMaterielTP
    Private svcLienItemChantier As IServiceChantier
    Private svcLienItemAccessoire As IServiceLienItemAccessoire
    Private svcGenericItem As IServiceGenericItem
    Private svcGenericItemLibelle As IServiceGenericItemLibelle
    Private svcBienImmo As IServiceBienImmobilier
    Private svcItem2018 As IItem2018Service
    Private svcImageStored As IServiceImageStored
    Private svcInstaller As IServiceInstaller
    Private svcLocalisation As IServiceLocalisation

    ''' <summary>
    ''' Helpers for listings (PetiteAnnonce), stored images, user rights and Facture2018 accounting
    ''' articles. The WPF listing helper only builds listings from the WPF Item2018 editor; adding,
    ''' updating and deleting listings all go through m_paHelper.
    ''' </summary>
    Private m_paHelper As New PetiteAnnonceHelper
    Private m_paHelperWpf As New galrarix.soltetia.UiLib.PetiteAnnonceHelperWpf
    Private m_imgHelper As New ImageStoredHelper
    Private m_UserDroitHelper As New UtilisateurDroitHelper
    Private m_helperFact2018 As Facture2018Helper = New Facture2018Helper
    ''' <summary>
    ''' When m_AutorisePro is False, Ajouter refuses to create another item once this count is
    ''' reached. With 8 here, a database holding 7 items still allows an eighth; at 8 the limit
    ''' message is shown.
    ''' </summary>
    Private m_NomMaxItemVersionGratuite As Short = 8

    ''' <summary>
    ''' Holds the editor dialog opened by AjouteMaterielTP, AjouteGenericItem and AjouteBienImmo;
    ''' the Finally blocks of AjouteMaterielTP and AjouteBienImmo dispose it. The other editors use
    ''' local variables.
    ''' </summary>
    Private frm As FrmContainer
    ''' <summary>
    ''' Current item group. It is set by the combo, from the selected item by Modifier, Supprimer,
    ''' Visualiser and Dupliquer, and from the saved item by each save path. It is then passed to
    ''' ReloadGrid so the grid shows that group afterwards.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private m_IdGroupeItem As Short
    ''' <summary>
    ''' The grid row's own Item object, as returned by GetSelectedItem. The edit paths copy saved
    ''' values onto it so the row updates in place, and the delete paths remove this same reference
    ''' from both lists.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private m_ItemTmp As Item
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private m_TitreFormulaire As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private m_AppContext As ParametrageGeneral

    Public Property IdGroupeItem As Short
        Get
            Return m_IdGroupeItem
        End Get
        Set(value As Short)
            m_IdGroupeItem = value
        End Set
    End Property

    Public Property ItemTmp As Item
        Get
            Return m_ItemTmp
        End Get
        Set(value As Item)
            m_ItemTmp = value
        End Set
    End Property

    Public Property TitreFormulaire As String
        Get
            Return m_TitreFormulaire
        End Get
        Set(value As String)
            m_TitreFormulaire = value
        End Set
    End Property

    Public Property AppContext As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(value As ParametrageGeneral)
            m_AppContext = value
            ' Keeps the Facture2018 helper on the same context, because the accounting-article
            ' calls in the save and delete paths go through it.
            m_helperFact2018.AppContext = m_AppContext
        End Set
    End Property

    ''' <summary>
    ''' Decides whether Ajouter applies the free-version limit. PerformLoad overwrites it from the
    ''' installer service, so a value set through AutorisePro before PerformLoad is lost.
    ''' </summary>
    Private m_AutorisePro As Boolean = False
    Public Property AutorisePro As Boolean
        Get
            Return m_AutorisePro
        End Get
        Set(value As Boolean)
            m_AutorisePro = value
        End Set
    End Property

    ''' <summary>
    ''' Call only after AppContext is set, because AppliqueRestrictionPro reads the current user
    ''' from it. The method hides the 'none' entry, fills the combo and selects TousLesTypes;
    ''' loading the grid itself is left to the combo's ItemGroupTypeSelected handler.
    ''' </summary>
    Public Sub PerformLoad()
        AppliqueRestrictionPro()
        CboItemGroupType1.ShowElementAucun = False
        CboItemGroupType1.ShowItemGroupTypes()
        CboItemGroupType1.SelectItemGroupTypeById(ItemGroupTypeEnum.TousLesTypes)
    End Sub

    Private Sub AppliqueRestrictionPro()
        ' Asks the installer service for the current registered user's pro authorisation and
        ' stores the answer in m_AutorisePro.
        m_AutorisePro = svcInstaller.GetAutaurisationPro(m_AppContext.CurrentUserRegister)
    End Sub

    ''' <summary>
    ''' Creates the services first, then sets the grid's look and columns, so the grid is ready
    ''' before any data source is bound.
    ''' </summary>
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        InitialiseInterface()
        ' Without this, binding a list of Item would add a column for every public property; with
        ' it, only the columns added by CreateColumns appear.
        Me.DataGridView1.AutoGenerateColumns = False
        Me.DataGridView1.EnableHeadersVisualStyles = False 'Pennet de definir la couleur de background du header 

        ' Rows alternate between Bisque and Beige backgrounds.
        Me.DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        Me.DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        CreateColumns()
        ' m_AppContext is still Nothing at this point, so the Facture2018 helper only gets a real
        ' context later, through the AppContext setter.
        m_helperFact2018.AppContext = m_AppContext
    End Sub

    ''' <summary>
    ''' Creates one instance of each service through ServiceFactory. Every Insert, Update, Delete
    ''' and Get call in this class uses these instances, except btnArchiver_Click, which creates its
    ''' own.
    ''' </summary>
    Private Sub InitialiseInterface()
        svcItem = ServiceFactory.CreateServiceItem()
        svcGrosMatTP = ServiceFactory.CreateServiceMaterielTP()
        svcGenericItem = ServiceFactory.CreateServiceGenericItem()
        svcGenericItemLibelle = ServiceFactory.CreateServiceGenericItemLibelle()
        svcBienImmo = ServiceFactory.CreateServiceBienImmobilier()
        svcLienItemChantier = ServiceFactory.CreateServiceChantier()
        svcLienItemAccessoire = ServiceFactory.CreateServiceLienItemAccessoire()
        svcImageStored = ServiceFactory.CreateServiceImageStored
        svcInstaller = ServiceFactory.CreateServiceInstaller()
        svcItem2018 = ServiceFactory.CreateServiceItem2018()
        svcLocalisation = ServiceFactory.CreateServiceLocalisation
    End Sub

#Region " Boite de combo type groupe item "

    ''' <summary>
    ''' Runs whenever the combo reports a selection, and ignores a null selection. Clearing the
    ''' ErrorProvider removes the prompt that Ajouter sets when no specific group is chosen; the
    ''' grid is then refiltered for the chosen group.
    ''' </summary>
    Private Sub CboItemGroupType1_ItemGroupTypeSelected(sender As Object, e As System.EventArgs) Handles CboItemGroupType1.ItemGroupTypeSelected
        If CboItemGroupType1.SelectedItemGroupType IsNot Nothing Then
            ErrorProvider1.SetError(CboItemGroupType1, String.Empty)
            m_IdGroupeItem = CboItemGroupType1.SelectedItemGroupType.IdItemGroupType
            ShowItemsByGroupId(m_IdGroupeItem)
        End If
    End Sub

#End Region

#Region " Boutons d'actions "

    ''' <summary>
    ''' Each button handler wraps its action in a Try, so an exception from a service or an editor
    ''' ends as an error box titled with the action instead of escaping to the host form.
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

    Private Sub btnDupliquer_Click(sender As Object, e As EventArgs) Handles btnDupliquer.Click
        Try
            Dupliquer()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Visualiser", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub


#End Region

#Region "membre public"

    ''' <summary>
    ''' Creates a new item of the group currently selected in the combo. CanCreateItem is checked
    ''' first; without that right only the rights message is shown.
    ''' </summary>
    Public Sub Ajouter()
        If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanCreateItem, Me.m_AppContext) = True Then

            ' The free-version cap applies only when the pro check failed. It counts every item
            ' the service returns, not just the current group, and a Nothing list skips the check.
            ' Example: with the cap at 8 and 8 items stored, 8 >= 8, so the sub exits before any
            ' editor opens.
            If m_AutorisePro = False Then
                'Test si l'utilisateur à le droit de créer un nouvelle item 
                Dim lst As ItemList = svcItem.GetItemList(Me.m_AppContext.ModeClassementItem)
                If lst IsNot Nothing Then
                    If lst.Count >= m_NomMaxItemVersionGratuite Then
                        MessageBox.Show("Nombre maximum d'élément autorisé par la version gratuite atteint.")
                        Exit Sub
                    End If
                End If
            End If
            ' The current group decides which editor opens. Personne does nothing. TousLesTypes only
            ' flags the combo through ErrorProvider1, and the error is cleared once a group is
            ' picked in the combo.
            Select Case m_IdGroupeItem
                Case CInt(ItemGroupTypeEnum.Personne)
                Case CInt(ItemGroupTypeEnum.TousLesTypes)
                    ErrorProvider1.SetError(Me.CboItemGroupType1, "Merci de préciser le type de l'élément à ajouter")
                Case CInt(ItemGroupTypeEnum.MaterielTP)

                    AjouteMaterielTP()
                Case CInt(ItemGroupTypeEnum.Generic)
                    AjouteGenericItem()
                Case CInt(ItemGroupTypeEnum.BienImmobilier)
                    AjouteBienImmo()
                Case CInt(ItemGroupTypeEnum.Item2018)
                    AjouteItem2018()
            End Select
        Else

            MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanCreateItem))
        End If

    End Sub


    ''' <summary>
    ''' Opens the MaterielTP editor on a fresh record. On OK it inserts the record, then creates
    ''' everything that depends on the new id: the accounting article, the chantier link, the
    ''' optional listing and the image links. A small progress dialog is shown modelessly around the
    ''' slow steps and hidden while the editor is modal.
    ''' </summary>
    Private Sub AjouteMaterielTP()
        ' The progress bar runs from 0 to 10. The values set below are milestones only, and they
        ' restart at 2 when saving begins after the editor closes.
        Dim pg As New CtrlProgressBarSimple
        pg.ProgressBar1.Value = 0
        pg.ProgressBar1.Maximum = 10
        pg.TitreProgressBar = "Chargement des données, veuillez patienter ..."
        pg.Label1.Text = ""
        pg.Label1.Visible = False
        pg.AfficheUniquementBoutonFermer = True

        Dim frmpg As New FrmContainer(pg)
        frmpg.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        frmpg.StartPosition = FormStartPosition.CenterScreen

        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2
        frmpg.Show()


        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6
        ' The Finally disposes the progress dialog and the editor even when a service call throws;
        ' the exception still reaches btnAjouter_Click, which reports it.
        Try
        Dim ctrltp As New CtrlMaterielTPBase
        ctrltp.AppContext = Me.AppContext
        ctrltp.CurrentMaterielTP = New MaterielTP
        ' The group is set before performLoad, so the saved item carries MaterielTP as its group,
        ' and that value later picks the grid filter.
        ctrltp.CurrentMaterielTP.IdItemGroup = ItemGroupTypeEnum.MaterielTP

        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
        ctrltp.performLoad()
        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
        frmpg.Hide()

        ' Frm is the same field as frm, because Visual Basic names are case-insensitive; keeping
        ' the editor in the field lets the Finally block dispose it.
        Frm = New FrmContainer(ctrltp)

        ' The save sequence runs only when the editor returns OK; on cancel, control goes straight
        ' to the Finally.
        If Frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2
            frmpg.Show()


            ' Copies the editor's inputs into CurrentMaterielTP before the object is read and
            ' inserted.
            ctrltp.UpdateMaterielTP()
            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 3
            Dim materieltp As MaterielTP = ctrltp.CurrentMaterielTP
            ' The insert returns the new database id. Every later step uses materieltp.IdItem, so
            ' the id must be assigned before the accounting article, chantier link and images are
            ' written.
            Dim id As Integer = svcGrosMatTP.InsertMaterielTP(materieltp)
            materieltp.IdItem = id

            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4
            'Ajout de la création d'un article comptable lier à l'item dans le chantier par défaut
            m_helperFact2018.createArticleComptableFromItem(materieltp)
            'Ajoute l'item sur le chantier par defaut 
            Dim lien As New LienChantierItem
            ' Every item created in this class is linked to chantier id 1, fixed in code.
            lien.IdChantier = 1
            lien.IdItem = materieltp.IdItem
            svcLienItemChantier.InsertLienChantierItem(lien)

            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6
            Dim idAnnonce As Integer = 0
            ' Two listing failures are handled the same way: CreateAnnonceMatTP returning Nothing,
            ' or AddAnnonce returning 0. Both leave idAnnonce at 0 and PublierSurInternet False.
            ' The else branch below then writes the cleared flag back, because the item was
            ' already inserted with the flag set.
            If materieltp.PublierSurInternet = True Then

                Dim annonce As PetiteAnnonce = m_paHelper.CreateAnnonceMatTP(ctrltp, materieltp, m_AppContext)
                If annonce IsNot Nothing Then
                    idAnnonce = m_paHelper.AddAnnonce(annonce, materieltp)
                Else
                    materieltp.PublierSurInternet = False
                    idAnnonce = 0
                End If
                If idAnnonce > 0 Then
                    ' Only a positive listing id gets property rows and image links. The
                    ' properties are built from the listing and the item, then inserted as one
                    ' list.
                    annonce.LstItemPropertyAnnonce = m_paHelper.CreateItemPropertyMatTPForAnnonce(annonce, materieltp)
                    m_paHelper.InsertPropertyItemAnnonceList(annonce.LstItemPropertyAnnonce)

                    ' Images are tied to the item only now, because the item had no id before the
                    ' insert above. Each image gets three values. The first is the listing id if
                    ' it is marked for the listing, else 0. The second is the new item id. The
                    ' third is the current user's id, or 1 when there is no registered user with a
                    ' positive id.
                    If materieltp.ListImageItem Is Nothing = False Then
                        If materieltp.ListImageItem.Count > 0 Then
                            For Each img As ImageStored In materieltp.ListImageItem
                                'l'image fait partie du diaporama de la petite annonce
                                If img.EstPourPetiteAnnonce Then
                                    img.IdPetiteAnnonce = idAnnonce
                                Else
                                    img.IdPetiteAnnonce = 0
                                End If
                                img.IdItem = materieltp.IdItem 'Permet au SQL de faire une contrainte d'integrite
                                If m_AppContext.CurrentUserRegister IsNot Nothing AndAlso m_AppContext.CurrentUserRegister.IdUserRegister > 0 Then
                                    img.IdUserRegister = m_AppContext.CurrentUserRegister.IdUserRegister
                                Else
                                    img.IdUserRegister = 1
                                End If
                                svcImageStored.UpdateImageStored(img)
                            Next
                        End If
                    End If

                Else
                    'Erreur à l'ajout de l'annonce , on ne publie rien 
                    materieltp.PublierSurInternet = False
                    ' Stores PublierSurInternet = False on the record that was already inserted.
                    svcGrosMatTP.UpdateMaterielTP(materieltp)
                End If
            Else
                ' When the item is not published, its images are still saved against the new item
                ' with listing id 0, so they are kept without a listing.
                If materieltp.ListImageItem Is Nothing = False Then
                    If materieltp.ListImageItem.Count > 0 Then
                        For Each img As ImageStored In materieltp.ListImageItem
                            img.IdPetiteAnnonce = 0 'Non Publié
                            img.IdItem = materieltp.IdItem 'Permet au SQL de faire une contrainte d'integrite
                            If m_AppContext.CurrentUserRegister IsNot Nothing AndAlso m_AppContext.CurrentUserRegister.IdUserRegister > 0 Then
                                img.IdUserRegister = m_AppContext.CurrentUserRegister.IdUserRegister
                            Else
                                img.IdUserRegister = 1
                            End If
                            svcImageStored.UpdateImageStored(img)
                        Next
                    End If
                End If
            End If

            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
            ' Adding the item to m_ItemsAll lets ReloadGrid show the new row by refiltering in
            ' memory, using the group taken from the saved item.
            m_ItemsAll.Add(materieltp)
            m_IdGroupeItem = materieltp.IdItemGroup
            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
            ReloadGrid(m_IdGroupeItem)
            frmpg.Hide()
        End If
        Finally
            frmpg.Dispose()
            If Frm IsNot Nothing Then Frm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Creates a generic item, but only after the generic item has been configured:
    ''' AppContext.GenericItemLibelleParam must exist with a non-empty NomGenericItem. Otherwise the
    ''' same configuration message is shown in both failing cases. There is no progress dialog,
    ''' accounting article or listing here; only the insert and the chantier link run.
    ''' </summary>
    Private Sub AjouteGenericItem()
        Dim ctrl As New CtrlGenericItem
        ctrl.AppContext = Me.AppContext

        If m_AppContext.GenericItemLibelleParam IsNot Nothing Then
            If m_AppContext.GenericItemLibelleParam.NomGenericItem <> "" Then
                ctrl.CurrentGenericItemLibelle = m_AppContext.GenericItemLibelleParam
                ctrl.TitreForm = m_AppContext.GenericItemLibelleParam.NomGenericItem
                ctrl.CurrentGenericItem = New GenericItem
                ctrl.CurrentGenericItem.IdItemGroup = ItemGroupTypeEnum.Generic
                ctrl.PerformLoad()
                Frm = New FrmContainer(ctrl)

                If Frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ctrl.updateGenericItem()
                    Dim tmpGneriItem As GenericItem = ctrl.CurrentGenericItem
                    ' The new id comes from the insert, and the chantier link that follows needs
                    ' it.
                    Dim id As Integer = svcGenericItem.InsertGenericItem(tmpGneriItem)
                    tmpGneriItem.IdItem = id


                    'Ajoute l'item sur le chantier par defaut 
                    Dim lien As New LienChantierItem
                    lien.IdChantier = 1
                    lien.IdItem = tmpGneriItem.IdItem
                    svcLienItemChantier.InsertLienChantierItem(lien)

                    m_ItemsAll.Add(tmpGneriItem)
                    ' Switches the grid to the Generic group so the new row is visible.
                    m_IdGroupeItem = ItemGroupTypeEnum.Generic
                    ReloadGrid(m_IdGroupeItem)
                End If
                ' Runs only on the path where a dialog was created; the configuration-message
                ' paths never build a form.
                Frm.Dispose()
            Else
                MessageBox.Show("Pour utiliser l'élément générique il est necessaire de le configuré. " &
                                Environment.NewLine & Environment.NewLine &
                                "Pour le configurer, il suffit de vous rendre dans l'écran de paramétrage (icon outil) et de définir la catégorie de biens que vous souhaitez louer et les différentes champs qui vous seront utiles.")
            End If
        Else
            MessageBox.Show("Pour utiliser l'élément générique il est necessaire de le configuré. " &
                            Environment.NewLine & Environment.NewLine &
                            "Pour le configurer, il suffit de vous rendre dans l'écran de paramétrage (icon outil) et de définir la catégorie de biens que vous souhaitez louer et les différentes champs qui vous seront utiles.")
        End If

    End Sub

    ''' <summary>
    ''' Follows the same flow as AjouteMaterielTP for a BienImmobilier: the record is inserted,
    ''' linked to chantier 1 and added to m_ItemsAll. No accounting article, listing or image step
    ''' runs here.
    ''' </summary>
    Private Sub AjouteBienImmo()
        Dim pg As New CtrlProgressBarSimple
        pg.ProgressBar1.Value = 0
        pg.ProgressBar1.Maximum = 10
        pg.TitreProgressBar = "Chargement des données, veuillez patienter ..."
        pg.Label1.Text = ""
        pg.Label1.Visible = False
        pg.AfficheUniquementBoutonFermer = True

        Dim frmpg As New FrmContainer(pg)
        frmpg.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        frmpg.StartPosition = FormStartPosition.CenterScreen
        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2
        frmpg.Show()
        Try

        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6
        Dim ctrlbien As New CtrlBienImmoBase
        ctrlbien.AppContext = AppContext
        ctrlbien.CurrentBienImmo = New BienImmobilier
        ctrlbien.CurrentBienImmo.IdItemGroup = ItemGroupTypeEnum.BienImmobilier

        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
        ctrlbien.performLoad()
        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
        frmpg.Hide()
        Frm = New FrmContainer(ctrlbien)

        ' Saving happens only on OK; on cancel, the Finally just disposes both dialogs.
        If Frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2
            frmpg.Show()

            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4
            ' Pulls the editor's values into CurrentBienImmo before the insert reads them.
            ctrlbien.UpdateBienImmo()

            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6
            Dim bien As BienImmobilier = ctrlbien.CurrentBienImmo
            Dim id As Integer = svcBienImmo.InsertBienImmobilier(bien)
            bien.IdItem = id

            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
            'Ajoute l'item sur le chantier par defaut 
            Dim lien As New LienChantierItem
            lien.IdChantier = 1
            lien.IdItem = bien.IdItem
            svcLienItemChantier.InsertLienChantierItem(lien)
            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 9
            m_ItemsAll.Add(bien)
            m_IdGroupeItem = bien.IdItemGroup
            ReloadGrid(m_IdGroupeItem)
            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
            frmpg.Hide()
        End If
        Finally
            frmpg.Dispose()
            If Frm IsNot Nothing Then Frm.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Creates an Item2018 through the WPF editor, hosted in a WpfContainer. After the insert it
    ''' writes, all keyed by the new id, the address, images, compatible accessories, accounting
    ''' article, chantier link and optional listing. None of these run if the insert does not return
    ''' a positive id.
    ''' </summary>
    Private Sub AjouteItem2018()
        Dim pg As New CtrlProgressBarSimple
        pg.ProgressBar1.Value = 0
        pg.ProgressBar1.Maximum = 10
        pg.TitreProgressBar = "Chargement des données, veuillez patienter ..."
        pg.Label1.Text = ""
        pg.Label1.Visible = False
        pg.AfficheUniquementBoutonFermer = True

        Dim frmpg As New FrmContainer(pg)
        frmpg.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        frmpg.StartPosition = FormStartPosition.CenterScreen
        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2
        frmpg.Show()
        Try


        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6
        Dim ctrlItem2018 As New galrarix.soltetia.UiLib.CtrlItem2018
        ctrlItem2018.AppContext = AppContext
        ctrlItem2018.CurrentItem2018 = New Item2018
        ' Setting the group before PerformLoad means the saved item keeps Item2018 as its group,
        ' which the grid filter uses afterwards.
        ctrlItem2018.CurrentItem2018.IdItemGroup = ItemGroupTypeEnum.Item2018

        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
        ctrlItem2018.PerformLoad()
        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
        frmpg.Hide()
        Dim frmwpf As New galrarix.soltetia.UiLib.WpfContainer(ctrlItem2018)

        ' WPF ShowDialog returns Nullable(Of Boolean). Comparing it with True gives Nothing when
        ' the window closed without a result, and If treats Nothing as False, so only an explicit
        ' True saves.
        If frmwpf.ShowDialog() = True Then
            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2
            frmpg.Show()


            ctrlItem2018.UpdateItem2018()
            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 3
            Dim item2018 As Item2018 = ctrlItem2018.CurrentItem2018
            ' An id of 0 or less counts as a failed insert and leads to the error message further
            ' down.
            item2018.IdItem = svcItem2018.InsertItem2018(item2018)

            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4
            If item2018.IdItem > 0 Then
                ' The address is stamped with the new id and inserted only after the item exists.
                If item2018.AdresseItem IsNot Nothing Then
                    item2018.AdresseItem.IdItem = item2018.IdItem
                    svcLocalisation.InsertAdresse(item2018.AdresseItem)
                End If
                'Gestion des images
                If item2018.ListImageItem Is Nothing = False Then
                    If item2018.ListImageItem.Count > 0 Then
                        For Each img As ImageStored In item2018.ListImageItem
                            img.IdItem = item2018.IdItem
                            If m_AppContext.CurrentUserRegister IsNot Nothing AndAlso m_AppContext.CurrentUserRegister.IdUserRegister > 0 Then
                                img.IdUserRegister = m_AppContext.CurrentUserRegister.IdUserRegister
                            Else
                                img.IdUserRegister = 1
                            End If
                            ' The value returned by UpdateImageStored is written back as the image
                            ' id, so the listing pass below updates the image under that id.
                            img.IdImage = svcImageStored.UpdateImageStored(img)
                        Next
                    End If
                End If
                'Gestion des items Accessoires compatibles
                If ctrlItem2018.LstIdAccessoiresCompatibles IsNot Nothing Then
                    If ctrlItem2018.LstIdAccessoiresCompatibles.Count > 0 Then
                        For Each accessoireid As Integer In ctrlItem2018.LstIdAccessoiresCompatibles
                            Dim acc As New LienItemAccessoire
                            acc.IdAccessoire = accessoireid
                            acc.IdItem = item2018.IdItem
                            svcLienItemAccessoire.InsertLienItemAccessoire(acc)
                        Next
                    End If
                End If

                CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 5
                'Ajout de la création d'un article comptable lier à l'item dans le chantier par défaut
                m_helperFact2018.createArticleComptableFromItem(item2018)
                'Ajoute l'item sur le chantier par defaut 
                Dim lien As New LienChantierItem
                lien.IdChantier = 1
                lien.IdItem = item2018.IdItem
                svcLienItemChantier.InsertLienChantierItem(lien)

                CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6
                Dim idAnnonce As Integer = 0
                If item2018.PublierSurInternet = True Then

                    ' The WPF helper builds the listing from the WPF editor, but m_paHelper adds
                    ' it, gives it its properties and links it.
                    Dim annonce As PetiteAnnonce = m_paHelperWpf.CreateAnnonceItem2018(ctrlItem2018, item2018, m_AppContext)
                    If annonce IsNot Nothing Then
                        idAnnonce = m_paHelper.AddAnnonce(annonce, item2018)
                    Else
                        item2018.PublierSurInternet = False
                        idAnnonce = 0
                    End If
                    If idAnnonce > 0 Then
                        annonce.LstItemPropertyAnnonce = m_paHelper.CreateItemPropertyItem2018ForAnnonce(annonce, item2018)
                        m_paHelper.InsertPropertyItemAnnonceList(annonce.LstItemPropertyAnnonce)

                        If item2018.ListImageItem Is Nothing = False Then
                            If item2018.ListImageItem.Count > 0 Then
                                ' The first image pass already set IdItem and IdUserRegister, so
                                ' this pass only sets the listing id from EstPourPetiteAnnonce.
                                For Each img As ImageStored In item2018.ListImageItem
                                    'l'image fait partie du diaporama de la petite annonce
                                    If img.EstPourPetiteAnnonce Then
                                        img.IdPetiteAnnonce = idAnnonce
                                    Else
                                        img.IdPetiteAnnonce = 0
                                    End If
                                    svcImageStored.UpdateImageStored(img)
                                Next
                            End If
                        End If

                    Else
                        'Erreur à l'ajout de l'annonce , on ne publie rien 
                        item2018.PublierSurInternet = False
                        ' Writes PublierSurInternet = False back onto the inserted Item2018.
                        svcItem2018.UpdateItem2018(item2018)
                    End If
                End If
            Else
                ' Reached when InsertItem2018 returned 0 or less; nothing that depends on the id
                ' was written.
                MessageBox.Show("Une erreur s'est produite à l'enregistrement de l'élement, merci de contacter l'assistance")
            End If

            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
            ' Only a saved item joins m_ItemsAll, but the grid is refiltered in both cases.
            If item2018.IdItem > 0 Then m_ItemsAll.Add(item2018)
            m_IdGroupeItem = item2018.IdItemGroup
            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
            ReloadGrid(m_IdGroupeItem)
            frmpg.Hide()
        End If
        Finally
            frmpg.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Edits the selected grid row. The row's Item only holds list fields, so the full typed object
    ''' is reloaded from the service for its group before the editor opens. With no usable
    ''' selection, or a row whose IdItem is 0 or less, the error message is shown; a group outside
    ''' the four cases does nothing.
    ''' </summary>
    Public Sub Modifier()

        If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanUpdateItem, Me.m_AppContext) = True Then
            m_ItemTmp = GetSelectedItem()
            If m_ItemTmp IsNot Nothing AndAlso m_ItemTmp.IdItem > 0 Then
                m_IdGroupeItem = m_ItemTmp.IdItemGroup

                Select Case m_IdGroupeItem
                    Case CShort(ItemGroupTypeEnum.Generic)
                        Dim tmp As GenericItem = svcGenericItem.GetGenericItemByIdItem(m_ItemTmp.IdItem)
                        ModifierGenericItem(tmp)
                    Case CShort(ItemGroupTypeEnum.MaterielTP)
                        Dim tmp As MaterielTP = svcGrosMatTP.GetMaterielTPByIdItem(m_ItemTmp.IdItem)
                        ModifierMaterielTP(tmp)
                    Case CShort(ItemGroupTypeEnum.BienImmobilier)
                        Dim tmp As BienImmobilier = svcBienImmo.GetBienImmobilierByIdItem(m_ItemTmp.IdItem)
                        ModifierBienImmo(tmp)
                    Case CShort(ItemGroupTypeEnum.Item2018)
                        Dim tmp As Item2018 = svcItem2018.GetItem2018ByIdItem(m_ItemTmp.IdItem)
                        ModifierItem2018(tmp)
                End Select
            Else
                MessageBox.Show("Le logiciel n'arrive pas à récupérer l'élément sélectionné dans la grille , merci de contacter l'assistance")

            End If
        Else
            MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanUpdateItem))
        End If


    End Sub

    ''' <summary>
    ''' Edits a MaterielTP and brings its listing in line with PublierSurInternet. After OK there
    ''' are four outcomes. An existing listing with publish on is updated; an existing listing with
    ''' publish off is deleted and its images detached. No listing with publish on creates one; no
    ''' listing with publish off changes nothing. The item is updated last in every case.
    ''' </summary>
    Public Sub ModifierMaterielTP(tmpMaterielTP As MaterielTP)
        Dim pg As New CtrlProgressBarSimple
        pg.ProgressBar1.Value = 0
        pg.ProgressBar1.Maximum = 10
        pg.TitreProgressBar = "Chargement des données, veuillez patienter ..."
        pg.Label1.Text = ""
        pg.Label1.Visible = False
        pg.AfficheUniquementBoutonFermer = True

        Dim frmpg As New FrmContainer(pg)
        frmpg.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        frmpg.StartPosition = FormStartPosition.CenterScreen
        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2
        frmpg.Show()
        Try

        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 3
        Dim ctrltp As New CtrlMaterielTPBase
        ctrltp.AppContext = AppContext
        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4
        ctrltp.CurrentMaterielTP = tmpMaterielTP
        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6
        ctrltp.performLoad()
        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
        ctrltp.ShowMaterielTP()
        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
        frmpg.Hide()
        ' The edit and duplicate paths pass False as the last container argument and the view
        ' paths pass True; CanUpdateItem is passed as the container's right.
        Dim frmtp As New FrmContainer(ctrltp, UtilisateurDroitEnum.CanUpdateItem, Me.m_AppContext, False)
        If frmtp.ShowDialog() = Windows.Forms.DialogResult.OK Then
            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2
            frmpg.Show()

            ctrltp.UpdateMaterielTP()
            tmpMaterielTP = ctrltp.CurrentMaterielTP

            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4
            'Ajout ou modif 
            Dim idAnnonce As Integer = 0
            ' A listing counts as existing only when the object is present and its IdAnnonce is
            ' positive; otherwise idAnnonce stays 0 and the create branch may run.
            If tmpMaterielTP.PetiteAnnonce IsNot Nothing AndAlso tmpMaterielTP.PetiteAnnonce.IdAnnonce > 0 Then
                idAnnonce = tmpMaterielTP.PetiteAnnonce.IdAnnonce
            End If

            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6
            If idAnnonce > 0 Then
                'Modif 
                If tmpMaterielTP.PublierSurInternet = True Then
                    m_paHelper.UpdateAnnonceMatTP(tmpMaterielTP.PetiteAnnonce, tmpMaterielTP)
                Else
                    'Suppression de l'annonce 
                    m_paHelper.DeleteAnnonce(tmpMaterielTP.PetiteAnnonce)
                    ' After the listing is deleted, each image's listing id is reset to 0 and
                    ' saved, so no image still points at the removed listing.
                    If tmpMaterielTP.ListImageItem Is Nothing = False Then
                        If tmpMaterielTP.ListImageItem.Count > 0 Then
                            For Each img As ImageStored In tmpMaterielTP.ListImageItem
                                img.IdPetiteAnnonce = 0
                                svcImageStored.UpdateImageStored(img)
                            Next

                        End If
                    End If
                End If
            Else
                'Ajout si nécessaire 
                If tmpMaterielTP.PublierSurInternet = True Then
                    'creation de la petite annonce
                    Dim annonce As PetiteAnnonce = m_paHelper.CreateAnnonceMatTP(ctrltp, tmpMaterielTP, m_AppContext)

                    If annonce IsNot Nothing Then
                        idAnnonce = m_paHelper.AddAnnonce(annonce, tmpMaterielTP)
                    Else
                        'Erreur à la création de l'annonce , on ne publie rien 
                        tmpMaterielTP.PublierSurInternet = False
                        idAnnonce = 0
                    End If
                    If idAnnonce > 0 Then

                        ' Every image of the item is linked to the new listing; this path does not
                        ' check EstPourPetiteAnnonce, unlike the creation paths.
                        annonce.LstItemPropertyAnnonce = m_paHelper.CreateItemPropertyMatTPForAnnonce(annonce, tmpMaterielTP)
                        m_paHelper.InsertPropertyItemAnnonceList(annonce.LstItemPropertyAnnonce)
                        If tmpMaterielTP.ListImageItem Is Nothing = False Then
                            If tmpMaterielTP.ListImageItem.Count > 0 Then
                                For Each img As ImageStored In tmpMaterielTP.ListImageItem
                                    img.IdPetiteAnnonce = idAnnonce
                                    img.IdItem = tmpMaterielTP.IdItem  'Pour application de la contrainte d'intégrité
                                    ' Applies the user-id rule of the creation paths, written as
                                    ' nested Ifs: the registered user's id if present and
                                    ' positive, else 1.
                                    If m_AppContext.CurrentUserRegister IsNot Nothing Then
                                        If m_AppContext.CurrentUserRegister.IdUserRegister > 0 Then
                                            img.IdUserRegister = m_AppContext.CurrentUserRegister.IdUserRegister
                                        Else
                                            img.IdUserRegister = 1
                                        End If
                                    Else
                                        img.IdUserRegister = 1
                                    End If
                                    svcImageStored.UpdateImageStored(img)
                                Next
                            End If
                        End If
                    Else
                        'Erreur à la création de l'annonce , on ne publie rien 
                        tmpMaterielTP.PublierSurInternet = False
                    End If
                End If
            End If

            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
            ' Runs for every outcome above, so the stored item also gets any PublierSurInternet
            ' reset made while the listing was being created.
            svcGrosMatTP.UpdateMaterielTP(tmpMaterielTP)

            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 9
            ' Copying the label, activity and group onto the grid's own Item updates that row
            ' without a reload. ReloadGrid then refilters m_ItemsAll, which holds the same
            ' reference.
            m_ItemTmp.Libelle = tmpMaterielTP.Libelle
            m_ItemTmp.IdActiviteType = tmpMaterielTP.IdActiviteType
            m_ItemTmp.IdItemGroup = tmpMaterielTP.IdItemGroup
            m_IdGroupeItem = tmpMaterielTP.IdItemGroup
            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
            ReloadGrid(m_IdGroupeItem)
            frmpg.Hide()
        End If
        frmtp.Dispose()
        Finally
            frmpg.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Edits a generic item without a progress dialog. When NomGenericItem is non-empty, the
    ''' configured generic label and title are passed to the editor; otherwise the editor gets
    ''' Nothing as its label configuration and still opens. On OK only the update service is called,
    ''' with no listing or chantier step.
    ''' </summary>
    Public Sub ModifierGenericItem(tmpGenericItem As GenericItem)
        Dim ctrlg As New CtrlGenericItem
        ctrlg.AppContext = AppContext
        If m_AppContext.GenericItemLibelleParam IsNot Nothing Then
            If m_AppContext.GenericItemLibelleParam.NomGenericItem <> "" Then
                ctrlg.CurrentGenericItemLibelle = m_AppContext.GenericItemLibelleParam
                ctrlg.TitreForm = m_AppContext.GenericItemLibelleParam.NomGenericItem
            Else
                ctrlg.CurrentGenericItemLibelle = Nothing
            End If
        Else
            ctrlg.CurrentGenericItemLibelle = Nothing
        End If
        ctrlg.CurrentGenericItem = tmpGenericItem
        ctrlg.PerformLoad()

        ctrlg.ShowGenericItem()

        Dim frmg As New FrmContainer(ctrlg, UtilisateurDroitEnum.CanUpdateItem, Me.m_AppContext, False)
        If frmg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ctrlg.updateGenericItem()

            tmpGenericItem = ctrlg.CurrentGenericItem
            svcGenericItem.UpdateGenericItem(tmpGenericItem)

            ' Only the label, activity and group are copied back onto the grid row.
            m_ItemTmp.Libelle = tmpGenericItem.Libelle
            m_ItemTmp.IdActiviteType = tmpGenericItem.IdActiviteType
            m_ItemTmp.IdItemGroup = tmpGenericItem.IdItemGroup
            m_IdGroupeItem = CShort(ItemGroupTypeEnum.Generic) 'On force l'affichage du groupe
            ReloadGrid(m_IdGroupeItem)
        End If
        frmg.Dispose()
    End Sub

    ''' <summary>
    ''' Edits a BienImmobilier. The editor is loaded with the object and shows its values; on OK the
    ''' object is updated and its label, activity and group are copied onto the grid row. No listing
    ''' or image handling happens here.
    ''' </summary>
    Public Sub ModifierBienImmo(tmpBienImmo As BienImmobilier)
        Dim pg As New CtrlProgressBarSimple
        pg.ProgressBar1.Value = 0
        pg.ProgressBar1.Maximum = 10
        pg.TitreProgressBar = "Chargement des données, veuillez patienter ..."
        pg.Label1.Text = ""
        pg.Label1.Visible = False
        pg.AfficheUniquementBoutonFermer = True

        Dim frmpg As New FrmContainer(pg)
        frmpg.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        frmpg.StartPosition = FormStartPosition.CenterScreen
        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2
        frmpg.Show()
        Try

        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 3
        Dim ctrlBien As New CtrlBienImmoBase
        ctrlBien.AppContext = AppContext
        ctrlBien.CurrentBienImmo = tmpBienImmo
        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6
        ctrlBien.performLoad()
        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
        ctrlBien.ShowBienImmo()
        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
        frmpg.Hide()
        Dim frmg As New FrmContainer(ctrlBien, UtilisateurDroitEnum.CanUpdateItem, Me.m_AppContext, False)

        ' The progress dialog is shown again only for the save steps, and only after OK.
        If frmg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2
            frmpg.Show()

            ctrlBien.UpdateBienImmo()

            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4
            tmpBienImmo = ctrlBien.CurrentBienImmo
            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 5
            svcBienImmo.UpdateBienImmobilier(tmpBienImmo)

            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6
            m_ItemTmp.Libelle = tmpBienImmo.Libelle
            m_ItemTmp.IdActiviteType = tmpBienImmo.IdActiviteType
            m_ItemTmp.IdItemGroup = tmpBienImmo.IdItemGroup

            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 7
            m_IdGroupeItem = tmpBienImmo.IdItemGroup
            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
            ReloadGrid(m_IdGroupeItem)
            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
            frmpg.Hide()
        End If
        frmg.Dispose()
        Finally
            frmpg.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Edits an Item2018 through the WPF editor. After OK it saves, in this order, the address, the
    ''' accessory links, the listing state (the same four outcomes as ModifierMaterielTP) and
    ''' finally the item itself. It then copies most list-visible fields back onto the grid row.
    ''' </summary>
    Public Sub ModifierItem2018(tmpItem2018 As Item2018)
        Dim pg As New CtrlProgressBarSimple
        pg.ProgressBar1.Value = 0
        pg.ProgressBar1.Maximum = 10
        pg.TitreProgressBar = "Chargement des données, veuillez patienter ..."
        pg.Label1.Text = ""
        pg.Label1.Visible = False
        pg.AfficheUniquementBoutonFermer = True

        Dim frmpg As New FrmContainer(pg)
        frmpg.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        frmpg.StartPosition = FormStartPosition.CenterScreen
        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2
        frmpg.Show()
        Try
        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 3
        Dim ctrlitem2018 As New galrarix.soltetia.UiLib.CtrlItem2018
        ctrlitem2018.AppContext = AppContext
        ' DupliquerItem2018 sets the same flag to True; for an edit it is False.
        ctrlitem2018.EstCreationDupliquer = False
        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4
        ctrlitem2018.CurrentItem2018 = tmpItem2018
        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6
        ctrlitem2018.PerformLoad()
        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
        ctrlitem2018.ShowItem2018()
        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
        frmpg.Hide()
        Dim frmg As New galrarix.soltetia.UiLib.WpfContainer(ctrlitem2018, UtilisateurDroitEnum.CanUpdateItem, Me.m_AppContext, False)

        ' As in AjouteItem2018, a Nothing result from the WPF dialog is treated as a cancel.
        If frmg.ShowDialog() = True Then
            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2
            frmpg.Show()
            ctrlitem2018.UpdateItem2018()

            tmpItem2018 = ctrlitem2018.CurrentItem2018
            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 3
            ' An address created during this edit still has IdItem 0, so it is stamped with the
            ' item id before UpdateAdresse; an address that already had an item id keeps it.
            If tmpItem2018.AdresseItem IsNot Nothing Then
                If tmpItem2018.AdresseItem.IdItem = 0 Then
                    tmpItem2018.AdresseItem.IdItem = tmpItem2018.IdItem
                End If
                svcLocalisation.UpdateAdresse(tmpItem2018.AdresseItem)
            End If

            'Gestion des accessoires compatible
            If ctrlitem2018.LstLienItemAccessoireCompatibleBeforUpdate IsNot Nothing Then
                If ctrlitem2018.LstLienItemAccessoireCompatibleBeforUpdate.Count > 0 Then
                    For Each acc As LienItemAccessoire In ctrlitem2018.LstLienItemAccessoireCompatibleBeforUpdate
                        svcLienItemAccessoire.DeleteLienItemAccessoire(acc)
                    Next
                End If
            End If

            If ctrlitem2018.LstIdAccessoiresCompatibles IsNot Nothing Then
                If ctrlitem2018.LstIdAccessoiresCompatibles.Count > 0 Then
                    For Each accessoireid As Integer In ctrlitem2018.LstIdAccessoiresCompatibles
                        Dim acc As New LienItemAccessoire
                        acc.IdAccessoire = accessoireid
                        acc.IdItem = tmpItem2018.IdItem
                        svcLienItemAccessoire.InsertLienItemAccessoire(acc)
                    Next
                End If
            End If

            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4
            Dim idAnnonce As Integer = 0
            ' An existing listing is one that is present with a positive IdAnnonce; otherwise the
            ' create branch may run.
            If tmpItem2018.PetiteAnnonce IsNot Nothing AndAlso tmpItem2018.PetiteAnnonce.IdAnnonce > 0 Then
                idAnnonce = tmpItem2018.PetiteAnnonce.IdAnnonce
            End If

            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6
            If idAnnonce > 0 Then
                'Modif/suppression 
                If tmpItem2018.PublierSurInternet = True Then
                    m_paHelper.UpdateAnnonceItem2018(tmpItem2018.PetiteAnnonce, tmpItem2018)
                Else
                    'Suppression de l'annonce 
                    m_paHelper.DeleteAnnonce(tmpItem2018.PetiteAnnonce)
                    If tmpItem2018.ListImageItem Is Nothing = False Then
                        If tmpItem2018.ListImageItem.Count > 0 Then
                            For Each img As ImageStored In tmpItem2018.ListImageItem
                                img.IdPetiteAnnonce = 0
                                svcImageStored.UpdateImageStored(img)
                            Next

                        End If
                    End If
                End If
            Else
                'Ajout si nécessaire 
                If tmpItem2018.PublierSurInternet = True Then
                    'creation de la petite annonce
                    Dim annonce As PetiteAnnonce = m_paHelperWpf.CreateAnnonceItem2018(ctrlitem2018, tmpItem2018, m_AppContext)

                    If annonce IsNot Nothing Then
                        idAnnonce = m_paHelper.AddAnnonce(annonce, tmpItem2018)
                    Else
                        'Erreur à la création de l'annonce , on ne publie rien 
                        tmpItem2018.PublierSurInternet = False
                        idAnnonce = 0
                    End If
                    If idAnnonce > 0 Then

                        annonce.LstItemPropertyAnnonce = m_paHelper.CreateItemPropertyItem2018ForAnnonce(annonce, tmpItem2018)
                        m_paHelper.InsertPropertyItemAnnonceList(annonce.LstItemPropertyAnnonce)
                        If tmpItem2018.ListImageItem Is Nothing = False Then
                            If tmpItem2018.ListImageItem.Count > 0 Then
                                ' Every image is linked to the new listing without checking
                                ' EstPourPetiteAnnonce. Each image also gets the item id and the
                                ' same user-id rule used elsewhere.
                                For Each img As ImageStored In tmpItem2018.ListImageItem
                                    img.IdPetiteAnnonce = idAnnonce
                                    img.IdItem = tmpItem2018.IdItem  'Pour application de la contrainte d'intégrité
                                    If m_AppContext.CurrentUserRegister IsNot Nothing Then
                                        If m_AppContext.CurrentUserRegister.IdUserRegister > 0 Then
                                            img.IdUserRegister = m_AppContext.CurrentUserRegister.IdUserRegister
                                        Else
                                            img.IdUserRegister = 1
                                        End If
                                    Else
                                        img.IdUserRegister = 1
                                    End If

                                    svcImageStored.UpdateImageStored(img)
                                Next
                            End If
                        End If
                    Else
                        'Erreur à la création de l'annonce , on ne publie rien 
                        tmpItem2018.PublierSurInternet = False
                    End If
                End If
            End If

            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
            ' Runs after the listing step, so a cleared PublierSurInternet is stored as well.
            svcItem2018.UpdateItem2018(tmpItem2018)
            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 9
            ' Unlike the other edit paths, this one copies many fields, so the grid row and any
            ' code reading m_ItemTmp see the saved Item2018 state, including stock, images and
            ' listing.
            m_ItemTmp.Libelle = tmpItem2018.Libelle
            m_ItemTmp.IdActiviteType = tmpItem2018.IdActiviteType
            m_ItemTmp.IdItemGroup = tmpItem2018.IdItemGroup
            m_ItemTmp.StockQty = tmpItem2018.StockQty
            m_ItemTmp.CodeBarre = tmpItem2018.CodeBarre
            m_ItemTmp.DescriptionCourte = tmpItem2018.DescriptionCourte
            m_ItemTmp.DescriptionLongue = tmpItem2018.DescriptionLongue
            m_ItemTmp.EtatLocation = tmpItem2018.EtatLocation
            m_ItemTmp.IdCurrentAgenceItem = tmpItem2018.IdCurrentAgenceItem
            m_ItemTmp.IdItem = tmpItem2018.IdItem
            m_ItemTmp.ImageItem = tmpItem2018.ImageItem
            m_ItemTmp.Immatriculation = tmpItem2018.Immatriculation
            m_ItemTmp.ListImageItem = tmpItem2018.ListImageItem
            m_ItemTmp.OrdreAffichage = tmpItem2018.OrdreAffichage
            m_ItemTmp.PathImageItem = tmpItem2018.PathImageItem
            m_ItemTmp.PetiteAnnonce = tmpItem2018.PetiteAnnonce
            m_ItemTmp.Reference = tmpItem2018.Reference
            m_ItemTmp.Remarque = tmpItem2018.Remarque
            m_ItemTmp.StockAllowNegatif = tmpItem2018.StockAllowNegatif

            m_IdGroupeItem = tmpItem2018.IdItemGroup
            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
            ReloadGrid(m_IdGroupeItem)
            frmpg.Hide()
        End If
        Finally
            frmpg.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected item after checking CanDeleteItem. The typed object is loaded from the
    ''' service for its group and passed to the matching Supprimer method.
    ''' </summary>
    Public Sub Supprimer()

        If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanDeleteItem, Me.m_AppContext) = True Then
            m_ItemTmp = GetSelectedItem()
            If m_ItemTmp IsNot Nothing AndAlso m_ItemTmp.IdItem > 0 Then
                m_IdGroupeItem = m_ItemTmp.IdItemGroup

                ' Each branch asks for confirmation inside the type-specific Supprimer method,
                ' which takes the item out of m_ItemsAll on Yes. The chantier-link removal and the
                ' accounting update that follow are skipped when the item is still in m_ItemsAll,
                ' i.e. the user answered No (or an Item2018 could not be loaded).
                Select Case m_IdGroupeItem
                    Case CShort(ItemGroupTypeEnum.Generic)
                        Dim tmp As New GenericItem
                        tmp = svcGenericItem.GetGenericItemByIdItem(m_ItemTmp.IdItem)
                        SupprimerGenericItem(tmp)
                        If m_ItemsAll.Contains(m_ItemTmp) Then Exit Sub
                        'Suppression de l'item  dans la liste des chantier
                        SupprimeLienItemChantier(m_ItemTmp)
                        ' Maj de  la facture 2018 même si cela ne peut pas encore servir pour les élément génerique  car on ne pourra jamais de ventes d'element visant l'acheteur final mais pas uniquement une entreprise
                        'qui achète un element et cette entreprise aurait le choix de demander un element genrique car c'est son metier de revendredre chez lui .
                        'Donc cette phrase servira le jour ou quelqu'un vendra un produit ou un service directement à l'acheteur final
                        m_helperFact2018.ResetArticleComptableLier(m_ItemTmp.IdItem)

                    Case CShort(ItemGroupTypeEnum.MaterielTP)
                        Dim tmp As New MaterielTP
                        tmp = svcGrosMatTP.GetMaterielTPByIdItem(m_ItemTmp.IdItem)
                        SupprimerMaterielTP(tmp)
                        If m_ItemsAll.Contains(m_ItemTmp) Then Exit Sub
                        'Suppression de l'item  dans la liste des chantier
                        SupprimeLienItemChantier(m_ItemTmp)
                        ' Maj de  la facture 2018 
                        m_helperFact2018.ResetArticleComptableLier(m_ItemTmp.IdItem)

                    Case CShort(ItemGroupTypeEnum.BienImmobilier)
                        Dim tmp As New BienImmobilier
                        tmp = svcBienImmo.GetBienImmobilierByIdItem(m_ItemTmp.IdItem)
                        SupprimerBienImmo(tmp)
                        If m_ItemsAll.Contains(m_ItemTmp) Then Exit Sub
                        'Suppression de l'item  dans la liste des chantier
                        SupprimeLienItemChantier(m_ItemTmp)
                        ' Maj de  la facture 2018 
                        m_helperFact2018.ResetArticleComptableLier(m_ItemTmp.IdItem)

                    Case CShort(ItemGroupTypeEnum.Item2018)
                        Dim tmp As New Item2018
                        tmp = svcItem2018.GetItem2018ByIdItem(m_ItemTmp.IdItem)
                        SupprimerItem2018(tmp)
                        If m_ItemsAll.Contains(m_ItemTmp) Then Exit Sub
                        'Suppression de l'item  dans la liste des chantier
                        SupprimeLienItemChantier(m_ItemTmp)
                        ' Maj de  la facture 2018 
                        m_helperFact2018.MasqueArticleForDeletedItem(m_ItemTmp.IdItem)
                        m_helperFact2018.ResetArticleComptableLier(m_ItemTmp.IdItem)
                End Select
            Else
                MessageBox.Show("Le logiciel n'arrive pas à récupérer l'élément sélectionné dans la grille des items, merci de contacter l'assistance")

            End If
        Else
            MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanDeleteItem))
        End If

    End Sub


    ''' <summary>
    ''' Asks for confirmation with No as the default button. On Yes it deletes the record, each
    ''' stored image through the image helper, and the listing when one with a positive id exists.
    ''' It then removes m_ItemTmp from both lists, so Supprimer sees the item gone and goes on to
    ''' the chantier and accounting cleanup.
    ''' </summary>
    Public Sub SupprimerMaterielTP(tmpMaterielTP As MaterielTP)
        If MessageBox.Show(String.Format("Confirmez-vous la suppression de l'élément ({0})?", tmpMaterielTP.Libelle), "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            svcGrosMatTP.DeleteMaterielTP(tmpMaterielTP)
            'Suppression des images
            If tmpMaterielTP.ListImageItem Is Nothing = False Then
                If tmpMaterielTP.ListImageItem.Count > 0 Then
                    For Each image In tmpMaterielTP.ListImageItem
                        m_imgHelper.DeleteImageStored(image)
                    Next
                End If
            End If
            'supprimer annonce
            If tmpMaterielTP.PetiteAnnonce IsNot Nothing AndAlso tmpMaterielTP.PetiteAnnonce.IdAnnonce > 0 Then
                m_paHelper.DeleteAnnonce(tmpMaterielTP.PetiteAnnonce)
            End If
            ' When m_ItemsByGroup and m_ItemsAll are the same list, the second Remove finds
            ' nothing and just returns False.
            m_ItemsAll.Remove(m_ItemTmp)
            m_ItemsByGroup.Remove(m_ItemTmp)
            Me.DataGridView1.Refresh()
            'Ajout dans la version 4 Optimisation de l'interface (conception ergonomique)
            m_IdGroupeItem = tmpMaterielTP.IdItemGroup
            ReloadGrid(m_IdGroupeItem)
        End If
    End Sub

    ''' <summary>
    ''' Deleting a generic item only removes the record and the list entries; no image or listing
    ''' cleanup runs here.
    ''' </summary>
    Public Sub SupprimerGenericItem(tmpGenericItem As GenericItem)
        If MessageBox.Show(String.Format("Confirmez-vous la suppression de l'élément ({0})?", tmpGenericItem.Libelle), "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            svcGenericItem.DeleteGenericItem(tmpGenericItem)

            m_ItemsAll.Remove(m_ItemTmp)
            m_ItemsByGroup.Remove(m_ItemTmp)
            Me.DataGridView1.Refresh()
            m_IdGroupeItem = ItemGroupTypeEnum.Generic

            ReloadGrid(m_IdGroupeItem)
        End If
    End Sub

    ''' <summary>
    ''' Deleting a BienImmobilier only removes the record and the list entries; no image or listing
    ''' cleanup runs here.
    ''' </summary>
    Public Sub SupprimerBienImmo(tmpBienImmo As BienImmobilier)

        If MessageBox.Show(String.Format("Confirmez-vous la suppression de l'élément ({0})?", tmpBienImmo.Libelle), "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            svcBienImmo.DeleteBienImmobilier(tmpBienImmo)
            m_ItemsAll.Remove(m_ItemTmp)
            m_ItemsByGroup.Remove(m_ItemTmp)
            Me.DataGridView1.Refresh()
            'Ajout dans la version 4 BugFix 
            m_IdGroupeItem = tmpBienImmo.IdItemGroup
            ReloadGrid(m_IdGroupeItem)
        End If
    End Sub

    Public Sub SupprimerItem2018(tmpItem2018 As Item2018)
        ' A Nothing Item2018, or one whose IdItem is 0 or less, never reaches the confirmation;
        ' the error message is shown instead.
        If tmpItem2018 IsNot Nothing AndAlso tmpItem2018.IdItem > 0 Then
            If MessageBox.Show(String.Format("Confirmez-vous la suppression de l'élément ({0})?", tmpItem2018.Libelle), "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                svcItem2018.DeleteItem2018(tmpItem2018)
                'Suppression des images
                If tmpItem2018.ListImageItem Is Nothing = False Then
                    If tmpItem2018.ListImageItem.Count > 0 Then
                        For Each image In tmpItem2018.ListImageItem
                            m_imgHelper.DeleteImageStored(image)
                        Next
                    End If
                End If
                'supprimer annonce
                If tmpItem2018.PetiteAnnonce IsNot Nothing AndAlso tmpItem2018.PetiteAnnonce.IdAnnonce > 0 Then
                    m_paHelper.DeleteAnnonce(tmpItem2018.PetiteAnnonce)
                End If
                m_ItemsAll.Remove(m_ItemTmp)
                m_ItemsByGroup.Remove(m_ItemTmp)
                Me.DataGridView1.Refresh()
                m_IdGroupeItem = tmpItem2018.IdItemGroup
                ReloadGrid(m_IdGroupeItem)
            End If
        Else
            MessageBox.Show("Le logiciel n'arrive pas à récupérer l'élément sélectionné dans la grille des items, merci de contacter l'assistance")
        End If
    End Sub

    ''' <summary>
    ''' Removes all of the item's chantier links with one call keyed by IdItem. A Nothing item, or
    ''' one whose IdItem is 0 or less, is ignored.
    ''' </summary>
    Public Sub SupprimeLienItemChantier(_it As galrarix.soltetia.CoreStd.Item)
        If _it IsNot Nothing Then
            If _it.IdItem > 0 Then
                svcLienItemChantier.DeleteLienChantierItemByIdItem(_it.IdItem)
            End If
        End If

    End Sub


    ''' <summary>
    ''' Opens the selected item read-only after checking CanShowItem, using the same per-group
    ''' reload as Modifier.
    ''' </summary>
    Private Sub Visualiser()
        If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanShowItem, Me.m_AppContext) = True Then
            m_ItemTmp = GetSelectedItem()
            m_IdGroupeItem = m_ItemTmp.IdItemGroup

            Select Case m_IdGroupeItem
                Case CShort(ItemGroupTypeEnum.Generic)
                    Dim tmp As New GenericItem
                    tmp = svcGenericItem.GetGenericItemByIdItem(m_ItemTmp.IdItem)
                    VisualiserGenericItem(tmp)
                Case CShort(ItemGroupTypeEnum.MaterielTP)
                    Dim tmp As New MaterielTP
                    tmp = svcGrosMatTP.GetMaterielTPByIdItem(m_ItemTmp.IdItem)
                    VisualiserMaterielTP(tmp)
                Case CShort(ItemGroupTypeEnum.BienImmobilier)
                    Dim tmp As New BienImmobilier
                    tmp = svcBienImmo.GetBienImmobilierByIdItem(m_ItemTmp.IdItem)
                    VisualiserBienImmo(tmp)
                Case CShort(ItemGroupTypeEnum.Item2018)
                    Dim tmp As New Item2018
                    tmp = svcItem2018.GetItem2018ByIdItem(m_ItemTmp.IdItem)
                    VisualiserItem2018(tmp)
            End Select
        Else
            MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanShowItem))
        End If

    End Sub

    ''' <summary>
    ''' The view forms are built like the edit forms but with True as the last container argument.
    ''' The result of ShowDialog is ignored, so nothing is saved.
    ''' </summary>
    Public Sub VisualiserMaterielTP(tmpMaterielTP As MaterielTP)
        Dim ctrltp As New CtrlMaterielTPBase
        ctrltp.AppContext = AppContext
        ctrltp.CurrentMaterielTP = tmpMaterielTP
        ctrltp.performLoad()
        ctrltp.ShowMaterielTP()
        Dim frmtp As New FrmContainer(ctrltp, UtilisateurDroitEnum.CanUpdateItem, Me.m_AppContext, True)
        frmtp.ShowDialog()
    End Sub

    Public Sub VisualiserGenericItem(tmpGenericItem As GenericItem)
        Dim ctrlg As New CtrlGenericItem
        ctrlg.AppContext = AppContext
        If m_AppContext.GenericItemLibelleParam IsNot Nothing Then
            If m_AppContext.GenericItemLibelleParam.NomGenericItem <> "" Then
                ctrlg.CurrentGenericItemLibelle = m_AppContext.GenericItemLibelleParam
                ctrlg.TitreForm = m_AppContext.GenericItemLibelleParam.NomGenericItem
            Else
                ctrlg.CurrentGenericItemLibelle = Nothing
            End If
        Else
            ctrlg.CurrentGenericItemLibelle = Nothing
        End If
        ctrlg.CurrentGenericItem = tmpGenericItem
        ctrlg.PerformLoad()

        ctrlg.ShowGenericItem()
        Dim frmg As New FrmContainer(ctrlg, UtilisateurDroitEnum.CanUpdateItem, Me.m_AppContext, True)
        frmg.ShowDialog()
    End Sub

    Public Sub VisualiserBienImmo(tmpBienImmo As BienImmobilier)
        Dim ctrlBien As New CtrlBienImmoBase
        ctrlBien.AppContext = AppContext
        ctrlBien.CurrentBienImmo = tmpBienImmo

        ctrlBien.performLoad()

        ctrlBien.ShowBienImmo()
        Dim frmg As New FrmContainer(ctrlBien, UtilisateurDroitEnum.CanUpdateItem, Me.m_AppContext, True)
        frmg.ShowDialog()
    End Sub

    ''' <summary>
    ''' The Item2018 view sets EstModeLectureSeul and opens with Show, so this window is modeless,
    ''' unlike the other three view paths.
    ''' </summary>
    Public Sub VisualiserItem2018(tmpItem2018 As Item2018)
        Dim ctrlItem2018 As New galrarix.soltetia.UiLib.CtrlItem2018
        ctrlItem2018.AppContext = AppContext
        ctrlItem2018.CurrentItem2018 = tmpItem2018
        ctrlItem2018.EstModeLectureSeul = True
        ctrlItem2018.PerformLoad()

        ctrlItem2018.ShowItem2018()
        Dim frmwpf As New galrarix.soltetia.UiLib.WpfContainer(ctrlItem2018, UtilisateurDroitEnum.CanUpdateItem, Me.m_AppContext, True)
        frmwpf.Show()
    End Sub


    ''' <summary>
    ''' Duplicates the selected item. Its stored object is loaded, opened in the editor with
    ''' EstCreationDupliquer set, and on OK inserted as a new record. The gate here is
    ''' CanUpdateItem, and the free-version count from Ajouter is not applied.
    ''' </summary>
    Public Sub Dupliquer()
        If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanUpdateItem, Me.m_AppContext) = True Then
            m_ItemTmp = GetSelectedItem()
            m_IdGroupeItem = m_ItemTmp.IdItemGroup

            Select Case m_IdGroupeItem
                Case CShort(ItemGroupTypeEnum.Generic)
                    Dim tmp As New GenericItem
                    tmp = svcGenericItem.GetGenericItemByIdItem(m_ItemTmp.IdItem)
                    DupliquerGenericItem(tmp)
                Case CShort(ItemGroupTypeEnum.MaterielTP)
                    Dim tmp As New MaterielTP
                    tmp = svcGrosMatTP.GetMaterielTPByIdItem(m_ItemTmp.IdItem)
                    DupliquerMaterielTP(tmp)
                Case CShort(ItemGroupTypeEnum.BienImmobilier)
                    Dim tmp As New BienImmobilier
                    tmp = svcBienImmo.GetBienImmobilierByIdItem(m_ItemTmp.IdItem)
                    DupliquerBienImmo(tmp)
                Case CShort(ItemGroupTypeEnum.Item2018)
                    Dim tmp As New Item2018
                    tmp = svcItem2018.GetItem2018ByIdItem(m_ItemTmp.IdItem)
                    DupliquerItem2018(tmp)
            End Select
        Else
            MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanUpdateItem))
        End If
    End Sub


    ''' <summary>
    ''' Copies an existing Item2018 opened with EstCreationDupliquer = True and saves it with
    ''' AjouteItem2018's sequence minus the address insert. The insert gives the copy its own id,
    ''' which the images, accessory links, accounting article, chantier link and listing then use.
    ''' </summary>
    Public Sub DupliquerItem2018(_tmpIt2018 As Item2018)
        Dim pg As New CtrlProgressBarSimple
        pg.ProgressBar1.Value = 0
        pg.ProgressBar1.Maximum = 10
        pg.TitreProgressBar = "Chargement des données, veuillez patienter ..."
        pg.Label1.Text = ""
        pg.Label1.Visible = False
        pg.AfficheUniquementBoutonFermer = True

        Dim frmpg As New FrmContainer(pg)
        frmpg.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        frmpg.StartPosition = FormStartPosition.CenterScreen

        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2
        frmpg.Show()
        Try

        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 3
        Dim ctrlItem2018 As New galrarix.soltetia.UiLib.CtrlItem2018
        ctrlItem2018.CurrentItem2018 = _tmpIt2018
        ctrlItem2018.EstCreationDupliquer = True
        ctrlItem2018.AppContext = AppContext

        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6
        ctrlItem2018.PerformLoad()

        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
        ctrlItem2018.ShowItem2018()
        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
        frmpg.Hide()
        Dim frmwpf As New galrarix.soltetia.UiLib.WpfContainer(ctrlItem2018, UtilisateurDroitEnum.CanUpdateItem, Me.m_AppContext, False)

        If frmwpf.ShowDialog() = True Then

            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2
            frmpg.Show()

            ctrlItem2018.UpdateItem2018()

            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 3
            Dim item2018 As Item2018 = ctrlItem2018.CurrentItem2018
            ' The new id is written onto the same object that was loaded from the original, so
            ' every later step refers to the copy's id.
            item2018.IdItem = svcItem2018.InsertItem2018(item2018)

            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4
            If item2018.IdItem > 0 Then
                'Gestion des images
                If item2018.ListImageItem Is Nothing = False Then
                    If item2018.ListImageItem.Count > 0 Then
                        For Each img As ImageStored In item2018.ListImageItem
                            img.IdItem = item2018.IdItem
                            If m_AppContext.CurrentUserRegister IsNot Nothing AndAlso m_AppContext.CurrentUserRegister.IdUserRegister > 0 Then
                                img.IdUserRegister = m_AppContext.CurrentUserRegister.IdUserRegister
                            Else
                                img.IdUserRegister = 1
                            End If
                            img.IdImage = svcImageStored.UpdateImageStored(img)
                        Next
                    End If
                End If
                'Gestion des items Accessoires compatibles
                If ctrlItem2018.LstIdAccessoiresCompatibles IsNot Nothing Then
                    If ctrlItem2018.LstIdAccessoiresCompatibles.Count > 0 Then
                        For Each accessoireid As Integer In ctrlItem2018.LstIdAccessoiresCompatibles
                            Dim acc As New LienItemAccessoire
                            acc.IdAccessoire = accessoireid
                            acc.IdItem = item2018.IdItem
                            svcLienItemAccessoire.InsertLienItemAccessoire(acc)
                        Next
                    End If
                End If

                CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 5
                'Ajout de la création d'un article comptable lier à l'item dans le chantier par défaut
                m_helperFact2018.createArticleComptableFromItem(item2018)
                'Ajoute l'item sur le chantier par defaut 
                Dim lien As New LienChantierItem
                lien.IdChantier = 1
                lien.IdItem = item2018.IdItem
                svcLienItemChantier.InsertLienChantierItem(lien)

                CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6
                Dim idAnnonce As Integer = 0
                If item2018.PublierSurInternet = True Then

                    Dim annonce As PetiteAnnonce = m_paHelperWpf.CreateAnnonceItem2018(ctrlItem2018, item2018, m_AppContext)
                    If annonce IsNot Nothing Then
                        idAnnonce = m_paHelper.AddAnnonce(annonce, item2018)
                    Else
                        item2018.PublierSurInternet = False
                        idAnnonce = 0
                    End If
                    If idAnnonce > 0 Then
                        annonce.LstItemPropertyAnnonce = m_paHelper.CreateItemPropertyItem2018ForAnnonce(annonce, item2018)
                        m_paHelper.InsertPropertyItemAnnonceList(annonce.LstItemPropertyAnnonce)

                        If item2018.ListImageItem Is Nothing = False Then
                            If item2018.ListImageItem.Count > 0 Then
                                For Each img As ImageStored In item2018.ListImageItem
                                    'l'image fait partie du diaporama de la petite annonce
                                    If img.EstPourPetiteAnnonce Then
                                        img.IdPetiteAnnonce = idAnnonce
                                    Else
                                        img.IdPetiteAnnonce = 0
                                    End If
                                    svcImageStored.UpdateImageStored(img)
                                Next
                            End If
                        End If

                    Else
                        'Erreur à l'ajout de l'annonce , on ne publie rien 
                        item2018.PublierSurInternet = False
                        svcItem2018.UpdateItem2018(item2018)
                    End If
                End If
            Else
                MessageBox.Show("Une erreur s'est produite à l'enregistrement de l'élement, merci de contacter l'assistance")
            End If

            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
            If item2018.IdItem > 0 Then m_ItemsAll.Add(item2018)
            m_IdGroupeItem = item2018.IdItemGroup
            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
            ReloadGrid(m_IdGroupeItem)
            frmpg.Hide()
        End If
        Finally
            frmpg.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Duplicates a MaterielTP. After OK it follows AjouteMaterielTP's steps: insert, accounting
    ''' article, chantier link 1, listing and images, then the row is added to m_ItemsAll.
    ''' </summary>
    Public Sub DupliquerMaterielTP(_tmpMaterielTP As MaterielTP)
        Dim pg As New CtrlProgressBarSimple
        pg.ProgressBar1.Value = 0
        pg.ProgressBar1.Maximum = 10
        pg.TitreProgressBar = "Chargement des données, veuillez patienter ..."
        pg.Label1.Text = ""
        pg.Label1.Visible = False
        pg.AfficheUniquementBoutonFermer = True

        Dim frmpg As New FrmContainer(pg)
        frmpg.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        frmpg.StartPosition = FormStartPosition.CenterScreen

        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2
        frmpg.Show()
        Try

        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 3
        Dim ctrltp As New CtrlMaterielTPBase

        ctrltp.EstCreationDupliquer = True
        ctrltp.AppContext = AppContext

        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4
        ctrltp.CurrentMaterielTP = _tmpMaterielTP

        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6
        ctrltp.performLoad()

        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
        ctrltp.ShowMaterielTP()
        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
        frmpg.Hide()
        Dim frmtp As New FrmContainer(ctrltp, UtilisateurDroitEnum.CanUpdateItem, Me.m_AppContext, False)
        If frmtp.ShowDialog() = Windows.Forms.DialogResult.OK Then
            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2
            frmpg.Show()

            ctrltp.UpdateMaterielTP()
            Dim materieltp As MaterielTP = ctrltp.CurrentMaterielTP
            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 3
            Dim id As Integer = svcGrosMatTP.InsertMaterielTP(materieltp)
            materieltp.IdItem = id

            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4

            'Ajout de la création d'un article comptable lier à l'item dans le chantier par défaut
            m_helperFact2018.createArticleComptableFromItem(materieltp)
            'Ajoute l'item sur le chantier par defaut 
            Dim lien As New LienChantierItem
            lien.IdChantier = 1
            lien.IdItem = materieltp.IdItem
            svcLienItemChantier.InsertLienChantierItem(lien)

            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6
            Dim idAnnonce As Integer = 0
            If materieltp.PublierSurInternet = True Then

                Dim annonce As PetiteAnnonce = m_paHelper.CreateAnnonceMatTP(ctrltp, materieltp, m_AppContext)
                If annonce IsNot Nothing Then
                    idAnnonce = m_paHelper.AddAnnonce(annonce, materieltp)
                Else
                    materieltp.PublierSurInternet = False
                    idAnnonce = 0
                End If
                If idAnnonce > 0 Then
                    annonce.LstItemPropertyAnnonce = m_paHelper.CreateItemPropertyMatTPForAnnonce(annonce, materieltp)
                    m_paHelper.InsertPropertyItemAnnonceList(annonce.LstItemPropertyAnnonce)

                    If materieltp.ListImageItem Is Nothing = False Then
                        If materieltp.ListImageItem.Count > 0 Then
                            For Each img As ImageStored In materieltp.ListImageItem
                                'l'image fait partie du diaporama de la petite annonce
                                If img.EstPourPetiteAnnonce Then
                                    img.IdPetiteAnnonce = idAnnonce
                                Else
                                    img.IdPetiteAnnonce = 0
                                End If

                                img.IdItem = materieltp.IdItem 'Permet au SQL de faire une contrainte d'integrite
                                If m_AppContext.CurrentUserRegister IsNot Nothing AndAlso m_AppContext.CurrentUserRegister.IdUserRegister > 0 Then
                                    img.IdUserRegister = m_AppContext.CurrentUserRegister.IdUserRegister
                                Else
                                    img.IdUserRegister = 1
                                End If
                                svcImageStored.UpdateImageStored(img)
                            Next
                        End If
                    End If

                Else
                    ' The listing failed or was never created, so the inserted copy is updated
                    ' with PublierSurInternet = False.
                    materieltp.PublierSurInternet = False
                    svcGrosMatTP.UpdateMaterielTP(materieltp)
                End If
            Else
                'Ajout 090317 pour gestion de la sauvegarde des images meme si non publié
                If materieltp.ListImageItem Is Nothing = False Then
                    If materieltp.ListImageItem.Count > 0 Then
                        For Each img As ImageStored In materieltp.ListImageItem
                            img.IdPetiteAnnonce = 0 'Non Publié
                            img.IdItem = materieltp.IdItem 'Permet au SQL de faire une contrainte d'integrite
                            If m_AppContext.CurrentUserRegister IsNot Nothing AndAlso m_AppContext.CurrentUserRegister.IdUserRegister > 0 Then
                                img.IdUserRegister = m_AppContext.CurrentUserRegister.IdUserRegister
                            Else
                                img.IdUserRegister = 1
                            End If
                            svcImageStored.UpdateImageStored(img)
                        Next
                    End If
                End If
            End If

            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
            m_ItemsAll.Add(materieltp)
            m_IdGroupeItem = materieltp.IdItemGroup
            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
            ReloadGrid(m_IdGroupeItem)
            frmpg.Hide()
        End If
        frmtp.Dispose()
        Finally
            frmpg.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Duplicates a generic item. Unlike AjouteGenericItem, it does not require a configured
    ''' generic label; the editor gets Nothing as its label when none is set. On OK the copy is
    ''' inserted and linked to chantier 1.
    ''' </summary>
    Public Sub DupliquerGenericItem(_tmpGenericItem As GenericItem)
        Dim ctrlg As New CtrlGenericItem
        ctrlg.AppContext = AppContext
        ctrlg.EstCreationDupliquer = True
        If m_AppContext.GenericItemLibelleParam IsNot Nothing Then
            If m_AppContext.GenericItemLibelleParam.NomGenericItem <> "" Then
                ctrlg.CurrentGenericItemLibelle = m_AppContext.GenericItemLibelleParam
                ctrlg.TitreForm = m_AppContext.GenericItemLibelleParam.NomGenericItem
            Else
                ctrlg.CurrentGenericItemLibelle = Nothing
            End If
        Else
            ctrlg.CurrentGenericItemLibelle = Nothing
        End If
        ctrlg.CurrentGenericItem = _tmpGenericItem
        ctrlg.PerformLoad()

        ctrlg.ShowGenericItem()
        Dim frmg As New FrmContainer(ctrlg, UtilisateurDroitEnum.CanUpdateItem, Me.m_AppContext, False)

        If frmg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ctrlg.updateGenericItem()

            Dim tmpGneriItem As GenericItem = ctrlg.CurrentGenericItem
            Dim id As Integer = svcGenericItem.InsertGenericItem(tmpGneriItem)
            tmpGneriItem.IdItem = id

            'Ajoute l'item sur le chantier par defaut 
            Dim lien As New LienChantierItem
            lien.IdChantier = 1
            lien.IdItem = tmpGneriItem.IdItem
            svcLienItemChantier.InsertLienChantierItem(lien)

            m_ItemsAll.Add(tmpGneriItem)

            m_IdGroupeItem = ItemGroupTypeEnum.Generic
            ReloadGrid(m_IdGroupeItem)
        End If
        frmg.Dispose()
    End Sub

    ''' <summary>
    ''' Duplicates a BienImmobilier: insert, chantier link and list entry. This path passes
    ''' CanCreateItem to its container, where the other duplicate paths pass CanUpdateItem.
    ''' </summary>
    Public Sub DupliquerBienImmo(_tmpBienImmo As BienImmobilier)
        Dim pg As New CtrlProgressBarSimple
        pg.ProgressBar1.Value = 0
        pg.ProgressBar1.Maximum = 10
        pg.TitreProgressBar = "Chargement des données, veuillez patienter ..."
        pg.Label1.Text = ""
        pg.Label1.Visible = False
        pg.AfficheUniquementBoutonFermer = True

        Dim frmpg As New FrmContainer(pg)
        frmpg.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        frmpg.StartPosition = FormStartPosition.CenterScreen
        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2
        frmpg.Show()
        Try

        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 3
        Dim ctrlBienImmo As New CtrlBienImmoBase
        ctrlBienImmo.AppContext = AppContext
        ctrlBienImmo.EstCreationDupliquer = True
        ctrlBienImmo.CurrentBienImmo = _tmpBienImmo
        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6
        ctrlBienImmo.performLoad()
        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
        ctrlBienImmo.ShowBienImmo()
        CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
        frmpg.Hide()
        Dim frmg As New FrmContainer(ctrlBienImmo, UtilisateurDroitEnum.CanCreateItem, Me.m_AppContext, False)

        If frmg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2
            frmpg.Show()

            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4
            ctrlBienImmo.UpdateBienImmo()

            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6

            Dim bien As BienImmobilier = ctrlBienImmo.CurrentBienImmo
            Dim id As Integer = svcBienImmo.InsertBienImmobilier(bien)

            bien.IdItem = id

            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
            'Ajoute l'item sur le chantier par defaut 
            Dim lien As New LienChantierItem
            lien.IdChantier = 1
            lien.IdItem = bien.IdItem
            svcLienItemChantier.InsertLienChantierItem(lien)

            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 9
            m_ItemsAll.Add(bien)
            m_IdGroupeItem = bien.IdItemGroup
            ReloadGrid(m_IdGroupeItem)
            CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
            frmpg.Hide()
        End If
        frmg.Dispose()
        Finally
            frmpg.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' After confirmation, moves the selected item to the archive chantier. All of its events are
    ''' reassigned to that chantier, and the item is linked to every chantier flagged EstArchive and
    ''' unlinked from every other one. The grid and m_ItemsAll are left unchanged.
    ''' </summary>
    Private Sub btnArchiver_Click(sender As Object, e As EventArgs) Handles btnArchiver.Click

        m_ItemTmp = GetSelectedItem()
        If m_ItemTmp IsNot Nothing AndAlso m_ItemTmp.IdItem > 0 Then
            ' The confirmation's default button is No, so pressing Enter cancels the archiving.
            Dim res As Windows.Forms.DialogResult = MessageBox.Show(String.Format("Confirmez-vous l'archivage de l'élément ({0}), toutes les locations de cet élément seront transféré sur le chantier ARCHIVE ?", m_ItemTmp.Libelle), "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If res = Windows.Forms.DialogResult.Yes Then
                Dim pg As New CtrlProgressBarSimple
                pg.ProgressBar1.Value = 0
                pg.ProgressBar1.Maximum = 10
                pg.TitreProgressBar = "Archivage de l'élément sur le chantier archive, veuillez patienter ..."
                pg.Label1.Text = ""
                pg.Label1.Visible = False
                pg.AfficheUniquementBoutonFermer = True

                Dim frmpg As New FrmContainer(pg)
                frmpg.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
                frmpg.StartPosition = FormStartPosition.CenterScreen
                frmpg.Show()
                CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2

                Dim svc As IServiceChantier = ServiceFactory.CreateServiceChantier
                Dim svcevnt As IServiceEvenement = ServiceFactory.CreateServiceEvenement
                Dim svcLien As IServiceChantier = ServiceFactory.CreateServiceChantier
                Dim flt As New ChantierFiltre
                flt.EstArchive = True
                ' The archive chantier is used only when the filter returns exactly one; with none
                ' or several, every archiving step below is skipped.
                Dim lst As ChantierList = svc.GetChantierList(flt)
                Dim ch_archive As Chantier = Nothing
                If lst IsNot Nothing AndAlso lst.Count = 1 Then
                    ch_archive = lst(0)
                End If
                CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4
                If ch_archive IsNot Nothing AndAlso ch_archive.IdChantier > 0 Then
                    'Vidange de tous les evenements lié à l'item sur le chantier archive
                    Dim fltEvnt As New EvenementFiltre
                    ' The event filter holds only this item's id, so only events linked to it are
                    ' moved.
                    fltEvnt.ListIdItemsLier.Add(m_ItemTmp.IdItem)
                    Dim lstEvnt As EvenementList = svcevnt.GetEvenementListByFiltre(fltEvnt, String.Empty)
                    If lstEvnt IsNot Nothing AndAlso lstEvnt.Count > 0 Then
                        For Each evnt As Evenement In lstEvnt
                            evnt.IdChantier = ch_archive.IdChantier
                            svcevnt.UpdateEvenement(evnt)
                        Next
                    End If
                    CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 5
                    'puis on remet a plat la liste des chantier 
                    lst = Nothing
                    ' The filter is reset and reused to list every chantier, because each one has
                    ' to be checked for links to the item.
                    flt.ResetFiltre()
                    lst = svc.GetChantierList(flt)
                    'on change la liaison entre le chantier et l'item
                    CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 7
                    If lst IsNot Nothing AndAlso lst.Count > 0 Then
                        For Each tmpch As Chantier In lst
                            'Pour le chantier archive, on lie l'item , sur les autres chantier on utilise le service liencfantieritem pour suprimmer 
                            If tmpch.EstArchive Then
                                Dim lien As New LienChantierItem
                                lien.IdItem = m_ItemTmp.IdItem
                                lien.IdChantier = tmpch.IdChantier
                                svcLien.InsertLienChantierItem(lien)
                            Else
                                ' Links on non-archive chantiers are checked one by one, and only
                                ' those whose IdItem matches are deleted.
                                Dim llien As List(Of LienChantierItem) = svcLien.GetLienChantierItemListByIdChantier(tmpch.IdChantier)
                                If llien IsNot Nothing AndAlso llien.Count > 0 Then
                                    For Each lien As LienChantierItem In llien
                                        If lien.IdItem = m_ItemTmp.IdItem Then
                                            svcLien.DeleteLienChantierItem(lien)
                                        End If
                                    Next
                                End If
                            End If
                        Next
                    End If
                    CType(frmpg.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
                    frmpg.Hide()
                    'NB Maj quand on changemde chantier , pour le moment on reste sur le chantier archive 
                    MessageBox.Show("Archivage terminé")
                End If
            End If
        End If


    End Sub


    ''' <summary>
    ''' Builds one bound text column. DataPropertyName names the Item property read for each row,
    ''' the cells are centred, and the column sizes itself to fit all cells.
    ''' </summary>
    Public Function CreateColumn(ByVal name As String,
                                 ByVal headerText As String,
                                 ByVal boundProperty As String) As DataGridViewTextBoxColumn
        ' Create and add text box column
        Dim column As New DataGridViewTextBoxColumn
        column.Name = name
        column.DataPropertyName = boundProperty
        column.HeaderText = headerText
        column.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Return column
    End Function

    Private colIdItem As DataGridViewTextBoxColumn
    Private colLibelleItem As DataGridViewTextBoxColumn
    Private colReference As DataGridViewTextBoxColumn
    Private colImmat As DataGridViewTextBoxColumn
    Private colStock As DataGridViewTextBoxColumn
    Private colGroupIdItem As DataGridViewTextBoxColumn
    Private colActiviteItem As DataGridViewTextBoxColumn

    ''' <summary>
    ''' Builds seven column objects but adds only Libellé, Référence, Immatriculation and Stock to
    ''' the grid, in that order. Libellé is set to Fill so it takes the width that is left over.
    ''' </summary>
    Public Sub CreateColumns()
        colIdItem = CreateColumn("colIdItem", "Id", "idItem")
        colGroupIdItem = CreateColumn("colGroupIdItem", "Type", "") 'La colonne est remplie par la methode de calllback DataGridView_CellValueNeeded
        colLibelleItem = CreateColumn("colLibelleItem", "Libellé", "Libelle")
        colActiviteItem = CreateColumn("colActiviteItem", "Activité", "IdActiviteType")
        colReference = CreateColumn("colReference", "Référence", "Reference")
        colImmat = CreateColumn("colImmat", "Immatriculation", "Immatriculation")
        colStock = CreateColumn("colStock", "Stock", "StockQty")
        colLibelleItem.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        DataGridView1.Columns.AddRange(New DataGridViewColumn() {colLibelleItem, colReference, colImmat, colStock})
    End Sub

    ''' <summary>
    ''' Reloads every item from the service, ordered by the mode in ModeClassementItem, and binds
    ''' it. m_ItemsAll and m_ItemsByGroup become the same list, so changes to one show in the other.
    ''' </summary>
    Public Sub ShowItems()
        m_ItemsAll = New SortableBindingList(Of Item)(svcItem.GetItemList(m_AppContext.ModeClassementItem))
        m_ItemsByGroup = m_ItemsAll
        Me.DataGridView1.DataSource = m_ItemsByGroup

    End Sub


    ''' <summary>
    ''' Loads only one group from the service and makes it the whole of m_ItemsAll. A later
    ''' in-memory filter on any other group then returns no rows until ShowItems runs again.
    ''' </summary>
    Public Sub ShowItemsByGroupItem(ByVal _idGroupItem As Short)
        m_ItemsAll = New SortableBindingList(Of Item)(svcItem.GetItemListByGroupItem(_idGroupItem))
        m_ItemsByGroup = m_ItemsAll

        Me.DataGridView1.DataSource = m_ItemsByGroup

    End Sub

    ''' <summary>
    ''' Group 0 and TousLesTypes reload everything from the service; any other id filters the
    ''' current m_ItemsAll in memory. Example: the MaterielTP id binds a new list holding only the
    ''' m_ItemsAll items whose IdItemGroup is MaterielTP.
    ''' </summary>
    Private Sub ShowItemsByGroupId(ByVal _id As Short)

        If _id <> 0 And _id <> ItemGroupTypeEnum.TousLesTypes Then
            m_ItemsByGroup = New SortableBindingList(Of Item)
            m_ItemsByGroup = GetListItemsByIdGroup(CType(_id, ItemGroupTypeEnum))
            Me.DataGridView1.DataSource = m_ItemsByGroup
        Else
            ShowItems()
        End If

    End Sub

    ''' <summary>
    ''' Returns the bound Item only when exactly one row is selected and that row has a bound
    ''' object. No selection, several selected rows, or the empty new-row placeholder all return
    ''' Nothing.
    ''' </summary>
    Private Function GetSelectedItem() As Item
        If Me.DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            Dim tmpRow As DataGridViewRow = DataGridView1.SelectedRows(0)
            If tmpRow.DataBoundItem IsNot Nothing Then
                Return CType(tmpRow.DataBoundItem, Item)
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' The parameterless overload always goes back to the service; the Short overload follows
    ''' ShowItemsByGroupId's rules.
    ''' </summary>
    Private Sub ReloadGrid()
        ShowItems()
    End Sub
    Private Sub ReloadGrid(ByVal _id As Short)
        ShowItemsByGroupId(_id)
    End Sub

    ''' <summary>
    ''' Supplies the text of the Type column, which has no bound property. A generic item shows the
    ''' configured NomGenericItem when one is set; otherwise the enum label from
    ''' ItemGroupTypeEnumTools is shown. The configured name is padded with five spaces before and
    ''' four after, the enum label with four on each side. Any error is shown with its full text.
    ''' </summary>
    Private Sub DataGridView_CellValueNeeded(sender As Object, e As DataGridViewCellValueEventArgs) Handles DataGridView1.CellValueNeeded

        Try
            If e.ColumnIndex = colGroupIdItem.Index Then
                If (TypeOf DataGridView1.Rows(e.RowIndex).DataBoundItem Is Item) Then
                    Dim idgroup As Short = CType(DataGridView1.Rows(e.RowIndex).DataBoundItem, Item).IdItemGroup
                    'Test si on utilise un element generique on affiche son libelle perso sinon on réaffiche le type 
                    'element generique pour ne pas perdre l'utilisateur 
                    Dim nom As String = ""
                    If idgroup = ItemGroupTypeEnum.Generic Then
                        If m_AppContext.GenericItemLibelleParam IsNot Nothing Then
                            If m_AppContext.GenericItemLibelleParam.NomGenericItem <> "" Then
                                nom = "     " & m_AppContext.GenericItemLibelleParam.NomGenericItem & "    "
                            Else
                                nom = "    " & ItemGroupTypeEnumTools.GetLibelle(CType(idgroup, ItemGroupTypeEnum)) & "    "
                            End If
                        Else
                            nom = "    " & ItemGroupTypeEnumTools.GetLibelle(CType(idgroup, ItemGroupTypeEnum)) & "    "
                        End If
                    Else
                        nom = "    " & ItemGroupTypeEnumTools.GetLibelle(CType(idgroup, ItemGroupTypeEnum)) & "    "
                    End If
                    e.Value = nom
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Double-click prefers editing: with CanUpdateItem it opens Modifier, else with CanShowItem it
    ''' opens Visualiser, else it shows the CanShowItem rights message. Modifier and Visualiser
    ''' check their right again themselves.
    ''' </summary>
    Private Sub DataGridView_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick

        Try
            'Sablier
            Cursor.Current = Cursors.WaitCursor
            If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanUpdateItem, Me.m_AppContext) = True Then
                Modifier()

            ElseIf m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanShowItem, Me.m_AppContext) = True Then
                Visualiser()

            Else
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanShowItem))
            End If
            'Sablier
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Modify, delete and view are enabled only while exactly one row is selected, which matches
    ''' GetSelectedItem returning Nothing in every other case.
    ''' </summary>
    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        If Me.DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            Me.btnModifier.Enabled = True
            Me.btnSupprimer.Enabled = True
            Me.BtnVisualiser.Enabled = True
        Else
            Me.btnModifier.Enabled = False
            Me.btnSupprimer.Enabled = False
            Me.BtnVisualiser.Enabled = False
        End If
    End Sub


    Private Sub CtrlItemsGrid_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Returns a new plain BindingList holding the same Item references as m_ItemsAll for the given
    ''' group; a Nothing m_ItemsAll gives an empty list.
    ''' </summary>
    Private Function GetListItemsByIdGroup(ByVal _type As ItemGroupTypeEnum) As BindingList(Of Item)
        Dim lst As New BindingList(Of Item)
        If m_ItemsAll IsNot Nothing Then
            For Each it As Item In m_ItemsAll
                If it.IdItemGroup = _type Then
                    lst.Add(it)
                End If
            Next
        End If
        Return lst
    End Function


#Region "Methodes de l'interface IContainable"

    ''' <summary>
    ''' No value is assigned, so the function returns the Boolean default, False.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements UiLibForm.IContainable.PerformOK

    End Function

    ''' <summary>
    ''' Always lets the host close.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements UiLibForm.IContainable.PerformClosing
        Return True
    End Function

    ''' <summary>
    ''' Builds a new ContainableProperties on each read, with the close button on, the title taken
    ''' from TitreFormulaire, and NoAcceptBouton set.
    ''' </summary>
    Public ReadOnly Property Properties As UiLibForm.ContainableProperties Implements UiLibForm.IContainable.Properties
        Get
            Dim tmp As New UiLibForm.ContainableProperties
            tmp.AffichageBoutonFermer = True
            tmp.Title = Me.m_TitreFormulaire
            tmp.NoAcceptBouton = True
            Return tmp
        End Get
    End Property

    Public ReadOnly Property CustomEvents As UiLibForm.ContainableEvents Implements UiLibForm.IContainable.CustomEvents
        Get
            Return Me.myEvents
        End Get
    End Property


#End Region

End Class
