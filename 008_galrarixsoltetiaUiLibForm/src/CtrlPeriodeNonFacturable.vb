''' <summary>
''' A WinForms control, hosted through IContainable, for editing one non-billable period: a site, an
''' item, an optional txtIdEvt number, start and end date-times and a remark. PerformLoad fills both
''' combos and sets default dates, and ShowPeriodeNonFacturable then copies an existing
''' CurrentPeriodeNonFacturable into the fields. PerformOK runs checkValues, which marks errors
''' through ErrorProvider1 and may ask the user to confirm a wide period. updatePeriodeNonFacturable
''' copies the fields back into CurrentPeriodeNonFacturable, creating it when it is Nothing.
''' </summary>
Public Class CtrlPeriodeNonFacturable
    Implements IContainable

    ''' <summary>
    ''' Created from ServiceStd.ServiceFactory in the constructor, right after the designer controls
    ''' exist.
    ''' </summary>
    Dim svcPeriodeNonFacturable As ServiceStd.IServicePeriodeNonFacturable
    ''' <summary>
    ''' Stays Nothing until a caller assigns it; ShowPeriodeNonFacturable needs it set with
    ''' IdPeriode above 0, while updatePeriodeNonFacturable creates one when it is missing.
    ''' </summary>
    Private m_CurrentPeriodeNonFacturable As CoreStd.PeriodeNonFacturable
    Public Property CurrentPeriodeNonFacturable() As CoreStd.PeriodeNonFacturable
        Get
            Return m_CurrentPeriodeNonFacturable
        End Get
        Set(ByVal Value As CoreStd.PeriodeNonFacturable)
            m_CurrentPeriodeNonFacturable = Value
        End Set
    End Property


    Private m_AppContext As CoreStd.ParametrageGeneral
    Public Property AppContext() As CoreStd.ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal Value As CoreStd.ParametrageGeneral)
            m_AppContext = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le concepteur.
        InitializeComponent()
        svcPeriodeNonFacturable = ServiceStd.ServiceFactory.CreateServicePeriodeNonFacturable
    End Sub

    'Demande au control de valider les informations saisies par l'utilisateur
    'Si tout est ok, renvoi True sinon renvoi False
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK

        ' checkValues can show a confirmation box, so False here means either invalid input or a
        ' warning the user cancelled.
        If Me.checkValues() Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        ' Closing is never blocked; nothing is checked or saved on close.
        Return True
    End Function


    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            ' A new ContainableProperties is built on every read, so changing the returned object
            ' does not affect later reads.
            Dim newGestChantierProperties As New ContainableProperties
            newGestChantierProperties.Title = "Periode non facturable"
            newGestChantierProperties.BackColor = Color.Transparent
            newGestChantierProperties.NoAcceptBouton = True
            Return newGestChantierProperties
        End Get
    End Property

    ''' <summary>
    ''' Created once per control, so every read of CustomEvents returns the same instance.
    ''' </summary>
    Private myEvents As New ContainableEvents
    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return Me.myEvents
        End Get
    End Property

    Public Function checkValues() As Boolean
        Dim retour = True

        ' Dates are checked first. The confirmation prompt only appears once both dates are set
        ' and in order and the rental number, if any, is a whole number, so the user is never asked
        ' to confirm an invalid period.
        retour = retour And CheckDate()
        ' An empty field is allowed, but any text must parse as an Integer: "12a" fails, and "-3"
        ' passes. On success the old error is cleared.
        If Me.txtIdEvt.Text <> "" AndAlso Not Integer.TryParse(Me.txtIdEvt.Text, Nothing) Then
            Me.ErrorProvider1.SetError(Me.txtIdEvt, "Le format saisi est incorrect")
            retour = False
        Else
            Me.ErrorProvider1.SetError(Me.txtIdEvt, String.Empty)
        End If

        If retour Then
            ' The warning runs only when every earlier check passed.
            retour = retour And AvertiSiPasDeRestriction()
        End If

        Return retour
    End Function

    Public Function CheckDate() As Boolean
        Dim retour = True

        ' VB's And does not short-circuit, so both date checks run and both pickers show their own
        ' error when both dates are missing.
        retour = retour And CheckDateDebut()
        retour = retour And CheckDateFin()

        If retour Then

            ' The comparison is strict: a start and end both at 10:00 fail, and the error goes on
            ' the end picker.
            If Me.CtrlDateTimePikerDebut.GetDateTime() < Me.CtrlDateTimePikerFin.GetDateTime() Then
                retour = True
                Me.ErrorProvider1.SetError(Me.CtrlDateTimePikerFin, String.Empty)
            Else
                Me.ErrorProvider1.SetError(Me.CtrlDateTimePikerFin, "La date de fin doit être supérieure à la date de début")
                retour = False
            End If
        End If


        Return retour
    End Function

    Public Function AvertiSiPasDeRestriction() As Boolean
        Dim Result As Boolean = True
        Dim messageAvertissement As String = ""

        ' The branch order matters, from the widest scope to the narrowest. With no txtIdEvt text,
        ' no site and no item, the whole planning is affected. With a site but no item and no
        ' txtIdEvt text, the whole site is. With txtIdEvt text but no item, that entry is. Any
        ' selected item means no prompt. SelectedChantier and SelectedItem are read without a
        ' Nothing check, so both combos need a selection.
        If Me.txtIdEvt.Text = "" AndAlso Me.CboChantier1.SelectedChantier.IdChantier <= 0 AndAlso Me.CboItems1.SelectedItem.IdItem <= 0 Then
            messageAvertissement = "Vous n'avez selection ni chantier, ni matériel, ni location. " + System.Environment.NewLine + System.Environment.NewLine _
                + "Tous les éléments du planning seront rendus non facturables durant la période renseignée." + System.Environment.NewLine + System.Environment.NewLine _
                + "Etes-vous certain de votre choix ?"
            ' Cancel makes the check fail; OK leaves Result True.
            If MessageBox.Show(messageAvertissement, "Avertissement...", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.Cancel Then
                Result = False
            End If
        ElseIf Me.txtIdEvt.Text = "" AndAlso Me.CboItems1.SelectedItem.IdItem <= 0 Then
            messageAvertissement = "Vous n'avez pas selectionné de matériel ni de location. " + System.Environment.NewLine + System.Environment.NewLine _
               + "Tous les éléments du chantier seront rendus non facturables durant la période renseignée." + System.Environment.NewLine + System.Environment.NewLine _
               + "Etes-vous certain de votre choix ?"
            If MessageBox.Show(messageAvertissement, "Avertissement...", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.Cancel Then
                Result = False
            End If
        ElseIf Me.txtIdEvt.Text <> "" AndAlso Me.CboItems1.SelectedItem.IdItem <= 0 Then
            messageAvertissement = "Vous n'avez pas sélectionné de matériel. " + System.Environment.NewLine + System.Environment.NewLine _
               + "Tous les éléments de la location seront rendus non facturables durant la période renseignée." + System.Environment.NewLine + System.Environment.NewLine _
               + "Etes-vous certain de votre choix ?"
            If MessageBox.Show(messageAvertissement, "Avertissement...", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.Cancel Then
                Result = False
            End If
        End If

        Return Result
    End Function

    Private Function CheckDateDebut() As Boolean
        ' GetDateTime returning DateTime.MinValue counts as no date. Success does not clear the
        ' error; the DateChanged handlers do that.
        If Me.CtrlDateTimePikerDebut.GetDateTime() <> DateTime.MinValue Then
            Return True
        Else
            Me.ErrorProvider1.SetError(Me.CtrlDateTimePikerDebut, "La date de début est obligatoire ")
            Return False
        End If
    End Function

    Private Function CheckDateFin() As Boolean
        If Me.CtrlDateTimePikerFin.GetDateTime() <> DateTime.MinValue Then
            Return True
        Else
            Me.ErrorProvider1.SetError(Me.CtrlDateTimePikerFin, "La date de fin est obligatoire")
            Return False
        End If
    End Function

    Private Sub CtrlDateTimePikerDebut_DateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtrlDateTimePikerDebut.DTP_DateChanged, CtrlDateTimePikerDebut.DTP_TimeChanged
        ' The end picker is also cleared because the start-before-end error from CheckDate is
        ' placed on it.
        Me.ErrorProvider1.SetError(Me.CtrlDateTimePikerDebut, String.Empty)
        Me.ErrorProvider1.SetError(Me.CtrlDateTimePikerFin, String.Empty)
    End Sub

    'La fenetre appelante doit sennoncer cette methode AVANT l'affichage du dialog
    'Déclanche chargement initial des données
    Public Sub PerformLoad()
        ' Each combo shows an all-elements entry, hides the none entry, then selects its first
        ' entry.
        Me.CboChantier1.ShowTousLesElements = True
        Me.CboChantier1.ShowElementAucun = False
        Me.CboChantier1.ShowChantier()
        Me.CboChantier1.SelectFirst()

        Me.CboItems1.ShowTousLesElements = True
        Me.CboItems1.ShowElementAucun = False
        Me.CboItems1.ShowItems()
        Me.CboItems1.SelectFirst()

        ' The default is today at 00:00 to tomorrow at 00:00, which passes CheckDate untouched.
        Me.CtrlDateTimePikerDebut.SetDateTime(DateTime.Now.Date)
        Me.CtrlDateTimePikerFin.SetDateTime(DateTime.Now.AddDays(1).Date)

    End Sub

    Private Sub CtrlDateTimePikerFin_DateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtrlDateTimePikerFin.DTP_DateChanged, CtrlDateTimePikerFin.DTP_TimeChanged
        Me.ErrorProvider1.SetError(Me.CtrlDateTimePikerFin, String.Empty)
    End Sub

    Public Sub ShowPeriodeNonFacturable()
        'Affiche les info de la periode non facturable
        If m_CurrentPeriodeNonFacturable Is Nothing OrElse m_CurrentPeriodeNonFacturable.IdPeriode <= 0 Then
            Throw New NullReferenceException("Aucun Periode Non Facturable assigné au control")
        End If

        Me.txtIdPeriode.Text = m_CurrentPeriodeNonFacturable.IdPeriode.ToString()
        ' Ids of 0 or below and MinValue dates leave the fields as PerformLoad set them, so
        ' PerformLoad must run first for those fields to hold values.
        If m_CurrentPeriodeNonFacturable.IdChantier > 0 Then
            Me.CboChantier1.SelectChantierById(m_CurrentPeriodeNonFacturable.IdChantier)
        End If
        If m_CurrentPeriodeNonFacturable.IdItem > 0 Then
            Me.CboItems1.SelectItemById(m_CurrentPeriodeNonFacturable.IdItem)
        End If

        If m_CurrentPeriodeNonFacturable.DateDebutArretFacturation <> DateTime.MinValue Then
            Me.CtrlDateTimePikerDebut.SetDateTime(m_CurrentPeriodeNonFacturable.DateDebutArretFacturation)
        End If

        If m_CurrentPeriodeNonFacturable.DateFinArretFacturation <> DateTime.MinValue Then
            Me.CtrlDateTimePikerFin.SetDateTime(m_CurrentPeriodeNonFacturable.DateFinArretFacturation)
        End If

        If (m_CurrentPeriodeNonFacturable.IdEvt > 0) Then
            Me.txtIdEvt.Text = m_CurrentPeriodeNonFacturable.IdEvt.ToString()
        End If
        Me.txtRemarque.Text = m_CurrentPeriodeNonFacturable.Remarque
    End Sub
    ''' <summary>
    ''' Call this after checkValues has returned True: the CInt conversions below throw an
    ''' InvalidCastException on text that is not numeric.
    ''' </summary>
    Public Sub updatePeriodeNonFacturable()

        If Me.CurrentPeriodeNonFacturable Is Nothing Then
            Me.CurrentPeriodeNonFacturable = New CoreStd.PeriodeNonFacturable()
            ' This 0 is replaced at once when txtIdPeriode has text, which only
            ' ShowPeriodeNonFacturable fills here.
            Me.CurrentPeriodeNonFacturable.IdPeriode = 0
        End If

        If Me.txtIdPeriode.Text <> "" Then
            Me.CurrentPeriodeNonFacturable.IdPeriode = CInt(Me.txtIdPeriode.Text)
        End If

        ' With no selection, the previous IdChantier is kept instead of being reset.
        If Not Me.CboChantier1.SelectedChantier Is Nothing Then
            m_CurrentPeriodeNonFacturable.IdChantier = Me.CboChantier1.SelectedChantier.IdChantier
        End If

        If Not Me.CboItems1.SelectedItem Is Nothing Then
            m_CurrentPeriodeNonFacturable.IdItem = Me.CboItems1.SelectedItem.IdItem
        End If

        If Me.txtIdEvt.Text <> "" Then
            Me.CurrentPeriodeNonFacturable.IdEvt = CInt(Me.txtIdEvt.Text)
        Else
            ' An empty field stores 0, the same value ShowPeriodeNonFacturable treats as no entry.
            Me.CurrentPeriodeNonFacturable.IdEvt = 0
        End If

        ' The dates are copied without checks, so DateTime.MinValue can reach the object if
        ' validation was skipped.
        m_CurrentPeriodeNonFacturable.DateDebutArretFacturation = Me.CtrlDateTimePikerDebut.GetDateTime()
        m_CurrentPeriodeNonFacturable.DateFinArretFacturation = Me.CtrlDateTimePikerFin.GetDateTime()

        Me.CurrentPeriodeNonFacturable.Remarque = Me.txtRemarque.Text

    End Sub

End Class
