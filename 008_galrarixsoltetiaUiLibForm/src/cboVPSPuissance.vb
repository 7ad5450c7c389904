' Wraps the combo box Cbo as a picker of VPSPuissance items and re-raises its selection change as
' VPSPuissanceSelected. ShowVPSPuissances fills Cbo from VPSPuissanceEnumTools or from a given
' list, with an optional "Aucun" item first. The select methods and SelectedVPSPuissance then move
' or read the selection.
Imports galrarix.soltetia.CoreStd

Imports System.ComponentModel

<System.ComponentModel.DefaultEvent("VPSPuissanceSelected")> _
Public Class cboVPSPuissance
    Public Event VPSPuissanceSelected As EventHandler

    Public m_IdUserLogiciel As Integer = 0

    Private Sub cbo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbo.SelectedIndexChanged
        RaiseEvent VPSPuissanceSelected(Me, EventArgs.Empty)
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

    ''' <summary>
    ''' Holds the list last passed to ShowVPSPuissances or set through VPSPuissances; the setter
    ''' alone does not refill Cbo.
    ''' </summary>
    Private m_VPSPuissances As VPSPuissanceList

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property VPSPuissances() As VPSPuissanceList
        Get
            Return m_VPSPuissances
        End Get
        Set(value As VPSPuissanceList)
            m_VPSPuissances = value
        End Set
    End Property

    Private Sub AddElementAucun(ByVal lst As VPSPuissanceList)
        If m_ShowElementAucun Then

            Dim elt As New VPSPuissance
            elt.Libelle = "Aucun"
            lst.Insert(0, elt)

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

    Public Overloads Sub ShowVPSPuissances()
        ShowVPSPuissances(VPSPuissanceEnumTools.GetVPSPuissances)
    End Sub

    ''' <summary>
    ''' A Nothing list is treated as empty, so Cbo then holds only the "Aucun" item, or nothing when
    ''' ShowElementAucun is False.
    ''' </summary>
    Public Overloads Sub ShowVPSPuissances(ByVal lst As VPSPuissanceList)
        If lst Is Nothing Then lst = New VPSPuissanceList

        m_VPSPuissances = lst

        Dim tmp As New VPSPuissanceList(m_VPSPuissances)
        AddElementAucun(tmp)

        With Cbo
            .Items.Clear()
            .Items.AddRange(tmp.ToArray)
            .DisplayMember = "libelle"
            .ValueMember = "IdType"
        End With
    End Sub

    ''' <summary>
    ''' Empties Cbo only; m_VPSPuissances still holds the last list shown.
    ''' </summary>
    Public Sub ClearVPSUserConfigTypes()
        Cbo.Items.Clear()
    End Sub

    Public Sub SelectVPSPuissanceById(ByVal _idType As Integer)
        ' The loop runs over all items, so with duplicate ids the last matching item stays
        ' selected, and each match sets SelectedItem, raising VPSPuissanceSelected when it
        ' changes.
        For Each type As VPSPuissance In Cbo.Items
            If type.Id = _idType Then Cbo.SelectedItem = type
        Next
    End Sub

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedVPSPuissance As VPSPuissance
        Get
            ' Returns Nothing when nothing is selected, as after UnSelect.
            Return Cbo.SelectedItem
        End Get
        Set(value As VPSPuissance)
            Cbo.SelectedItem = value
        End Set
    End Property

    Public Sub SelectFirst()
        If Cbo.Items.Count > 0 Then
            Cbo.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Index -1 clears the selection; handlers of VPSPuissanceSelected then see
    ''' SelectedVPSPuissance as Nothing.
    ''' </summary>
    Public Sub UnSelect()
        Cbo.SelectedIndex = -1
    End Sub

End Class
