''' <summary>
''' A WinForms user control that wraps a combo box of person types and raises PersonneTypeSelected
''' each time the inner combo's selected index changes. ShowPersonneTypes() fetches the list from
''' the personne service only when PersonneTypes is still Nothing, then passes it to
''' ShowPersonneTypes(lst). That overload stores the list, builds a second list from it, and may put
''' an "Aucun" entry at the top of that second list. It then fills the combo, showing LibelleCBO and
''' using IdType as the value. The selection helpers read and write the combo's items, so the
''' "Aucun" entry can be selected, but it is never in PersonneTypes.
''' </summary>
<ComponentModel.DefaultEvent("PersonneTypeSelected")> _
Public Class CboPersonneType

    Public Event PersonneTypeSelected As System.EventHandler

    Private Sub cbo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbo.SelectedIndexChanged
        RaiseEvent PersonneTypeSelected(Me, System.EventArgs.Empty)
    End Sub

    <ComponentModel.Browsable(True), ComponentModel.DefaultValue(ComboBoxStyle.DropDownList)> _
    Public Property DropDownStyle() As ComboBoxStyle
        Set(ByVal value As ComboBoxStyle)
            Me.Cbo.DropDownStyle = value
        End Set
        Get
            Return Me.Cbo.DropDownStyle
        End Get
    End Property

    <ComponentModel.Browsable(False), _
     ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property PersonneTypes() As CoreStd.PersonneTypeList

    Private Sub AddElementAucun(ByVal lst As CoreStd.PersonneTypeList)
        If Me.m_ShowElementAucun = True Then
            Dim personneTypeAucun As New CoreStd.PersonneType
            personneTypeAucun.Libelle = "Aucun"
            lst.Insert(0, personneTypeAucun)
        End If
    End Sub

    Private m_ShowElementAucun As Boolean = True
    <ComponentModel.Description("Indique s'il faut ajouter l'élement ""aucun"" en  debut de liste")> _
    Public Property ShowElementAucun() As Boolean
        Get
            Return m_ShowElementAucun
        End Get
        Set(ByVal value As Boolean)
            m_ShowElementAucun = value
        End Set
    End Property

    Public Sub LoadPersonneTypes()
        Me.PersonneTypes = ServiceStd.ServiceFactory.CreateServicePersonne.GetPersonneTypeList
    End Sub

    Public Sub ShowPersonneTypes()
        If PersonneTypes Is Nothing Then
            LoadPersonneTypes()
        End If
        ShowPersonneTypes(PersonneTypes)
    End Sub

    Public Sub ShowPersonneTypes(ByVal lst As CoreStd.PersonneTypeList)
        If lst Is Nothing Then lst = New CoreStd.PersonneTypeList
        Me.PersonneTypes = lst

        Dim lst2 As New CoreStd.PersonneTypeList(Me.PersonneTypes)
        AddElementAucun(lst2)
        With Me.Cbo
            .Items.Clear()
            .Items.AddRange(lst2.ToArray)

            .DisplayMember = "LibelleCBO"
            .ValueMember = "IdType"
        End With
    End Sub


    Public Sub ClearPersonneTypes()
        Cbo.Items.Clear()
    End Sub


    Public Sub SelectPersonneTypeById(ByVal idPersonneType As Short)

        For Each pt As CoreStd.PersonneType In Me.Cbo.Items
            If idPersonneType = pt.IdType Then
                Cbo.SelectedItem = pt
                Exit Sub
            End If
        Next

    End Sub

    <ComponentModel.Browsable(False),
         ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property SelectedPersonneType() As CoreStd.PersonneType
        Get
            Return Me.Cbo.SelectedItem
        End Get
        Set(ByVal value As CoreStd.PersonneType)
            Me.Cbo.SelectedItem = value
        End Set
    End Property


    Sub New()
        ' Cet appel est nécessaire pour le concepteur.
        InitializeComponent()

    End Sub

    Public Sub SelectFirst()
        If Me.Cbo.Items.Count > 0 Then Me.Cbo.SelectedIndex = 0
    End Sub


    Public Sub Unselect()
        Me.Cbo.SelectedIndex = -1
    End Sub

End Class
