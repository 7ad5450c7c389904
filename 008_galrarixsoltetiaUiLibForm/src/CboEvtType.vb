' A drop-down that lists event types, optionally headed by an "Aucun" entry, and passes the
' combo's selection changes on as its own EvenementTypeSelected event. ShowEvenementTypes stores
' the given list and fills the combo from a new list built from it, with the placeholder added
' there. The selection helpers then work on whatever items the combo holds.
Imports galrarix.soltetia.CoreStd
<System.ComponentModel.DefaultEvent("EvenementTypeSelected")>
Public Class CboEvtType
    Public Event EvenementTypeSelected As EventHandler
    Private Sub cbo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cbo.SelectedIndexChanged
        RaiseEvent EvenementTypeSelected(Me, EventArgs.Empty)
    End Sub

    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValue(System.Windows.Forms.ComboBoxStyle.DropDownList)>
    Public Property DropDownStyle As System.Windows.Forms.ComboBoxStyle
        Get
            Return Cbo.DropDownStyle
        End Get
        Set(value As System.Windows.Forms.ComboBoxStyle)
            Cbo.DropDownStyle = value
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private m_EvenementTypes As EvenementTypeList

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property EvenementTypes As EvenementTypeList
        Get
            Return m_EvenementTypes
        End Get
        Set(value As EvenementTypeList)
            m_EvenementTypes = value
        End Set
    End Property

    Private Sub AddElementAucun(lst As EvenementTypeList)
        ' This flag is read only when ShowEvenementTypes runs, so changing ShowElementAucun later
        ' does not change items already shown.
        If m_ShowElementAucun Then
            ' The placeholder has only its label set and goes in at index 0, so SelectFirst picks
            ' it whenever it is present.
            Dim et As New EvenementType
            et.Libelle = "Aucun"
            lst.Insert(0, et)
        End If
    End Sub

    Private m_ShowElementAucun As Boolean = False

    <System.ComponentModel.Description("Indique s'il faut ajouter l'élement ""aucun"" en  debut de liste")>
    Public Property ShowElementAucun As Boolean
        Get
            Return m_ShowElementAucun
        End Get
        Set(value As Boolean)
            m_ShowElementAucun = value
        End Set
    End Property

    Public Sub ShowEvenementTypes()
        ShowEvenementTypes(EvenementTypeEnumTools.GetEvenementTypes)
    End Sub

    Public Sub ShowEvenementTypes(lst As EvenementTypeList)
        ' A Nothing list becomes an empty one, which leaves the combo showing only the
        ' placeholder, or nothing at all.
        If lst Is Nothing Then
            lst = New EvenementTypeList
        End If
        m_EvenementTypes = lst
        Dim LstAvecAucun As New EvenementTypeList(m_EvenementTypes)
        AddElementAucun(LstAvecAucun)
        With Me.Cbo
            .Items.Clear()
            .Items.AddRange(LstAvecAucun.ToArray)
            .DisplayMember = "libelle"
            .ValueMember = "IdEvenementType"
        End With
    End Sub

    Public Sub ClearEvenementTypes()
        Me.Cbo.Items.Clear()
    End Sub

    Public Sub SelectEvenementTypeById(_idEvenementType As Int16)
        ' The ids are matched against the combo's current items, so this works only after
        ' ShowEvenementTypes. If no item matches, the current selection stays as it was.
        For Each et As EvenementType In Me.Cbo.Items
            If _idEvenementType = et.IdEvenementType Then
                Me.Cbo.SelectedItem = et : Exit For
            End If
        Next
    End Sub

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property SelectedEvenementType As EvenementType
        Get
            Return CType(Cbo.SelectedItem, EvenementType)
        End Get
        Set(value As EvenementType)
            Cbo.SelectedItem = value
        End Set
    End Property

    Public Sub SelectFirst()
        ' On an empty combo this does nothing, which avoids setting an index that is out of range.
        If Me.Cbo.Items.Count > 0 Then Me.Cbo.SelectedIndex = 0
    End Sub
    Public Sub Unselect()
        ' When an item was selected, this also raises EvenementTypeSelected through the
        ' SelectedIndexChanged handler.
        Me.Cbo.SelectedIndex = -1
    End Sub
End Class
