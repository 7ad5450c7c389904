' Lets the user reorder items by drag and drop in a list box and saves each item's new
' OrdreAffichage through the item service. The control is hosted through IContainable, which
' supplies its title, a close button and no accept button, and always allows OK and closing. The
' constructor creates the services. PerformLoad needs AppContext set first, because it asks the
' installer service whether CurrentUserRegister is allowed pro features. Saving only happens when
' that check passed.
Imports galrarix.soltetia.CoreStd
Imports System.ComponentModel
Public Class CtrlListBoxOrdreItem
    Implements IContainable

    Private myEvents As New ContainableEvents
    Private m_ItemsAll As BindingList(Of Item)
    Private m_vProOk As Boolean = False
    Private svcItem As galrarix.soltetia.ServiceStd.IServiceItem
    Private svcInstaller As galrarix.soltetia.ServiceStd.IServiceInstaller

    Private m_AppContext As galrarix.soltetia.CoreStd.ParametrageGeneral


    ''' <summary>
    ''' Interface utilisee pour le parametrage de l application (la configuration).
    ''' </summary>
    Public Property AppContext() As ParametrageGeneral
        Get
            Return Me.m_AppContext
        End Get
        Set(ByVal value As ParametrageGeneral)
            Me.m_AppContext = value
        End Set
    End Property

    Private m_ItemGroupTypes As ItemGroupTypeList
    Public Property ItemGroupTypes As ItemGroupTypeList
        Get
            Return m_ItemGroupTypes
        End Get
        Set(value As ItemGroupTypeList)
            m_ItemGroupTypes = value
        End Set
    End Property

    Public Property VPro As Boolean

    ''' <summary>
    ''' Only used by LoadItems when the service supplies the list.
    ''' </summary>
    Private m_ModeClassementItem As Short = ModeClassementItemEnum.ParOrdreAffichageClassique
    Public Property ModeClassementItem As Short
        Get
            Return m_ModeClassementItem
        End Get
        Set(value As Short)
            m_ModeClassementItem = value
        End Set
    End Property


    Public Sub New()

        ' Cet appel est requis par le concepteur.
        Me.InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        InitialiseInterface()
    End Sub
    Private Sub InitialiseInterface()
        svcItem = galrarix.soltetia.ServiceStd.ServiceFactory.CreateServiceItem
        svcInstaller = galrarix.soltetia.ServiceStd.ServiceFactory.CreateServiceInstaller()

    End Sub
    Public Sub PerformLoad()
        AppliqueRestrictionPro(svcInstaller.GetAutaurisationPro(Me.m_AppContext.CurrentUserRegister))
    End Sub

    ''' <summary>
    ''' Without authorisation the warning label is shown at the top, and the list box is moved below
    ''' it and shortened by the label's height. Dragging still works, but SaveOrdreAffichage writes
    ''' nothing.
    ''' </summary>
    Private Sub AppliqueRestrictionPro(ByVal _bAutorise As Boolean)

        Me.m_vProOk = _bAutorise
        If Not _bAutorise Then
            Me.lblVproUniquement.Visible = True
            Me.ListBox1.Top = Me.lblVproUniquement.Height
            Me.ListBox1.Height = Me.ListBox1.Height - Me.lblVproUniquement.Height
        Else
            Me.lblVproUniquement.Visible = False
            Me.ListBox1.Top = 0
        End If
    End Sub


    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Return True
    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            ' A new instance is built on every read, so changes made to the returned object are
            ' not kept.
            Dim p As New ContainableProperties
            p.AffichageBoutonFermer = True
            p.Title = "Ordre d'affichage des éléments dans le planning"
            p.NoAcceptBouton = True
            Return p
        End Get
    End Property

    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return Me.myEvents
        End Get
    End Property
    Public Sub LoadItems()
        m_ItemsAll = New SortableBindingList(Of Item)(svcItem.GetItemList(m_ModeClassementItem))
    End Sub
    ''' <summary>
    ''' A null or empty list falls back to the service, loaded in ModeClassementItem order.
    ''' </summary>
    Public Sub ShowItems(ByVal _lstItem As ItemList)
        If _lstItem IsNot Nothing AndAlso _lstItem.Count > 0 Then
            m_ItemsAll = New SortableBindingList(Of Item)(_lstItem)
        Else
            LoadItems()
        End If
        RempliListBox(Me.m_ItemGroupTypes)
    End Sub

    Private Sub RempliListBox(ByVal lst As ItemGroupTypeList)
        'Remplir les données lues dans la liste
        ListBox1.DisplayMember = "Libelle"
        ListBox1.ValueMember = "IdItem"
        ListBox1.Items.Clear()
        ' Items are added in the order they are held, so the starting position in the list box is
        ' the order the list or service supplied.
        For Each nItem As Item In m_ItemsAll
            ListBox1.Items.Add(nItem)
        Next
    End Sub

    ''' <summary>
    ''' Numbers list box rows from 1 by position and sends only the items whose OrdreAffichage
    ''' changed. For example, with A=1, B=2, C=3 displayed as A, C, B, C becomes 2 and B becomes 3,
    ''' so two items are updated. The Item objects themselves are changed before the service call.
    ''' </summary>
    Public Sub SaveOrdreAffichage()
        'On boucle sur toutes les lignes pour mettre à jour le champ "ordre"
        'Afin de sauvegarder l'ordre des colonnes.
        Dim nOrdre As Integer = 1
        Dim lstAMaj As New ItemList

        If m_vProOk Then
            For Each nItem As Item In Me.ListBox1.Items
                If nItem.OrdreAffichage <> nOrdre Then
                    nItem.OrdreAffichage = nOrdre
                    lstAMaj.Add(nItem)
                End If
                nOrdre += 1
            Next
            svcItem.UpdateListItem(lstAMaj)
        End If
    End Sub
#Region "Ordonner les items par drag and drop"
    'Déplacer les lignes par Drag and Drop
    Private Sub ListBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseDown
        If ListBox1.SelectedItem IsNot Nothing Then
            ' The Item object itself is the drag payload, which is what DragOver and DragDrop look
            ' for by type.
            ListBox1.DoDragDrop(ListBox1.SelectedItem, DragDropEffects.Move)
        End If
    End Sub

    Private Sub ListBox1_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListBox1.DragOver
        If e.Data.GetDataPresent(GetType(Item)) Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub ListBox1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListBox1.DragDrop
        Dim point As Point = ListBox1.PointToClient(New Point(e.X, e.Y))
        Dim index As Integer = ListBox1.IndexFromPoint(point)

        ' A drop below the last row gives -1 and is treated as the last index. That index is read
        ' before the removal, so the item is inserted at the end.
        If index < 0 Then index = ListBox1.Items.Count - 1

        Dim dragitem As Object = e.Data.GetData(GetType(Item))

        ' Removing before inserting shifts later rows up. For example, with A, B, C, D, dropping A
        ' on C (index 2) gives B, C, A, D. Moving down lands after the target, and moving up lands
        ' before it.
        ListBox1.Items.Remove(dragitem)
        ListBox1.Items.Insert(index, dragitem)

        Me.ListBox1.SelectedIndex = index
    End Sub
#End Region

End Class
