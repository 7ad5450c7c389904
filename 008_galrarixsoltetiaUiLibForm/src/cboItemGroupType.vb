' A user control that wraps a combo box listing item group types, optionally with a placeholder
' entry first and the generic type renamed from a configuration service. ShowItemGroupTypes stores
' the list, has ChangeLibelleElementGeneric rename it, builds the view list, adds the placeholder
' and fills the combo. Combo selection changes raise ItemGroupTypeSelected unless
' BlockEnvoiEvtCboSelected is set. Programmatic selection through SelectedItemGroupType,
' SelectItemGroupTypeById, SelectFirst or Unselect goes through the same event path.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Imports System.ComponentModel
<DefaultEvent("ItemGroupTypeSelected")> _
Public Class cboItemGroupType

    Dim svcItemGenric As IServiceGenericItemLibelle

    Public Sub New()

        InitializeComponent()
        ' The service is created once per control, and every ShowItemGroupTypes call uses it for
        ' the generic-type lookup.
        svcItemGenric = ServiceStd.ServiceFactory.CreateServiceGenericItemLibelle()

    End Sub


    Public Event ItemGroupTypeSelected As EventHandler
    Private Sub cbo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo.SelectedIndexChanged
        ' When the flag is set, the selection still changes but no listener is told. This class
        ' never resets the flag.
        If Not Me.BlockEnvoiEvtCboSelected Then
            RaiseEvent ItemGroupTypeSelected(Me, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' DefaultValue only guides designer serialization and reset; it does not set the inner combo's
    ''' style.
    ''' </summary>
    <Browsable(True), DefaultValue(ComboBoxStyle.DropDownList)>
    Public Property DropDownStyle As System.Windows.Forms.ComboBoxStyle
        Get
            Return Me.cbo.DropDownStyle
        End Get
        Set(value As System.Windows.Forms.ComboBoxStyle)
            Me.cbo.DropDownStyle = value
        End Set
    End Property

    Dim m_ItemGroupTypes As ItemGroupTypeList
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ItemGroupTypes() As ItemGroupTypeList
        Get
            Return m_ItemGroupTypes
        End Get
        Set(value As ItemGroupTypeList)
            m_ItemGroupTypes = value
        End Set
    End Property


    Dim m_blockEnvoiEvtCboSelected As Boolean = False

    Public Property BlockEnvoiEvtCboSelected() As Boolean
        Get
            Return Me.m_blockEnvoiEvtCboSelected
        End Get
        Set(value As Boolean)
            m_blockEnvoiEvtCboSelected = value
        End Set
    End Property

    ''' <summary>
    ''' Read each time the list is filled, so a change takes effect at the next ShowItemGroupTypes
    ''' call.
    ''' </summary>
    Dim m_LibelleElementAucun As String = "Aucun"
    Public Property LibelleElementAucun() As String
        Get
            Return m_LibelleElementAucun
        End Get
        Set(value As String)
            m_LibelleElementAucun = value
        End Set
    End Property

    ''' <summary>
    ''' Inserts at index 0, so the placeholder becomes the first combo entry. Only its Libelle is
    ''' set.
    ''' </summary>
    Private Sub AddElementAucun(lst As ItemGroupTypeList)

        If lst Is Nothing Then
            lst = New ItemGroupTypeList()
        End If

        If Me.m_ShowElementAucun Then
            Dim oItemGroupTypeAucun As New ItemGroupType

            oItemGroupTypeAucun.Libelle = Me.m_LibelleElementAucun
            lst.Insert(0, oItemGroupTypeAucun)

        End If

    End Sub


    Private m_ShowElementAucun As Boolean = False
    <ComponentModel.Description("Indique s'il faut ajouter l'élement ""aucun"" en  debut de liste")> _
    Public Property ShowElementAucun As Boolean
        Get
            Return m_ShowElementAucun
        End Get
        Set(value As Boolean)
            m_ShowElementAucun = value
        End Set
    End Property

    Private m_ShowTousLesElements As Boolean = True
    <ComponentModel.Description("Indique s'il faut afficher l'élement ""tous les élément"" de l'enumTools")> _
    Public Property ShowTousLesElements As Boolean
        Get
            Return m_ShowTousLesElements
        End Get
        Set(value As Boolean)
            m_ShowTousLesElements = value
        End Set
    End Property
 
    Public Sub ShowItemGroupTypes()

        ' ShowTousLesElements defaults to True, so the full enum list is used unless it is turned
        ' off.
        If Me.ShowTousLesElements Then
            ShowItemGroupTypes(ItemGroupTypeEnumTools.GetItemGroupTypes())
        Else
            ShowItemGroupTypes(ItemGroupTypeEnumTools.GetItemGroupTypesWithoutTousLesElements())
        End If

    End Sub


    Public Sub ShowItemGroupTypes(lst As ItemGroupTypeList)

        Me.m_ItemGroupTypes = lst

        ' Runs before the combo is filled, which takes each item's text as it is added. It renames
        ' the matching items of the caller's list in place and then swaps in a new list holding the
        ' same items in the same order.
        Me.ChangeLibelleElementGeneric()

        ' On ajoute un élément aucun
        Dim lstVue As New ItemGroupTypeList(Me.m_ItemGroupTypes)

        ' The placeholder goes into lstVue, not into m_ItemGroupTypes itself.
        AddElementAucun(lstVue)

        With Me.cbo
            .Items.Clear()
            .Items.AddRange(lstVue.ToArray())

            ' These are set after the items are added. The combo shows each item's text through
            ' DisplayMember.
            .DisplayMember = "libelle"
            .ValueMember = "IdItemGroupType"
        End With

    End Sub

    Public Sub ChangeLibelleElementGeneric()
        Dim genericElement As GenericItemLibelle
        Dim lst As New ItemGroupTypeList()
        ' Exits with labels unchanged when no configured name exists or the list is empty.
        ' Example: with a configured name "Y", the Generic item's Libelle becomes "Y" and the
        ' other items keep their labels and order.
        genericElement = svcItemGenric.GetGenericItemLibelleByIdConfig(GenericItemConfigEnum.ConfigBase)
        If genericElement Is Nothing OrElse genericElement.NomGenericItem = "" Then
            Exit Sub
        End If
        If Me.m_ItemGroupTypes Is Nothing OrElse Me.m_ItemGroupTypes.Count = 0 Then
            Exit Sub
        End If

        For Each itm In Me.m_ItemGroupTypes
            If itm.IdItemGroupType = ItemGroupTypeEnum.Generic Then
                itm.Libelle = genericElement.NomGenericItem
            End If
            lst.Add(itm)
        Next
        Me.m_ItemGroupTypes = lst

    End Sub

    Public Sub ClearItemTypes()
        ' m_ItemGroupTypes holds the list passed to ShowItemGroupTypes unless
        ' ChangeLibelleElementGeneric swapped in a new one. So this may empty the caller's own
        ' list.
        If m_ItemGroupTypes IsNot Nothing Then Me.m_ItemGroupTypes.Clear()
        cbo.Items.Clear()
    End Sub

    Public Sub SelectItemGroupTypeById(idItemGroupType As Short)

        ' Searches the combo items, the placeholder included. The first match is selected; with no
        ' match the selection stays as it was.
        For Each itm As ItemGroupType In cbo.Items
            If idItemGroupType = itm.IdItemGroupType Then
                cbo.SelectedItem = itm
                Exit Sub
            End If
        Next

    End Sub

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedItemGroupType() As ItemGroupType
        Get
            ' Returns Nothing when nothing is selected.
            Return Me.cbo.SelectedItem
        End Get
        Set(value As ItemGroupType)
            Me.cbo.SelectedItem = value
        End Set
    End Property

    Public Sub SelectFirst()
        ' Does nothing on an empty combo. When the placeholder is shown, index 0 selects it.
        If Me.cbo.Items.Count > 0 Then
            Me.cbo.SelectedIndex = 0
        End If
    End Sub

    Public Sub Unselect()
        ' Clears the selection. If an item was selected, this raises SelectedIndexChanged, and so
        ' ItemGroupTypeSelected unless it is blocked.
        Me.cbo.SelectedIndex = -1
    End Sub

End Class
