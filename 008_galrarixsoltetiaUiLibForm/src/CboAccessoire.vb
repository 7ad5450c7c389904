' Shows a list of accessories in a combo box and passes its selection changes on as the
' AccessoireSelected event. ShowAccessoire loads the list through the service factory only when
' none is held, then fills the box. The list kept in Accessoires never contains the "Aucun"
' placeholder, which is added to a copy when the box is filled. Selection is read and set through
' the box's items.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

<System.ComponentModel.DefaultEvent("AccessoireSelected")> _
Public Class CboAccessoire

    Public Event AccessoireSelected As EventHandler

    ''' <summary>
    ''' Fires on every index change, including those caused by SelectFirst and UnSelect.
    ''' </summary>
    Private Sub cbo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo.SelectedIndexChanged
        RaiseEvent AccessoireSelected(Me, EventArgs.Empty)
    End Sub

#Region "Accessoire"
    <System.ComponentModel.Browsable(True), System.ComponentModel.DefaultValue(ComboBoxStyle.DropDownList)> _
    Public Property DropDownStyle As ComboBoxStyle
        Get
            Return cbo.DropDownStyle
        End Get
        Set(value As ComboBoxStyle)
            cbo.DropDownStyle = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Accessoires As AccessoireList
#End Region

#Region "Etats"
    <System.ComponentModel.Description("Indique s'il faut ajouter l'élément ""Aucun"" en début de liste")>
    Public Property ShowElementAucun As Boolean = True
#End Region

    ''' <summary>
    ''' The placeholder goes in at index 0, so when enabled it is always the first combo item.
    ''' </summary>
    Private Sub AddElementAucun(lst As AccessoireList)
        If Me.ShowElementAucun Then
            Dim elt As New Accessoire
            elt.Libelle = "Aucun"
            lst.Insert(0, elt)
        End If
    End Sub

    Public Sub LoadAccessoire()
        Me.Accessoires = ServiceFactory.CreateServiceAccessoire.GetAccessoireList
    End Sub

    Public Sub ShowAccessoire()
        If Me.Accessoires Is Nothing Then
            LoadAccessoire()
        End If
        ShowAccessoires(Me.Accessoires)
    End Sub

    Private Sub ShowAccessoires(lst As AccessoireList)
        ' A Nothing list is shown as an empty one, leaving only the optional placeholder.
        If lst Is Nothing Then
            lst = New AccessoireList
        End If
        Me.Accessoires = lst
        ' Copying keeps the placeholder out of Accessoires.
        Dim lstAdd As AccessoireList = New AccessoireList(Me.Accessoires)
        AddElementAucun(lstAdd)
        With cbo
            .Items.Clear()
            .Items.AddRange(lstAdd.ToArray)
            .DisplayMember = "Libelle"
            .ValueMember = "idAccessoire"
        End With
    End Sub

    Public Sub ClearAccessoires()
        cbo.Items.Clear()
    End Sub

    Public Sub SelectAccessoireById(_idAccessoire As Int16)
        ' The loop does not stop at the first match, so if several items share the id, the last
        ' one stays selected. With no match, the selection is unchanged.
        For Each itm As Accessoire In cbo.Items
            If itm.idAcccessoire = _idAccessoire Then
                cbo.SelectedItem = itm
            End If
        Next
    End Sub

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedAccessoire As Accessoire
        Get
            ' Returns Nothing when nothing is selected, and the placeholder item when "Aucun" is
            ' chosen.
            Return CType(cbo.SelectedItem, Accessoire)
        End Get
        Set(value As Accessoire)
            cbo.SelectedItem = value
        End Set
    End Property

    Public Sub SelectFirst()
        If cbo.Items.Count > 0 Then
            cbo.SelectedIndex = 0
        End If
    End Sub

    Public Sub UnSelect()
        cbo.SelectedIndex = -1
    End Sub
End Class
