' Shows an item list in a combo box and raises ItemSelected when the selection changes.
' ShowItems() first loads every item through the item service if none are held, then narrows that
' set by ItemGroupType and IdChantier, fetching the chantier-item links lazily. It hands the
' result to ShowItems(lst), which puts the optional "Tous les éléments" and "Aucun" entries in
' front before filling the combo. Set the filter properties before calling ShowItems(), and set
' BlockEnvoiEvtCboSelected around programmatic changes to keep ItemSelected from firing.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
<System.ComponentModel.DefaultEvent("ItemSelected")> Public Class CboItems
    Inherits System.Windows.Forms.UserControl
    Event ItemSelected As EventHandler


    Protected svcChantier As IServiceChantier
    ''' <summary>
    ''' Fires for both user and code changes, including SelectItemById, SelectFirst, UnSelect and
    ''' the SelectedItem setter, so the flag is the only way to keep listeners quiet during
    ''' programmatic selection.
    ''' </summary>
    Private Sub cbo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo.SelectedIndexChanged
        If Not BlockEnvoiEvtCboSelected Then
            RaiseEvent ItemSelected(Me, EventArgs.Empty)
        End If
    End Sub

    <System.ComponentModel.Browsable(True),
                     System.ComponentModel.DefaultValue(System.Windows.Forms.ComboBoxStyle.DropDownList)>
    Public Property DropDownStyle As System.Windows.Forms.ComboBoxStyle
        Get
            Return cbo.DropDownStyle
        End Get
        Set(value As ComboBoxStyle)
            cbo.DropDownStyle = value
        End Set
    End Property

    Private m_AllItems As ItemList
    <System.ComponentModel.Browsable(False),
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property AllItems As ItemList
        Get
            Return m_AllItems
        End Get
        Set(value As ItemList)
            m_AllItems = value
        End Set
    End Property

    Private m_ItemsAAfficher As ItemList
    <System.ComponentModel.Browsable(False),
      System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property ItemsAAfficher As ItemList
        Get
            Return m_ItemsAAfficher
        End Get
        Set(value As ItemList)
            m_ItemsAAfficher = value
        End Set
    End Property

    Private m_ItemGroupType As Integer = 0
    Public Property ItemGroupType As Integer
        Get
            Return m_ItemGroupType
        End Get
        Set(value As Integer)
            m_ItemGroupType = value
        End Set
    End Property

    Private m_IdChantier As Integer = 0
    Public Property IdChantier As Integer
        Get
            Return m_IdChantier
        End Get
        Set(value As Integer)
            m_IdChantier = value
        End Set
    End Property

    ''' <summary>
    ''' Only read by LoadItem, so changing it after the items are loaded has no effect until
    ''' AllItems is emptied.
    ''' </summary>
    Private m_ModeClassementItem As Short = ModeClassementItemEnum.ParOrdreAlphabetique
    Public Property ModeClassementItem As Short
        Get
            Return m_ModeClassementItem
        End Get
        Set(value As Short)
            m_ModeClassementItem = value
        End Set
    End Property

    Private m_ListAllLienItemChantier As LienChantierItemList
    Public Property ListAllLienItemChantier As LienChantierItemList
        Get
            Return m_ListAllLienItemChantier
        End Get
        Set(value As LienChantierItemList)
            m_ListAllLienItemChantier = value
        End Set
    End Property

    Private m_blockEnvoiEvtCboSelected As Boolean = False
    Public Property BlockEnvoiEvtCboSelected As Boolean
        Get
            Return m_blockEnvoiEvtCboSelected
        End Get
        Set(value As Boolean)
            m_blockEnvoiEvtCboSelected = value
        End Set
    End Property


    Private m_LibelleElementAucun As String = "Aucun"
    ''' <summary>
    ''' Permet de mettre un autre libellé à l'émément aucun
    ''' </summary>
    <System.ComponentModel.Description("Permet de mettre un autre libellé à l'émément aucun")>
    Public Property LibelleElementAucun As String
        Get
            Return m_LibelleElementAucun
        End Get
        Set(value As String)
            m_LibelleElementAucun = value
        End Set
    End Property
    ''' <summary>
    ''' The sentinel uses IdItem -1, so callers can tell "none" apart from real items. It is
    ''' inserted at index 0 after the "all" entry, so it ends up first in the list.
    ''' </summary>
    Private Sub AddElementAucun(ByVal lst As ItemList)
        If Me.m_ShowElementAucun Then
            Dim nItem As New Item()
            nItem.Libelle = m_LibelleElementAucun
            nItem.IdItem = -1
            lst.Insert(0, nItem)
        End If
    End Sub

    Private m_ShowElementAucun As Boolean = True

    ''' <summary>
    ''' Indique s'il faut ajouter l'élement "aucun" en  debut de liste
    ''' </summary>
    <System.ComponentModel.Description("Indique s'il faut ajouter l'élement ""aucun"" en  debut de liste")>
    Public Property ShowElementAucun As Boolean
        Get
            Return Me.m_ShowElementAucun
        End Get
        Set(value As Boolean)
            Me.m_ShowElementAucun = value
        End Set
    End Property
    Private m_ShowTousLesElements As Boolean = False

    ''' <summary>
    ''' The sentinel uses IdItem -2. With both options on, ShowItems adds this entry first and
    ''' "Aucun" second, each at index 0, so the final order is Aucun (-1), Tous les éléments (-2),
    ''' then the real items.
    ''' </summary>
    Private Sub AddTousLesElements(ByVal lst As ItemList)
        If ShowTousLesElements Then
            Dim nItem As New Item()
            nItem.Libelle = "Tous les éléments"
            nItem.IdItem = -2
            lst.Insert(0, nItem)
        End If
    End Sub
    ''' <summary>
    ''' Indique s'il faut ajouter l'élement "tous les éléments" en  debut de liste
    ''' </summary>
    <System.ComponentModel.Description("Indique s'il faut ajouter l'élement ""tous les éléments"" en  debut de liste")>
    Public Property ShowTousLesElements As Boolean
        Get
            Return Me.m_ShowTousLesElements
        End Get
        Set(value As Boolean)
            Me.m_ShowTousLesElements = value
        End Set
    End Property

    Public Sub LoadItem()
        Me.m_AllItems = ServiceFactory.CreateServiceItem.GetItemList(Me.m_ModeClassementItem)
    End Sub
    'charge les items par rapport au chantier
    Public Sub ShowItems()
        Dim lstIdGroupType As New System.Collections.Generic.List(Of Integer)

        ' Loaded lazily, so an empty AllItems is refetched from the service on every call.
        If Me.m_AllItems Is Nothing OrElse Me.m_AllItems.Count = 0 Then
            LoadItem()
        End If
        If Me.m_ItemGroupType > 0 Then
            lstIdGroupType.Clear()
            lstIdGroupType.Add(Me.m_ItemGroupType)
            ' With a chantier, the link list is fetched once and kept for later calls. Assign
            ' ListAllLienItemChantier beforehand to skip the service call.
            If Me.m_IdChantier > 0 Then
                If m_ListAllLienItemChantier Is Nothing OrElse m_ListAllLienItemChantier.Count = 0 Then
                    m_ListAllLienItemChantier = ServiceFactory.CreateServiceChantier.GetLienChantierItemList()
                End If
                m_ItemsAAfficher = Me.m_AllItems.GetListItemsByIdGroup(CShort(Me.m_ItemGroupType)).getListItemByIdChantierAndGroupItemAAfficher(m_IdChantier, m_ListAllLienItemChantier, lstIdGroupType, 0)
            Else
                m_ItemsAAfficher = Me.m_AllItems.GetListItemsByIdGroup(CShort(Me.m_ItemGroupType))
            End If
        Else
            lstIdGroupType.Clear()
            If Me.m_IdChantier > 0 Then
                If m_ListAllLienItemChantier Is Nothing OrElse m_ListAllLienItemChantier.Count = 0 Then
                    m_ListAllLienItemChantier = ServiceFactory.CreateServiceChantier.GetLienChantierItemList()
                End If
                m_ItemsAAfficher = Me.m_AllItems.getListItemByChantier(m_IdChantier, m_ListAllLienItemChantier, 0)
            Else
                ' No group and no chantier, so the display list is the same object as AllItems and
                ' not a filtered copy.
                m_ItemsAAfficher = Me.m_AllItems
            End If

        End If
        ShowItems(Me.m_ItemsAAfficher)
    End Sub
    ''' <summary>
    ''' Takes the caller's list as the display list, and also as AllItems when none are loaded yet,
    ''' so ClearItem later empties that same caller object. Nothing yields an empty combo plus any
    ''' enabled sentinels.
    ''' </summary>
    Public Sub ShowItems(ByVal lst As ItemList)
        If lst Is Nothing Then
            lst = New ItemList()
        End If
        If Me.m_AllItems Is Nothing OrElse Me.m_AllItems.Count = 0 Then
            Me.m_AllItems = lst
        End If
        Me.m_ItemsAAfficher = lst

        ' The sentinels go into lst0, a new ItemList built from the display list, so they are
        ' added for the combo only and not to ItemsAAfficher.
        Dim lst0 As New ItemList(Me.m_ItemsAAfficher)

        AddTousLesElements(lst0)
        AddElementAucun(lst0)
        With cbo
            .Items.Clear()
            .Items.AddRange(lst0.ToArray)
            .DisplayMember = "Libelle"
            .ValueMember = "id"
        End With
    End Sub

    ''' <summary>
    ''' Clears the held lists in place. Any list shared with a caller or with the other property is
    ''' emptied too, and the next ShowItems() reloads from the service.
    ''' </summary>
    Public Sub ClearItem()

        If Me.m_AllItems IsNot Nothing Then
            Me.m_AllItems.Clear()
        End If
        If Me.m_ItemsAAfficher IsNot Nothing Then
            Me.m_ItemsAAfficher.Clear()
        End If
        cbo.Items.Clear()
    End Sub

    ''' <summary>
    ''' Compares every entry and selects the last match. The sentinel ids -1 and -2 can be selected
    ''' the same way. An unknown id leaves the current selection as it is.
    ''' </summary>
    Public Sub SelectItemById(ByVal _idItem As Integer)

        For Each nItem As Item In cbo.Items
            If nItem.IdItem = _idItem Then
                cbo.SelectedItem = nItem
            End If
        Next
    End Sub
    <System.ComponentModel.Browsable(False),
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property SelectedItem As Item
        Get
            ' Returns Nothing when nothing is selected.
            Return CType(cbo.SelectedItem, Item)
        End Get
        Set(value As Item)
            cbo.SelectedItem = value
        End Set
    End Property

    ''' <summary>
    ''' When ShowElementAucun is on, index 0 is the "Aucun" sentinel and not a real item.
    ''' </summary>
    Public Sub SelectFirst()
        If cbo.Items.Count > 0 Then
            cbo.SelectedIndex = 0
        End If

    End Sub


    Public Sub UnSelect()
        cbo.SelectedIndex = -1
    End Sub


End Class
