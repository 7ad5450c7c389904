' Fills a combo box with strings taken from a CboListStringFiltre and tracks the chosen one in
' m_SelectedString. ShowListeString copies the filter's strings into the field and then into the
' combo. The change handler updates m_SelectedString, using "-1" when nothing is selected, and
' raises SelectedCboStringChanged.
Imports galrarix.soltetia.CoreStd

Public Class CboSimpleString

#Region " PR PUBLICS "
    Private m_ListStringAAfficher As List(Of String)
    Private m_SelectedString As String

    Public Property ListStringAAfficher As List(Of String)
        Get
            Return Me.m_ListStringAAfficher
        End Get
        Set(value As List(Of String))
            Me.m_ListStringAAfficher = value
        End Set
    End Property

    Public Property SelectedString As String
        Get
            Return Me.m_SelectedString
        End Get
        Set(value As String)
            Me.m_SelectedString = value
        End Set
    End Property
#End Region

#Region " EVENEMENTS "
    Public Event SelectedCboStringChanged As EventHandler
#End Region

#Region " EVT "

    Private Sub Cbo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cbo.SelectedIndexChanged
        If (Cbo.SelectedIndex > -1) Then
            Me.m_SelectedString = Cbo.SelectedItem
        Else
            Me.m_SelectedString = "-1"
        End If
        RaiseEvent SelectedCboStringChanged(Me, EventArgs.Empty)
    End Sub

#End Region

    ''' <summary>
    ''' If the string is not found, SelectFirst selects index 0 and the handler replaces the stored
    ''' string with the first item, provided the index changes.
    ''' </summary>
    Public Sub setValeurComboString(_str As String)
        Me.m_SelectedString = _str
        If (Cbo.Items.Contains(Me.m_SelectedString)) Then
            Cbo.SelectedItem = Me.m_SelectedString
        Else
            Me.SelectFirst()
        End If
    End Sub

    ''' <summary>
    ''' Setting SelectedIndex runs the change handler first, and the next line then overwrites its
    ''' result, so index -1 leaves Nothing rather than "-1".
    ''' </summary>
    Public Sub setValeurComboStringByIndex(_index As Integer)
        Cbo.SelectedIndex = _index
        Me.m_SelectedString = Cbo.SelectedItem
    End Sub

    Public Function getValeurComboString() As String
        Return Me.m_SelectedString
    End Function

    Public Sub SelectFirst()
        If (Cbo.Items.Count > 0) Then
            Cbo.SelectedIndex = 0
        End If
    End Sub

    Public Sub ShowListeString(ByVal _filtre As CboListStringFiltre)
        Me.ConstruitListeString(_filtre)
        Me.ShowList()
    End Sub

    Private Sub ShowList()
        Cbo.Items.Clear()
        For Each strVal As String In Me.m_ListStringAAfficher
            Cbo.Items.Add(strVal)
        Next
    End Sub

    Private Sub ConstruitListeString(ByVal _filtre As CboListStringFiltre)
        ' With a restriction, the filter's strings are copied one by one into the existing list,
        ' so later changes to the filter's list do not reach the combo; without one, the field
        ' becomes Nothing.
        If (_filtre.HasRestriction()) Then

            If (Me.m_ListStringAAfficher Is Nothing) Then
                Me.m_ListStringAAfficher = New List(Of String)
            End If
            Me.m_ListStringAAfficher.Clear()
            For Each _str As String In _filtre.ListStringAAfficher
                Me.m_ListStringAAfficher.Add(_str)
            Next
        Else
            Me.m_ListStringAAfficher = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The existing list instance is reused when there is one, and it ends up holding a single
    ''' "Aucune valeur" entry.
    ''' </summary>
    Private Sub RemplitlisteByDefaultVal()

        If (Me.m_ListStringAAfficher Is Nothing) Then
            Me.m_ListStringAAfficher = New List(Of String)
        End If
        Me.m_ListStringAAfficher.Clear()
        Me.m_ListStringAAfficher.Add("Aucune valeur")
    End Sub

End Class
