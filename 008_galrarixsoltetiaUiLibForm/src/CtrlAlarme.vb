' Edits one alarm inside a host container through IContainable: the host calls PerformOK, which
' checks the title and trigger date and marks faulty fields with ErrorProvider1. Data comes in
' through CurrentAlarme and ShowAlarme, which copy the alarm into the text boxes and the date
' control. It goes back out through updateAlarme, which rewrites the alarm's fields from those
' controls, so ShowAlarme needs CurrentAlarme set first. Edits clear the matching error mark and
' raise CtrlAlarmTitreChanged or CtrlAlarmDateChanged. A separate button writes the entered alarm
' as an iCalendar file and opens it with the shell's default handler.
Imports galrarix.soltetia.CoreStd
Imports System.IO

Public Class CtrlAlarme
    Implements IContainable


    ''' <summary>
    ''' Held in one instance, so CustomEvents always hands the host the same ContainableEvents
    ''' object.
    ''' </summary>
    Dim myEvents As New ContainableEvents
    Public Event CtrlAlarmDateChanged As EventHandler
    Public Event CtrlAlarmTitreChanged As EventHandler
    ''' <summary>
    ''' Working copy of the trigger date, taken from the alarm or the clock on load and in
    ''' ShowAlarme, and from the date control in updateAlarme.
    ''' </summary>
    Private m_DateAlarme As Date
    ''' <summary>Specifie si le controle effectue les controles sur la date si elle est inférieuere a celui du jour </summary>
    Private m_EffectueControleDateAlarmeAnterieur As Boolean = True
    Private m_CurrentAlarme As Alarme
    Private m_AppContext As ParametrageGeneral

    ''' <summary>Id du chantier pour lequel il est associé a l'alarme si l'alarme est créée depuis l'image de planning</summary>
    Public Property IdChantierDeImagePlanning As Integer = 0

    Public Property CurrentChantier As Chantier


    ''' <summary>Spécifie s'il effectue le controle si la date de l'alarme est ulterieur à celle du jour</summary>
    Public Property EffectueControleDateAlarmeAnterieur() As Boolean
        Get
            Return m_EffectueControleDateAlarmeAnterieur
        End Get
        Set(ByVal Value As Boolean)
            m_EffectueControleDateAlarmeAnterieur = Value
        End Set
    End Property

    ''' <summary>Alarme en cours d'edition</summary>
    Public Property CurrentAlarme() As Alarme
        Get
            Return m_CurrentAlarme
        End Get
        Set(ByVal Value As Alarme)
            m_CurrentAlarme = Value
        End Set
    End Property


    ''' <summary> contexte de l'application</summary>
    Public Property AppContext() As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal Value As ParametrageGeneral)
            m_AppContext = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the result of checkValues, so the accept step fails whenever the title is empty or
    ''' the date is refused.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK

        If checkValues() Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Never vetoes closing, and no check runs on this path.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            ' A fresh instance is built on each read, so changes a caller makes to the returned
            ' object are not kept.
            Dim cp As New ContainableProperties()

            cp.Title = "Gestion des alarmes "
            cp.BackColor = Color.Transparent
            cp.NoAcceptBouton = True
            Return cp

        End Get
    End Property

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    ''' <summary>Vérifie les valeurs saisies par l'utilisateur</summary>
    Function checkValues() As Boolean
        ' Unlike AndAlso, And evaluates both checks, so both error marks are set in one pass even
        ' when the title has already failed.
        Dim bRes As Boolean = True
        bRes = bRes And CheckTitre()
        bRes = bRes And CheckDateIsUlterieur()
        Return bRes
    End Function

    Public Function CheckTitre() As Boolean
        ' Only an exactly empty title fails, so a title made only of spaces passes.
        If txtTitre.Text = "" Then
            ErrorProvider1.SetError(txtTitre, "Le titre est obligatoire")
            Return False
        Else
            Return True
        End If
    End Function

    Public Function CheckDateIsUlterieur() As Boolean

        ' Nothing here is the default Date, so an unset control fails. Only the date parts are
        ' compared, so a time earlier today still passes: today at 00:01 is accepted and any time
        ' yesterday is refused.
        If (CtrlDateTimeAlarme.GetDateTime <> Nothing And CtrlDateTimeAlarme.GetDateTime.Date >= Date.Now.Date) Then
            ErrorProvider1.SetError(Me.CtrlDateTimeAlarme, String.Empty)
        Else
            ' With the check turned off, a past or unset date is accepted and True is returned
            ' below.
            If EffectueControleDateAlarmeAnterieur Then
                ErrorProvider1.SetError(Me.CtrlDateTimeAlarme, "Date inférieure à la date du jour ")
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Typing clears the title's error mark at once, before the next validation runs.
    ''' </summary>
    Private Sub txtTitre_TextChanged(sender As Object, e As EventArgs) Handles txtTitre.TextChanged
        ErrorProvider1.SetError(Me.txtTitre, String.Empty)
        RaiseEvent CtrlAlarmTitreChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Date and time edits both raise CtrlAlarmDateChanged, so listeners cannot tell which part
    ''' changed.
    ''' </summary>
    Private Sub CtrlDateTimeAlarme_DTP_DateChanged(sender As Object, e As EventArgs) Handles CtrlDateTimeAlarme.DTP_DateChanged
        ErrorProvider1.SetError(Me.CtrlDateTimeAlarme, String.Empty)
        RaiseEvent CtrlAlarmDateChanged(Me, EventArgs.Empty)
    End Sub

    Private Sub CtrlDateTimeAlarme_DTP_TimeChanged(sender As Object, e As EventArgs) Handles CtrlDateTimeAlarme.DTP_TimeChanged
        ErrorProvider1.SetError(Me.CtrlDateTimeAlarme, String.Empty)
        RaiseEvent CtrlAlarmDateChanged(Me, EventArgs.Empty)
    End Sub

    Public Sub PerformLoad()

    End Sub

    ''' <summary>
    ''' Only m_DateAlarme is computed here, and the date control receives it when ShowAlarme runs. A
    ''' DateDeclenchement equal to the default Date counts as unset and falls back to now.
    ''' </summary>
    Private Sub CtrlControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
  
        If m_CurrentAlarme IsNot Nothing AndAlso m_CurrentAlarme.DateDeclenchement <> Nothing Then
            m_DateAlarme = m_CurrentAlarme.DateDeclenchement
        Else
            m_DateAlarme = System.DateTime.Now
        End If

        DesactiveChampsId()

        ' Puts focus on the title, the one field that is always required.
        txtTitre.Select()

    End Sub

    ''' <summary>Affiche les informations de l'alarme </summary>
    Public Sub ShowAlarme()
        ' Fails at once with a message, instead of failing on the first member access below.
        If m_CurrentAlarme Is Nothing Then Throw New NullReferenceException("Aucune Alarme assignée au control")

        If m_CurrentAlarme IsNot Nothing AndAlso m_CurrentAlarme.DateDeclenchement <> Nothing Then
            m_DateAlarme = m_CurrentAlarme.DateDeclenchement
        Else
            m_DateAlarme = System.DateTime.Now
        End If
        ' An IdEvenement of 0 is shown as an empty box rather than as 0.
        If m_CurrentAlarme.IdEvenement <> 0 Then
            txtId.Text = m_CurrentAlarme.IdEvenement
        Else
            txtId.Text = ""
        End If

        txtTitre.Text = m_CurrentAlarme.Libelle
        txtDescriptif.Text = m_CurrentAlarme.Descriptif
        txtRemarque.Text = m_CurrentAlarme.Remarque

        CtrlDateTimeAlarme.SetDateTime(m_DateAlarme)

    End Sub

    Public Sub updateAlarme()

        ' The date is read before any alarm is created, so a newly created alarm gets it too.
        m_DateAlarme = CtrlDateTimeAlarme.GetDateTime
        ' With no alarm to edit, a new one is created with IdEvt and idKey at 0.
        If m_CurrentAlarme Is Nothing Then
            m_CurrentAlarme = New Alarme
            m_CurrentAlarme.IdEvt = 0
            m_CurrentAlarme.idKey = 0
        End If

        m_CurrentAlarme.Libelle = txtTitre.Text
        m_CurrentAlarme.Descriptif = txtDescriptif.Text
        m_CurrentAlarme.Remarque = txtRemarque.Text
        m_CurrentAlarme.DateDeclenchement = m_DateAlarme

        ' The stored event spans one minute from the trigger: a trigger at 14:30 gives DateDebut
        ' 14:30 and DateFin 14:31.
        m_CurrentAlarme.DateDebut = m_CurrentAlarme.DateDeclenchement
        m_CurrentAlarme.DateFin = m_CurrentAlarme.DateDeclenchement.AddMinutes(1)
        ' These fields are overwritten on every call, so any IdClientAFacturer, IdChantier or
        ' agency ids already on the alarm are reset to 0.
        m_CurrentAlarme.IdTypeEvenement = EvenementTypeEnum.Alarme
        m_CurrentAlarme.IdClientAFacturer = 0
        m_CurrentAlarme.IdChantier = 0
        m_CurrentAlarme.IdAgenceDepart = 0
        m_CurrentAlarme.IdAgenceRetour = 0

    End Sub

    Public Sub DesactiveChampsId()
        Me.txtId.Enabled = False
    End Sub


    Private Sub btnGenereOutlookAlarm_Click(sender As Object, e As EventArgs) Handles btnGenereOutlookAlarm.Click

        ' The progress dialog is shown modelessly with Show and advanced by hand to 4, 6, 8 and 10
        ' out of 10 as the steps finish.
        Dim ctrlProgressBar As New CtrlProgressBarSimple()
        ctrlProgressBar.ProgressBar1.Value = 0
        ctrlProgressBar.ProgressBar1.Maximum = 10
        ctrlProgressBar.TitreProgressBar = "Communication avec Outlook, patienter..."
        ctrlProgressBar.Label1.Text = ""
        ctrlProgressBar.Label1.Visible = False
        ctrlProgressBar.AfficheUniquementBoutonFermer = True

        Dim frm As New FrmContainer(ctrlProgressBar)

        frm.StartPosition = FormStartPosition.CenterScreen
        frm.FormBorderStyle = FormBorderStyle.FixedDialog
        frm.Show()
        CType(frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4

        'Réccupère les informations de l'allarme 
        'Créer l'evenement dans le dossier de création pour outlook
        'lance l'event  ?

        Dim DossierEvt As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData)
        ' The path is always the same file under the user's local application data folder, so each
        ' export overwrites the one before.
        Dim fichierEvt = System.IO.Path.Combine(DossierEvt, "LocaPlanning\ics\loca_ical.ics")
        Dim titreEvt As String = ""
        Dim descriptifEvt As String = ""
        Dim emplacementEvt As String = ""
        ' These defaults, a one-hour event starting now, are used when the control's date is unset
        ' or before today.
        Dim dateDebutEvt As Date = DateTime.Now
        Dim dateFinEvt As Date = DateTime.Now.AddHours(1)

        CType(frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4

        If (CtrlDateTimeAlarme.GetDateTime <> Nothing And CtrlDateTimeAlarme.GetDateTime.Date >= Date.Now.Date) Then
            dateDebutEvt = CtrlDateTimeAlarme.GetDateTime
            dateFinEvt = dateDebutEvt.AddHours(1)
        End If

        If txtTitre.Text <> "" Then
            titreEvt = Me.txtTitre.Text
        End If
        ' In VB "\n" is a literal backslash followed by n, which iCalendar reads as a line break
        ' inside a text value.
        If txtDescriptif.Text <> "" AndAlso Trim(txtDescriptif.Text) <> "" Then descriptifEvt = "Descriptif : \n" + txtDescriptif.Text
        If txtRemarque.Text <> "" AndAlso Trim(txtRemarque.Text) <> "" Then descriptifEvt += "\nRemarque : \n" + txtRemarque.Text

        ' Real line breaks in the typed text become the same escape, so DESCRIPTION stays on one
        ' line of the file.
        descriptifEvt = descriptifEvt.Replace(Environment.NewLine, "\n")

        CType(frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6
        Dim monIcal As String = CreateIcalEvt(dateDebutEvt, dateFinEvt, titreEvt, descriptifEvt, emplacementEvt)
        CType(frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8

        Try
            ' If the folder does not exist, the writer throws and the catch below shows the error
            ' and closes the dialog.
            Dim sw As New StreamWriter(fichierEvt)
            sw.WriteLine(monIcal)
            sw.Close()
            CType(frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
            frm.Close()
            ' Opens the file with whatever application the shell associates with .ics files.
            System.Diagnostics.Process.Start(fichierEvt)
        Catch ex As Exception
            MessageBox.Show("Erreur : LocaPlanning ne parvient pas à créer l'évenement dans outlook")
            frm.Close()
        End Try

    End Sub

    ''' <summary>Retournne la chaine de carractère du contenu du fichier calendar </summary>
    Private Function CreateIcalEvt(_dateDebutEvt As DateTime, _dateFinEvt As DateTime,
                                   _titre As String,
                                   _descriptif As String, _emplacement As String) As String
        ' Builds the calendar text line by line, and each AppendLine ends the line with
        ' Environment.NewLine.
        Dim retour As New System.Text.StringBuilder()
        retour.AppendLine("BEGIN:VCALENDAR")
        retour.AppendLine("PRODID:-//Microsoft Corporation//Outlook 12.0 MIMEDIR//EN")
        retour.AppendLine("VERSION:2.0")
        retour.AppendLine("METHOD:PUBLISH")
        retour.AppendLine("X-MS-OLK-FORCEINSPECTOROPEN:TRUE")
        retour.AppendLine("BEGIN:VEVENT")
        ' Times are converted to UTC, so the literal Z suffix holds; the format copies T and Z as
        ' plain characters. Example: 14:30 local at UTC+2 ends in T123000Z.
        retour.AppendLine(String.Format("DTEND:{00:yyyyMMddTHHmmssZ}", _dateFinEvt.ToUniversalTime()))
        retour.AppendLine(String.Format("DTSTART:{00:yyyyMMddTHHmmssZ}", _dateDebutEvt.ToUniversalTime()))
        retour.AppendLine("LOCATION:" + _emplacement)
        retour.AppendLine("PRIORITY:5")
        retour.AppendLine("SEQUENCE:0")
        ' The title gets a fixed prefix before it becomes the event summary.
        retour.AppendLine("SUMMARY;LANGUAGE=fr-fr:LocaPlanning : " + _titre)
        retour.AppendLine("DESCRIPTION: " + _descriptif)
        retour.AppendLine("BEGIN:VALARM")
        ' The reminder fires 60 minutes before DTSTART.
        retour.AppendLine("TRIGGER:-PT60M")
        retour.AppendLine("ACTION:DISPLAY")
        retour.AppendLine("DESCRIPTION:Reminder")
        retour.AppendLine("END:VALARM")
        retour.AppendLine("END:VEVENT")
        retour.AppendLine("END:VCALENDAR")
        Return retour.ToString()
    End Function

End Class
