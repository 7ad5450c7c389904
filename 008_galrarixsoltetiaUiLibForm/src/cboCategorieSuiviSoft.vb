' A user control that wraps a single combo box to pick a CategorieSuivi from a list.
' ShowCategorieSuivis stores the source list, prepends an optional "Aucun" entry to a separate
' display list and fills the combo box. The Select and Unselect members then move the combo's
' selection. Any change of selected index is re-raised as CategorieSuiviSelected.
Imports galrarix.soltetia.CoreStd
Imports System.ComponentModel

<DefaultEvent("CategorieSuiviSelected")>
Public Class cboCategorieSuiviSoft

    Public Event CategorieSuiviSelected As EventHandler
    ''' <summary>
    ''' Fires for changes made in code as well as by the user, including SelectedItem or
    ''' SelectedIndex being set below.
    ''' </summary>
    Private Sub cbo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo.SelectedIndexChanged

        RaiseEvent CategorieSuiviSelected(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Passes straight through to the inner combo box; the attribute tells the designer to
    ''' serialize the value only when it differs from DropDownList.
    ''' </summary>
    <Browsable(True), DefaultValue(ComboBoxStyle.DropDownList)>
    Public Property DropDownStyle As ComboBoxStyle
        Get
            Return cbo.DropDownStyle
        End Get
        Set(value As ComboBoxStyle)
            cbo.DropDownStyle = value
        End Set
    End Property

    Private m_CategorieSuivis As CategorieSuiviList
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property CategorieSuivis As CategorieSuiviList
        Get
            Return m_CategorieSuivis
        End Get
        Set(value As CategorieSuiviList)
            m_CategorieSuivis = value
        End Set
    End Property

    ''' <summary>
    ''' Mutates the list it is given, so callers pass the display copy, never the stored source.
    ''' </summary>
    Private Sub AddElementAucun(lst As CategorieSuiviList)

        If m_ShowElementAucun Then
            Dim el As New CategorieSuivi
            el.Libelle = "Aucun"
            lst.Insert(0, el)
        End If

    End Sub

    Private m_ShowElementAucun As Boolean = True
    <Description("Indique s'il faut ajouter l'élement ""aucun"" en  debut de liste")>
    Public Property ShowElementAucun As Boolean
        Get
            Return m_ShowElementAucun
        End Get
        Set(value As Boolean)
            m_ShowElementAucun = value
        End Set
    End Property

    Public Sub ShowCategorieSuivis()
        ShowCategorieSuivis(CategorieSuiviEnumTools.GetCategorieSuivis)
    End Sub
    ''' <summary>
    ''' A Nothing source becomes an empty list, so with ShowElementAucun set the combo still holds
    ''' the single "Aucun" entry.
    ''' </summary>
    Public Sub ShowCategorieSuivis(lst As CategorieSuiviList)
        ''on verifie que la source n'est pas nulle
        If lst Is Nothing Then lst = New CategorieSuiviList
        ' The stored list keeps only the real categories; "Aucun" goes into the new display list
        ' built on the next line.
        m_CategorieSuivis = lst

        ''on cree/active la liste affichée
        Dim dpCategorieSuivis As New CategorieSuiviList(m_CategorieSuivis)

        ''on ajoute les elements supplementaires
        AddElementAucun(dpCategorieSuivis)

        ''on prepare le controle
        With cbo
            ' Clearing first means a repeated call replaces the items instead of appending, and
            ' any previous selection is lost.
            .Items.Clear()
            .Items.AddRange(dpCategorieSuivis.ToArray())
            .DisplayMember = "libelle"
            .ValueMember = "IdCategorieSuivi"
        End With
    End Sub


    Public Sub ClearCategorieSuivis()
        cbo.Items.Clear()
    End Sub

    ''' <summary>
    ''' Selects the first item whose Id matches; if none matches, the current selection is left as
    ''' it was.
    ''' </summary>
    Public Sub SelectCategorieSuiviById(idCategorieSuivi As Short)
        For Each it As CategorieSuivi In cbo.Items
            If idCategorieSuivi = it.Id Then
                cbo.SelectedItem = it
                Exit For
            End If
        Next
    End Sub
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedCategorieSuivi As CategorieSuivi
        Get
            Return cbo.SelectedItem
        End Get
        Set(value As CategorieSuivi)
            cbo.SelectedItem = value
        End Set
    End Property
    ''' <summary>
    ''' With "Aucun" shown, index 0 is that entry, so three categories give four items and this
    ''' selects "Aucun".
    ''' </summary>
    Public Sub SelectFirst()
        If cbo.Items.Count > 0 Then
            cbo.SelectedIndex = 0
        End If
    End Sub

    Public Sub Unselect()
        cbo.SelectedIndex = -1
    End Sub

End Class
