' Wraps the combo box Cbo as a control for picking a ModeleTarification and re-raises its index
' changes as ModeleTarificationSelected. The list is fetched once through ServiceFactory, either
' whole or by source, and cached in m_ModeleTarifications. Each Show call builds a new list from
' that cache, optionally puts an "Aucun" entry first, and refills Cbo. Selection helpers then work
' on the items held by Cbo.
Imports System.ComponentModel

Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

<DefaultEvent("ModeleTarificationSelected")> _
Public Class CboModeleTarification

    Protected chrono As New Stopwatch
    Protected strChrono As New System.Text.StringBuilder

    Public Event ModeleTarificationSelected As EventHandler

    ''' <summary>
    ''' Fires on every index change, including the one caused by Unselect setting -1.
    ''' </summary>
    Private Sub cbo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbo.SelectedIndexChanged
        RaiseEvent ModeleTarificationSelected(Me, EventArgs.Empty)
    End Sub

#Region " Propriétés "

    <Browsable(True)> _
    <DefaultValue(ComboBoxStyle.DropDownList)> _
    Public Property DropDownStyle() As ComboBoxStyle
        Get
            Return Cbo.DropDownStyle
        End Get
        Set(ByVal value As ComboBoxStyle)
            Cbo.DropDownStyle = value
        End Set
    End Property

#End Region

    Private m_ModeleTarifications As ModeleTarificationList
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property ModeleTarifications() As ModeleTarificationList
        Get
            Return m_ModeleTarifications
        End Get
        Set(ByVal value As ModeleTarificationList)
            m_ModeleTarifications = value
        End Set
    End Property

    ''' <summary>
    ''' The "Aucun" entry is a new ModeleTarification with only Libelle set, placed at index 0 so it
    ''' shows first.
    ''' </summary>
    Private Sub AddElementAucun(ByVal lst As ModeleTarificationList)
        If m_ShowElementAucun Then
            Dim elementAucun As New ModeleTarification
            elementAucun.Libelle = "Aucun"
            lst.Insert(0, elementAucun)
        End If
    End Sub

    ''' <summary>
    ''' Defaults to True, so "Aucun" is added unless turned off before a Show call.
    ''' </summary>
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

    Private Sub LoadModeleTarifications()
        m_ModeleTarifications = ServiceFactory.CreateServiceModeleTarification.GetModeleTarificationList
    End Sub

    Private Sub LoadModeleTarificationsByIdSourceModele(ByVal _idSource As Short)
        m_ModeleTarifications = ServiceFactory.CreateServiceModeleTarification.GetModeleTarificationListBySourceModele(_idSource)
    End Sub

    Public Sub ShowModeleTarifications()
        ' Loads only when nothing is cached; a list already held, whether set through the property
        ' or by either loader, is shown as is.
        If m_ModeleTarifications Is Nothing Then LoadModeleTarifications()
        ShowModeleTarifications(m_ModeleTarifications)
    End Sub

    Public Sub ShowModeleTarificationsByIdSourceModele(ByVal _idSource As Short)
        ' The service is called with _idSource only while the cache is Nothing; otherwise the
        ' cached list is shown unchanged.
        If m_ModeleTarifications Is Nothing Then LoadModeleTarificationsByIdSourceModele(_idSource)
        ShowModeleTarifications(m_ModeleTarifications)
    End Sub

    Private Sub ShowModeleTarifications(ByVal lst As ModeleTarificationList)
        ' A Nothing list is replaced by an empty one, so the cache is never left Nothing after a
        ' Show.
        If lst Is Nothing Then lst = New ModeleTarificationList
        m_ModeleTarifications = lst
        ' "Aucun" goes into this new list, not into m_ModeleTarifications.
        Dim _lstmodeletarification As New ModeleTarificationList(m_ModeleTarifications)

        ' An empty list gets no "Aucun" entry, so the combo ends up with no items.
        If _lstmodeletarification.Count > 0 Then
            AddElementAucun(_lstmodeletarification)
        End If
        With Cbo
            .Items.Clear()
            .Items.AddRange(_lstmodeletarification.ToArray)
            .DisplayMember = "libelle"
            .ValueMember = "IdModele"
        End With
    End Sub

    Public Sub ClearModeleTarifications()
        Cbo.Items.Clear()
    End Sub

    Public Sub SelectModeleTarificationById(ByVal idModeleTarification As Integer)
        ' Returns at the first matching IdModele; with no match the current selection is left
        ' unchanged.
        For Each am As ModeleTarification In Cbo.Items
            If idModeleTarification = am.IdModele Then
                Cbo.SelectedItem = am
                Exit Sub
            End If
        Next
    End Sub

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedModeleTarification() As ModeleTarification
        Get
            ' Returns Nothing when no item is selected.
            Return DirectCast(Cbo.SelectedItem, ModeleTarification)
        End Get
        Set(ByVal value As ModeleTarification)
            Cbo.SelectedItem = value
        End Set
    End Property

    Public Sub SelectFirst()
        If Cbo.Items.Count > 0 Then
            Cbo.SelectedIndex = 0
        End If
    End Sub

    Public Sub Unselect()
        Cbo.SelectedIndex = -1
    End Sub
End Class
