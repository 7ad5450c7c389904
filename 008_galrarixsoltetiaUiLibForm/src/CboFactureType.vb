' Fills a Windows Forms ComboBox with invoice types and raises FactureTypeSelected whenever the
' selected index changes. ShowFactureTypes takes a given list, or the full one from
' FactureTypeEnumTools, and keeps it in m_FactureTypes. It then loads a copy into the ComboBox,
' with optional "Tous..." and "Aucun" entries in front. Callers then select by id, by index or
' through SelectedFactureType.
Imports galrarix.soltetia.CoreStd

<System.ComponentModel.DefaultEvent("FactureTypeSelected")> _
Public Class CboFactureType

    Public Event FactureTypeSelected As EventHandler

    Private m_FactureTypes As FactureTypeList

    Public Property FactureTypes() As FactureTypeList
        Get
            Return m_FactureTypes
        End Get
        Set(ByVal value As FactureTypeList)
            m_FactureTypes = value
        End Set
    End Property

    Private Sub Cbo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbo.SelectedIndexChanged
        ' No data travels with the event; handlers read SelectedFactureType, which is Nothing
        ' after Unselect.
        RaiseEvent FactureTypeSelected(Me, EventArgs.Empty)
    End Sub


    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DefaultValue(ComboBoxStyle.DropDownList)> _
    Public Property DropDownStyle As System.Windows.Forms.ComboBoxStyle
        Get
            Return Cbo.DropDownStyle
        End Get
        Set(value As System.Windows.Forms.ComboBoxStyle)
            Cbo.DropDownStyle = value
        End Set
    End Property

    Private Sub AddElementAucun(ByVal lst As FactureTypeList)
        If m_ShowElementAucun Then
            Dim fc As New FactureType
            ' Only Libelle is assigned, so this entry keeps the Id a new FactureType has, unlike
            ' the "Tous..." entry.
            fc.Libelle = "Aucun"
            lst.Insert(0, fc)
        End If
    End Sub

    Private m_ShowElementAucun As Boolean = True
    <System.ComponentModel.Description("Indique s'il faut ajouter l'élement ""aucun"" en  debut de liste")> _
    Public Property ShowElementAucun As Boolean
        Get
            Return m_ShowElementAucun
        End Get
        Set(value As Boolean)
            m_ShowElementAucun = value
        End Set
    End Property


    Private Sub AddTousLesElements(ByVal lst As FactureTypeList)
        If m_ShowTousLesElements Then
            Dim fc As New FactureType
            fc.Libelle = "Tous..."
            ' Giving this entry an Id equal to FactureTypeEnum.Tous lets SelectFactureTypeById
            ' find it.
            fc.Id = FactureTypeEnum.Tous
            lst.Insert(0, fc)
        End If
    End Sub

    Private m_ShowTousLesElements As Boolean = False
    <System.ComponentModel.Description("Indique s'il faut ajouter l'élement ""tous les éléments"" en  debut de liste")> _
    Public Property ShowTousLesElements As Boolean
        Get
            Return m_ShowTousLesElements
        End Get
        Set(value As Boolean)
            m_ShowTousLesElements = value
        End Set
    End Property

    Public Sub ShowFactureTypes()
        ShowFactureTypes(FactureTypeEnumTools.GetFactureTypes)
    End Sub

    Public Sub ShowFactureTypes(ByVal lst As FactureTypeList)
        If lst Is Nothing Then lst = New FactureTypeList
        m_FactureTypes = lst

        ' The extra entries go into this copy, so they never enter m_FactureTypes.
        Dim lstNew As New FactureTypeList(m_FactureTypes)

        ' Both helpers insert at index 0, so the later insert ends up first. With both flags on,
        ' the ComboBox shows "Aucun", then "Tous...", then the types.
        AddTousLesElements(lstNew)
        AddElementAucun(lstNew)

        With Me.Cbo
            ' Clearing first makes each call replace the items rather than add to them.
            .Items.Clear()
            .Items.AddRange(lstNew.ToArray)
            .DisplayMember = "libelle"
            .ValueMember = "Id"
        End With
    End Sub

    ''' <summary>
    ''' Only the displayed items are removed; m_FactureTypes keeps the last list shown.
    ''' </summary>
    Public Sub ClearFactureTypes()
        Me.Cbo.Items.Clear()
    End Sub

    Public Sub SelectFactureTypeById(ByVal idFactureType As Int16)
        For Each fc As FactureType In Me.Cbo.Items
            ' The first match is selected; an id not present leaves the current selection
            ' unchanged.
            If idFactureType = fc.Id Then
                Cbo.SelectedItem = fc
                Exit Sub
            End If
        Next
    End Sub

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedFactureType As FactureType
        Get
            Return Cbo.SelectedItem
        End Get
        Set(value As FactureType)
            Me.Cbo.SelectedItem = value
        End Set
    End Property

    Public Sub SelectFirst()
        If Me.Cbo.Items.Count > 0 Then Me.Cbo.SelectedIndex = 0
    End Sub

    Public Sub Unselect()
        ' Setting -1 clears the selection. If an item was selected, SelectedIndexChanged then
        ' raises FactureTypeSelected.
        Me.Cbo.SelectedIndex = -1
    End Sub

End Class
