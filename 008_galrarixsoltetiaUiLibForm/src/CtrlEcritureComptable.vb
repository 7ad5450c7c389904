' A user control that edits one accounting entry for a host that uses the IContainable contract.
' PerformLoad fills the journal combo. ShowEcritureComptable copies CurrentEcritureComptable into
' the fields, with AppContext choosing how amounts are formatted. PerformOK validates through
' checkValues, and updateEcritureComptable writes the fields back into the entry. Each check marks
' a faulty field with ErrorProvider1, and each field's change or selection handler clears only its
' own mark. ShowEcritureComptable throws when no entry is assigned, and it reads AppContext, so
' both must be set before it runs.
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports galrarix.soltetia.CoreStd

Public Class CtrlEcritureComptable
    Implements IContainable

    Private myEvents As ContainableEvents = New ContainableEvents
    ''' <summary>
    ''' Defaults to the moment the control is created. ShowEcritureComptable replaces it only when
    ''' the entry's date is after 1 January 1901, so an unset entry date shows as that creation
    ''' time.
    ''' </summary>
    Private m_DateEcriture As Date = DateTime.Now
    Private m_CurrentEcritureComptable As EcritureComptable
    Public Property CurrentEcritureComptable As EcritureComptable
        Get
            Return m_CurrentEcritureComptable
        End Get
        Set(ByVal value As EcritureComptable)
            m_CurrentEcritureComptable = value
        End Set
    End Property

    Private m_AppContext As ParametrageGeneral
    Public Property AppContext As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal value As ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property


    ''' <summary>
    ''' Returns checkValues's result and nothing more. It never calls updateEcritureComptable, so
    ''' the entry stays unchanged until that is called separately.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK

        Dim blnOk As Boolean = checkValues()
        If blnOk Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    ''' <summary>
    ''' A new ContainableProperties is built on each read. NoAcceptBouton is set to True here.
    ''' </summary>
    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            Dim oProp As ContainableProperties = New ContainableProperties()
            oProp.Title = "Ecriture Comptable "
            oProp.BackColor = Color.Transparent

            oProp.NoAcceptBouton = True
            Return oProp
        End Get
    End Property

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get

    End Property


    Function checkValues() As Boolean
        Dim blnOk As Boolean = True

        ' The non-short-circuiting And runs every check, so all faulty fields get their marks in
        ' one pass. For example, an empty libellé and an empty reference both show an error.
        blnOk = blnOk And CheckLibelle()
        blnOk = blnOk And CheckNumEcriture()
        blnOk = blnOk And CheckDebitCredit()
        blnOk = blnOk And CheckCodeComptable()
        blnOk = blnOk And CheckReferencePiece()
        blnOk = blnOk And CheckJournal()

        Return blnOk
    End Function

    Function CheckJournal() As Boolean
        ' Test que le journal soit bien sélectionné
        If Not (CboJournalComptable1.SelectedJournalComptable Is Nothing) AndAlso (CboJournalComptable1.SelectedJournalComptable.Id > 0) Then
            Return True
        Else
            ErrorProvider1.SetError(CboJournalComptable1, "Le  journal est obligatoire ")
            Return False
        End If
    End Function


    Function CheckLibelle() As Boolean
        If (Me.txtLibelle.Text <> "") Then
            Return True
        Else
            ErrorProvider1.SetError(txtLibelle, "Le libellé est obligatoire ")
            Return False
        End If

    End Function

    Function CheckDebitCredit() As Boolean
        Dim blnRet As Boolean = True
        ' Computed before the empty boxes are set to "0" below, so it still reflects what the user
        ' typed. A box holding only spaces counts as empty here, but it is not replaced by "0" and
        ' then fails the regex.
        Dim blnAucunMontant As Boolean = (Trim(txtDebit.Text) = "" And Trim(txtCredit.Text) = "")
        If (Me.txtDebit.Text <> "") Then
            ' Remplacement du point par virgule si on vient de Pizipad
            txtDebit.Text = txtDebit.Text.Replace(".", ",")


            If CheckRegexDecimal(txtDebit.Text) Then
                ErrorProvider1.SetError(txtDebit, String.Empty)
            Else
                ErrorProvider1.SetError(txtDebit, "Le format saisi est incorrect")
                blnRet = False
            End If

        Else
            ' An empty box becomes "0", so updateEcritureComptable always reads a number. If both
            ' boxes were empty, the check still fails through blnAucunMontant.
            txtDebit.Text = "0"
        End If
        If (Me.txtCredit.Text <> "") Then
            ' Remplacement du point par virgule si on vient de Pizipad
            txtCredit.Text = txtCredit.Text.Replace(".", ",")
            If CheckRegexDecimal(txtCredit.Text) Then
                ErrorProvider1.SetError(txtCredit, String.Empty)
            Else
                ErrorProvider1.SetError(txtCredit, "Le format saisi est incorrect")
                blnRet = False
            End If
        Else
            txtCredit.Text = "0"
        End If
        ' These marks are set after the "0" assignments, whose TextChanged handlers clear the
        ' marks. Setting them earlier would let that clearing erase them.
        If blnAucunMontant Then
            ErrorProvider1.SetError(txtCredit, "Vous devez spécifier au moins le débit ou le crédit")
            ErrorProvider1.SetError(txtDebit, "Vous devez spécifier au moins le débit ou le crédit")
            blnRet = False
        End If
        Return blnRet


    End Function

    Function CheckNumEcriture() As Boolean
        If (Me.txtNumEcriture.Text <> "") Then
            Return True
        Else
            ErrorProvider1.SetError(txtNumEcriture, "Le numéro d'écriture est obligatoire ")
            Return False
        End If

    End Function


    Function CheckCodeComptable() As Boolean
        If (Me.txtCodeComptable.Text <> "") Then
            Return True
        Else
            ' The empty box is filled with "4457", yet the check still returns False. The first OK
            ' therefore fails, and a second OK with the prefilled code passes if everything else
            ' is valid. The mark is set after this assignment, so its TextChanged clearing does
            ' not remove it.
            txtCodeComptable.Text = "4457"
            Dim strErreur As String = "Le code comptable ne peut pas être vide, si vous ne savez pas quoi renseigner, laisser le code comptable « TVA collectée 4457»  "
            ErrorProvider1.SetError(txtCodeComptable, strErreur)
            Return False
        End If

    End Function


    Function CheckReferencePiece() As Boolean
        If (Me.txtRefPiece.Text <> "") Then
            Return True
        Else
            ErrorProvider1.SetError(txtRefPiece, "Le numéro de piece est obligatoire ")
            Return False
        End If

    End Function


    ''' <summary>
    ''' Matches digits with an optional comma followed by at least one digit. "0" and "12,50" match,
    ''' but "12,", ",5", "-3" and "1 000" do not, so negative amounts are rejected.
    ''' </summary>
    Private Function CheckRegexDecimal(_str As String) As Boolean
        'On utilise un regex pour tester le format du code entrée. 	
        Dim r As New Regex("^[0-9]\d*(\,\d+)?$")

        Return r.IsMatch(_str)


    End Function

    ''' <summary>
    ''' These handlers clear a field's mark on any text change, including changes made by the checks
    ''' themselves. That is why each check sets its marks after it rewrites the text.
    ''' </summary>
    Private Sub txtDebit_TextChanged(sender As Object, e As EventArgs) Handles txtDebit.TextChanged
        ErrorProvider1.SetError(txtDebit, String.Empty)

    End Sub

    Private Sub txtCredit_TextChanged(sender As Object, e As EventArgs) Handles txtCredit.TextChanged
        ErrorProvider1.SetError(txtCredit, String.Empty)
    End Sub

    Private Sub txtNumEcriture_TextChanged(sender As Object, e As EventArgs) Handles txtNumEcriture.TextChanged
        ErrorProvider1.SetError(txtNumEcriture, String.Empty)
    End Sub

    Private Sub txtRefPiece_TextChanged(sender As Object, e As EventArgs) Handles txtRefPiece.TextChanged
        ErrorProvider1.SetError(txtRefPiece, String.Empty)
    End Sub

    Private Sub txtLibelle_TextChanged(sender As Object, e As EventArgs) Handles txtLibelle.TextChanged
        ErrorProvider1.SetError(txtLibelle, String.Empty)
    End Sub

    Private Sub txtCodeComptable_TextChanged(sender As Object, e As EventArgs) Handles txtCodeComptable.TextChanged
        ErrorProvider1.SetError(txtCodeComptable, String.Empty)
    End Sub

    Private Sub CboJournalComptable1_JournalComptableSelected(sender As Object, e As EventArgs) Handles CboJournalComptable1.JournalComptableSelected
        ErrorProvider1.SetError(CboJournalComptable1, String.Empty)
    End Sub


    ''' <summary>
    ''' ShowElementAucun is set before ShowJournalComptables loads the list. SelectFirst then runs
    ''' on the loaded items, so CheckJournal passes without user action when that first journal's Id
    ''' is positive.
    ''' </summary>
    Public Sub PerformLoad()


        DTP_DateEcriture.ModeDateSeule = True

        CboJournalComptable1.ShowElementAucun = False

        CboJournalComptable1.ShowJournalComptables()
        CboJournalComptable1.SelectFirst()


    End Sub

    ''' <summary>
    ''' The Id box is disabled so the key cannot be typed over, and focus starts on the libellé.
    ''' </summary>
    Private Sub CtrlControl_Load(sender As Object, e As EventArgs) Handles Me.Load
        DesactiveChampsId()
        txtLibelle.Select()

    End Sub

    Public Sub ShowEcritureComptable()
        If (m_CurrentEcritureComptable Is Nothing) Then
            Throw New NullReferenceException("Aucune ecriture assignée au control de gestion de Acompte")
        End If
        txtId.Text = m_CurrentEcritureComptable.Id
        ' Only a positive IdJournal changes the combo. Otherwise the combo keeps the selection it
        ' already had, such as the one made by PerformLoad.
        If m_CurrentEcritureComptable.IdJournal <> Nothing AndAlso m_CurrentEcritureComptable.IdJournal > 0 Then
            CboJournalComptable1.SelectJournalComptableById(m_CurrentEcritureComptable.IdJournal)

        End If
        txtLibelle.Text = m_CurrentEcritureComptable.LibelleOperation
        txtNumEcriture.Text = m_CurrentEcritureComptable.NumEcriture
        txtRefPiece.Text = m_CurrentEcritureComptable.ReferencePiece


        If m_CurrentEcritureComptable.DateEcriture > New Date(1901, 1, 1) Then
            m_DateEcriture = m_CurrentEcritureComptable.DateEcriture
        End If

        DTP_DateEcriture.SetDateTime(m_DateEcriture)

        ' With LimiteA2Decimal, 12.5 shows as "12.50", with the separator taken from the current
        ' culture. Otherwise the default conversion is used, and it keeps all digits.
        If (m_AppContext.LimiteA2Decimal) Then
            txtDebit.Text = m_CurrentEcritureComptable.Debit.ToString("0.00")
        Else
            txtDebit.Text = m_CurrentEcritureComptable.Debit
        End If
        If (m_AppContext.LimiteA2Decimal) Then
            txtCredit.Text = m_CurrentEcritureComptable.Credit.ToString("0.00")
        Else
            txtCredit.Text = m_CurrentEcritureComptable.Credit
        End If

        txtCodeComptable.Text = m_CurrentEcritureComptable.CodeComptable
    End Sub

    ''' <summary>
    ''' When no entry is assigned, a new one is created with Id 0 and the sales journal "VE"; a
    ''' selected journal in the combo then overrides that default. Nothing is validated here, so the
    ''' amounts parsed below depend on checkValues having passed first.
    ''' </summary>
    Sub updateEcritureComptable()
        If (m_CurrentEcritureComptable Is Nothing) Then
            m_CurrentEcritureComptable = New EcritureComptable
            m_CurrentEcritureComptable.Id = 0
            m_CurrentEcritureComptable.IdJournal = JournalComptableEnum.journal_des_ventes
            m_CurrentEcritureComptable.CodeJournal = "VE"
        End If

        If Not (CboJournalComptable1.SelectedJournalComptable Is Nothing) Then
            m_CurrentEcritureComptable.IdJournal = CboJournalComptable1.SelectedJournalComptable.Id
            m_CurrentEcritureComptable.CodeJournal = CboJournalComptable1.SelectedJournalComptable.CodeJournal

        End If

        m_CurrentEcritureComptable.LibelleOperation = txtLibelle.Text
        m_CurrentEcritureComptable.NumEcriture = txtNumEcriture.Text


        m_CurrentEcritureComptable.ReferencePiece = txtRefPiece.Text
        ' The comma tested by checkValues is read as the decimal separator whatever the current
        ' culture.
        m_CurrentEcritureComptable.Debit = CustomFonctionHelper.GetDecimalValue_FromString(txtDebit.Text)


        m_CurrentEcritureComptable.Credit = CustomFonctionHelper.GetDecimalValue_FromString(txtCredit.Text)
        ' The date comes from the picker, not from m_DateEcriture, so a date the user changed is
        ' kept.
        m_CurrentEcritureComptable.DateEcriture = DTP_DateEcriture.GetDateTime
        m_CurrentEcritureComptable.CodeComptable = txtCodeComptable.Text
    End Sub


    Public Sub DesactiveChampsId()
        Me.txtId.Enabled = False

    End Sub
End Class
