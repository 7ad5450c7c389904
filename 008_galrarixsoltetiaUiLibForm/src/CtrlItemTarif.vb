' Validates and reads ten rate text boxes on a user control, with one shared ErrorProvider1
' holding a marker for each box. CheckFormatTarif turns dots into commas in each non-empty box and
' tests the result against a pattern of digits with an optional comma fraction. It sets or clears
' that box's marker and returns False if any box fails. Each TextChanged handler clears its own
' box's marker, so a marker lasts only until the user edits that box. The Get functions repeat the
' dot-to-comma rewrite and turn each box into a Decimal, giving 0 for an empty box.
Option Strict On
Option Explicit On
Option Infer Off

Public Class CtrlItemTarif


    ''' <summary>
    ''' Returns True when every non-empty box matches the pattern. Empty boxes are skipped, get no
    ''' marker and count as valid, so a form with every box empty returns True. The ten blocks
    ''' differ only in the box they touch, so a new rate box needs its own block here, a TextChanged
    ''' handler and a getter.
    ''' </summary>
    Public Function CheckFormatTarif() As Boolean
        ' bReturn starts True and can only be turned False. Each block assigns bLocal before
        ' reading it, so no result carries over from one box to the next.
        Dim bReturn As Boolean = True, bLocal As Boolean
        If txtTarifDemiH.Text <> "" Then
            ' Writing the rewritten text back can raise TextChanged, and that handler clears the
            ' marker. The marker is therefore set only after the rewrite; set earlier, a fresh
            ' error would be wiped at once. Example: "12.5" becomes "12,5" in the box and then
            ' passes.
            txtTarifDemiH.Text = txtTarifDemiH.Text.Replace(".", ",")
            bLocal = CheckRegexDecimal(txtTarifDemiH.Text)
            ' And does not short-circuit, and bLocal is already computed here. A failure in one
            ' box therefore never stops later boxes from being checked and marked.
            bReturn = bReturn And bLocal
            If (bLocal) Then
                Me.ErrorProvider1.SetError(txtTarifDemiH, String.Empty)
            Else
                ' The message stays beside the box until the user edits it or a later check passes
                ' it.
                Me.ErrorProvider1.SetError(txtTarifDemiH, "Le format saisi est incorrect")
            End If

        End If

        ' The same steps as the first block, applied to the next box. The remaining blocks repeat
        ' this pattern down to the last box.
        If txtTarifH.Text <> "" Then
            txtTarifH.Text = txtTarifH.Text.Replace(".", ",")
            bLocal = CheckRegexDecimal(txtTarifH.Text)
            bReturn = bReturn And bLocal
            If (bLocal) Then
                Me.ErrorProvider1.SetError(txtTarifH, String.Empty)
            Else
                Me.ErrorProvider1.SetError(txtTarifH, "Le format saisi est incorrect")
            End If

        End If
        If txtTarifDemiJ.Text <> "" Then
            txtTarifDemiJ.Text = txtTarifDemiJ.Text.Replace(".", ",")
            bLocal = CheckRegexDecimal(txtTarifDemiJ.Text)
            bReturn = bReturn And bLocal
            If (bLocal) Then
                Me.ErrorProvider1.SetError(txtTarifDemiJ, String.Empty)
            Else
                Me.ErrorProvider1.SetError(txtTarifDemiJ, "Le format saisi est incorrect")
            End If

        End If
        If TxtTarifJ.Text <> "" Then
            TxtTarifJ.Text = TxtTarifJ.Text.Replace(".", ",")
            bLocal = CheckRegexDecimal(TxtTarifJ.Text)
            bReturn = bReturn And bLocal
            If (bLocal) Then
                Me.ErrorProvider1.SetError(TxtTarifJ, String.Empty)
            Else
                Me.ErrorProvider1.SetError(TxtTarifJ, "Le format saisi est incorrect")
            End If

        End If
        If txtTarif3J.Text <> "" Then
            txtTarif3J.Text = txtTarif3J.Text.Replace(".", ",")
            bLocal = CheckRegexDecimal(txtTarif3J.Text)
            bReturn = bReturn And bLocal
            If (bLocal) Then
                Me.ErrorProvider1.SetError(txtTarif3J, String.Empty)
            Else
                Me.ErrorProvider1.SetError(txtTarif3J, "Le format saisi est incorrect")
            End If

        End If
        If TxtTarif5J.Text <> "" Then
            TxtTarif5J.Text = TxtTarif5J.Text.Replace(".", ",")
            bLocal = CheckRegexDecimal(TxtTarif5J.Text)
            bReturn = bReturn And bLocal
            If (bLocal) Then
                Me.ErrorProvider1.SetError(TxtTarif5J, String.Empty)
            Else
                Me.ErrorProvider1.SetError(TxtTarif5J, "Le format saisi est incorrect")
            End If

        End If
        If txtTarifSemaine.Text <> "" Then
            txtTarifSemaine.Text = txtTarifSemaine.Text.Replace(".", ",")
            bLocal = CheckRegexDecimal(txtTarifSemaine.Text)
            bReturn = bReturn And bLocal
            If (bLocal) Then
                Me.ErrorProvider1.SetError(txtTarifSemaine, String.Empty)
            Else
                Me.ErrorProvider1.SetError(txtTarifSemaine, "Le format saisi est incorrect")
            End If

        End If
        If txtTarifMois.Text <> "" Then
            txtTarifMois.Text = txtTarifMois.Text.Replace(".", ",")
            bLocal = CheckRegexDecimal(txtTarifMois.Text)
            bReturn = bReturn And bLocal
            If (bLocal) Then
                Me.ErrorProvider1.SetError(txtTarifMois, String.Empty)
            Else
                Me.ErrorProvider1.SetError(txtTarifMois, "Le format saisi est incorrect")
            End If

        End If
        If txtTarifTrimestre.Text <> "" Then
            txtTarifTrimestre.Text = txtTarifTrimestre.Text.Replace(".", ",")
            bLocal = CheckRegexDecimal(txtTarifTrimestre.Text)
            bReturn = bReturn And bLocal
            If (bLocal) Then
                Me.ErrorProvider1.SetError(txtTarifTrimestre, String.Empty)
            Else
                Me.ErrorProvider1.SetError(txtTarifTrimestre, "Le format saisi est incorrect")
            End If

        End If
        If txtTarifAnnee.Text <> "" Then
            txtTarifAnnee.Text = txtTarifAnnee.Text.Replace(".", ",")
            bLocal = CheckRegexDecimal(txtTarifAnnee.Text)
            bReturn = bReturn And bLocal
            If (bLocal) Then
                Me.ErrorProvider1.SetError(txtTarifAnnee, String.Empty)
            Else
                Me.ErrorProvider1.SetError(txtTarifAnnee, "Le format saisi est incorrect")
            End If

        End If
        Return bReturn
    End Function

    ''' <summary>
    ''' Accepts one or more digits, optionally followed by a comma and at least one more digit. "0",
    ''' "12" and "12,50" pass, while "12,", ",5", "-3", " 12" and "1,2,3" fail. No sign, spaces or
    ''' thousands separator are allowed, so a negative rate can never pass. Dots become commas
    ''' before this runs, so "1.2.3" reaches it as "1,2,3" and fails.
    ''' </summary>
    Private Function CheckRegexDecimal(ByVal _str As String) As Boolean
        ' A new Regex is built on each call, so up to ten per CheckFormatTarif. The leading [0-9]
        ' takes only ASCII digits, while \d in .NET also matches other Unicode decimal digits in
        ' the following positions.
        Dim regcheck As New System.Text.RegularExpressions.Regex("^[0-9]\d*(\,\d+)?$")
        Return regcheck.IsMatch(_str)
    End Function


    ''' <summary>
    ''' Editing a box removes its marker at once, and the box is checked again only on the next
    ''' CheckFormatTarif call. This handler also runs when CheckFormatTarif or a getter rewrites the
    ''' text.
    ''' </summary>
    Private Sub txtTarifDemiH_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarifDemiH.TextChanged
        Me.ErrorProvider1.SetError(txtTarifDemiH, String.Empty)
    End Sub

    Private Sub txtTarifH_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarifH.TextChanged
        Me.ErrorProvider1.SetError(txtTarifH, String.Empty)
    End Sub

    Private Sub txtTarifDemiJ_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarifDemiJ.TextChanged
        Me.ErrorProvider1.SetError(txtTarifDemiJ, String.Empty)
    End Sub

    ''' <summary>
    ''' The handled field is TxtTarifJ with a capital T, while the handler name starts in lowercase.
    ''' The Handles clause, not the name, binds the event.
    ''' </summary>
    Private Sub txtTarifJ_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTarifJ.TextChanged
        Me.ErrorProvider1.SetError(TxtTarifJ, String.Empty)
    End Sub

    Private Sub txtTarif3J_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarif3J.TextChanged
        Me.ErrorProvider1.SetError(txtTarif3J, String.Empty)
    End Sub

    ''' <summary>
    ''' Same rule for TxtTarif5J, which is also written with a capital T.
    ''' </summary>
    Private Sub txtTarif5J_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTarif5J.TextChanged
        Me.ErrorProvider1.SetError(TxtTarif5J, String.Empty)
    End Sub

    Private Sub txtTarifSemaine_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarifSemaine.TextChanged
        Me.ErrorProvider1.SetError(txtTarifSemaine, String.Empty)
    End Sub

    Private Sub txtTarifMois_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarifMois.TextChanged
        Me.ErrorProvider1.SetError(txtTarifMois, String.Empty)
    End Sub

    Private Sub txtTarifTrimestre_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarifTrimestre.TextChanged
        Me.ErrorProvider1.SetError(txtTarifTrimestre, String.Empty)
    End Sub

    Private Sub txtTarifAnnee_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarifAnnee.TextChanged
        Me.ErrorProvider1.SetError(txtTarifAnnee, String.Empty)
    End Sub


    ''' <summary>
    ''' Returns 0 for an empty field. Non-empty text is expected to have passed CheckFormatTarif
    ''' first, since the conversion raises an exception on text it cannot convert. The other
    ''' getters follow the same rule.
    ''' </summary>
    Public Function GetTarifDemiH() As Decimal
        Dim dReturn As Decimal = 0
        If txtTarifDemiH.Text <> "" Then
            txtTarifDemiH.Text = txtTarifDemiH.Text.Replace(".", ",")
            ' The comma is read as the decimal separator whatever the culture, so "12,5" becomes
            ' 12.5. MaxLength 11 caps entries at values such as "99999999999", well inside the
            ' Decimal range.
            dReturn = CustomFonctionHelper.GetDecimalValue_FromString(txtTarifDemiH.Text)
        End If
        Return dReturn
    End Function


    ''' <summary>
    ''' Reading a box can change its text when it held a dot. That raises TextChanged and clears any
    ''' marker on the box as a side effect of the read.
    ''' </summary>
    Public Function GetTarifH() As Decimal
        Dim dReturn As Decimal = 0
        If txtTarifH.Text <> "" Then
            txtTarifH.Text = txtTarifH.Text.Replace(".", ",")
            dReturn = CustomFonctionHelper.GetDecimalValue_FromString(txtTarifH.Text)
        End If
        Return dReturn
    End Function

    ''' <summary>
    ''' Same empty-means-0 rule and dot-to-comma rewrite as the getters above.
    ''' </summary>
    Public Function GetTarifDemiJ() As Decimal
        Dim dReturn As Decimal = 0
        If txtTarifDemiJ.Text <> "" Then
            txtTarifDemiJ.Text = txtTarifDemiJ.Text.Replace(".", ",")
            dReturn = CustomFonctionHelper.GetDecimalValue_FromString(txtTarifDemiJ.Text)
        End If
        Return dReturn
    End Function

    Public Function GetTarifJ() As Decimal
        Dim dReturn As Decimal = 0
        If TxtTarifJ.Text <> "" Then
            TxtTarifJ.Text = TxtTarifJ.Text.Replace(".", ",")
            dReturn = CustomFonctionHelper.GetDecimalValue_FromString(TxtTarifJ.Text)
        End If
        Return dReturn
    End Function

    Public Function GetTarif3J() As Decimal
        Dim dReturn As Decimal = 0
        If txtTarif3J.Text <> "" Then
            txtTarif3J.Text = txtTarif3J.Text.Replace(".", ",")
            dReturn = CustomFonctionHelper.GetDecimalValue_FromString(txtTarif3J.Text)
        End If
        Return dReturn
    End Function

    ''' <summary>
    ''' No range check happens here, so any value that passed CheckFormatTarif comes back unchanged,
    ''' including zero.
    ''' </summary>
    Public Function GetTarif5J() As Decimal
        Dim dReturn As Decimal = 0
        If TxtTarif5J.Text <> "" Then
            TxtTarif5J.Text = TxtTarif5J.Text.Replace(".", ",")
            dReturn = CustomFonctionHelper.GetDecimalValue_FromString(TxtTarif5J.Text)
        End If
        Return dReturn
    End Function

    Public Function GetTarifSemaine() As Decimal
        Dim dReturn As Decimal = 0
        If txtTarifSemaine.Text <> "" Then
            txtTarifSemaine.Text = txtTarifSemaine.Text.Replace(".", ",")
            dReturn = CustomFonctionHelper.GetDecimalValue_FromString(txtTarifSemaine.Text)
        End If
        Return dReturn
    End Function

    ''' <summary>
    ''' Each getter reads its box independently. Calling several in a row rewrites each box at most
    ''' once, because after the first call no dot is left.
    ''' </summary>
    Public Function GetTarifMois() As Decimal
        Dim dReturn As Decimal = 0
        If txtTarifMois.Text <> "" Then
            txtTarifMois.Text = txtTarifMois.Text.Replace(".", ",")
            dReturn = CustomFonctionHelper.GetDecimalValue_FromString(txtTarifMois.Text)
        End If
        Return dReturn
    End Function

    Public Function GetTarifTrimestre() As Decimal
        Dim dReturn As Decimal = 0
        If txtTarifTrimestre.Text <> "" Then
            txtTarifTrimestre.Text = txtTarifTrimestre.Text.Replace(".", ",")
            dReturn = CustomFonctionHelper.GetDecimalValue_FromString(txtTarifTrimestre.Text)
        End If
        Return dReturn
    End Function

    Public Function GetTarifAnnee() As Decimal
        Dim dReturn As Decimal = 0
        If txtTarifAnnee.Text <> "" Then
            txtTarifAnnee.Text = txtTarifAnnee.Text.Replace(".", ",")
            dReturn = CustomFonctionHelper.GetDecimalValue_FromString(txtTarifAnnee.Text)
        End If
        ' An empty box and a box holding "0" both return 0, so a caller cannot tell an unset rate
        ' from a zero rate by this value.
        Return dReturn
    End Function
End Class
