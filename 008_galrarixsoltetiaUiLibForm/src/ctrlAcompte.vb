' WinForms user control, hosted through IContainable, that edits one deposit record held in
' m_CurrentAcompte. PerformLoad fills the type combo. ShowAcompte then copies the record into the
' fields. The host's OK goes through PerformOK, which only validates. updateAcompte writes the
' fields back and creates a new record when none was assigned. The return date is kept in
' m_DateRenduAcompte between display and update.
Imports System.Text.RegularExpressions
Imports System.ComponentModel

Public Class CtrlAcompte
    Implements IContainable

#Region "Fields"
    Private myEvents As New ContainableEvents
    ''' <summary>
    ''' Starts as the control's creation time and is only replaced by a record date later than
    ''' 1901-01-01, so the picker never shows an unset date.
    ''' </summary>
    Private m_DateRenduAcompte As DateTime = DateTime.Now
    Private m_CurrentAcompte As galrarix.soltetia.CoreStd.Acompte
#End Region

#Region "Properties"

    Public Property CurrentAcompte() As galrarix.soltetia.CoreStd.Acompte
        Get
            Return m_CurrentAcompte
        End Get
        Set(ByVal Value As galrarix.soltetia.CoreStd.Acompte)
            m_CurrentAcompte = Value
        End Set
    End Property

#End Region

#Region "Interface"

    ''' <summary>
    ''' Validation only; the record is not touched here, so the host must call updateAcompte
    ''' afterwards to keep the input.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK

        If checkValues() Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            Dim p As New ContainableProperties
            p.Title = "Gestion des Acomptes "
            p.BackColor = Color.Transparent
            p.NoAcceptBouton = True
            Return p
        End Get
    End Property

    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property


#End Region

#Region "Checks values integrity"
    Private Sub ChkAcompte_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkAcompte.CheckedChanged
        CtrlDateTimePiker1.Enabled = ChkAcompte.Checked
    End Sub

    Public Function checkValues() As Boolean
        Dim bRet As Boolean = True
        ' Uses And rather than AndAlso so both checks always run and both error icons appear
        ' together.
        bRet = bRet And CheckMontant() And CheckTypeAcompte()
        Return bRet
    End Function

    Public Function CheckMontant() As Boolean
        If Me.txtMontant.Text <> "" Then
            ' Rewrites the visible text so "12.50" becomes "12,50" before the regex test; this
            ' fires TextChanged, which clears the error before it is set again below.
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

    Public Function CheckTypeAcompte() As Boolean
        ' A success here does not clear the error; the CautionTypeSelected handler does that when
        ' a type is picked.
        If Me.CboTypeAcompte1.SelectedCautionType IsNot Nothing Then
            Return True
        Else
            ErrorProvider1.SetError(CboTypeAcompte1, "Le type Acompte est obligatoire")
            Return False
        End If


    End Function

    Private Function CheckRegexDecimal(ByVal _str As String) As Boolean
        ' Accepts digits with an optional comma followed by at least one digit: "12,5" matches,
        ' while "12,", ",5", "-3" and "1,234,5" fail.
        Dim rgxDecimal As Regex = New Regex("^[0-9]\d*(\,\d+)?$")
        Return rgxDecimal.IsMatch(_str)
    End Function

    ''' <summary>
    ''' Any edit removes a stale error until the next validation.
    ''' </summary>
    Private Sub txtMontant_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMontant.TextChanged
        ErrorProvider1.SetError(txtMontant, String.Empty)
    End Sub
    Private Sub CboTypeAcompte1_AcompteTypeSelected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTypeAcompte1.CautionTypeSelected
        ErrorProvider1.SetError(CboTypeAcompte1, String.Empty)
    End Sub

#End Region

    Public Sub PerformLoad()
        CboTypeAcompte1.ShowElementAucun = False
        CboTypeAcompte1.ShowCautionTypes()
    End Sub

    Private Sub CtrlControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.DesactiveChampsId()
        Me.txtMontant.Select()
    End Sub

    Public Sub ShowAcompte()
        ' Fails before any field is changed, so the form keeps its previous content.
        If m_CurrentAcompte Is Nothing Then Throw New NullReferenceException("Aucune Acompte assignée au control de gestion de Acompte")
        Me.txtIdAcompte.Text = m_CurrentAcompte.IdAcompte
        Me.txtMontant.Text = m_CurrentAcompte.Montant
        Me.txtRemarque.Text = m_CurrentAcompte.Remarque
        CboTypeAcompte1.SelectCautionTypeById(m_CurrentAcompte.TypeAcompte)
        ' A date at or before 1901-01-01, such as DateTime.MinValue, counts as unset.
        If m_CurrentAcompte.DateRenduAcompte > New DateTime(1901, 1, 1) Then m_DateRenduAcompte = m_CurrentAcompte.DateRenduAcompte
        Me.CtrlDateTimePiker1.SetDateTime(m_DateRenduAcompte)
        Me.ChkAcompte.Checked = m_CurrentAcompte.AcompteRendu
        ' Set explicitly because CheckedChanged does not fire when Checked already had this value.
        If Me.ChkAcompte.Checked Then
            Me.CtrlDateTimePiker1.Enabled = True
        Else
            Me.CtrlDateTimePiker1.Enabled = False
        End If
    End Sub

    Public Sub updateAcompte()
        ' Read even when unchecked, but stored in the record only when the box is checked.
        m_DateRenduAcompte = CtrlDateTimePiker1.GetDateTime()
        If m_CurrentAcompte Is Nothing Then
            m_CurrentAcompte = New galrarix.soltetia.CoreStd.Acompte
            ' Id 0 marks a record not yet given an identifier.
            m_CurrentAcompte.IdAcompte = 0
        End If
        m_CurrentAcompte.TypeAcompte = CboTypeAcompte1.SelectedCautionType.IdCautionType
        ' Callers must run checkValues first. Otherwise SelectedCautionType may be Nothing or the
        ' parse may throw. The comma checkValues tested is read as the decimal separator whatever
        ' the current culture.
        m_CurrentAcompte.Montant = Decimal.Parse(Me.txtMontant.Text.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
        If Me.ChkAcompte.Checked Then
            m_CurrentAcompte.AcompteRendu = True
            m_CurrentAcompte.DateRenduAcompte = m_DateRenduAcompte
        Else
            m_CurrentAcompte.AcompteRendu = False
            ' Nothing for a DateTime is DateTime.MinValue, which ShowAcompte's 1901 test treats as
            ' no date.
            m_CurrentAcompte.DateRenduAcompte = Nothing
        End If
        m_CurrentAcompte.Remarque = Me.txtRemarque.Text
    End Sub

    Public Sub DesactiveChampsId()
        Me.txtIdAcompte.Enabled = False
    End Sub
End Class
