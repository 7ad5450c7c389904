' Wraps the combo box Cbo as a picker of VPSEmplacementServeur items and re-raises its selection
' change as VPSEmplacementServeurSelected. ShowVPSEmplacementServeurs fills Cbo from
' VPSEmplacementServeurEnumTools or from a caller's list, with an optional "Aucun" item first. The
' select methods and SelectedVPSEmplacementServeur then read or move the selection.
Imports galrarix.soltetia.CoreStd

Imports System.ComponentModel

<System.ComponentModel.DefaultEvent("VPSEmplacementServeurSelected")> _
Public Class cboVPSEmplacementServeur

    Public Event VPSEmplacementServeurSelected As EventHandler
    ''' <summary>
    ''' Fires for every selection change, including changes made in code by SelectFirst, Unselect,
    ''' SelectVPSEmplacementServeurById or the SelectedVPSEmplacementServeur setter, so handlers
    ''' cannot tell user picks from programmatic ones.
    ''' </summary>
    Private Sub cbo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbo.SelectedIndexChanged
        RaiseEvent VPSEmplacementServeurSelected(Me, EventArgs.Empty)
    End Sub

    <Browsable(True)> _
    <DefaultValue(ComboBoxStyle.DropDownList)> _
    Public Property DropDownStyle() As ComboBoxStyle
        Get
            Return Cbo.DropDownStyle
        End Get
        Set(value As ComboBoxStyle)
            Cbo.DropDownStyle = value
        End Set
    End Property

    Private m_VPSEmplacementServeurs As VPSEmplacementServeurList

    ''' <summary>
    ''' Hidden from the property grid and from designer serialization. The setter only stores the
    ''' list and does not refill Cbo, so call ShowVPSEmplacementServeurs to display it.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property VPSEmplacementServeurs() As VPSEmplacementServeurList
        Get
            Return m_VPSEmplacementServeurs
        End Get
        Set(value As VPSEmplacementServeurList)
            m_VPSEmplacementServeurs = value
        End Set
    End Property

    Private Sub AddElementAucun(ByVal lst As VPSEmplacementServeurList)
        If m_ShowElementAucun Then

            Dim elt As New VPSEmplacementServeur
            elt.Libelle = "Aucun"
            lst.Insert(0, elt)

        End If
    End Sub

    ''' <summary>
    ''' Read only when ShowVPSEmplacementServeurs runs, so changing it later has no effect until the
    ''' list is shown again.
    ''' </summary>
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

    Public Overloads Sub ShowVPSEmplacementServeurs()
        ShowVPSEmplacementServeurs(VPSEmplacementServeurEnumTools.GetVPSEmplacementServeurs)
    End Sub

    Public Overloads Sub ShowVPSEmplacementServeurs(ByVal lst As VPSEmplacementServeurList)
        ' A Nothing list is treated as empty, so Cbo then holds only the "Aucun" item, or nothing
        ' when ShowElementAucun is False.
        If lst Is Nothing Then lst = New VPSEmplacementServeurList

        m_VPSEmplacementServeurs = lst

        ' AddElementAucun works on tmp, not on m_VPSEmplacementServeurs, and tmp is what Cbo
        ' receives.
        Dim tmp As New VPSEmplacementServeurList(m_VPSEmplacementServeurs)
        AddElementAucun(tmp)

        With Cbo
            .Items.Clear()
            .Items.AddRange(tmp.ToArray)
            .DisplayMember = "libelle"
            .ValueMember = "IdVPSEmplacementServeur"
        End With
    End Sub

    Public Sub ClearVPSEmplacementServeurs()
        Cbo.Items.Clear()
    End Sub

    Public Sub SelectVPSEmplacementServeurById(ByVal idVPSEmplacementServeur As Int16)
        For Each VPSEmplacementServeur As VPSEmplacementServeur In Cbo.Items
            ' The first item whose IdEmplacement matches is selected; if none matches, the current
            ' selection is left unchanged.
            If idVPSEmplacementServeur = VPSEmplacementServeur.IdEmplacement Then
                Cbo.SelectedItem = VPSEmplacementServeur
                Exit Sub
            End If
        Next
    End Sub

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedVPSEmplacementServeur As VPSEmplacementServeur
        Get
            Return Cbo.SelectedItem
        End Get
        Set(value As VPSEmplacementServeur)
            Cbo.SelectedItem = value
        End Set
    End Property

    ''' <summary>
    ''' With ShowElementAucun on, index 0 is the "Aucun" item, so this selects it rather than the
    ''' first real entry.
    ''' </summary>
    Public Sub SelectFirst()
        If Cbo.Items.Count > 0 Then
            Cbo.SelectedIndex = 0
        End If
    End Sub

    Public Sub Unselect()
        Cbo.SelectedIndex = -1
    End Sub

End Class
