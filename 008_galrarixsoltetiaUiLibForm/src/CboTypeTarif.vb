' Wraps a combo box of TypeTarif entries: it loads them once from TypeTarifEnumTools or takes a
' caller's list, shows them with an optional leading placeholder, and relays selection changes as
' TypeTarifSelected. When AppContext is set, its three tariff labels are passed to
' TypeTarifEnumTools.SetLibelle before the list is fetched. AppContext must therefore be assigned
' before the first ShowTypeTarifs call to take part. Once a list is cached, later changes to
' AppContext are not applied.
Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd

<DefaultEvent("TypeTarifSelected")>
Public Class CboTypeTarif
    Event TypeTarifSelected As EventHandler

    ''' <summary>
    ''' Relays every index change, whether it comes from the user or from code such as SelectFirst
    ''' and Unselect.
    ''' </summary>
    Private Sub cbo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cbo.SelectedIndexChanged
        RaiseEvent TypeTarifSelected(Me, EventArgs.Empty)
    End Sub

    <Browsable(True)>
    <DefaultValue(ComboBoxStyle.DropDownList)>
    Public Property DropDownStyle As ComboBoxStyle
        Get
            Return Cbo.DropDownStyle
        End Get
        Set(ByVal value As ComboBoxStyle)
            Cbo.DropDownStyle = value
        End Set
    End Property

    Private m_TypeTarifs As TypeTarifList
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property TypeTarifs As TypeTarifList
        Get
            Return m_TypeTarifs
        End Get
        Set(ByVal value As TypeTarifList)
            m_TypeTarifs = value
        End Set
    End Property

    Public Property AppContext As ParametrageGeneral

    ''' <summary>
    ''' The placeholder is a new TypeTarif with only Libelle set, inserted at index 0.
    ''' </summary>
    Private Sub AddElementAucun(lst As TypeTarifList)
        If m_ShowElementAucun Then
            Dim elem = New TypeTarif()
            elem.Libelle = "Aucun"
            lst.Insert(0, elem)
        End If
    End Sub


    Private m_ShowElementAucun As Boolean = True
    <Description("Indique s'il faut ajouter l'élement ""aucun"" en  debut de liste")>
    Public Property ShowElementAucun As Boolean
        Get
            Return m_ShowElementAucun
        End Get
        Set(ByVal value As Boolean)
            m_ShowElementAucun = value
        End Set
    End Property

    Private Sub LoadTypeTarifs()
        ' The labels are handed over before GetTypeTarifs is called. Without AppContext this step
        ' is skipped and the list is still fetched.
        If AppContext IsNot Nothing Then
            TypeTarifEnumTools.SetLibelle(AppContext.LibelleTarif1, AppContext.LibelleTarif2, AppContext.LibelleTarif3)
        End If

        m_TypeTarifs = TypeTarifEnumTools.GetTypeTarifs()
    End Sub

    ''' <summary>
    ''' Loads only when m_TypeTarifs is Nothing, so repeated calls reuse the cached list.
    ''' </summary>
    Public Sub ShowTypeTarifs()
        If m_TypeTarifs Is Nothing Then
            LoadTypeTarifs()
        End If
        Me.ShowTypeTarifs(m_TypeTarifs)
    End Sub

    ''' <summary>
    ''' A Nothing input becomes an empty list. The placeholder is added only when entries exist, so
    ''' three tariff types give four items while an empty list gives none.
    ''' </summary>
    Public Sub ShowTypeTarifs(lst As TypeTarifList)
        If lst Is Nothing Then
            lst = New TypeTarifList
        End If
        m_TypeTarifs = lst
        Dim data As TypeTarifList
        ' The placeholder is inserted into data, leaving the list in m_TypeTarifs without it.
        data = New TypeTarifList(m_TypeTarifs)
        If data.Count > 0 Then
            Me.AddElementAucun(data)
        End If
        With Me.Cbo
            .Items.Clear()
            .Items.AddRange(data.ToArray())
            .DisplayMember = "libelle"
            .ValueMember = "Id"
        End With
    End Sub

    Public Sub ClearTypeTarifs()
        Me.Cbo.Items.Clear()
    End Sub

    Public Sub SelectTypeTarifById(ByVal idTypeTarif As Short)
        Dim item As TypeTarif
        ' Each item is read as a TypeTarif, and the first matching Id is selected. With no match,
        ' the selection stays unchanged.
        For Each item In Me.Cbo.Items
            If idTypeTarif = item.Id Then
                Me.Cbo.SelectedItem = item
                Return
            End If
        Next
    End Sub

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedTypeTarif As TypeTarif
        Get
            ' Returns Nothing when no item is selected.
            Return DirectCast(Me.Cbo.SelectedItem, TypeTarif)
        End Get
        Set(ByVal value As TypeTarif)
            Me.Cbo.SelectedItem = value
        End Set
    End Property

    Public Sub SelectFirst()
        If Me.Cbo.Items.Count > 0 Then
            Me.Cbo.SelectedIndex = 0
        End If
    End Sub

    Public Sub Unselect()
        ' -1 clears the selection and raises TypeTarifSelected if an item was selected.
        Me.Cbo.SelectedIndex = -1
    End Sub

End Class
