' Edits a Message object inside a container that drives the control through IContainable.
' ShowMessage copies the assigned message into the fields. PerformOK checks that the title is
' filled in. updateMessage writes the fields back, and creates a Message first if none was
' assigned. The display-period checkbox decides whether the display start and end dates come from
' their own pickers or both take the event date. CurrentMessage carries the message between these
' steps; ShowMessage needs it set beforehand, but updateMessage does not.
Imports galrarix.soltetia.CoreStd



Public Class CtrlMessage
	Implements IContainable

    Private myEvents As New ContainableEvents

	Dim m_CurrentMessage As Message
    Public Property CurrentMessage As Message
        Get
            Return m_CurrentMessage
        End Get
        Set(value As Message)
            m_CurrentMessage = value
        End Set
    End Property

	''' <summary>
	''' OK fails whenever the title is empty, and the error icon stays on txtTitre.
	''' </summary>
	Public Function PerformOK() As Boolean Implements IContainable.PerformOK
		If (checkValues) Then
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
			' A new instance is built on each read, so changes made to the returned object are not
			' kept.
			Dim contProp As New ContainableProperties
			contProp.Title = "Gestion Message "
			contProp.BackColor = Color.Transparent
            contProp.NoAcceptBouton = True
			Return contProp 
		End Get
	End Property

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    ''' <summary>
    ''' updateMessage reads the same checkbox, so the values in the disabled date pickers are
    ''' ignored when saving.
    ''' </summary>
    Private Sub ChkPeriodeAffichage_CheckedChanged(sender As Object, e As EventArgs) Handles ChkPeriodeAffichage.CheckedChanged
        If ChkPeriodeAffichage.Checked = True Then
            GroupBoxDateAffichage.Enabled = True

        Else
            GroupBoxDateAffichage.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' Using And rather than AndAlso runs every check, so each one can flag its own error even
    ''' after an earlier check has failed.
    ''' </summary>
    Public Function checkValues() As Boolean
		Dim myResult As Boolean = True
        myResult = myResult And CheckLibelle()
        Return myResult
	End Function

	Private Function CheckLibelle() As Boolean
		Dim myResult As Boolean = True

		If txtTitre.Text = "" Then
			ErrorProvider1.SetError(txtTitre,  "Le titre est obligatoire")
			myResult = False
		End If
		Return myResult 
	End Function

	Private Sub txtTitre_TextChanged(sender As Object, e As EventArgs) Handles txtTitre.TextChanged
		' Clears the error as soon as the title is edited.
		ErrorProvider1.SetError(txtTitre, String.Empty)
	End Sub

    Public Sub PerformLoad()
        DTP_DateDebutAffichage.ModeDateSeule = False
        DTP_DateEvt.ModeDateSeule = False
        DTP_DateFinAffichage.ModeDateSeule = False
    End Sub
  
    Private Sub CtrlControl_Load(sender As Object, e As EventArgs) Handles Me.Load
        txtTitre.Select()
    End Sub

    Public Sub ShowMessage()
        If (m_CurrentMessage Is Nothing) Then Throw New NullReferenceException("Aucun Message assigné au control")

        txtIdMessage.Text = m_CurrentMessage.IdMessage
        txtTitre.Text = m_CurrentMessage.Titre
        txtDescriptif.Text = m_CurrentMessage.Descriptif
        ChkActiveAffichMess.Checked = m_CurrentMessage.StatutAffichage
        DTP_DateEvt.SetDateTime(m_CurrentMessage.DateEvt)

        ' Only calendar days are compared. An event at 10:00 with a display start at 08:00 on the
        ' same day counts as having no period, and both display pickers are then reset to the
        ' event's date and time.
        If (m_CurrentMessage.DebutAffichage.Date <> m_CurrentMessage.DateEvt.Date) Or (m_CurrentMessage.FinAffichage.Date <> m_CurrentMessage.DateEvt.Date) Then
            ChkPeriodeAffichage.Checked = True
            GroupBoxDateAffichage.Enabled = True

            DTP_DateDebutAffichage.SetDateTime(m_CurrentMessage.DebutAffichage)
            DTP_DateFinAffichage.SetDateTime(m_CurrentMessage.FinAffichage)
        Else
            ChkPeriodeAffichage.Checked = False
            GroupBoxDateAffichage.Enabled = False

            DTP_DateDebutAffichage.SetDateTime(m_CurrentMessage.DateEvt)
            DTP_DateFinAffichage.SetDateTime(m_CurrentMessage.DateEvt)
        End If
       
    End Sub

    Public Sub updateMessage()
        If m_CurrentMessage Is Nothing Then
            m_CurrentMessage = New Message
            m_CurrentMessage.IdMessage = 0
        End If
        ' An empty id field gives 0, the same id a newly created message receives.
        If (Not txtIdMessage.Text = "") Then
            m_CurrentMessage.IdMessage = txtIdMessage.Text
        Else
            m_CurrentMessage.IdMessage = 0
        End If
        m_CurrentMessage.Titre = txtTitre.Text
        m_CurrentMessage.Descriptif = txtDescriptif.Text
        m_CurrentMessage.StatutAffichage = ChkActiveAffichMess.Checked
        m_CurrentMessage.DateEvt = DTP_DateEvt.GetDateTime
        If ChkPeriodeAffichage.Checked Then
            m_CurrentMessage.DebutAffichage = DTP_DateDebutAffichage.GetDateTime
            m_CurrentMessage.FinAffichage = DTP_DateFinAffichage.GetDateTime
        Else
            ' Without a period, both display bounds take the event date and time from the picker.
            m_CurrentMessage.DebutAffichage = DTP_DateEvt.GetDateTime
            m_CurrentMessage.FinAffichage = DTP_DateEvt.GetDateTime
        End If
        'pour force le ctrl saisie dans taglist car une date necessaire(d'affichage)
        m_CurrentMessage.TypeMessage = MessageTypeEnum.SaisieUtilisateur
    End Sub

End Class
