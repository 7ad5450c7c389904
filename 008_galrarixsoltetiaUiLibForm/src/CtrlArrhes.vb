' Edits an Arrhes record in a popup hosted through IContainable. ShowArrhes copies CurrentArrhes
' into the fields, PerformOK validates them through checkValues, and updateArrhes writes the
' fields back into CurrentArrhes, creating a record if none was assigned. Validation errors appear
' through ErrorProvider1, and the text-changed and type-selected handlers clear them as the user
' corrects the input. m_DateRenduArrhes carries the return date between the date picker and the
' record, and the picker is enabled only while ChkArrhes is checked.
Imports galrarix.soltetia.CoreStd

Public Class CtrlArrhes
    Implements IContainable

    Private myEvents As New ContainableEvents
    ''' <summary>
    ''' Set when the control is built. It is the return date offered when the record has none, and
    ''' it keeps the last value shown or read from the picker.
    ''' </summary>
    Private m_DateRenduArrhes As Date = Date.Now
    Private m_CurrentArrhes As Arrhes


    Public Property CurrentArrhes() As Arrhes
        Get
            Return m_CurrentArrhes
        End Get
        Set(ByVal _value As Arrhes)
            m_CurrentArrhes = _value
        End Set
    End Property

#Region "Propriétés relatives à l'interface IContainable : Gestion PopupWin"

    ''' <summary>
    ''' Returns only the validation result and leaves CurrentArrhes unchanged; copying the fields
    ''' into the record is updateArrhes's job.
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
            ' A new instance is built on every read, so changing the returned object does not
            ' affect later reads.
            Dim myProp As New ContainableProperties
            myProp.Title = "Gestion des Arrhes "
            myProp.BackColor = Color.Transparent
            myProp.NoAcceptBouton = True
            Return myProp
        End Get
    End Property
    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return Me.myEvents
        End Get
    End Property

#End Region

    Private Sub ChkArrhes_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkArrhes.CheckedChanged
        CtrlDateTimePiker1.Enabled = ChkArrhes.Checked
    End Sub

    Public Function checkValues() As Boolean
        Dim toReturn As Boolean = True
        ' Uses And rather than AndAlso, so both checks always run and both error markers can show
        ' at once even when the amount has already failed.
        toReturn = toReturn And CheckMontant() And CheckTypeArrhes()
        Return toReturn
    End Function

    Public Function CheckMontant() As Boolean
        If Me.txtMontant.Text <> "" Then
            ' Turns a dot into a comma before matching, so "12.5" becomes "12,5". The assignment
            ' also fires txtMontant_TextChanged, which clears the error before it is set again
            ' below.
            Me.txtMontant.Text = Me.txtMontant.Text.Replace(".", ",")
            If CheckRegexDecimal(Me.txtMontant.Text) Then
                ErrorProvider1.SetError(Me.txtMontant, String.Empty)
                Return True
            Else
                ErrorProvider1.SetError(Me.txtMontant, "Le format saisi est incorrect")
                Return False
            End If
        Else
            Me.ErrorProvider1.SetError(Me.txtMontant, "Le montant est obligatoire")
            Return False
        End If
    End Function
    ''' <summary>
    ''' Clears no error when it succeeds; CboTypeArrhes1_ArrhesTypeSelected clears it once a type is
    ''' chosen.
    ''' </summary>
    Public Function CheckTypeArrhes() As Boolean
        If Me.CboTypeArrhes1.SelectedCautionType IsNot Nothing Then
            Return True
        Else
            Me.ErrorProvider1.SetError(Me.CboTypeArrhes1, "Le type Arrhes est obligatoire")
            Return False
        End If
    End Function

    Private Function CheckRegexDecimal(ByVal _str As String) As Boolean
        ' Accepts digits, optionally followed by a comma and at least one digit: "12,5" and "0"
        ' pass, while "12,", ",5" and "-3" fail.
        Dim regexpression As New Text.RegularExpressions.Regex("^[0-9]\d*(\,\d+)?$") 'autorise uniquement les décimales
        Return regexpression.IsMatch(_str)
    End Function

    Private Sub txtMontant_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMontant.TextChanged
        ErrorProvider1.SetError(Me.txtMontant, String.Empty)
    End Sub

    Private Sub CboTypeArrhes1_ArrhesTypeSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTypeArrhes1.CautionTypeSelected
        Me.ErrorProvider1.SetError(Me.CboTypeArrhes1, String.Empty)
    End Sub

    Public Sub PerformLoad()
        ' aucun element non renseigné
        Me.CboTypeArrhes1.ShowElementAucun = False
        Me.CboTypeArrhes1.ShowCautionTypes()

    End Sub

    Private Sub CtrlControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DesactiveChampsId()
        Me.txtMontant.Select()
    End Sub

    Public Sub ShowArrhes()
        ' Throws if no record is assigned; nothing is created here, unlike in updateArrhes.
        If Me.m_CurrentArrhes Is Nothing Then
            Throw New NullReferenceException("Aucune Arrhes assignée au control de gestion de Arrhes")
        End If
        ' Affichage des informations de Arrhes
        txtIdArrhes.Text = CurrentArrhes.IdArrhes
        txtMontant.Text = CurrentArrhes.Montant
        txtRemarque.Text = CurrentArrhes.Remarque

        Me.CboTypeArrhes1.SelectCautionTypeById(CurrentArrhes.TypeArrhes)
        ' si une date est déjà renseignée en base, c'est conservé tel que
        If CurrentArrhes.DateRenduArrhes > New Date(1901, 1, 1) Then
            m_DateRenduArrhes = CurrentArrhes.DateRenduArrhes
        End If
        ' la date initiale est toujours proposée
        CtrlDateTimePiker1.SetDateTime(m_DateRenduArrhes)

        ChkArrhes.Checked = CurrentArrhes.ArrhesRendu
        ' Set explicitly because CheckedChanged fires only when the value actually changes, so
        ' without this the picker's state could stay stale.
        If ChkArrhes.Checked Then
            CtrlDateTimePiker1.Enabled = True
        Else
            CtrlDateTimePiker1.Enabled = False
        End If

    End Sub
    Public Sub updateArrhes()


        ' Read even when the box is unchecked, but it is stored on the record only if ChkArrhes is
        ' checked.
        m_DateRenduArrhes = CtrlDateTimePiker1.GetDateTime()
        If Me.m_CurrentArrhes Is Nothing Then
            ' A record created here gets Id 0.
            m_CurrentArrhes = New Arrhes
            m_CurrentArrhes.IdArrhes = 0
        End If

        ' Recup Arrhes
        Me.m_CurrentArrhes.TypeArrhes = CboTypeArrhes1.SelectedCautionType.IdCautionType
        ' Requires a successful checkValues first: otherwise the selected type can be Nothing and
        ' the amount text may not convert. The comma CheckMontant accepts is read as the decimal
        ' separator whatever the current culture, so "12,5" and "12.5" both give 12.5.
        Me.m_CurrentArrhes.Montant = CustomFonctionHelper.GetDecimalValue_FromString(Me.txtMontant.Text)
        If ChkArrhes.Checked Then
            Me.m_CurrentArrhes.ArrhesRendu = True
            Me.m_CurrentArrhes.DateRenduArrhes = Me.m_DateRenduArrhes
        Else
            Me.m_CurrentArrhes.ArrhesRendu = False
            ' For a Date, Nothing means 0001-01-01, which ShowArrhes treats as no date and
            ' replaces with m_DateRenduArrhes.
            Me.m_CurrentArrhes.DateRenduArrhes = Nothing
        End If
        Me.m_CurrentArrhes.Remarque = Me.txtRemarque.Text

    End Sub

    Public Sub DesactiveChampsId()
        'id non modifiable 
        Me.txtIdArrhes.Enabled = False
    End Sub

End Class
