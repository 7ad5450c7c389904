' Fills a combo box with integers built from a CboListIntegerFiltre and keeps the chosen number in
' m_SelectedNombre. ShowListeNombres builds a first run that defaults to 1 to 20 by 1, with each
' bound or the step overridable by the filter. It may append a second run and then copies the list
' into the combo. The change handler copies the selected item into m_SelectedNombre, or -1 when
' nothing is selected, before raising SelectedCboIntegerChanged.
Imports galrarix.soltetia.CoreStd

Public Class CboSimpleInteger

#Region " PR PUBLICS "
    Private m_ListNombreAAfficher As List(Of Integer)
    Private m_SelectedNombre As Integer

    Public Property ListNombreAAfficher As List(Of Integer)
        Get
            Return Me.m_ListNombreAAfficher
        End Get
        Set(value As List(Of Integer))
            Me.m_ListNombreAAfficher = value
        End Set
    End Property

    Public Property SelectedNombre As Integer
        Get
            Return Me.m_SelectedNombre
        End Get
        Set(value As Integer)
            Me.m_SelectedNombre = value
        End Set
    End Property
#End Region

#Region " EVENEMENTS "
    Public Event SelectedCboIntegerChanged As EventHandler
#End Region

#Region " EVT "

    Private Sub Cbo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cbo.SelectedIndexChanged
        ' SelectedIndex is -1 when nothing is selected, and the stored -1 marks that state for
        ' getValeurComboInteger.
        If (Cbo.SelectedIndex > -1) Then
            Me.m_SelectedNombre = Cbo.SelectedItem
        Else
            Me.m_SelectedNombre = -1
        End If
        RaiseEvent SelectedCboIntegerChanged(Me, EventArgs.Empty)
    End Sub

#End Region

    ''' <summary>
    ''' The value is stored first. When the list contains it, selecting it fires the handler, which
    ''' stores the same number. Otherwise SelectFirst moves to index 0 and the handler stores the
    ''' first item instead, but only if the index actually changes.
    ''' </summary>
    Public Sub setValeurComboInteger(_val As Integer)
        Me.m_SelectedNombre = _val
        If (Cbo.Items.Contains(Me.m_SelectedNombre)) Then
            Cbo.SelectedItem = Me.m_SelectedNombre
        Else
            Me.SelectFirst()
        End If
    End Sub

    Public Function getValeurComboInteger() As Integer
        Return Me.m_SelectedNombre
    End Function

    Public Sub SelectFirst()
        If (Cbo.Items.Count > 0) Then
            Cbo.SelectedIndex = 0
        End If
    End Sub

    Public Sub ShowListeNombres(ByVal _filtre As CboListIntegerFiltre)
        Me.ConstruitListeNombrePas1(_filtre)
        Me.ConstruitListeNombrePas2(_filtre)
        Me.ShowList()
    End Sub

    Private Sub ShowList()
        Cbo.Items.Clear()
        For Each int As Integer In Me.m_ListNombreAAfficher
            Cbo.Items.Add(int)
        Next
    End Sub

    Private Sub ConstruitListeNombrePas1(ByVal _filtre As CboListIntegerFiltre)

        Dim _pas1 As Integer = 1
        Dim _intDebutPas1 As Integer = 1
        Dim _intFinPas1 As Integer = 20
        If (_filtre.HasRestriction()) Then
            If (_filtre.HasRestrictionByPas1()) Then
                _pas1 = _filtre.Pas1
            End If

            If (_filtre.HasRestrictionByIntDebutPas1()) Then
                _intDebutPas1 = _filtre.IntDebutPas1
            End If

            If (_filtre.HasRestrictionByIntFinPas1()) Then
                _intFinPas1 = _filtre.IntFinPas1
            End If
        End If

        If (Me.m_ListNombreAAfficher Is Nothing) Then
            Me.m_ListNombreAAfficher = New List(Of Integer)
        Else
            Me.m_ListNombreAAfficher.Clear()
        End If

        Me.m_ListNombreAAfficher = Me.ConstruitListeNombrePas1Suite(_pas1, _intDebutPas1, _intFinPas1)
    End Sub

    ''' <summary>
    ''' This counts up from _intDeb by _pas while not past _intFin. With 3, 1 and 10 it gives 1, 4,
    ''' 7, 10; a start above the end gives an empty list.
    ''' </summary>
    Function ConstruitListeNombrePas1Suite(_pas As Integer, _intDeb As Integer, _intFin As Integer) As List(Of Integer)
        Dim _lstValRet As New List(Of Integer)
        Dim _i As Integer = _intDeb
        While _i <= _intFin
            _lstValRet.Add(_i)
            _i = _i + _pas
        End While

        Return _lstValRet
    End Function

    Private Sub ConstruitListeNombrePas2(ByVal _filtre As CboListIntegerFiltre)

        If (_filtre.HasRestriction()) Then
            ' The second run is added only when the filter sets all three of its step, start and
            ' end, since it has no defaults.
            If (_filtre.HasRestrictionByPas2() AndAlso _filtre.HasRestrictionByIntDebutPas2() AndAlso _filtre.HasRestrictionByIntFinPas2()) Then
                Me.ConstruitListeNombrePas2Suite(_filtre.Pas2, _filtre.IntDebutPas2, _filtre.IntFinPas2)
            End If
        End If
    End Sub

    Public Sub ConstruitListeNombrePas2Suite(_pas2 As Integer, _intDeb2 As Integer, _intFin2 As Integer)

        ' Numbers are appended after the first run without sorting or removing duplicates, and
        ' only when the first run holds at least two numbers. For example, 1 to 20 followed by 25
        ' to 50 by 5 shows 1 through 20, then 25, 30, 35, 40, 45, 50.
        If (Me.m_ListNombreAAfficher IsNot Nothing AndAlso Me.m_ListNombreAAfficher.Count > 1) Then
            Dim _i As Integer = _intDeb2
            While _i <= _intFin2
                Me.m_ListNombreAAfficher.Add(_i)
                _i = _i + _pas2
            End While
        End If
    End Sub

    Private Function RemplitlisteByDefaultVal() As List(Of Integer)
        Dim _lst As New List(Of Integer)
        For i As Integer = 1 To 100
            _lst.Add(i)
        Next
        Return _lst
    End Function

End Class
