' A user control that wraps a single combo box to pick an EtatSuivi. ShowEtatSuivis keeps the
' source list, builds a separate display list with an optional leading "Aucun" entry and loads it
' into the combo. The selection members act on that combo. Each change of selected index is
' re-raised as EtatSuiviSelected.
Imports galrarix.soltetia.CoreStd
Imports System.ComponentModel

<DefaultEvent("EtatSuiviSelected")>
Public Class cboEtatSuiviSoft

    Public Event EtatSuiviSelected As EventHandler
    ''' <summary>
    ''' Raised for selection changes made in code too, such as SelectEtatSuiviById, SelectFirst or
    ''' Unselect.
    ''' </summary>
    Private Sub cbo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo.SelectedIndexChanged

        RaiseEvent EtatSuiviSelected(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Forwards to the inner combo box; DropDownList is what the designer treats as the default.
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

    Private m_EtatSuivis As EtatSuiviList
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property EtatSuivis As EtatSuiviList
        Get
            Return m_EtatSuivis
        End Get
        Set(value As EtatSuiviList)
            m_EtatSuivis = value
        End Set
    End Property

    ''' <summary>
    ''' Inserts at index 0 of the given list, so it must receive the display list rather than
    ''' m_EtatSuivis.
    ''' </summary>
    Private Sub AddElementAucun(lst As EtatSuiviList)

        If m_ShowElementAucun Then
            Dim el As New EtatSuivi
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

    Public Sub ShowEtatSuivis()
        ShowEtatSuivis(EtatSuiviEnumTools.GetEtatSuivis)
    End Sub
    ''' <summary>
    ''' Nothing is replaced by an empty list, leaving only "Aucun" when that option is on.
    ''' </summary>
    Public Sub ShowEtatSuivis(lst As EtatSuiviList)
        ''on verifie que la source n'est pas nulle
        If lst Is Nothing Then lst = New EtatSuiviList
        ' Holds the source without "Aucun"; the insertion happens in the display list created
        ' next.
        m_EtatSuivis = lst

        ''on cree/active la liste affichée
        Dim dpEtatSuivis As New EtatSuiviList(m_EtatSuivis)

        ''on ajoute les elements supplementaires
        AddElementAucun(dpEtatSuivis)

        ''on prepare le controle
        With cbo
            ' Clearing before AddRange keeps repeated calls from duplicating items.
            .Items.Clear()
            .Items.AddRange(dpEtatSuivis.ToArray())
            .DisplayMember = "libelle"
            .ValueMember = "IdEtatSuivi"
        End With
    End Sub


    Public Sub ClearEtatSuivis()
        cbo.Items.Clear()
    End Sub

    ''' <summary>
    ''' Stops at the first match by Id; with no match the selection stays unchanged.
    ''' </summary>
    Public Sub SelectEtatSuiviById(idEtatSuivi As Short)
        For Each it As EtatSuivi In cbo.Items
            If idEtatSuivi = it.Id Then
                cbo.SelectedItem = it
                Exit For
            End If
        Next
    End Sub
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedEtatSuivi As EtatSuivi
        Get
            ' Returns Nothing when no item is selected.
            Return cbo.SelectedItem
        End Get
        Set(value As EtatSuivi)
            cbo.SelectedItem = value
        End Set
    End Property
    Public Sub SelectFirst()
        If cbo.Items.Count > 0 Then
            cbo.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' An index of -1 clears the selection and raises EtatSuiviSelected if an item was selected.
    ''' </summary>
    Public Sub Unselect()
        cbo.SelectedIndex = -1
    End Sub

End Class
