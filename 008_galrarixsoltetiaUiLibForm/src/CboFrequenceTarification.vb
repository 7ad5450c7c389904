' Wraps a combo box of FrequenceTarification entries: it loads them once from
' FrequenceTarificationEnumTools or takes a caller's list, shows them with an optional leading
' placeholder, and relays selection changes as FrequenceTarificationSelected.
' m_FrequenceTarifications acts as a cache shared by the fill methods and the
' FrequenceTarifications property. Assigning that property before calling the parameterless
' ShowFrequenceTarifications makes it display the assigned list instead of loading one. The
' selection methods only act on items already placed in the box.
Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd

<DefaultEvent("FrequenceTarificationSelected")> _
Public Class CboFrequenceTarification
    Event FrequenceTarificationSelected As EventHandler

    ''' <summary>
    ''' Relays every index change, including those set by SelectFirst, Unselect or the
    ''' SelectedFrequenceTarification setter.
    ''' </summary>
    Private Sub cbo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cbo.SelectedIndexChanged
        RaiseEvent FrequenceTarificationSelected(Me, EventArgs.Empty)
    End Sub


    <Browsable(True)> _
    <DefaultValue(ComboBoxStyle.DropDownList)>
    Public Property DropDownStyle As ComboBoxStyle
        Get
            Return Cbo.DropDownStyle
        End Get
        Set(ByVal value As ComboBoxStyle)
            Cbo.DropDownStyle = value
        End Set
    End Property

    Private m_FrequenceTarifications As FrequenceTarificationList
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FrequenceTarifications As FrequenceTarificationList
        Get
            Return m_FrequenceTarifications
        End Get
        Set(ByVal value As FrequenceTarificationList)
            m_FrequenceTarifications = value
        End Set
    End Property

    Public Property AppContext As ParametrageGeneral



    ''' <summary>
    ''' Inserts a new FrequenceTarification with only Libelle set at index 0, so it is shown first
    ''' and is the item SelectFirst selects.
    ''' </summary>
    Private Sub AddElementAucun(lst As FrequenceTarificationList)
        If m_ShowElementAucun Then
            Dim elem = New FrequenceTarification()
            elem.Libelle = "Aucun"
            lst.Insert(0, elem)
        End If
    End Sub


    Private m_ShowElementAucun As Boolean = True
    <Description("Indique s'il faut ajouter l'élement ""aucun"" en  debut de liste")> _
    Public Property ShowElementAucun As Boolean
        Get
            Return m_ShowElementAucun
        End Get
        Set(ByVal value As Boolean)
            m_ShowElementAucun = value
        End Set
    End Property

    Private Sub LoadFrequenceTarifications()
        m_FrequenceTarifications = FrequenceTarificationEnumTools.GetFrequenceTarifications()
    End Sub

    ''' <summary>
    ''' Loads only when nothing is cached, so later calls show the same list again. Assigning
    ''' Nothing to FrequenceTarifications makes the next call load again.
    ''' </summary>
    Public Sub ShowFrequenceTarifications()
        If m_FrequenceTarifications Is Nothing Then
            LoadFrequenceTarifications()
        End If
        Me.ShowFrequenceTarifications(m_FrequenceTarifications)
    End Sub

    ''' <summary>
    ''' Unlike the activity-type box, this method adds the placeholder only when the list has
    ''' entries. An empty or Nothing input leaves the box with zero items, while two entries give
    ''' three items with "Aucun" at index 0.
    ''' </summary>
    Public Sub ShowFrequenceTarifications(lst As FrequenceTarificationList)
        If lst Is Nothing Then
            lst = New FrequenceTarificationList
        End If
        m_FrequenceTarifications = lst
        Dim data As FrequenceTarificationList
        ' The placeholder is inserted into data, not into the list cached in
        ' m_FrequenceTarifications.
        data = New FrequenceTarificationList(m_FrequenceTarifications)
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

    Public Sub ClearFrequenceTarifications()
        Me.Cbo.Items.Clear()
    End Sub

    Public Sub SelectFrequenceTarificationById(ByVal idFrequenceTarification As Short)
        Dim item As FrequenceTarification
        ' Each item is read as a FrequenceTarification, and the first one whose Id matches is
        ' selected. With no match, the selection stays unchanged.
        For Each item In Me.Cbo.Items
            If idFrequenceTarification = item.Id Then
                Me.Cbo.SelectedItem = item
                Return
            End If
        Next
    End Sub

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedFrequenceTarification As FrequenceTarification
        Get
            ' Returns Nothing when no item is selected.
            Return DirectCast(Me.Cbo.SelectedItem, FrequenceTarification)
        End Get
        Set(ByVal value As FrequenceTarification)
            Me.Cbo.SelectedItem = value
        End Set
    End Property

    Public Sub SelectFirst()
        ' Guards against setting index 0 on an empty box, which the ComboBox rejects.
        If Me.Cbo.Items.Count > 0 Then
            Me.Cbo.SelectedIndex = 0
        End If
    End Sub

    Public Sub Unselect()
        Me.Cbo.SelectedIndex = -1
    End Sub

End Class
