' Edits one invoice complement line in a form control hosted through IContainable.
' ShowLigneComplementFacture copies an existing record into the text boxes, and
' updateLigneComplementFacture writes the boxes back into the record, creating one when none is
' set. Editing the amount or quantity recomputes the displayed total. checkValues runs the field
' checks, which mark invalid boxes through ErrorProvider1, and PerformOK returns its result.
' IdEvtLier is shared state: it must be positive for any write-back.
Imports galrarix.soltetia.ServiceStd.ServiceQuittance
Imports System.Text.RegularExpressions

Public Class CtrlLigneComplementFacture
    Implements galrarix.soltetia.UiLibForm.IContainable

    ''' <summary>
    ''' Created once with the control, so every read of CustomEvents returns the same object.
    ''' </summary>
    Dim myEvents As New ContainableEvents()
    ''' <summary>
    ''' Stays 0 until a caller assigns it or ShowLigneComplementFacture loads a record, and
    ''' updateLigneComplementFacture does nothing while it is 0 or negative.
    ''' </summary>
    Public IdEvtLier As Integer = 0

    Private m_CurrentLigneComplementFacture As galrarix.soltetia.CoreStd.LigneComplementFacture

    Public Property CurrentLigneComplementFacture As galrarix.soltetia.CoreStd.LigneComplementFacture
        Get
            Return Me.m_CurrentLigneComplementFacture
        End Get
        Set(value As galrarix.soltetia.CoreStd.LigneComplementFacture)
            Me.m_CurrentLigneComplementFacture = value
        End Set
    End Property

    Public Property AppContext As CoreStd.ParametrageGeneral

    Public Function PerformOK() As Boolean Implements IContainable.PerformOK

        ' Returns exactly what checkValues returns, so one failed field makes this False.
        If checkValues() Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing

        Return True

    End Function

    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            ' A new object is built on every read, so changes a caller makes to it are not kept.
            Dim _ConteneurProperties As New ContainableProperties()

            _ConteneurProperties.Title = "Gestion Ligne Complement Facture "
            _ConteneurProperties.BackColor = Color.Transparent
            _ConteneurProperties.NoAcceptBouton = True

            Return _ConteneurProperties
        End Get
    End Property

    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    ''' <summary>
    ''' Returns 0 for an empty box and also for text the regex rejects, so "abc" or "-5" reads as 0
    ''' instead of raising an error.
    ''' </summary>
    Public Function GetMontantBaseHT() As Decimal
        If txtMontant.Text <> "" Then
            Dim _tmpStr As String
            ' The regex accepts only a comma separator, so a typed point becomes a comma before
            ' checking and conversion, which reads the comma whatever the culture.
            _tmpStr = txtMontant.Text.Replace(".", ",")
            If CheckRegexDecimal(_tmpStr) Then
                Return CustomFonctionHelper.GetDecimalValue_FromString(_tmpStr)
            End If
        End If
        Return 0
    End Function

    Public Function GetQty() As Decimal
        If txtQty.Text <> "" Then
            Dim _tmpStr As String
            _tmpStr = txtQty.Text.Replace(".", ",")
            If CheckRegexDecimal(_tmpStr) Then
                Return CustomFonctionHelper.GetDecimalValue_FromString(_tmpStr)
            End If
        End If
        Return 0
    End Function

    Public Function checkValues() As Boolean
        Dim _checked As Boolean = True
        ' And, unlike AndAlso, runs every check even after one fails, so all faulty boxes get
        ' their error marker in one pass.
        _checked = _checked And CheckLibelle()
        _checked = _checked And CheckMontant()
        _checked = _checked And CheckQty()
        _checked = _checked And CheckTotal()

        Return _checked
    End Function
    Public Function CheckLibelle() As Boolean
        If txtLibelle.Text <> "" Then
            ErrorProvider1.SetError(txtLibelle, String.Empty)
            Return True
        Else
            ErrorProvider1.SetError(txtLibelle, "Le libellé est obligatoire")
            Return False
        End If
    End Function
    ''' <summary>
    ''' Checks the amount box, whatever its name says. Rewriting the text with commas raises
    ''' txtMontant_TextChanged when a point was replaced, which can recompute the total.
    ''' </summary>
    Public Function CheckTotal() As Boolean
        If txtMontant.Text <> "" Then
            txtMontant.Text = txtMontant.Text.Replace(".", ",")
            If CheckRegexDecimal(txtMontant.Text) Then
                ErrorProvider1.SetError(txtMontant, String.Empty)
                Return True
            Else
                ErrorProvider1.SetError(txtMontant, "Le format saisi est incorrect")
                Return False
            End If
        Else
            ErrorProvider1.SetError(txtMontant, "Le montant est obligatoire")
            Return False
        End If
    End Function
    ''' <summary>
    ''' Checks the total box. The total is empty only if the amount or the quantity was missing when
    ''' it was last computed.
    ''' </summary>
    Public Function CheckQty() As Boolean
        If txtTotal.Text <> "" Then
            txtTotal.Text = txtTotal.Text.Replace(".", ",")
            If CheckRegexDecimal(txtTotal.Text) Then
                ErrorProvider1.SetError(txtTotal, String.Empty)
                Return True
            Else
                ErrorProvider1.SetError(txtTotal, "Le format saisi est incorrect")
                Return False
            End If
        Else
            ErrorProvider1.SetError(txtTotal, "Le total n'a pas pu être calculé")
            Return False
        End If
    End Function
    ''' <summary>
    ''' Checks the quantity box, with the same point-to-comma rewrite as the other checks.
    ''' </summary>
    Public Function CheckMontant() As Boolean
        If txtQty.Text <> "" Then
            txtQty.Text = txtQty.Text.Replace(".", ",")
            If CheckRegexDecimal(txtQty.Text) Then
                ErrorProvider1.SetError(txtQty, String.Empty)
                Return True
            Else
                ErrorProvider1.SetError(txtQty, "Le format saisi est incorrect")
                Return False
            End If
        Else
            ErrorProvider1.SetError(txtQty, "La quantité est obligatoire")
            Return False
        End If
    End Function

    Private Function CheckRegexDecimal(ByVal _str As String) As Boolean
        ' Accepts one or more digits, optionally followed by a comma and at least one more digit:
        ' "12,5" and "007" pass, while "12,", ",5", "-3" and "1 000" fail.
        Dim _regex As New Regex("^[0-9]\d*(\,\d+)?$")
        Return _regex.IsMatch(_str)
    End Function

    Private Sub txtMontant_TextChanged(sender As Object, e As EventArgs) Handles txtMontant.TextChanged
        ' Clears the marker on each edit, so an error a check has shown disappears as soon as the
        ' user types in the box.
        ErrorProvider1.SetError(txtMontant, String.Empty)
        If txtMontant.Text <> "" AndAlso txtQty.Text <> "" Then
            ' With amount "12,5" and quantity "3", the product 37.5 is written as "37,50" under a
            ' comma culture. An invalid box reads as 0, so the total becomes zero.
            Me.txtTotal.Text = String.Format("{0:0.00}", GetMontantBaseHT() * GetQty())
        End If

    End Sub
    Private Sub txtQty_TextChanged(sender As Object, e As EventArgs) Handles txtQty.TextChanged
        ErrorProvider1.SetError(txtQty, String.Empty)
        If txtQty.Text <> "" AndAlso txtMontant.Text <> "" Then
            Me.txtTotal.Text = String.Format("{0:0.00}", GetMontantBaseHT() * GetQty())
        End If
    End Sub

    Private Sub txtLibelle_TextChanged(sender As Object, e As EventArgs) Handles txtLibelle.TextChanged
        ErrorProvider1.SetError(txtLibelle, String.Empty)
    End Sub

    Public Sub PerformLoad()

        ' Shows the event number, so IdEvtLier must be assigned before this call.
        TxttNumEvt.Text = CStr(IdEvtLier)

    End Sub

    Public Sub ShowLigneComplementFacture()
        ' Callers must assign CurrentLigneComplementFacture before calling this.
        If Me.m_CurrentLigneComplementFacture Is Nothing Then
            Throw New NullReferenceException("Aucune Ligne Complement Facture assignée au control ")
        End If

        IdEvtLier = m_CurrentLigneComplementFacture.NumEvtLier
        TxttNumEvt.Text = m_CurrentLigneComplementFacture.NumEvtLier.ToString()
        ' Setting the amount and quantity raises their TextChanged handlers, which recompute the
        ' total. The TotalHT assignment below then overwrites it, so the stored total is what
        ' appears.
        txtMontant.Text = m_CurrentLigneComplementFacture.MontantUnitaireHT.ToString("0.00")
        txtQty.Text = m_CurrentLigneComplementFacture.Qty.ToString("0.00")
        txtTotal.Text = m_CurrentLigneComplementFacture.TotalHT.ToString("0.00")
        txtLibelle.Text = m_CurrentLigneComplementFacture.Libelle
        ChkEstReduction.Checked = m_CurrentLigneComplementFacture.EstReduction

    End Sub
    Public Sub updateLigneComplementFacture()

        If IdEvtLier > 0 Then
            If Me.m_CurrentLigneComplementFacture Is Nothing Then
                ' A record created here starts as a manual line numbered 0.
                Me.m_CurrentLigneComplementFacture = New galrarix.soltetia.CoreStd.LigneComplementFacture()
                Me.m_CurrentLigneComplementFacture.NumLigne = 0
                Me.m_CurrentLigneComplementFacture.TypeLigne = EnumTypeLigneComplFacture.LigneManuelle
            End If
            Me.m_CurrentLigneComplementFacture.NumEvtLier = IdEvtLier

            ' An empty box leaves the record's previous amount, quantity or total unchanged. The
            ' label and the reduction flag are always overwritten, even with an empty label.
            If txtMontant.Text <> "" Then
                Me.m_CurrentLigneComplementFacture.MontantUnitaireHT = GetMontantBaseHT()
            End If

            If txtQty.Text <> "" Then
                Me.m_CurrentLigneComplementFacture.Qty = GetQty()
            End If

            If txtTotal.Text <> "" Then
                ' The total is converted without the regex check or the point-to-comma rewrite
                ' used for the amount and the quantity.
                Me.m_CurrentLigneComplementFacture.TotalHT = CustomFonctionHelper.GetDecimalValue_FromString(txtTotal.Text)
            End If

            Me.m_CurrentLigneComplementFacture.Libelle = txtLibelle.Text

            Me.m_CurrentLigneComplementFacture.EstReduction = ChkEstReduction.Checked

        End If
    End Sub

End Class
