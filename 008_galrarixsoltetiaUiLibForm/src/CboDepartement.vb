' Wraps the Cbo combo box as a department picker: departments come from the localisation service
' or from the caller, are kept in m_Departements and are shown with an optional "Aucun" entry
' first. Selection works by id, by object or by first index, and can be cleared. Each
' SelectedIndexChanged of Cbo is re-raised as DepartementSelected.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Imports System.ComponentModel
<DefaultEvent("DepartementSelected")> _
Public Class CboDepartement

    Public Event DepartementSelected As EventHandler

    Private Sub cbo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbo.SelectedIndexChanged
        RaiseEvent DepartementSelected(Me, EventArgs.Empty)
    End Sub
    <DefaultValue(ComboBoxStyle.DropDownList), Browsable(True)> _
    Public Property DropDownStyle() As ComboBoxStyle
        Get
            Return Cbo.DropDownStyle
        End Get
        Set(ByVal value As ComboBoxStyle)
            Cbo.DropDownStyle = value
        End Set
    End Property

    Private m_Departements As DepartementList
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Departements() As DepartementList
        Get
            Return m_Departements
        End Get
        Set(ByVal value As DepartementList)
            ' Storing a list here does not refresh Cbo; call ShowDepartements afterwards.
            m_Departements = value
        End Set
    End Property

    Private Sub AddElementAucun(ByVal lst As DepartementList)
        ' Checked only when ShowDepartements runs, so changing ShowElementAucun later has no
        ' effect until the next Show call.
        If m_ShowElementAucun Then
            Dim elementAucun As New Departement
            elementAucun.NomDepartement = "Aucun"
            lst.Insert(0, elementAucun)
        End If

    End Sub
    Private m_ShowElementAucun As Boolean = True
    <Description("Indique s'il faut ajouter l'élement ""aucun"" en  debut de liste")> _
    Public Property ShowElementAucun() As Boolean
        Get
            Return m_ShowElementAucun
        End Get
        Set(ByVal value As Boolean)
            m_ShowElementAucun = value
        End Set
    End Property

    ''' <summary>
    ''' Queries the service on every call and replaces the stored list, but Cbo keeps its items
    ''' until a Show call.
    ''' </summary>
    Public Sub LoadDepartements()
        m_Departements = ServiceFactory.CreateServiceLocalisation().GetDepartementList()
    End Sub
    Public Sub ShowDepartements()
        ' Loads only while no list is held. After ShowDepartements(Nothing) the stored list is
        ' empty rather than Nothing, so this shows only the placeholder (if enabled) without
        ' calling the service.
        If m_Departements Is Nothing Then LoadDepartements()
        ShowDepartements(m_Departements)
    End Sub

    Public Sub ShowDepartements(ByVal lst As DepartementList)
        If lst Is Nothing Then lst = New DepartementList
        m_Departements = lst

        'Ajouter l'element Aucun
        Dim currentList As New DepartementList(m_Departements)

        ' Only currentList is passed to Insert, so m_Departements itself never receives the
        ' placeholder.
        AddElementAucun(currentList)

        With Cbo
            .Items.Clear()
            .Items.AddRange(currentList.ToArray)
            ' DisplayMember and ValueMember are plain strings naming Departement properties, so
            ' the compiler does not check them.
            .DisplayMember = "LibelleCbo"
            .ValueMember = "IdDepartement"
        End With

    End Sub
    Public Sub ClearDepartements()
        Cbo.Items.Clear()
    End Sub
    Public Sub SelectDepartementById(ByVal idDepartement As Short)
        For Each departementItem As Departement In Cbo.Items
            ' The first item with a matching id wins; with no match the selection stays unchanged.
            If idDepartement = departementItem.IdDepartement Then
                Cbo.SelectedItem = departementItem
                Exit For
            End If
        Next
    End Sub
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedDepartement() As Departement
        Get
            Return CType(Cbo.SelectedItem, Departement)
        End Get
        Set(ByVal value As Departement)
            Cbo.SelectedItem = value
        End Set
    End Property
    Public Sub SelectFirst()
        ' With ShowElementAucun on, index 0 is the "Aucun" placeholder, not a real department.
        If Cbo.Items.Count > 0 Then
            Cbo.SelectedIndex = 0
        End If
    End Sub
    Public Sub Unselect()
        Cbo.SelectedIndex = -1
    End Sub
End Class
