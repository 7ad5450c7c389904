' Provides a Windows Forms control that edits one FactLigne. It copies the line's values into text
' boxes, checks and normalises what the user types, keeps a running line total and writes the
' values back. The host sets AppContext and calls PerformLoad to prepare the currency labels and
' the CboEvtType1 list, then assigns CurrentFactLigne and calls ShowFactLigne. While the user
' types, the TextChanged handlers clear each field's error and recompute txtTotalLigne from the
' Get* readers. PerformOK runs the checks, which report problems through ErrorProvider1, and
' updateFactLigne then reads the same fields back into CurrentFactLigne.
Imports System.Text.RegularExpressions
Imports galrarix.soltetia.CoreStd


''' <summary>
''' The IContainable members return the validation result, the title and colour, and the event
''' object; everything else works on the text boxes and CurrentFactLigne.
''' </summary>
Public Class CtrlFactLigne
    Implements IContainable

    ''' <summary>
    ''' Created once with the control and never reassigned, so CustomEvents hands out the same
    ''' ContainableEvents instance on every call.
    ''' </summary>
    Private myEvents As New ContainableEvents

    Private m_CurrentFactLigne As FactLigne
    Public Property CurrentFactLigne() As FactLigne
        Get
            Return m_CurrentFactLigne
        End Get
        Set(ByVal value As FactLigne)
            m_CurrentFactLigne = value
        End Set
    End Property

    Private m_AppContext As ParametrageGeneral
    Public Property AppContext() As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal value As ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property

    ''' <summary>
    ''' The result is exactly that of checkValues, which marks faulty fields as a side effect; on
    ''' False those marks stay visible for the user.
    ''' </summary>
    Function PerformOK() As Boolean Implements IContainable.PerformOK
        If checkValues() Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' A new ContainableProperties is built on each read, so changing the returned object does not
    ''' alter what the next read returns.
    ''' </summary>
    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            Dim _props As New ContainableProperties
            _props.Title = "Gestion Ligne Facture "
            _props.BackColor = Color.Transparent
            Return _props
        End Get
    End Property

    ''' <summary>
    ''' Returns True unconditionally, so this control does not hold up closing, even with invalid
    ''' input.
    ''' </summary>
    Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function


    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    ''' <summary>
    ''' The label is checked first, and the numeric fields are checked only when the label is
    ''' filled.
    ''' </summary>
    Public Function checkValues() As Boolean
        Dim _validData As Boolean
        _validData = True
        _validData = _validData And CheckLibelle()
        ' Because of this guard, an empty label hides the numeric errors; they appear on a later
        ' call once txtLibelle has text.
        If _validData Then
            _validData = _validData And CheckDecimalValues()
        End If
        Return _validData
    End Function

    ''' <summary>
    ''' Only sets an error and never clears it; the mark is removed by txtLibelle_TextChanged when
    ''' the user edits the field.
    ''' </summary>
    Private Function CheckLibelle() As Boolean
        Dim _valid As Boolean = True
        If txtLibelle.Text = "" Then
            ErrorProvider1.SetError(txtLibelle, "La valeur est obligatoire")
            _valid = False
        End If
        Return _valid
    End Function

    ''' <summary>
    ''' Unit price, quantity and VAT rate are required; the reduction and the total may be left
    ''' empty. Every field present is checked, so all errors show at once, and each field's mark is
    ''' set or cleared on every call.
    ''' </summary>
    Private Function CheckDecimalValues() As Boolean
        Dim _valid As Boolean = True
        Dim _internValid As Boolean
        If txtMontantUnitaire.Text <> "" Then
            ' The dot is rewritten to a comma in the box itself before matching, so "12.5" is
            ' stored back as "12,5" and passes. Assigning Text can raise TextChanged, which clears
            ' this field's error and recomputes the total before the SetError below decides the
            ' final mark.
            txtMontantUnitaire.Text = txtMontantUnitaire.Text.Replace(".", ",")
            _internValid = CheckRegexDecimal(txtMontantUnitaire.Text)
            _valid = _valid And _internValid
            If _internValid Then
                ErrorProvider1.SetError(txtMontantUnitaire, String.Empty)
            Else
                ErrorProvider1.SetError(txtMontantUnitaire, "Le format saisi est incorrect")
            End If
        Else
            ErrorProvider1.SetError(txtMontantUnitaire, "La valeur est obligatoire")
            _valid = False
        End If

        If txtQty.Text <> "" Then
            txtQty.Text = txtQty.Text.Replace(".", ",")
            _internValid = CheckRegexDecimal(txtQty.Text)
            _valid = _valid And _internValid
            If _internValid Then
                ErrorProvider1.SetError(txtQty, String.Empty)
            Else
                ErrorProvider1.SetError(txtQty, "Le format saisi est incorrect")
            End If
        Else
            ErrorProvider1.SetError(txtQty, "La valeur est obligatoire")
            _valid = False
        End If

        ' The reduction is optional: an empty box gets no error and counts as no reduction.
        If txtReducClient.Text <> "" Then
            txtReducClient.Text = txtReducClient.Text.Replace(".", ",")
            _internValid = CheckRegexDecimal(txtReducClient.Text)
            _valid = _valid And _internValid
            If _internValid Then
                ErrorProvider1.SetError(txtReducClient, String.Empty)
            Else
                ErrorProvider1.SetError(txtReducClient, "Le format saisi est incorrect")
            End If
        End If

        If txtTauxTVA.Text <> "" Then
            txtTauxTVA.Text = txtTauxTVA.Text.Replace(".", ",")
            _internValid = CheckRegexDecimal(txtTauxTVA.Text)
            _valid = _valid And _internValid
            If _internValid Then
                ErrorProvider1.SetError(txtTauxTVA, String.Empty)
            Else
                ErrorProvider1.SetError(txtTauxTVA, "Le format est incorrect")
            End If
        Else
            ErrorProvider1.SetError(txtTauxTVA, "La valeur est obligatoire")
            _valid = False
        End If

        ' The total is normally filled by the TextChanged handlers, but it is still checked
        ' because updateFactLigne reads it back through GetTotalLigne.
        If txtTotalLigne.Text <> "" Then
            txtTotalLigne.Text = txtTotalLigne.Text.Replace(".", ",")
            _internValid = CheckRegexDecimal(txtTotalLigne.Text)
            _valid = _valid And _internValid
            If _internValid Then
                ErrorProvider1.SetError(txtTotalLigne, String.Empty)
            Else
                ErrorProvider1.SetError(txtTotalLigne, "Le format saisi est incorrect")
            End If
        End If

        Return _valid
    End Function

    ''' <summary>
    ''' Accepts one or more digits, optionally followed by a comma and one or more digits. "12",
    ''' "12,5" and "0,75" match, while "12,", ",5", "-3", "1 000" and "12.5" do not, so negative
    ''' values are refused. A new Regex is built on every call.
    ''' </summary>
    Private Function CheckRegexDecimal(ByVal _str As String) As Boolean
        Dim re As New Regex("^[0-9]\d*(\,\d+)?$")
        Return re.IsMatch(_str)
    End Function

    ''' <summary>
    ''' Turns a typed dot into a comma as the key is pressed, so the box already holds the form the
    ''' regex expects. The same is done for quantity and reduction but not for VAT or total.
    ''' </summary>
    Private Sub txtMontantUnitaire_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMontantUnitaire.KeyPress
        If e.KeyChar.ToString = "." Then e.KeyChar = ","c
    End Sub

    ''' <summary>
    ''' Empties the box only when it holds exactly "0,00", so the user types into a blank field
    ''' instead of a zero; "0.00" or any other content is left alone.
    ''' </summary>
    Private Sub txtMontantUnitaire_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMontantUnitaire.GotFocus
        If txtMontantUnitaire.Text = "0,00" Then txtMontantUnitaire.Text = ""
    End Sub

    Private Sub txtQty_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtQty.KeyPress
        If e.KeyChar.ToString = "." Then e.KeyChar = ","c
    End Sub

    Private Sub txtQty_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQty.GotFocus
        If txtQty.Text = "0,00" Then txtQty.Text = ""
    End Sub

    Private Sub txtReducClient_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtReducClient.KeyPress
        If e.KeyChar.ToString = "." Then e.KeyChar = ","c
    End Sub

    Private Sub txtReducClient_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtReducClient.GotFocus
        If txtReducClient.Text = "0,00" Then txtReducClient.Text = ""
    End Sub

    ''' <summary>
    ''' A change to unit price, quantity or reduction recomputes the total with two decimals. The
    ''' format follows the current culture, and any dot it produces is turned back into a comma when
    ''' the total is read.
    ''' </summary>
    Private Sub txtMontant_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMontantUnitaire.TextChanged
        ErrorProvider1.SetError(txtMontantUnitaire, String.Empty)
        txtTotalLigne.Text = Format(CalculTotalLigne(), "0.00")
    End Sub

    Private Sub txtQty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQty.TextChanged
        ErrorProvider1.SetError(txtQty, String.Empty)
        txtTotalLigne.Text = Format(CalculTotalLigne(), "0.00")
    End Sub

    ''' <summary>
    ''' VAT changes only clear the error, since CalculTotalLigne does not use the rate.
    ''' </summary>
    Private Sub txtTva_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTauxTVA.TextChanged
        ErrorProvider1.SetError(txtTauxTVA, String.Empty)
    End Sub

    Private Sub txtLibelle_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLibelle.TextChanged
        ErrorProvider1.SetError(txtLibelle, String.Empty)
    End Sub


    Private Sub txtReducClient_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtReducClient.TextChanged
        ErrorProvider1.SetError(txtReducClient, String.Empty)
        txtTotalLigne.Text = Format(CalculTotalLigne(), "0.00")
    End Sub

    ''' <summary>
    ''' Picking an event type clears any error mark on the combo.
    ''' </summary>
    Private Sub CboTypeCaution1_CautionTypeSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboEvtType1.EvenementTypeSelected
        ErrorProvider1.SetError(CboEvtType1, String.Empty)
    End Sub

    ''' <summary>
    ''' Passes the context on to the three currency labels and fills the event type combo, selecting
    ''' its first entry; ShowFactLigne later selects a type by id in this combo.
    ''' </summary>
    Public Sub PerformLoad()
        CtrlLabelUniteMonnaie1.AppContext = m_AppContext
        CtrlLabelUniteMonnaie4.AppContext = m_AppContext
        CtrlLabelUniteMonnaie5.AppContext = m_AppContext

        ' Set before ShowEvenementTypes so the setting applies when the list is built.
        CboEvtType1.ShowElementAucun = True
        CboEvtType1.ShowEvenementTypes()
        CboEvtType1.SelectFirst()
    End Sub

    ''' <summary>
    ''' Computes unit price × quantity × (1 − reduction/100), with each value read through the Get*
    ''' readers, which yield 0 for empty or invalid text. Example: price 10, quantity 3 and
    ''' reduction 20 give a coefficient of 0,8 and a total of 24. With a reduction of 0, or 100 or
    ''' more, the coefficient stays 1 and the total is 30.
    ''' </summary>
    Private Function CalculTotalLigne() As Decimal
        Dim _totalLigne As Decimal = 0
        Dim _montantUnitaire As Decimal = 0
        Dim _tauxTva As Decimal = 0
        Dim _qty As Decimal = 0
        Dim _coefReduc As Decimal = 1

        ' Each reader is called twice, and each call writes its normalised text back into its box.
        If GetMontantUnitaire() > 0 Then
            _montantUnitaire = GetMontantUnitaire()
        End If

        If GetQty() > 0 Then
            _qty = GetQty()
        End If

        'Attention : Reduction comprise entre deux bornes
        If GetPourcentageReduc() > 0 And GetPourcentageReduc() < 100 Then
            _coefReduc = 1 - (GetPourcentageReduc() / 100)
        End If

        _totalLigne = _montantUnitaire * _qty * _coefReduc
        Return _totalLigne
    End Function

    ''' <summary>
    ''' Throws NullReferenceException with a message when no line is assigned. Non-string properties
    ''' are converted to text implicitly when assigned to Text.
    ''' </summary>
    Public Sub ShowFactLigne()
        If m_CurrentFactLigne Is Nothing Then
            Throw New System.NullReferenceException("Aucune ligne de facturation assignée au control")
        End If
        txtNumLigne.Text = m_CurrentFactLigne.IdLigne
        txtNumFacture.Text = m_CurrentFactLigne.IdFactEntete
        txtLibelle.Text = m_CurrentFactLigne.LibelleLigne
        txtMontantUnitaire.Text = m_CurrentFactLigne.MontantUnitaire
        txtQty.Text = m_CurrentFactLigne.Quantite
        txtTauxTVA.Text = m_CurrentFactLigne.TauxTva
        txtReducClient.Text = m_CurrentFactLigne.PourcentageReduction
        txtEvtLie.Text = m_CurrentFactLigne.IdEvtLie
        txtNumItemLie.Text = m_CurrentFactLigne.IdItem


        ' A type of 0 or less leaves the combo on whatever entry is already selected.
        If m_CurrentFactLigne.TypeEvtLie > 0 Then
            CboEvtType1.SelectEvenementTypeById(m_CurrentFactLigne.TypeEvtLie)
        End If

        ' When the line is tied to an event, the type combo is disabled so the type cannot be
        ' changed here; otherwise it is enabled again.
        If m_CurrentFactLigne.IdEvtLie > 0 Then
            CboEvtType1.Enabled = False
        Else
            CboEvtType1.Enabled = True
        End If

        ' Set last, after the field assignments above may already have refreshed the total through
        ' their handlers; here it is shown with four decimals instead of two.
        txtTotalLigne.Text = Format(CalculTotalLigne(), "0.0000")
    End Sub

    ''' <summary>
    ''' Creates a new FactLigne when none is assigned and leaves IdLigne as it is. Empty id boxes
    ''' give 0, while non-numeric text in them makes CInt throw. The Get* readers yield 0 for
    ''' invalid text, so checkValues should pass first, or bad amounts are stored as 0.
    ''' </summary>
    Public Sub updateFactLigne()
        If m_CurrentFactLigne Is Nothing Then
            m_CurrentFactLigne = New FactLigne
        End If
        If m_CurrentFactLigne.IdLigne = 0 Then
            m_CurrentFactLigne.IdLigne = 0
        End If
        If txtNumFacture.Text <> "" Then
            m_CurrentFactLigne.IdFactEntete = CInt(txtNumFacture.Text)
        Else
            m_CurrentFactLigne.IdFactEntete = 0
        End If

        m_CurrentFactLigne.MontantUnitaire = GetMontantUnitaire()
        m_CurrentFactLigne.Quantite() = GetQty()
        m_CurrentFactLigne.TauxTva = GetTauxTVA()
        m_CurrentFactLigne.PourcentageReduction = GetPourcentageReduc()
        ' The total is taken from the box as displayed, not recomputed, so it holds the last value
        ' written by the handlers or by ShowFactLigne.
        m_CurrentFactLigne.TotalLigne = GetTotalLigne()
        m_CurrentFactLigne.LibelleLigne = txtLibelle.Text
        If txtEvtLie.Text <> "" Then
            m_CurrentFactLigne.IdEvtLie = CInt(txtEvtLie.Text)
        Else
            m_CurrentFactLigne.IdEvtLie = 0
        End If

        If txtNumItemLie.Text <> "" Then
            m_CurrentFactLigne.IdItem = CInt(txtNumItemLie.Text)
        Else
            m_CurrentFactLigne.IdItem = 0
        End If

        ' No selection stores type 0.
        If Not CboEvtType1.SelectedEvenementType Is Nothing Then
            m_CurrentFactLigne.TypeEvtLie = CboEvtType1.SelectedEvenementType.IdEvenementType
        Else
            m_CurrentFactLigne.TypeEvtLie = 0
        End If
    End Sub

    ''' <summary>
    ''' Returns 0 unless the text is non-empty, passes IsNumeric and matches CheckRegexDecimal after
    ''' the dot is changed to a comma; the normalised text is written back into the box. GetQty,
    ''' GetTauxTVA, GetPourcentageReduc and GetTotalLigne follow the same steps on their own boxes.
    ''' </summary>
    Public Function GetMontantUnitaire() As Decimal
        Dim _montant As Decimal

        If txtMontantUnitaire.Text <> "" Then
            txtMontantUnitaire.Text = txtMontantUnitaire.Text.Replace(".", ",")
            ' IsNumeric follows the current culture while the regex requires the comma, so both
            ' have to accept the text.
            If IsNumeric(txtMontantUnitaire.Text) Then
                If CheckRegexDecimal(txtMontantUnitaire.Text) Then
                    ' The comma is read as the decimal separator whatever the culture, so "12,5"
                    ' reads as twelve and a half.
                    _montant = CustomFonctionHelper.GetDecimalValue_FromString(txtMontantUnitaire.Text)
                Else
                    _montant = 0
                End If
            Else
                _montant = 0
            End If
        Else
            _montant = 0
        End If

        Return _montant
    End Function

    Public Function GetQty() As Decimal
        Dim _qty As Decimal

        If txtQty.Text <> "" Then
            txtQty.Text = txtQty.Text.Replace(".", ",")
            If IsNumeric(txtQty.Text) Then
                If CheckRegexDecimal(txtQty.Text) Then
                    _qty = CustomFonctionHelper.GetDecimalValue_FromString(txtQty.Text)
                Else
                    _qty = 0
                End If
            Else
                _qty = 0
            End If
        Else
            _qty = 0
        End If

        Return _qty
    End Function

    Public Function GetTauxTVA() As Decimal
        Dim _TauxTVA As Decimal

        If txtTauxTVA.Text <> "" Then
            txtTauxTVA.Text = txtTauxTVA.Text.Replace(".", ",")
            If IsNumeric(txtTauxTVA.Text) Then
                If CheckRegexDecimal(txtTauxTVA.Text) Then
                    _TauxTVA = CustomFonctionHelper.GetDecimalValue_FromString(txtTauxTVA.Text)
                Else
                    _TauxTVA = 0
                End If
            Else
                _TauxTVA = 0
            End If
        Else
            _TauxTVA = 0
        End If
        Return _TauxTVA
    End Function

    ''' <summary>
    ''' The value is a percentage; CalculTotalLigne applies it only when it lies strictly between 0
    ''' and 100.
    ''' </summary>
    Public Function GetPourcentageReduc() As Decimal
        Dim _pourcentage As Decimal

        If txtReducClient.Text <> "" Then
            txtReducClient.Text = txtReducClient.Text.Replace(".", ",")
            If IsNumeric(txtReducClient.Text) Then
                ' The text itself is used as the format string. Numeric text holds no
                ' placeholders, so it comes back unchanged and ".00" is not added.
                txtReducClient.Text = String.Format(txtReducClient.Text, ".00")
                If CheckRegexDecimal(txtReducClient.Text) Then
                    _pourcentage = CustomFonctionHelper.GetDecimalValue_FromString(txtReducClient.Text)
                Else
                    _pourcentage = 0
                End If
            Else
                _pourcentage = 0
            End If
        Else
            _pourcentage = 0
        End If

        Return _pourcentage
    End Function

    ''' <summary>
    ''' Reads back what the handlers formatted; since "0.00" can yield a dot, the replace below is
    ''' what lets the regex accept it.
    ''' </summary>
    Public Function GetTotalLigne() As Decimal
        Dim _totalLigne As Decimal

        If txtTotalLigne.Text <> "" Then
            txtTotalLigne.Text = txtTotalLigne.Text.Replace(".", ",")
            If IsNumeric(txtTotalLigne.Text) Then
                If CheckRegexDecimal(txtTotalLigne.Text) Then
                    _totalLigne = CustomFonctionHelper.GetDecimalValue_FromString(txtTotalLigne.Text)
                Else
                    _totalLigne = 0
                End If
            Else
                _totalLigne = 0
            End If
        Else
            _totalLigne = 0
        End If

        Return _totalLigne
    End Function
End Class
