' Wraps a combo box that lists civility types and raises CiviliteTypeSelected on every selection
' change. ShowCiviliteTypes stores the given list in CiviliteTypes. It then fills the combo from a
' copy that may get an "Aucune" entry at the top, so that entry is shown but never stored. The
' selection members act on the combo's items, not on CiviliteTypes.
Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd

<DefaultEvent("CiviliteTypeSelected")> _
Public Class CboCiviliteType

#Region " EVENEMENTS "

    Public Event CiviliteTypeSelected As EventHandler

#End Region

#Region " EVT "

    ''' <summary>
    ''' This fires for every index change, including those made by the selection methods below and
    ''' by Unselect going to -1, so handlers must allow a null SelectedCiviliteType.
    ''' </summary>
    Private Sub cbo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cbo.SelectedIndexChanged
        RaiseEvent CiviliteTypeSelected(Me, EventArgs.Empty)
    End Sub

#End Region

    <Browsable(True)> _
    <DefaultValue(ComboBoxStyle.DropDownList)> _
    Public Property DropDownStyle() As ComboBoxStyle
        Get
            Return Me.Cbo.DropDownStyle
        End Get
        Set(value As ComboBoxStyle)
            Me.Cbo.DropDownStyle = value
        End Set
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property CiviliteTypes As CiviliteTypeList

    Private Sub AddElementAucun(lst As CiviliteTypeList)
        If Me.m_ShowElementAucun Then
            Dim civiliteTypeAucun As New CiviliteType
            civiliteTypeAucun.Libelle = "Aucune"
            lst.Insert(0, civiliteTypeAucun)
        End If
    End Sub

    Private m_ShowElementAucun As Boolean = True

    <ComponentModel.Description("Indique s'il faut ajouter l'élement ""aucun"" en  debut de liste")> _
    Public Property ShowElementAucun As Boolean
        Get
            Return Me.m_ShowElementAucun
        End Get
        Set(value As Boolean)
            Me.m_ShowElementAucun = value
        End Set
    End Property

#Region " METHODS PUBLIC "

    Public Sub ShowCiviliteTypes()
        ShowCiviliteTypes(CiviliteTypeEnumTools.GetCiviliteTypes)
    End Sub

    ''' <summary>
    ''' A null list is treated as empty, so the combo then shows only "Aucune", or nothing when
    ''' ShowElementAucun is False.
    ''' </summary>
    Public Sub ShowCiviliteTypes(lst As CiviliteTypeList)
        If lst Is Nothing Then
            lst = New CiviliteTypeList
        End If
        Me.CiviliteTypes = lst

        ' The list is copied so that inserting the placeholder leaves CiviliteTypes unchanged.
        Dim lstDisplay As New CiviliteTypeList(CiviliteTypes)
        AddElementAucun(lstDisplay)

        With Me.Cbo
            .Items.Clear()
            .Items.AddRange(lstDisplay.ToArray())
            .DisplayMember = "libelle"
            .ValueMember = "IdCiviliteType"
        End With
    End Sub

    Public Sub ClearCiviliteTypes()
        Me.Cbo.Items.Clear()
    End Sub

    Public Sub SelectCiviliteTypeById(idCiviliteType As Short)
        ' The first item with a matching id wins; with no match the selection stays as it was.
        For Each civilite As CiviliteType In Cbo.Items
            If (idCiviliteType = civilite.IdCiviliteType) Then
                Cbo.SelectedItem = civilite
                Return
            End If
        Next
    End Sub

    <Browsable(False)> _
   <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedCiviliteType As CiviliteType
        Get
            ' This may return the "Aucune" placeholder, which is not in CiviliteTypes, or Nothing
            ' when no item is selected.
            Return Cbo.SelectedItem
        End Get
        Set(value As CiviliteType)
            Cbo.SelectedItem = value
        End Set
    End Property

    Public Sub SelectFirst()
        If Cbo.Items.Count > 0 Then Cbo.SelectedIndex = 0
    End Sub

    Public Sub Unselect()
        Cbo.SelectedIndex = -1
    End Sub


#End Region

End Class
