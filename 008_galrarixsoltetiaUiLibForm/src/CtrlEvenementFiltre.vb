' A user control that builds an EvenementFiltre from an event-id box, two date pickers, two "date
' only" checkboxes, a client combo and an event-type combo. Each input's handler creates Filtre if
' it is Nothing and copies the input's value into it. It then raises FiltreEvenementChanged unless
' AutoriseDispatchEvent is False. The pickers and combos stay unconfigured and empty until
' performload is called after construction. CheckValue reports bad input through ErrorProvider1,
' which the handlers clear as the user edits.
Imports galrarix.soltetia.CoreStd

Public Class CtrlEvenementFiltre
    Public Event FiltreEvenementChanged()

    ''' <summary>
    ''' When False, the handlers still update Filtre but raise no FiltreEvenementChanged.
    ''' </summary>
    Private m_AutoriseDispatchEvent As Boolean = True
    Public Property AutoriseDispatchEvent As Boolean
        Get
            Return m_AutoriseDispatchEvent
        End Get
        Set(value As Boolean)
            m_AutoriseDispatchEvent = value
        End Set
    End Property

    ''' <summary>
    ''' Starts as Nothing and is created by whichever handler fires first. Handlers change the
    ''' assigned object in place, so a caller holding the same reference sees each edit.
    ''' </summary>
    Private m_Filtre As galrarix.soltetia.CoreStd.EvenementFiltre
    Public Property Filtre As galrarix.soltetia.CoreStd.EvenementFiltre
        Get
            Return m_Filtre
        End Get
        Set(value As galrarix.soltetia.CoreStd.EvenementFiltre)
            m_Filtre = value
        End Set
    End Property

    ''' <summary>
    ''' Computed once when the control is built, for example the 1st of the current month, and only
    ''' read by performload.
    ''' </summary>
    Private m_DateDebut As Date = New Date(Date.Now.Year, Date.Now.Month, 1)
    Public Property DateDebut As Date
        Get
            Return m_DateDebut
        End Get
        Set(value As Date)
            m_DateDebut = value
        End Set
    End Property

    ''' <summary>
    ''' Last day of the construction month, pushed into the end picker by performload.
    ''' </summary>
    Private m_DateFin As Date = New PersoDateTools().GetLastDayOfThisMonth(Date.Now.Year, Date.Now.Month)
    Public Property DateFin As Date
        Get
            Return m_DateFin
        End Get
        Set(value As Date)
            m_DateFin = value
        End Set
    End Property


    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
    End Sub

    ''' <summary>
    ''' Must run before the control is used: it sizes and formats the pickers, loads the starting
    ''' dates and fills both combos.
    ''' </summary>
    Public Sub performload()
        Me.DTP_DebutEvt.DTP_DateWidth = 70
        Me.DTP_FinEvt.DTP_DateWidth = 70

        Me.DTP_DebutEvt.ModeDateSeule = True
        Me.DTP_FinEvt.ModeDateSeule = True

        Me.DTP_DebutEvt.SetDateTime(m_DateDebut)
        Me.DTP_FinEvt.SetDateTime(m_DateFin)

        Me.DTP_DebutEvt.InitialiseFormat()
        Me.DTP_FinEvt.InitialiseFormat()

        Me.CboClient1.ShowElementAucun = True
        Me.CboClient1.ShowTousLesElements = True
        Me.CboClient1.ShowClients()

        Me.CboEvtType1.ShowElementAucun = False
        Me.CboEvtType1.ShowEvenementTypes()
    End Sub

    ''' <summary>
    ''' Resets only the controls; Filtre changes only through whichever handlers these changes
    ''' trigger. The dates come from the current month, not from DateDebut and DateFin.
    ''' </summary>
    Public Sub ResetFiltre()
        Me.txtIdEvt.Clear()
        ChkUniquementDateDebut.Checked = False
        ChkUniquementDateFin.Checked = False
        Me.DTP_DebutEvt.SetDateTime(New Date(Date.Now.Year, Date.Now.Month, 1))
        Me.DTP_FinEvt.SetDateTime(Me.GetDernierJourMois(Date.Now.Year, Date.Now.Month))
        Me.CboClient1.UnSelect()
        Me.CboEvtType1.Unselect()
    End Sub


    Private Function GetDernierJourMois(_annee As Integer, _mois As Integer) As Date
        Dim tool As New PersoDateTools
        Return tool.GetLastDayOfThisMonth(_annee, _mois)
    End Function

    Private Sub DTP_DebutEvt_DTP_DateChanged(sender As Object, e As EventArgs) Handles DTP_DebutEvt.DTP_DateChanged
        If Filtre Is Nothing Then Filtre = New EvenementFiltre

        ' A Date compared with Nothing is compared with the default Date, so a picker returning
        ' that value leaves the previous Filtre.DateDebut in place.
        If Not DTP_DebutEvt Is Nothing AndAlso DTP_DebutEvt.GetDateTime <> Nothing Then
            Filtre.DateDebut = DTP_DebutEvt.GetDateTime
        End If

        ' The date-order error from CheckDates sits on the end picker, so changing either date
        ' clears it there.
        Me.ErrorProvider1.SetError(DTP_FinEvt, String.Empty)

        If m_AutoriseDispatchEvent Then
            RaiseEvent FiltreEvenementChanged()
        End If
    End Sub

    Private Sub DTP_FinEvt_DTP_DateChanged(sender As Object, e As EventArgs) Handles DTP_FinEvt.DTP_DateChanged
        If Filtre Is Nothing Then Filtre = New EvenementFiltre

        If Not DTP_FinEvt Is Nothing AndAlso DTP_FinEvt.GetDateTime <> Nothing Then
            Filtre.DateFin = DTP_FinEvt.GetDateTime
        End If

        Me.ErrorProvider1.SetError(DTP_FinEvt, String.Empty)

        If m_AutoriseDispatchEvent Then
            RaiseEvent FiltreEvenementChanged()
        End If
    End Sub

    Private Sub CboClient1_ClientSelected(sender As Object, e As EventArgs) Handles CboClient1.ClientSelected
        If Filtre Is Nothing Then Filtre = New EvenementFiltre

        ' No selection or an id of 0 or less clears IdClient instead of keeping the previous
        ' client.
        If Not CboClient1.SelectedClient Is Nothing AndAlso CboClient1.SelectedClient.idClient > 0 Then
            Filtre.IdClient = CboClient1.SelectedClient.idClient
        Else
            Filtre.IdClient = Nothing
        End If

        If m_AutoriseDispatchEvent Then
            RaiseEvent FiltreEvenementChanged()
        End If
    End Sub

    Private Sub txtIdEvt_TextChanged(sender As Object, e As EventArgs) Handles txtIdEvt.TextChanged

        If Filtre Is Nothing Then Filtre = New EvenementFiltre


        Dim intValue As Integer

        ' Text that does not parse, such as "12a", clears IdEvenement rather than keeping the old
        ' value; CheckIdEvenement is what flags it to the user.
        If txtIdEvt.Text <> "" AndAlso Int32.TryParse(txtIdEvt.Text, intValue) Then
            Filtre.IdEvenement = Integer.Parse(txtIdEvt.Text)
        Else
            Filtre.IdEvenement = Nothing

        End If

        ' Cleared on every keystroke; only CheckIdEvenement sets it again.
        Me.ErrorProvider1.SetError(txtIdEvt, String.Empty)

        If m_AutoriseDispatchEvent Then
            RaiseEvent FiltreEvenementChanged()
        End If

    End Sub

    Private Sub ChkUniquementDateDebut_CheckedChanged(sender As Object, e As EventArgs) Handles ChkUniquementDateDebut.CheckedChanged
        If Filtre Is Nothing Then Filtre = New EvenementFiltre

        ' Mirrors the checkbox state into the filter on every toggle.
        If ChkUniquementDateDebut.Checked Then
            Filtre.RechercheParDateDebut = True
        Else
            Filtre.RechercheParDateDebut = False
        End If

        If m_AutoriseDispatchEvent Then
            RaiseEvent FiltreEvenementChanged()
        End If
    End Sub

    Private Sub ChkUniquementDateFin_CheckedChanged(sender As Object, e As EventArgs) Handles ChkUniquementDateFin.CheckedChanged
        If Filtre Is Nothing Then Filtre = New EvenementFiltre

        If ChkUniquementDateFin.Checked Then
            Filtre.RechercheParDateFin = True
        Else
            Filtre.RechercheParDateFin = False
        End If

        If m_AutoriseDispatchEvent Then
            RaiseEvent FiltreEvenementChanged()
        End If

    End Sub

    Private Sub CboEvtType1_EvenementTypeSelected(sender As Object, e As EventArgs) Handles CboEvtType1.EvenementTypeSelected
        If Filtre Is Nothing Then Filtre = New EvenementFiltre

        If Not CboEvtType1.SelectedEvenementType Is Nothing AndAlso CboEvtType1.SelectedEvenementType.IdEvenementType > 0 Then
            Filtre.IdTypeEvenement = CboEvtType1.SelectedEvenementType.IdEvenementType

            ' Choosing the Alarme type moves the client combo to id 0, which the client handler
            ' treats as no client.
            If CboEvtType1.SelectedEvenementType.IdEvenementType = EvenementTypeEnum.Alarme Then
                Me.CboClient1.SelectClientById(0)
            End If
        Else
            Filtre.IdTypeEvenement = Nothing
        End If


        If m_AutoriseDispatchEvent Then
            RaiseEvent FiltreEvenementChanged()
        End If
    End Sub

    ''' <summary>
    ''' Uses And, not AndAlso, so both checks always run and both error markers can appear in one
    ''' pass.
    ''' </summary>
    Public Function CheckValue() As Boolean

        Dim ValueOK As Boolean = True

        ValueOK = ValueOK And Me.CheckIdEvenement
        ValueOK = ValueOK And Me.CheckDates

        Return ValueOK

    End Function

    Public Function CheckIdEvenement() As Boolean
        Dim intValue As Integer
        ' Empty text counts as valid and means no event-id criterion.
        If txtIdEvt.Text <> "" AndAlso Not Int32.TryParse(txtIdEvt.Text, intValue) Then
            Me.ErrorProvider1.SetError(txtIdEvt, "Le format est incorrect")
            Return False
        Else
            Return True
        End If
    End Function

    Public Function CheckDates() As Boolean
        ' Compares the picker values, not Filtre, and equal dates pass: start 10 and end 10 is
        ' accepted, while start 11 and end 10 fails with the error on the end picker.
        If DTP_DebutEvt.GetDateTime > DTP_FinEvt.GetDateTime Then
            Me.ErrorProvider1.SetError(DTP_FinEvt, "La date de fin doit être supérieure à la date de début")
            Return False
        End If
        Return True
    End Function

End Class
