' A user control around the combo box cbo that lists MaterielTP items, optionally preceded by an
' "Aucun" placeholder. ShowMaterielTP fetches the list from the service only when none is stored,
' then ShowMaterielTPs keeps it in MaterielTPs and fills cbo. Each selection change in cbo is
' forwarded as MaterielTPSelected, including changes made through the selection helpers below.
Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

<DefaultEvent("MaterielTPSelected")>
Public Class CboMaterielTP

#Region "Event"

    Public Event MaterielTPSelected As EventHandler

    Private Sub cbo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo.SelectedIndexChanged

        RaiseEvent MaterielTPSelected(Me, EventArgs.Empty)
    End Sub

#End Region

#Region "Properties"

    <Browsable(True), DefaultValue(ComboBoxStyle.DropDownList)>
    Public Property DropDownStyle As ComboBoxStyle
        Get
            Return Me.cbo.DropDownStyle
        End Get
        Set(ByVal value As ComboBoxStyle)
            Me.cbo.DropDownStyle = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property MaterielTPs As MaterielTPList

    ''' <summary>
    ''' Indique s'il faut ajouter l'élément "Aucun"
    ''' </summary>
    <Description("Indique s'il faut ajouter l'élément ""Aucun"" en début de liste")>
    Public Property ShowElementAucun As Boolean = True

#End Region

    Private Sub AddElementAucun(ByVal lst As MaterielTPList)
        If Me.ShowElementAucun Then
            ' The placeholder gets only Libelle, so its IdItem keeps the default value of
            ' MaterielTP.
            Dim elementAucun = New MaterielTP
            elementAucun.Libelle = "Aucun"
            lst.Insert(0, elementAucun)
        End If
    End Sub

    Public Sub LoadMaterielTP()
        Me.MaterielTPs = ServiceFactory.CreateServiceMaterielTP().GetMaterielTPList()
    End Sub

    Public Sub ShowMaterielTP()
        ' A list that is already stored, even an empty one, is never reloaded.
        If Me.MaterielTPs Is Nothing Then LoadMaterielTP()
        Me.ShowMaterielTPs(Me.MaterielTPs)
    End Sub

    Public Sub ShowMaterielTPs(ByVal lst As MaterielTPList)
        If lst Is Nothing Then lst = New MaterielTPList
        Me.MaterielTPs = lst
        ' The placeholder is inserted into _lst, not into MaterielTPs, so the stored list holds
        ' only real items.
        Dim _lst = New MaterielTPList(Me.MaterielTPs)
        AddElementAucun(_lst)

        With Me.cbo
            .Items.Clear()
            .Items.AddRange(_lst.ToArray)
            .DisplayMember = "Libelle"
            .ValueMember = "IdItem"

        End With
    End Sub

    Public Sub ClearMaterielTPs()
        Me.cbo.Items.Clear()
    End Sub

    Public Sub SelectMaterielTPByIdITem(ByVal _idItem As Short)
        For Each materiel As MaterielTP In cbo.Items
            ' There is no early exit, so if several items share the id, the last one is selected.
            ' If none matches, the selection stays as it was.
            If materiel.IdItem = _idItem Then cbo.SelectedItem = materiel
        Next
    End Sub

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedMaterielTP As MaterielTP
        Get
            ' Returns Nothing when nothing is selected.
            Return CType(Me.cbo.SelectedItem, MaterielTP)
        End Get
        Set(ByVal value As MaterielTP)
            Me.cbo.SelectedItem = value
        End Set
    End Property

    Public Sub SelectFirst()
        ' When ShowElementAucun is on, index 0 is the "Aucun" placeholder.
        If cbo.Items.Count > 0 Then cbo.SelectedIndex = 0
    End Sub

    Public Sub UnSelect()
        Me.cbo.SelectedIndex = -1
    End Sub

End Class
