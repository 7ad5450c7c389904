' Edits one accounting period in a WPF control: its label, its start and end date-times and
' whether it is the current period. ShowExerciceComptable copies the held ExerciceComptable into
' the fields. updateExerciceComptable writes the fields back, and creates a new object with Id 0
' when none is held. Through IContainable, a host reads the title and button setup, calls
' PerformOK to validate and calls PerformClosing to confirm leaving. Validation marks faulty
' fields through the shared error helper, and editing a field removes its mark.
Imports galrarix.soltetia.CoreStd
Imports System.Xml.Serialization
Imports System.ComponentModel
Imports System.Text
Imports System.Windows
Imports System.Windows.Controls

Partial Public Class CtrlExerciceComptable
    Inherits System.Windows.Controls.UserControl
    Implements IContainable
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' Shared error helper: the checks add a highlight to a faulty control, and the change handlers
    ''' remove it.
    ''' </summary>
    Private m_ErrorHelper As New ErrorHelperWPF
    Private m_CurrentExercice As ExerciceComptable
    ''' <summary>
    ''' Plain holder with no change notification; ShowExerciceComptable reads it and
    ''' updateExerciceComptable writes it.
    ''' </summary>
    Public Property CurrentExercice As ExerciceComptable
        Get
            Return m_CurrentExercice
        End Get
        Set(ByVal _value As ExerciceComptable)
            m_CurrentExercice = _value
        End Set
    End Property
    Public Property AppContext As ParametrageGeneral

    Public Property TitreFormulaire As String

    Private myEvents As New ContainableEvents

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    ''' <summary>
    ''' Returns True only when the user answers Yes in the confirmation box, so any other answer
    ''' keeps the screen open.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Dim mytext As String = "Etes-vous certain de vouloir quitter ? "
        Dim myreponse = System.Windows.MessageBox.Show(mytext, "Fermeture écran", MessageBoxButton.YesNo, MessageBoxImage.Question)
        If (myreponse = MessageBoxResult.Yes) Then
            Return (True)
        End If
        Return (False)
    End Function

    ''' <summary>
    ''' On the host's OK path, the result is whatever checkValues returns, and checkValues also
    ''' shows the error list when a check fails.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Return checkValues()
    End Function

    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            ' A new object is built on each read, so a title set later through TitreFormulaire
            ' shows on the next read; the accept button is hidden and the cancel button reads
            ' "Fermer".
            Dim props As New ContainableProperties
            props.Title = _TitreFormulaire
            props.NoAcceptBouton = True
            props.AffichageBoutonFermer = False
            props.CancelButtonText = "Fermer"
            Return (props)
        End Get
    End Property
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Sub NotifyPropertyChanged(ByVal _nomProperty As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(_nomProperty))
    End Sub
    Public Function checkValues() As Boolean
        ' And (not AndAlso) runs every check even after one fails, so all faulty fields are
        ' highlighted and listed in a single message.
        Dim iseverythingok = True
        Dim sbErreurs As New Text.StringBuilder("Certains champs contiennent des erreurs :" & Environment.NewLine & Environment.NewLine)
        iseverythingok = iseverythingok And CheckLibelle(sbErreurs)
        iseverythingok = iseverythingok And CheckDate(sbErreurs)
        If iseverythingok = False Then
            System.Windows.MessageBox.Show(sbErreurs.ToString)
        End If
        Return (iseverythingok)
    End Function
    Private Function CheckLibelle(ByVal _sterr As Text.StringBuilder) As Boolean
        Dim iseverythingok = True
        ' The text is trimmed first, so a label made only of spaces counts as missing.
        If Trim(Me.TxtLibelle.Text) = "" Then
            _sterr.AppendLine(" - Le libellé est manquant ")
            m_ErrorHelper.SetCrontrolAddErreur(TxtLibelle)
            iseverythingok = False
        End If
        Return (iseverythingok)
    End Function
    Private Function CheckDate(ByVal _st As Text.StringBuilder) As Boolean
        Dim iseverythingok = True
        ' Both presence checks run before the order test, so a missing start and a missing end are
        ' both reported.
        iseverythingok = iseverythingok And CheckDateDebut(_st)
        iseverythingok = iseverythingok And CheckDateFin(_st)
        If iseverythingok Then
            ' The comparison is strict: equal start and end fail, and the highlight goes on the
            ' start border.
            If CtrlDTP_Debut.GetDateTime < CtrlDTP_Fin.GetDateTime Then
                ' An end whose minute is zero is moved back one minute in the picker, e.g. 14:00
                ' becomes 13:59 and 00:00 on the 1st becomes 23:59 the day before; this happens
                ' during validation, so updateExerciceComptable later reads the shifted value.
                If CtrlDTP_Fin.GetDateTime.Minute = 0 Then
                    CtrlDTP_Fin.SetDateTime(CtrlDTP_Fin.GetDateTime.AddMinutes(-1))
                End If
                iseverythingok = True
            Else
                m_ErrorHelper.SetCrontrolAddErreur(BorderDTPDateDebut)
                _st.AppendLine(" - La date de fin doit être supérieure à la date de début.")
                iseverythingok = False
            End If
        End If
        Return (iseverythingok)
    End Function
    Private Function CheckDateDebut(ByVal _st As Text.StringBuilder) As Boolean
        ' A start that equals Nothing is treated as not entered.
        If CtrlDTP_Debut.GetDateTime = Nothing Then
            m_ErrorHelper.SetCrontrolAddErreur(BorderDTPDateDebut)
            _st.AppendLine(" - La date de début est obligatoire.")
            Return (False)
        Else
            Return (True)
        End If
    End Function
    Private Function CheckDateFin(ByVal _st As Text.StringBuilder) As Boolean
        If CtrlDTP_Fin.GetDateTime = Nothing Then
            m_ErrorHelper.SetCrontrolAddErreur(BorderDTPDateFin)
            _st.AppendLine(" - La date de fin est obligatoire.")
            Return (False)
        Else
            Return (True)
        End If
    End Function

    Public Sub PerformLoad()

    End Sub
    Public Sub ShowExerciceComptable()
        ' CurrentExercice must be set first; otherwise a NullReferenceException with a French
        ' message stops the display.
        If m_CurrentExercice Is Nothing Then
            Throw New NullReferenceException("Aucun exercice comptable assignée au control de gestion")
        End If
        ' The Id is only displayed, and updateExerciceComptable never writes it back, so an
        ' existing period keeps its Id.
        TxtId.Text = m_CurrentExercice.Id
        TxtLibelle.Text = m_CurrentExercice.Libelle
        CtrlDTP_Debut.SetDateTime(m_CurrentExercice.DateDebut)
        CtrlDTP_Fin.SetDateTime(m_CurrentExercice.DateFin)
        ChkEstExerciceCourant.IsChecked = m_CurrentExercice.EstExerciceCourant
    End Sub

    Public Sub updateExerciceComptable()
        ' With no held period, a new one is made with Id 0 and becomes CurrentExercice.
        If m_CurrentExercice Is Nothing Then
            m_CurrentExercice = New ExerciceComptable()
            m_CurrentExercice.Id = 0
        End If
        ' Copies the label as typed, without trimming, and takes the picker values as they are,
        ' including any minute shift made by checkValues.
        m_CurrentExercice.Libelle = TxtLibelle.Text
        m_CurrentExercice.DateDebut = CtrlDTP_Debut.GetDateTime
        m_CurrentExercice.DateFin = CtrlDTP_Fin.GetDateTime
        m_CurrentExercice.EstExerciceCourant = Me.ChkEstExerciceCourant.IsChecked.Value
    End Sub

    ''' <summary>
    ''' Editing a field clears its error highlight. Programmatic changes from ShowExerciceComptable
    ''' clear it too.
    ''' </summary>
    Private Sub TxtLibelle_TextChanged(sender As Object, e As TextChangedEventArgs) Handles TxtLibelle.TextChanged
        m_ErrorHelper.SetBorderRemoveErreur(TxtLibelle)
    End Sub

    ''' <summary>
    ''' For each picker, a date change or a time change clears the highlight on that picker's
    ''' border.
    ''' </summary>
    Private Sub CtrlDTP_Debut_DTP_DateChanged(sender As Object, e As EventArgs) Handles CtrlDTP_Debut.DTP_DateChanged
        m_ErrorHelper.SetCrontrolRemoveErreur(BorderDTPDateDebut)
    End Sub

    Private Sub CtrlDTP_Debut_DTP_TimeChanged(sender As Object, e As EventArgs) Handles CtrlDTP_Debut.DTP_TimeChanged
        m_ErrorHelper.SetCrontrolRemoveErreur(BorderDTPDateDebut)
    End Sub

    Private Sub CtrlDTP_Fin_DTP_DateChanged(sender As Object, e As EventArgs) Handles CtrlDTP_Fin.DTP_DateChanged
        m_ErrorHelper.SetCrontrolRemoveErreur(BorderDTPDateFin)
    End Sub

    Private Sub CtrlDTP_Fin_DTP_TimeChanged(sender As Object, e As EventArgs) Handles CtrlDTP_Fin.DTP_TimeChanged
        m_ErrorHelper.SetCrontrolRemoveErreur(BorderDTPDateFin)
    End Sub
End Class
