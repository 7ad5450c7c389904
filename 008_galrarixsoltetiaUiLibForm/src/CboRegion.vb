''' <summary>
''' Fills the Cbo combo box with region objects and raises RegionSelected when its selection
''' changes. The regions come from the localisation service the first time they are needed and are
''' held in m_Regions. Each display rebuilds the items from that list and puts an "Aucun" region
''' first when ShowElementAucun is true. A region can be selected by index, by object or by matching
''' IdRegion.
''' </summary>
<System.ComponentModel.DefaultEvent("RegionSelected")> Public Class CboRegion

    Private m_Regions As CoreStd.RegionList
    Private m_ShowElementAucun As Boolean = True

    Private Sub cbo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbo.SelectedIndexChanged
        ' Fires whenever Cbo's selected index changes, so SelectFirst, Unselect, SelectRegionById
        ' and the SelectedRegion setter can raise RegionSelected too.
        RaiseEvent RegionSelected(Me, EventArgs.Empty)
    End Sub

    Public Event RegionSelected As EventHandler

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DefaultValue(2)> _
    Public Property DropDownStyle() As System.Windows.Forms.ComboBoxStyle
        Get
            Return Cbo.DropDownStyle
        End Get
        Set(ByVal value As System.Windows.Forms.ComboBoxStyle)
            Cbo.DropDownStyle = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Regions As CoreStd.RegionList
        Get
            Return m_Regions
        End Get
        Set(value As CoreStd.RegionList)
            m_Regions = value
        End Set
    End Property

    Private Sub AddElementAucun(lst As CoreStd.RegionList)
        ' The flag is read only while items are built, so a change takes effect at the next
        ' ShowRegions call.
        If Not m_ShowElementAucun Then Exit Sub

        Dim reg As New CoreStd.Region
        reg.NomRegion = "Aucun"
        lst.Insert(0, reg)
    End Sub

    <System.ComponentModel.Description("Indique s'il faut ajouter l'élement ""aucun"" en  debut de liste")> _
    Public Property ShowElementAucun As Boolean
        Get
            Return m_ShowElementAucun
        End Get
        Set(value As Boolean)
            m_ShowElementAucun = value
        End Set
    End Property

    Public Sub LoadRegions()
        m_Regions = ServiceStd.ServiceFactory.CreateServiceLocalisation.GetRegionList
    End Sub

    Public Sub ShowRegions()
        ' Loads only when no list is held, so later calls show the same list without another
        ' service call.
        If m_Regions Is Nothing Then LoadRegions()

        ShowRegions(m_Regions)
    End Sub

    Public Sub ShowRegions(lst As CoreStd.RegionList)
        ' A null list is shown as an empty one, which leaves only the placeholder when
        ' ShowElementAucun is true.
        If lst Is Nothing Then lst = New CoreStd.RegionList
        m_Regions = lst

        Dim l As New CoreStd.RegionList(m_Regions)
        AddElementAucun(l)

        With Cbo
            .Items.Clear()
            .Items.AddRange(l.ToArray)
            .DisplayMember = "LibelleCbo"
            .ValueMember = "IdRegion"
        End With
    End Sub

    Public Sub ClearRegions()
        ' Only the items are removed and m_Regions is kept, so ShowRegions() shows it again
        ' without reloading.
        Cbo.Items.Clear()
    End Sub

    Public Sub SelectRegionById(idRegion As Int16)
        Dim r As CoreStd.Region
        For Each r In Cbo.Items
            ' Every shown item, the placeholder included, is compared by IdRegion. The first match
            ' is selected, and with no match the current selection stays.
            If idRegion = r.IdRegion Then
                Cbo.SelectedItem = r
                Exit Sub
            End If
        Next
    End Sub

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedRegion() As CoreStd.Region
        Get
            Return Cbo.SelectedItem
        End Get
        Set(value As CoreStd.Region)
            Cbo.SelectedItem = value
        End Set
    End Property


    Public Sub SelectFirst()
        If Cbo.Items.Count > 0 Then Cbo.SelectedIndex = 0
    End Sub

    Public Sub Unselect()
        Cbo.SelectedIndex = -1
    End Sub

End Class
