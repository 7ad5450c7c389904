' Marks WPF controls and borders as invalid with a red border and clears that mark; the overload
' taking Control or Border is chosen by the argument's declared type. All Remove methods except
' SetBorderRemoveErreur only set the thickness to zero and leave the red brush, so the mark stays
' hidden until an Add method sets a thickness again.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

Public Class ErrorHelperWPF

    Public Sub New()
    End Sub

    Public Sub SetBorderAddErreur(ByVal _border As Control)
        _border.BorderBrush = Brushes.Red
        _border.BorderThickness = New Thickness(2)
    End Sub

    Public Sub SetBorderRemoveErreur(ByVal _border As Control)
        _border.BorderBrush = Brushes.LightGray
        _border.BorderThickness = New Thickness(1)
    End Sub

    Public Sub SetCrontrolAddErreur(ByVal _ctrl As Control)
        _ctrl.BorderBrush = Brushes.Red
        _ctrl.BorderThickness = New Thickness(1)
    End Sub

    Public Sub SetCrontrolRemoveErreur(ByVal _ctrl As Control)
        _ctrl.BorderThickness = New Thickness(0)
    End Sub

    Public Sub SetCrontrolAddErreur(ByVal _border As Border)
        _border.BorderBrush = Brushes.Red
        _border.BorderThickness = New Thickness(1)
    End Sub

    Public Sub SetCrontrolRemoveErreur(ByVal _border As Border)
        _border.BorderThickness = New Thickness(0)
    End Sub
End Class
