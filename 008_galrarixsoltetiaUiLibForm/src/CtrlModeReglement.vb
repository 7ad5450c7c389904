' Edits one payment mode record. PerformLoad fills both accounting combo boxes and selects their
' first entries. ShowModeReglement copies the assigned record into the fields, and
' updateModeReglement writes the fields back, creating a record with Id 0 when none is assigned.
' The container's OK goes through PerformOK and checkValues, where each failing check marks its
' field with ErrorProvider1 and the matching change or selection handler clears that mark.
' m_CurrentModeReglement is the state these steps share, so CurrentModeReglement must be set
' before ShowModeReglement is called.
Imports galrarix.soltetia.CoreStd
Public Class CtrlModeReglement
    Implements IContainable

#Region " properties  "

    ''' <summary>
    ''' The same instance is returned by every read of CustomEvents, so handlers attached to it by
    ''' the container stay attached.
    ''' </summary>
    Private myEvents As New ContainableEvents
    Private m_CurrentModeReglement As ModeReglement
    Property CurrentModeReglement() As ModeReglement
        Get
            Return m_CurrentModeReglement
        End Get
        Set(ByVal value As ModeReglement)
            m_CurrentModeReglement = value
        End Set
    End Property


#End Region

#Region " Methodes  "

    ''' <summary>
    ''' The result is exactly that of checkValues, which also leaves error marks on every invalid
    ''' field.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        If checkValues() Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Always returns True, with no check when the control is closed.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    ''' <summary>
    ''' A new ContainableProperties is built on each read, so changes made to a returned object are
    ''' not kept.
    ''' </summary>
    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            Dim _cprop As New ContainableProperties
            _cprop.Title = "Mode de Reglement "
            _cprop.BackColor = Color.Transparent
            _cprop.NoAcceptBouton = True
            Return _cprop
        End Get
    End Property

    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property


#End Region

#Region " Gestion du composant "

    Public Function checkValues() As Boolean
        Dim _result As Boolean = True
        ' And, not AndAlso, runs every check even after one fails, so all invalid fields are
        ' marked at once: a blank libellé plus no compte comptable gives two marks and False.
        _result = _result And _
                  CheckLibelle() And _
                  CheckLibelleCourt() And _
                  CheckCodeComptable() And _
                  CheckJournalComptable()
        Return _result
    End Function

    Public Function CheckLibelle() As Boolean
        ' Only the empty string fails, so text made only of spaces passes.
        If txtLibelle.Text <> "" Then
            Return True
        End If
        Me.ErrorProvider1.SetError(Me.txtLibelle, "Le libellé est obligatoire ")
        Return False
    End Function

    Public Function CheckLibelleCourt() As Boolean
        If txtLibelleCourt.Text <> "" Then
            Return True
        End If
        Me.ErrorProvider1.SetError(Me.txtLibelleCourt, "Le libellé court est obligatoire ")
        Return False
    End Function

    Public Function CheckCodeComptable() As Boolean
        ' Only the presence of a selection is checked, not which account it is.
        If CboCompteComptable1.SelectedCompteComptable Is Nothing Then
            Me.ErrorProvider1.SetError(Me.CboCompteComptable1, "Le code comptable ne peut pas être vide, si vous ne savez pas quoi renseigner, laisser le code comptable d'attente 471")
            Return False
        End If
        Return True
    End Function

    Public Function CheckJournalComptable() As Boolean
        If CboJournalComptable1.SelectedJournalComptable Is Nothing Then
            Me.ErrorProvider1.SetError(Me.CboJournalComptable1, "Le journal comptable ne peut pas être vide, si vous ne savez pas quoi renseigner, laisser le code comptable banque")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Accepts digits with an optional comma decimal part: "12,5" and "0" match, while "12.5", ",5"
    ''' and "12," do not.
    ''' </summary>
    Private Function CheckRegexDecimal(ByVal _str As String) As Boolean
        Dim _reg As Text.RegularExpressions.Regex = New Text.RegularExpressions.Regex("^[0-9]\d*(\,\d+)?$")
        Return _reg.IsMatch(_str)
    End Function

#Region " gessstion des evenements "

    ''' <summary>
    ''' Any text change clears the mark without re-checking; the field is only tested again on the
    ''' next checkValues.
    ''' </summary>
    Private Sub txtLibelleCourt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLibelleCourt.TextChanged
        ErrorProvider1.SetError(txtLibelleCourt, String.Empty)
    End Sub

    Private Sub txtLibelle_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLibelle.TextChanged
        ErrorProvider1.SetError(txtLibelle, String.Empty)
    End Sub

    Private Sub CboCompteComptable1_CompteComptableSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCompteComptable1.CompteComptableSelected
        ErrorProvider1.SetError(CboCompteComptable1, String.Empty)
    End Sub

    Private Sub CboJournalComptable1_JournalComptableSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboJournalComptable1.JournalComptableSelected
        ErrorProvider1.SetError(CboJournalComptable1, String.Empty)
    End Sub

#End Region

    Public Sub PerformLoad()
        'comtpe comptable
        CboCompteComptable1.ShowElementAucun = False
        CboCompteComptable1.ShowCompteComptables()
        ' Selecting the first entry gives a fresh form a default selection for the Nothing checks
        ' in CheckCodeComptable and CheckJournalComptable.
        CboCompteComptable1.SelectFirst()

        'journal comptable
        CboJournalComptable1.ShowElementAucun = False
        CboJournalComptable1.ShowJournalComptables()
        CboJournalComptable1.SelectFirst()
    End Sub

    Private Sub CtrlControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The id field is disabled on every load, and focus goes to the libellé box.
        Me.DesactiveChampsId()
        Me.txtLibelle.Select()
    End Sub

    Public Sub ShowModeReglement()
        If m_CurrentModeReglement Is Nothing Then
            ' Throws rather than showing blank fields when no record has been assigned.
            Throw New NullReferenceException("Aucune Acompte assignée au control de gestion de Acompte")
        Else
            Me.txtIdModeReglement.Text = m_CurrentModeReglement.Id
            Me.txtLibelle.Text = m_CurrentModeReglement.Libelle
            Me.txtLibelleCourt.Text = m_CurrentModeReglement.LibelleCourt

            ' plan comptable : je renseigne le code comptable
            If m_CurrentModeReglement.IdCompteComptable >= 0 Then
                CboCompteComptable1.SelectCompteComptableById(m_CurrentModeReglement.IdCompteComptable)
            End If

            ' journal comptable
            If m_CurrentModeReglement.IdJournalComptable >= 0 Then
                CboJournalComptable1.SelectJournalComptableById(m_CurrentModeReglement.IdJournalComptable)
            End If

        End If
    End Sub

    Public Sub updateModeReglement()
        If m_CurrentModeReglement Is Nothing Then
            ' With no assigned record, a new one is created here and starts with Id 0.
            m_CurrentModeReglement = New galrarix.soltetia.CoreStd.ModeReglement
            m_CurrentModeReglement.Id = 0
        End If
        m_CurrentModeReglement.Libelle = txtLibelle.Text
        m_CurrentModeReglement.LibelleCourt = txtLibelleCourt.Text

        ' When a combo has no selection, the record's existing id is left unchanged rather than
        ' cleared.
        If CboCompteComptable1.SelectedCompteComptable IsNot Nothing Then
            m_CurrentModeReglement.IdCompteComptable = CboCompteComptable1.SelectedCompteComptable.Id
        End If

        If CboJournalComptable1.SelectedJournalComptable IsNot Nothing Then
            m_CurrentModeReglement.IdJournalComptable = CboJournalComptable1.SelectedJournalComptable.Id
        End If


    End Sub

    Public Sub DesactiveChampsId()
        Me.txtIdModeReglement.Enabled = False
    End Sub

#End Region

End Class
