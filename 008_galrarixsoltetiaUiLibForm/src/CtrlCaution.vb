' Edits one Caution object inside a form control that a host drives through IContainable.
' ShowCaution copies the current caution into the inputs, PerformOK validates the amount and type
' through checkValues, and updateCaution writes the inputs back into CurrentCaution, creating one
' if none is set. Errors appear through ErrorProvider1 and clear as soon as the matching input
' changes. The return-date picker is enabled only while ChkCaution is checked.
Imports galrarix.soltetia.CoreStd
Public Class CtrlCaution
    Implements IContainable
    ''' <summary>
    ''' One instance for the control's lifetime, so the host always gets the same events object from
    ''' CustomEvents.
    ''' </summary>
    Private myEvents As New ContainableEvents
    Sub New()
        InitializeComponent()
    End Sub


    ''' <summary>
    ''' Date shown in the picker; starts at the current time and is replaced by ShowCaution and
    ''' updateCaution.
    ''' </summary>
    Private m_DateRenduCaution As Date = Date.Now
    Private m_CurrentCaution As [galrarix].soltetia.CoreStd.Caution
    Public Property CurrentCaution() As [galrarix].soltetia.CoreStd.Caution
        Get
            Return m_CurrentCaution
        End Get
        Set(ByVal value As [galrarix].soltetia.CoreStd.Caution)
            m_CurrentCaution = value
        End Set
    End Property

    ''' <summary>
    ''' The host's OK succeeds only when both checks pass; nothing is copied into the caution here,
    ''' that is updateCaution's job.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        If Me.checkValues() Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Closing is never refused.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            ' A new properties object is built on every read.
            Dim Props As New ContainableProperties
            Props.Title = "Gestion Caution "
            Props.BackColor = Color.Transparent
            Props.NoAcceptBouton = True
            Return Props
        End Get
    End Property

    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property


    Private Sub ChkCaution_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkCaution.CheckedChanged
        CtrlDateTimePiker1.Enabled = ChkCaution.Checked()
    End Sub

    Public Function checkValues() As Boolean
        Dim noError As Boolean = True
        ' VB's And evaluates both operands, so the amount and type errors are both shown in one
        ' pass; AndAlso would skip the type check after a bad amount.
        noError = noError And Me.CheckMontant() And Me.CheckTypeCaution()
        Return noError
    End Function

    Public Function CheckMontant() As Boolean
        If (txtMontant.Text <> "") Then
            ' A point becomes a comma before the pattern test, so "12.5" turns into "12,5" and
            ' passes. Setting Text fires txtMontant_TextChanged, which clears the error, so the
            ' SetError calls must come after this line.
            txtMontant.Text = txtMontant.Text.Replace(".", ",")
            If (Me.CheckRegexDecimal(txtMontant.Text)) Then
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

    Public Function CheckTypeCaution() As Boolean
        If CboTypeCaution1.SelectedCautionType IsNot Nothing Then
            Return True
        Else
            ' The success branch leaves any old error in place;
            ' CboTypeCaution1_CautionTypeSelected clears it.
            ErrorProvider1.SetError(CboTypeCaution1, "Le type caution est obligatoire")
            Return False
        End If
    End Function

    Private Function CheckRegexDecimal(ByVal _str As String) As Boolean
        ' Digits with an optional comma followed by at least one digit: "0" and "12,50" pass,
        ' while "12,", ",5", "-3" and "1 000" fail.
        Dim Rx As New System.Text.RegularExpressions.Regex("^[0-9]\d*(\,\d+)?$")
        Return Rx.IsMatch(_str)
    End Function

    Private Sub txtMontant_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMontant.TextChanged
        ErrorProvider1.SetError(Me.txtMontant, String.Empty)
    End Sub

    Private Sub CboTypeCaution1_CautionTypeSelected(ByVal sender As Object, ByVal e As EventArgs) Handles CboTypeCaution1.CautionTypeSelected
        ErrorProvider1.SetError(CboTypeCaution1, String.Empty)
    End Sub

    Public Sub PerformLoad()
        Me.CboTypeCaution1.ShowElementAucun = False
        Me.CboTypeCaution1.ShowCautionTypes()
    End Sub

    Private Sub CtrlControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        DesactiveChampsId()
        Me.txtMontant.Select()
    End Sub


    Public Sub ShowCaution()
        If m_CurrentCaution Is Nothing Then
            ' CurrentCaution must be assigned before ShowCaution is called.
            Throw New NullReferenceException("Aucune caution assignée au control de gestion de caution")
        End If
        Me.txtIdCaution.Text = m_CurrentCaution.IdCaution
        Me.txtMontant.Text = m_CurrentCaution.Montant
        Me.txtRemarque.Text = m_CurrentCaution.Remarque

        ' Dates not after 1/1/1901, including the Date.MinValue that updateCaution stores for an
        ' unreturned caution, count as no date, so the picker shows the current time.
        If m_CurrentCaution.DateRenduCaution > #1/1/1901# Then
            m_DateRenduCaution = m_CurrentCaution.DateRenduCaution
        Else
            m_DateRenduCaution = Date.Now
        End If

        CboTypeCaution1.SelectCautionTypeById(m_CurrentCaution.TypeCaution)
        CtrlDateTimePiker1.SetDateTime(m_DateRenduCaution)

        Me.ChkCaution.Checked = m_CurrentCaution.CautionRendu
        ' Setting Enabled here covers the case where Checked did not change, since CheckedChanged
        ' fires only on a change.
        If Me.ChkCaution.Checked Then
            CtrlDateTimePiker1.Enabled = True
        Else
            CtrlDateTimePiker1.Enabled = False
        End If
    End Sub

    Public Sub updateCaution()
        ' The picker is read even when unchecked, but the date is stored only if ChkCaution is
        ' checked.
        m_DateRenduCaution = Me.CtrlDateTimePiker1.GetDateTime()

        If m_CurrentCaution Is Nothing Then
            m_CurrentCaution = New [galrarix].soltetia.CoreStd.Caution()

            ' A caution created here gets id 0.
            m_CurrentCaution.IdCaution = 0
        End If

        ' Needs a selected type, which CheckTypeCaution guarantees when checkValues passed.
        m_CurrentCaution.TypeCaution = CboTypeCaution1.SelectedCautionType.IdCautionType
        ' Precondition: checkValues returned True. The comma CheckMontant accepts is read as the
        ' decimal separator whatever the current culture, so "12,5" and "12.5" both give 12.5.
        m_CurrentCaution.Montant = CustomFonctionHelper.GetDecimalValue_FromString(txtMontant.Text)
        If Me.ChkCaution.Checked Then
            m_CurrentCaution.CautionRendu = True
            m_CurrentCaution.DateRenduCaution = m_DateRenduCaution
        Else
            m_CurrentCaution.CautionRendu = False
            ' Date.MinValue marks a caution not returned.
            m_CurrentCaution.DateRenduCaution = Date.MinValue
        End If
        m_CurrentCaution.Remarque = txtRemarque.Text

    End Sub

    Public Sub DesactiveChampsId()
        ' The id can be viewed but not edited; this runs on Load.
        Me.txtIdCaution.Enabled = False
    End Sub
End Class
