' Wraps a combo box of currencies and raises DeviseSelected on each selection change. ShowDevises
' keeps the supplied list in Devises and shows a copy of it, with an "Aucune" entry at index 0
' when ShowElementAucun is True. Lookups, first-item selection and clearing all work on the
' combo's item collection rather than on Devises.
Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd

<DefaultEvent("DeviseSelected")> _
Public Class CboDevise

#Region " EVENEMENTS "

    Public Event DeviseSelected As EventHandler

#End Region

#Region " EVT "

    ''' <summary>
    ''' This also runs when Unselect sets the index to -1, so SelectedDevise can be Nothing inside a
    ''' handler.
    ''' </summary>
    Private Sub cbo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cbo.SelectedIndexChanged
        RaiseEvent DeviseSelected(Me, EventArgs.Empty)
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
    Public Property Devises As DeviseList

    ''' <summary>
    ''' The placeholder is a fresh Devise whose only set field is Libelle, placed first.
    ''' </summary>
    Private Sub AddElementAucun(lst As DeviseList)
        If Me.m_ShowElementAucun Then
            Dim DeviseAucun As New Devise
            DeviseAucun.Libelle = "Aucune"
            lst.Insert(0, DeviseAucun)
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

    Public Sub ShowDevises()
        ShowDevises(DeviseEnumTools.GetDevises)
    End Sub

    Public Sub ShowDevises(lst As DeviseList)
        If lst Is Nothing Then
            lst = New DeviseList
        End If
        ' Null input becomes an empty DeviseList, so Devises is never left Nothing by this method.
        Me.Devises = lst

        ' The combo gets this copy, so the placeholder never enters Devises.
        Dim lstDisplay As New DeviseList(Devises)
        AddElementAucun(lstDisplay)

        With Me.Cbo
            .Items.Clear()
            .Items.AddRange(lstDisplay.ToArray())
            .DisplayMember = "libelle"
            .ValueMember = "IdDevise"
        End With
    End Sub

    ''' <summary>
    ''' Only the combo items are removed; Devises keeps the last list shown.
    ''' </summary>
    Public Sub ClearDevises()
        Me.Cbo.Items.Clear()
    End Sub

    Public Sub SelectDeviseById(idDevise As Short)
        ' Every item is cast to Devise, and the loop stops at the first id match; when nothing
        ' matches, no selection change and no event happen.
        For Each deviseItem As Devise In Cbo.Items
            If (idDevise = deviseItem.IdDevise) Then
                Cbo.SelectedItem = deviseItem
                Return
            End If
        Next
    End Sub

    <Browsable(False)> _
   <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedDevise As Devise
        Get
            Return Cbo.SelectedItem
        End Get
        Set(value As Devise)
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
