''' <summary>
''' Fills the Cbo combo box with city objects and raises VilleSelected when its selection changes.
''' The cities come from the localisation service, either the whole list or those returned for a
''' cpVille value, and are held in m_Villes. Each display rebuilds the items from that list and puts
''' an "Aucune" city first when ShowElementAucun is true. ClearVilles empties both the items and the
''' held list.
''' </summary>
<System.ComponentModel.DefaultEvent("VilleSelected")> Public Class CboVille

    Private m_Villes As CoreStd.VilleList
    Private m_ShowElementAucun As Boolean = True

    Private Sub cbo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbo.SelectedIndexChanged
        ' Fires whenever Cbo's selected index changes, including changes made by SelectFirst,
        ' Unselect, SelectVilleById and the SelectedVille setter.
        RaiseEvent VilleSelected(Me, EventArgs.Empty)
    End Sub

    Public Event VilleSelected As EventHandler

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
    Public Property Villes As CoreStd.VilleList
        Get
            Return m_Villes
        End Get
        Set(value As CoreStd.VilleList)
            m_Villes = value
        End Set
    End Property

    Private Sub AddElementAucun(lst As CoreStd.VilleList)
        ' The flag is read only while items are built, so a change takes effect at the next
        ' display.
        If Not m_ShowElementAucun Then Exit Sub

        Dim ville As New CoreStd.Ville
        ville.Nom = "Aucune"
        lst.Insert(0, ville)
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

    Private Sub LoadVilles()
        m_Villes = ServiceStd.ServiceFactory.CreateServiceLocalisation.GetVilleList
    End Sub
    Private Sub LoadVillesByCP(cpVille As String)
        m_Villes = ServiceStd.ServiceFactory.CreateServiceLocalisation.GetVilleListByCP(cpVille)
    End Sub

    Public Sub ShowVillesByCP(cpVille As String)
        ' The cities for cpVille are always loaded and replace the held list.
        LoadVillesByCP(cpVille)

        ShowVilles(m_Villes)
    End Sub

    Public Sub ShowVilles()
        ' Only a null list triggers LoadVilles. A list held from ShowVillesByCP is not replaced
        ' here, so the full list appears only when nothing is held.
        If m_Villes Is Nothing Then LoadVilles()

        ShowVilles(m_Villes)
    End Sub

    Private Sub ShowVilles(lst As CoreStd.VilleList)
        ' A null list is shown as an empty one, which leaves only the placeholder when
        ' ShowElementAucun is true.
        If lst Is Nothing Then lst = New CoreStd.VilleList
        m_Villes = lst

        Dim l As New CoreStd.VilleList(m_Villes)
        AddElementAucun(l)

        With Cbo
            .Items.Clear()
            .Items.AddRange(l.ToArray)
            ' Items show their Nom and take IdVille as value, so both names must match Ville
            ' properties.
            .DisplayMember = "Nom"
            .ValueMember = "IdVille"
        End With
    End Sub

    Public Sub ClearVilles()
        Cbo.Items.Clear()
        ' The held list is emptied in place, so ShowVilles() then shows only the placeholder.
        If m_Villes IsNot Nothing Then m_Villes.Clear()
    End Sub

    Public Sub SelectVilleById(idVille As Int32)
        Dim ville As CoreStd.Ville
        For Each ville In Cbo.Items
            ' Every shown item is compared by IdVille. The first match is selected, and with no
            ' match the current selection stays.
            If idVille = ville.IdVille Then
                Cbo.SelectedItem = ville
                Exit Sub
            End If
        Next
    End Sub

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedVille() As CoreStd.Ville
        Get
            ' Returns Nothing when no item is selected. When the placeholder city is selected, it
            ' is returned like any other item.
            Return Cbo.SelectedItem
        End Get
        Set(value As CoreStd.Ville)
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
