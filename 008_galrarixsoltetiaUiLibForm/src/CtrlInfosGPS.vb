' Provides a user control with a longitude and a latitude text box that checks their format, flags
' bad input through an ErrorProvider and hands the values back to callers. Any edit clears that
' field's error mark and raises InfosGPSChanged. Both the check and the getters rewrite dots in
' the boxes to commas before using the text.
Imports System.ComponentModel

''' <summary>
''' DefaultEvent makes InfosGPSChanged the handler the designer creates when the control is
''' double-clicked.
''' </summary>
<DefaultEvent("InfosGPSChanged")> _
Public Class CtrlInfosGPS

    Public Event InfosGPSChanged As EventHandler

    Public Function CheckFormatCoordonnees() As Boolean

        Dim _res As Boolean = True

        ' Empty fields are skipped and count as valid. The dot-to-comma rewrite runs before
        ' SetError because assigning Text fires TextChanged, which would clear an error set
        ' earlier.
        If txtLongitude.Text <> "" Then
            txtLongitude.Text = txtLongitude.Text.Replace(".", ",")
            Dim _resFormatLongitude As Boolean = CheckRegexDecimal(txtLongitude.Text)
            _res = _res And _resFormatLongitude

            If (_resFormatLongitude) Then
                ErrorProvider1.SetError(txtLongitude, String.Empty)
            Else
                ErrorProvider1.SetError(txtLongitude, "Le format saisi est incorrect")
            End If
        End If


        If TxtLatitude.Text <> "" Then
            TxtLatitude.Text = TxtLatitude.Text.Replace(".", ",")

            Dim _resFormatlatitude As Boolean = CheckRegexDecimal(TxtLatitude.Text)
            _res = _res And _resFormatlatitude


            If (_resFormatlatitude) Then
                ErrorProvider1.SetError(TxtLatitude, String.Empty)
            Else
                ErrorProvider1.SetError(TxtLatitude, "Le format saisi est incorrect")
            End If

        End If

        Return _res

    End Function

    ''' <summary>
    ''' After the callers' rewrite no dots remain, so the text matches as two digit runs split by
    ''' one comma. For example, "48.85" becomes "48,85" and passes, while "48" fails.
    ''' </summary>
    Private Function CheckRegexDecimal(_str As String) As Boolean

        Dim reg As New System.Text.RegularExpressions.Regex("^(\-?\d+(\.\d+)?),\s*(\-?\d+(\.\d+)?)$")
        Return reg.IsMatch(_str)

    End Function

    Private Sub TxtLatitude_TextChanged(sender As Object, e As EventArgs) Handles TxtLatitude.TextChanged

        Me.ErrorProvider1.SetError(TxtLatitude, String.Empty)
        RaiseEvent InfosGPSChanged(Me, EventArgs.Empty)

    End Sub


    Private Sub txtLongitude_TextChanged(sender As Object, e As EventArgs) Handles txtLongitude.TextChanged

        Me.ErrorProvider1.SetError(txtLongitude, String.Empty)
        RaiseEvent InfosGPSChanged(Me, EventArgs.Empty)

    End Sub

    Public Function GetLongitude() As String

        ' Returns Nothing when the box is empty. Otherwise it rewrites dots to commas in the box
        ' itself, which fires TextChanged and InfosGPSChanged if the text changed.
        If txtLongitude.Text <> "" Then
            txtLongitude.Text = txtLongitude.Text.Replace(".", ",")
            Return Trim(txtLongitude.Text)
        End If

        Return Nothing

    End Function

    Public Function GetLatitude() As String

        If TxtLatitude.Text <> "" Then
            TxtLatitude.Text = TxtLatitude.Text.Replace(".", ",")
            Return Trim(TxtLatitude.Text)
        End If

        Return Nothing

    End Function


End Class
