Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.CoreStd

''' <summary>
''' The tree has three levels: roots for item groups, then items, then accessories. Each node is a
''' PersoTreeNode carrying exactly one of the three objects.
''' </summary>
Public Class CtrlItemsTV
    Private svcItem As IServiceItem
    Private m_ListItemTemp As ItemList
    Private svcAccessoire As IServiceAccessoire
    Private m_ListAccessoires As AccessoireList
    Private svcLienItemAccessoire As IServiceLienItemAccessoire
    Private m_ListLienItemAccessoireTemp As LienItemAccessoireList
    Private m_ChantierHelper As ChantierHelper = New ChantierHelper
    Private m_AppContext As ParametrageGeneral

    Public Event TVIsClicked As EventHandler

    'Propriétés
    Public Property ItemGroupTypes As ItemGroupTypeList
    ''' <summary>
    ''' Assigning through this property keeps m_ChantierHelper on the same context. Setting
    ''' m_AppContext directly would leave the helper stale.
    ''' </summary>
    Public Property AppContext As ParametrageGeneral
        Set(value As ParametrageGeneral)
            m_AppContext = value
            m_ChantierHelper.AppContext = AppContext
        End Set
        Get
            Return m_AppContext
        End Get
    End Property
    Public Property AfficherUniquementItemDisplayed As Boolean = True
    Public Property AfficherUniquementGroupItem As Boolean = False
    Public Property AfficheNodeTousLesElements As Boolean = False
    Public Property AfficheAccessoire As Boolean = True
    Public Property AutorisePro As Boolean = False
    'Permet de sélectionner les items d'un chantier déja existant
    Public Property CurrentChantier As Chantier
    ' Interdire la modif dans le TV
    Public Property InterdireModifTV As Boolean = False
    'Liste d'Id Item text
    Public Property lstRestrictionIdItemInTV As List(Of Integer) = Nothing


    Public Sub New()
        InitializeComponent()
        svcItem = ServiceFactory.CreateServiceItem
        svcAccessoire = ServiceFactory.CreateServiceAccessoire
        svcLienItemAccessoire = ServiceFactory.CreateServiceLienItemAccessoire
    End Sub

    Public Sub ShowTV()
        'Init de la list des group d'item
        'Par défaut on affiche uniquement les item Display
        If AfficherUniquementItemDisplayed Then
            ' AfficheNodeTousLesElements is consulted only when this flag is False.
            Me.ItemGroupTypes = Me.GetDisplayedGroupItem
        Else

            'On affiche tous les group d'item
            If AfficheNodeTousLesElements Then
                Me.ItemGroupTypes = ItemGroupTypeEnumTools.GetItemGroupTypes
            Else
                'On affiche tous les group d'item sauuf le node "TOUS LES ELEMENTS"
                'Pour le vrf formulaire par exemple
                Me.ItemGroupTypes = ItemGroupTypeEnumTools.GetItemGroupTypesWithoutTousLesElements
            End If

        End If

        'Init de la liste des Accessoires
        If Me.AfficheAccessoire Then
            ' Loaded only when accessories are shown, which is the only case where
            ' ChargeChildrenAccessoire is called.
            m_ListAccessoires = svcAccessoire.GetAccessoireList
            m_ListLienItemAccessoireTemp = svcLienItemAccessoire.GetLienItemAccessoireList
        End If

        ' The label is changed on the group objects before CreerTV because root text is copied
        ' from Libelle when each node is built. Only group id 1 is renamed, and only when the name
        ' is non-empty and idKey is positive.
        If Not m_AppContext Is Nothing Then
            If Not m_AppContext.GenericItemLibelleParam Is Nothing Then
                If m_AppContext.GenericItemLibelleParam.NomGenericItem <> "" AndAlso m_AppContext.GenericItemLibelleParam.idKey > 0 Then
                    'Application personnalisation libellé du TV
                    For Each _itemTypeGpoup As ItemGroupType In Me.ItemGroupTypes
                        If _itemTypeGpoup.IdItemGroupType = ItemGroupTypeEnum.Generic Then 'ITEM
                            _itemTypeGpoup.Libelle = m_AppContext.GenericItemLibelleParam.NomGenericItem
                        End If
                    Next
                End If
            End If
        End If

        CreerTV(Me.ItemGroupTypes)
    End Sub

    ''' <summary>
    ''' Keeps groups in the order of GetItemGroupTypes. A group with no display row, or with Display
    ''' False, is dropped. A Nothing or empty display list yields no roots. Two displayed rows with
    ''' the same IdGroup add that group twice.
    ''' </summary>
    Private Function GetDisplayedGroupItem() As ItemGroupTypeList
        Dim _lstItemDisplay As New ItemGroupTypeList
        Dim _svcDispItemGroup As IServiceDisplayItemGroup = ServiceFactory.CreateServiceDisplayItemGroup
        Dim _allItemGroup As ItemGroupTypeList = ItemGroupTypeEnumTools.GetItemGroupTypes
        Dim _lstDispItemGroup As DisplayItemGroupList = _svcDispItemGroup.GetDisplayItemGroupList
        'ON concerve un ItemGroupType que si DisplayItemGroup est True
        If Not _lstDispItemGroup Is Nothing AndAlso _lstDispItemGroup.Count > 0 Then
            For Each _itemGroup As ItemGroupType In _allItemGroup
                For Each _dispItemGroup As DisplayItemGroup In _lstDispItemGroup
                    'On verifie si dans DisplayItemGroup ce ItemGroupId = IDDispItemGroup.IdGroup
                    If _itemGroup.IdItemGroupType = _dispItemGroup.IdGroup Then
                        'ON concerve un ItemGroupType que si DisplayItemGroup est True
                        If _dispItemGroup.Display Then
                            _lstItemDisplay.Add(_itemGroup)
                        End If

                    End If
                Next
            Next

        End If

        Return _lstItemDisplay

    End Function

    Private Sub CreerTV(ByVal lst As ItemGroupTypeList)
        'On efface le TV
        Me.TV.Nodes.Clear()
        'On charge tous les items
        Dim _listAllItem As ItemList = svcItem.GetItemList(m_AppContext.ModeClassementItem)
        For Each _itemGpType As ItemGroupType In Me.ItemGroupTypes
            Dim _newNdRoot As New PersoTreeNode(_itemGpType)
            'Liste temp contenant tous les items
            m_ListItemTemp = _listAllItem
            'Si un chantier existant alors on rempli la liste temp
            If Not _CurrentChantier Is Nothing Then
                If _CurrentChantier.IdChantier > 0 Then
                    ' Overwritten for every group, so after the loop LstItemRattacher holds the
                    ' last group's items only, after filtering.
                    _CurrentChantier.LstItemRattacher = Me.m_ChantierHelper.ChargeItemDuChantier(_CurrentChantier, m_ListItemTemp, _itemGpType)
                    'Verifi si on doit filter par rapport à des restriction itemId
                    If Not _lstRestrictionIdItemInTV Is Nothing AndAlso _lstRestrictionIdItemInTV.Count > 0 Then
                        Dim _listItemInTv As New ItemList
                        'Boucle sur $m_CurrentChantier.LstItemRattacher
                        If Not _CurrentChantier.LstItemRattacher Is Nothing AndAlso _CurrentChantier.LstItemRattacher.Count > 0 Then
                            For Each _item As Item In _CurrentChantier.LstItemRattacher
                                If _lstRestrictionIdItemInTV.Contains(_item.IdItem) Then
                                    _listItemInTv.Add(_item)
                                End If
                            Next
                        End If

                        'On sauvegarde dans $m_CurrentChantier.LstItemRattacher
                        _CurrentChantier.LstItemRattacher = _listItemInTv
                    Else
                    End If
                    m_ListItemTemp = _CurrentChantier.LstItemRattacher
                End If
            End If
            ' With group-only display the roots have no children, so checking a root cascades
            ' nowhere.
            If Not Me.AfficherUniquementGroupItem Then
                'Si item est affiché alors on affiche ses enfants
                For Each _item As Item In Me.ChargeChildrenItem(_itemGpType)
                    Dim _newNode As New PersoTreeNode(_item)
                    If Me.AfficheAccessoire Then
                        'On rajoute les accessoires 
                        For Each _acc As Accessoire In Me.ChargeChildrenAccessoire(_item)
                            _newNode.Nodes.Add(New PersoTreeNode(_acc))
                        Next
                    End If
                    _newNdRoot.Nodes.Add(_newNode)
                Next

            End If
            Me.TV.Nodes.Add(_newNdRoot)
        Next
    End Sub

    Private Function ChargeChildrenItem(ByVal _itemGroup As ItemGroupType) As ItemList
        Dim _listItem As New ItemList
        _listItem = m_ListItemTemp.GetListItemsByIdGroup(_itemGroup.IdItemGroupType)
        Return _listItem
    End Function

    Private Function ChargeChildrenAccessoire(ByVal _item As Item) As AccessoireList
        Dim _listAccessoires As New AccessoireList
        'On charge le lienItemAcc par item
        For Each _lien As LienItemAccessoire In m_ListLienItemAccessoireTemp
            If _lien.IdItem = _item.IdItem Then
                'On charge les accessoires
                _listAccessoires.Add(m_ListAccessoires.GetByIdAccessoire(_lien.IdAccessoire))
            End If
        Next
        Return _listAccessoires
    End Function

    Public Sub SetGroupItemACheckedById(ByVal _idIGroupItem As Integer)
        Me.SetGroupItemACheckedByListId(New List(Of Integer) From {_idIGroupItem})
    End Sub

    ''' <summary>
    ''' Adds checks without clearing earlier ones. A root with children cascades the check down to
    ''' items and accessories. Nothing or an empty list does nothing.
    ''' </summary>
    Public Sub SetGroupItemACheckedByListId(ByVal _lstIdGroupItem As List(Of Integer))
        If Not _lstIdGroupItem Is Nothing AndAlso _lstIdGroupItem.Count > 0 Then
            For Each _idGroupItem As Integer In _lstIdGroupItem
                'On boucle sur les nodes du TV qui sont des racines
                For Each _ndRoot As PersoTreeNode In Me.TV.Nodes
                    'Si possède des enfants
                    If Not _ndRoot.Nodes Is Nothing Then
                        If _ndRoot.CurrentItemGroupeType.IdItemGroupType = _idGroupItem Then
                            _ndRoot.Checked = True
                        End If
                    End If
                Next
            Next
        End If

    End Sub

    ''' <summary>
    ''' Keeps existing checks. The matching item's accessories all become checked through the
    ''' cascade.
    ''' </summary>
    Public Sub SetItemACheckedById(ByVal _idItem As Integer)
        'On boucle sur les nodes du TV
        For Each _ndRoot As TreeNode In Me.TV.Nodes
            'Si possède des enfants
            If Not _ndRoot.Nodes Is Nothing Then
                For Each _nd As PersoTreeNode In _ndRoot.Nodes
                    If _nd.CurrentItem.IdItem = _idItem Then
                        _nd.Checked = True
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' The list must not be Nothing once any item node exists. Every earlier check is cleared
    ''' first. Each item checked here then checks all its accessories through the cascade.
    ''' </summary>
    Public Sub SetItemACheckedByListId(ByVal _lstIdItem As List(Of Integer))
        'SI un chantier existe on ne décoche pas les items
        'Si pas de chantier existant alors tous les item a false
        Me.UnCheckAllNode()

        'On boucle sur les nodes du TV
        For Each _ndRoot As TreeNode In Me.TV.Nodes
            'Si possède des enfants
            If Not _ndRoot.Nodes Is Nothing Then
                For Each _nd As PersoTreeNode In _ndRoot.Nodes
                    For Each _idItem As Integer In _lstIdItem
                        If _nd.CurrentItem.IdItem = _idItem Then
                            _nd.Checked = True
                        End If
                    Next
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Methode basée sur SetICheckedByListId
    ''' Pour identifier chaque node correspondant à l'accessoire
    ''' </summary>
    ''' <param name="_idItem"></param>
    ''' <param name="_lstIdAccessoire"></param>
    Public Sub SetItemAccessoireACheckedByIdItem(ByVal _idItem As Integer, ByVal _lstIdAccessoire As List(Of Integer))
        'On boucle sur les nodes du TV
        For Each _ndRoot As TreeNode In Me.TV.Nodes
            'Si possède des enfants
            If Not _ndRoot.Nodes Is Nothing Then
                For Each _nd As PersoTreeNode In _ndRoot.Nodes
                    If _nd.CurrentItem.IdItem = _idItem Then
                        ' The handler is still attached here, so this first checks every accessory
                        ' of the item. The loop below then keeps only the listed ones checked.
                        _nd.Checked = True
                        'on Boucle sur les childs des Item pour chercher les accesoires
                        If Not _nd.Nodes Is Nothing Then
                            For Each _ndItemAccessoire As PersoTreeNode In _nd.Nodes
                                If Not _lstIdAccessoire Is Nothing AndAlso _lstIdAccessoire.Count > 0 Then
                                    _ndItemAccessoire.Checked = _lstIdAccessoire.Contains(_ndItemAccessoire.CurrentAccessoire.idAcccessoire)
                                End If
                            Next
                        End If
                    End If
                Next
            End If
        Next
    End Sub

    Public Sub SetItemAccessoireACheckedByLstLien(ByVal _lst As LienItemAccessoireChantierEventEtapeList)
        ' Runs before the handler is detached because UnCheckAllNode only sets root nodes. Items
        ' and accessories are cleared by the AfterCheck cascade.
        Me.UnCheckAllNode()
        ' Detaching TV_AfterCheck stops a check on an item node from cascading to all of its
        ' accessories. Only the accessories named in the links get checked. The handler is
        ' attached once through Handles, so this removal and the AddHandler at the end leave
        ' exactly one subscription.
        RemoveHandler Me.TV.AfterCheck, AddressOf TV_AfterCheck
        'On boucle sur les nodes du TV
        If Not _lst Is Nothing AndAlso _lst.Count > 0 Then
            For Each _ndRoot As TreeNode In Me.TV.Nodes
                'Si possède des enfants
                If Not _ndRoot.Nodes Is Nothing Then
                    For Each _nd As TreeNode In _ndRoot.Nodes
                        'on Boucle sur les childs des Item pour chercher les accesoires
                        If Not _nd.Nodes Is Nothing AndAlso _nd.Nodes.Count > 0 Then
                            For Each _ndChild As TreeNode In _nd.Nodes
                                For Each _item As LienItemAccessoireChantierEtapeEvent In _lst

                                    ' An item that has accessory nodes is checked by any link with
                                    ' its IdItem, even one with IdAccessoire 0. Its accessories
                                    ' are checked only on an exact IdAccessoire match.
                                    If _item.IdItem = CType(_nd, PersoTreeNode).CurrentItem.IdItem Then
                                        _nd.Checked = True
                                        If CType(_ndChild, PersoTreeNode).CurrentAccessoire.idAcccessoire = _item.IdAccessoire Then
                                            _ndChild.Checked = True
                                        End If
                                    End If
                                Next
                            Next
                        Else
                            'Si aucun child accessoire l'auto-check
                            For Each _itemLien As LienItemAccessoireChantierEtapeEvent In _lst
                                'On compare pour voir si IdAccesoire de LienItemAccessoireChantierEtapeEvent == 0 alors on ne coche pas les child
                                If _itemLien.IdItem = CType(_nd, PersoTreeNode).CurrentItem.IdItem And _itemLien.IdAccessoire = 0 Then
                                    ' An item without accessory nodes is checked only by a link
                                    ' whose IdAccessoire is 0.
                                    _nd.Checked = True
                                End If
                            Next

                        End If
                    Next
                End If
            Next
        End If
        AddHandler Me.TV.AfterCheck, AddressOf TV_AfterCheck
    End Sub
    ''' <summary>
    ''' Returns only checked roots, whatever the state of their children.
    ''' </summary>
    Public Function GetSelectedGroupeTypeItemInTV() As ItemGroupTypeList
        Dim _lst As New ItemGroupTypeList
        For Each _ndRoot As TreeNode In Me.TV.Nodes
            If Not _ndRoot.Nodes Is Nothing Then
                'Si le node est checked
                If _ndRoot.Checked Then
                    _lst.Add(CType(_ndRoot, PersoTreeNode).CurrentItemGroupeType)
                End If
            End If
        Next
        Return _lst
    End Function

    ''' <summary>
    ''' Returns checked items even when some or all of their accessories are unchecked.
    ''' </summary>
    Public Function GetSelectedItemInTV() As ItemList
        Dim _lst As New ItemList
        'On boucle sur les nodes du TV
        For Each _ndRoot As TreeNode In Me.TV.Nodes
            If Not _ndRoot.Nodes Is Nothing Then
                For Each _nd As TreeNode In _ndRoot.Nodes
                    'Si le node est checked
                    If _nd.Checked Then
                        'On sauvegarde le node
                        If Not CType(_nd, PersoTreeNode).CurrentItem Is Nothing Then
                            _lst.Add(CType(_nd, PersoTreeNode).CurrentItem)
                        End If
                    End If
                Next
            End If
        Next
        Return _lst
    End Function

    ''' <summary>
    ''' Returns one link per checked accessory of a checked item. If none of its accessories is
    ''' checked, it returns a single link with IdAccessoire 0. For example, with item 5 and
    ''' accessories 7 and 9 where only 9 is checked, the result is (5,9). With none checked it is
    ''' (5,0). An item with no accessories gives (5,0), since 0 unchecked equals 0 children. Checked
    ''' accessories under an unchecked item are ignored.
    ''' </summary>
    Public Function GetLienItemAccessoireSelectedInTV() As LienItemAccessoireList
        Dim _lst As New LienItemAccessoireList
        'On boucle sur les nodes du TV
        For Each _ndRoot As TreeNode In Me.TV.Nodes
            If Not _ndRoot.Nodes Is Nothing Then
                For Each _nd As TreeNode In _ndRoot.Nodes
                    ' Reset for each item, so the all-unchecked test compares against that item's
                    ' own child count.
                    Dim _count = 0 'Permet de compter le nb de TreeNodee (Accessoire) Uncheckes d'un Item
                    'Si le node est checked
                    If _nd.Checked Then
                        If Not _nd.Nodes Is Nothing Then
                            For Each _accNode As TreeNode In _nd.Nodes
                                'Si le Node (Accessoire) Est checked
                                If _accNode.Checked Then
                                    'On verifie que le node est un PersoTreeNode et donc un Currentaccesoir/Item si != de nothing
                                    If Not TryCast(_accNode, PersoTreeNode).CurrentAccessoire Is Nothing And Not TryCast(_accNode, PersoTreeNode).CurrentAccessoire Is Nothing Then
                                        Dim _lien As New LienItemAccessoire
                                        _lien.IdItem = CType(_nd, PersoTreeNode).CurrentItem.IdItem
                                        _lien.IdAccessoire = CType(_accNode, PersoTreeNode).CurrentAccessoire.idAcccessoire
                                        'On sauvegarde dans la liste _lst
                                        _lst.Add(_lien)
                                    End If
                                Else
                                    ' Si le node (Accessoire) n'est pas checked
                                    _count = _count + 1
                                End If
                            Next
                            'Si aucun node (Accesoire) est checked donc uncheck on prend uniquement l'idItem
                            If _count = _nd.Nodes.Count Then
                                Dim _lien As New LienItemAccessoire
                                _lien.IdItem = CType(_nd, PersoTreeNode).CurrentItem.IdItem
                                _lien.IdAccessoire = 0
                                'On sauvegarde dans la liste _lst
                                _lst.Add(_lien)
                            End If
                        End If

                    End If
                Next
            End If
        Next
        Return _lst
    End Function

    ''' <summary>
    ''' Also fires for programmatic Checked changes. Each child set here raises its own AfterCheck,
    ''' so checking a root reaches its items and then their accessories.
    ''' </summary>
    Private Sub TV_AfterCheck(sender As Object, e As TreeViewEventArgs) Handles TV.AfterCheck
        If e.Node.Nodes.Count > 0 Then
            If e.Node.Checked Then
                Me.CheckAllChildrenNode(e.Node, True)
            Else
                Me.CheckAllChildrenNode(e.Node, False)
            End If
        End If
    End Sub

    Private Sub TV_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TV.AfterSelect
    End Sub

    Private Sub TV_Click(sender As Object, e As EventArgs) Handles TV.Click
        RaiseEvent TVIsClicked(Me, EventArgs.Empty)
    End Sub

    Private Sub TV_EnabledChanged(sender As Object, e As EventArgs) Handles TV.EnabledChanged
        ' Only the tree and root nodes are recoloured. Item and accessory nodes keep their own
        ' BackColor.
        If Not Me.TV.Enabled Then
            'On grise le fond du treeview lorsque celui-ci est disabled
            Me.TV.BackColor = Drawing.Color.AntiqueWhite
            For Each _ndRoot As TreeNode In Me.TV.Nodes
                _ndRoot.BackColor = Drawing.Color.AntiqueWhite
            Next
            Me.TV.CollapseAll()
        Else
            'on redonne une couleur de fond pour le treeviewquand il est enabled
            Me.TV.BackColor = Drawing.Color.MintCream
            For Each _ndRoot As TreeNode In Me.TV.Nodes
                _ndRoot.BackColor = Drawing.Color.MintCream
            Next
        End If
    End Sub

    Public Sub CheckAllChildrenNode(ByVal _parentNode As TreeNode, ByVal _valChecked As Boolean)
        If _parentNode.Nodes.Count > 0 Then
            'On coche toutes les nodes enfants du _parentNode
            For Each _nd As TreeNode In _parentNode.Nodes
                _nd.Checked = _valChecked
            Next
            ' Moves the selection to the node whose check changed. This happens for programmatic
            ' changes too.
            Me.TV.SelectedNode = _parentNode
        End If

    End Sub

    Public Sub UnCheckAllNode()
        For Each _nd As TreeNode In Me.TV.Nodes
            _nd.Checked = False
        Next
    End Sub

    Public Sub ExpandAll()
        Me.TV.ExpandAll()
    End Sub

    ''' <summary>
    ''' Only one of the three properties is set, depending on which constructor built the node.
    ''' Callers cast nodes by their depth in the tree.
    ''' </summary>
    Public Class PersoTreeNode
        Inherits TreeNode

        Public Property CurrentItem As Item
        Public Property CurrentItemGroupeType As ItemGroupType
        Public Property CurrentAccessoire As Accessoire

        Private Shared ReadOnly m_FontBold As New Font("Microsoft Sans Serif", 8.25!, FontStyle.Bold)
        Private Shared ReadOnly m_FontRegular As New Font("Microsoft Sans Serif", 8.25!, FontStyle.Regular)

        Public Sub New(ByVal _groupType As ItemGroupType)
            Me.NodeFont = m_FontBold
            Me.CurrentItemGroupeType = _groupType
            Me.CurrentItem = Nothing
            'Nom affiché
            Me.Text = " " + Me.CurrentItemGroupeType.Libelle
            ' A bold NodeFont is wider than the TreeView font used to size the label, so the
            ' trailing spaces keep the bold text from being clipped.
            Me.Text = Me.Text + "                                    "
        End Sub

        Public Sub New(ByVal _item As Item)
            Me.NodeFont = m_FontRegular
            Me.CurrentItem = _item
            Me.CurrentItemGroupeType = Nothing
            Me.CurrentAccessoire = Nothing
            'Nom affiché
            Me.Text = "  " + Me.CurrentItem.Libelle
        End Sub

        Public Sub New(ByVal _acc As Accessoire)
            Me.NodeFont = m_FontRegular
            Me.CurrentAccessoire = _acc
            Me.CurrentItem = Nothing
            Me.CurrentItemGroupeType = Nothing
            'Nom affiché
            Me.Text = _acc.Libelle
        End Sub
    End Class

End Class
