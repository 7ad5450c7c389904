' A WinForms control for viewing and editing an accounting journal's label and code, hosted
' through IContainable. ShowJournalComptable copies the assigned CurrentJournalComptable into the
' text boxes, so the property must be set first or it throws. PerformOK reports whether both
' required fields are filled and marks any empty one with ErrorProvider1. updateJournalComptable
' writes the boxes back into the object and does not validate, so callers rely on PerformOK
' beforehand.
Imports galrarix.soltetia.CoreStd

Public Class CtrlJournalComptable
    Implements IContainable

    Private myEvents As New ContainableEvents
    Private m_CurrentJournalComptable As JournalComptable
    Public Property CurrentJournalComptable() As JournalComptable
        Get
            Return m_CurrentJournalComptable
        End Get
        Set(value As JournalComptable)
            m_CurrentJournalComptable = value
        End Set
    End Property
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
            ' A new properties object is built on every read, so changes a caller makes to it are
            ' not kept.
            Dim cp As New ContainableProperties
            cp.Title = "Journal comptable "
            cp.BackColor = Color.Transparent
            cp.NoAcceptBouton = True
            Return cp
        End Get
    End Property
    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property
    Public Function checkValues() As Boolean
        Dim respOk As Boolean = True
        ' Using And instead of AndAlso runs both checks, so two empty fields get their error marks
        ' at the same time.
        respOk = respOk And CheckLibelle() And CheckCodeJournal()
        Return respOk
    End Function
    Public Function CheckLibelle() As Boolean

        ' Only an empty string fails here; a label of spaces alone passes.
        If txtLibelle.Text <> "" Then
            Return True
        Else
            ErrorProvider1.SetError(Me.txtLibelle, "Le libellé est obligatoire ")
            Return False
        End If
    End Function
    Public Function CheckCodeJournal() As Boolean

        If txtCodeJournal.Text <> "" Then
            Return True
        Else
            ErrorProvider1.SetError(Me.txtCodeJournal, "Le code journal est obligatoire ")
            Return False
        End If
    End Function
    Private Function CheckRegexDecimal(_str As String) As Boolean
        ' Accepts digits with an optional comma decimal part: "12,5" and "7" match, while "12.5",
        ' "-1" and "" do not.
        Dim rgx As New System.Text.RegularExpressions.Regex("^[0-9]\d*(\,\d+)?$")
        Return rgx.IsMatch(_str)
    End Function

    Private Sub txtLibelle_TextChanged(sender As Object, e As EventArgs) Handles txtLibelle.TextChanged
        ' Typing clears the error mark straight away rather than waiting for the next validation.
        ErrorProvider1.SetError(txtLibelle, String.Empty)
    End Sub
    Private Sub txtCodeJournal_TextChanged(sender As Object, e As EventArgs) Handles txtCodeJournal.TextChanged
        ErrorProvider1.SetError(txtCodeJournal, String.Empty)
    End Sub
    Public Sub PerformLoad()
    End Sub


    Private Sub CtrlControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DesactiveChampsId()
        txtLibelle.Select()
    End Sub
    Public Sub ShowJournalComptable()
        If m_CurrentJournalComptable Is Nothing Then Throw New NullReferenceException("Aucune Journal assigné au control de gestion de Journal")

        Dim _bModifiable As Boolean = True
        ' The four predefined journals keep their label locked; the journal code box stays
        ' editable in both branches.
        Select Case m_CurrentJournalComptable.Id

            Case JournalComptableEnum.journal_des_achats
                _bModifiable = False
            Case JournalComptableEnum.journal_des_ventes
                _bModifiable = False
            Case JournalComptableEnum.journal_de_banques
                _bModifiable = False
            Case JournalComptableEnum.journal_op_diverses
                _bModifiable = False
        End Select

        If Not _bModifiable Then
            Me.txtId.Enabled = False
            Me.txtLibelle.Enabled = False
            Me.lblNonModifiable.Visible = True
        Else
            Me.txtId.Enabled = False
            Me.txtLibelle.Enabled = True
            Me.lblNonModifiable.Visible = False
        End If

        Me.txtId.Text = m_CurrentJournalComptable.Id
        Me.txtLibelle.Text = m_CurrentJournalComptable.Libelle
        Me.txtCodeJournal.Text = m_CurrentJournalComptable.CodeJournal

    End Sub
    ''' <summary>
    ''' The Id is never read back from txtId, so an existing journal keeps its Id.
    ''' </summary>
    Public Sub updateJournalComptable()
        If m_CurrentJournalComptable Is Nothing Then
            ' When no journal is assigned, a new one is created with Id 0 and filled from the
            ' boxes.
            m_CurrentJournalComptable = New JournalComptable()
            m_CurrentJournalComptable.Id = 0
        End If
        m_CurrentJournalComptable.Libelle = Me.txtLibelle.Text
        m_CurrentJournalComptable.CodeJournal = Me.txtCodeJournal.Text
    End Sub
    Public Sub DesactiveChampsId()
        ' Called on Load and again by ShowJournalComptable, so the Id box is never editable.
        Me.txtId.Enabled = False
    End Sub

End Class
