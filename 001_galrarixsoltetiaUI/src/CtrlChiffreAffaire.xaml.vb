' A WPF user control that computes revenue for a chosen period and accounting account, binds the
' result as its DataContext and passes the monthly series to a chart. The button handler checks
' the two date pickers and then calls ShowChiffreAffaire. That method shows a non-modal progress
' form, asks the Facture2018Helper for the totals and monthly values, and closes the form before
' drawing the chart. The helper receives whatever AppContext is assigned through the property.
' IContainable lets a host form show the control with a single Fermer button.
Imports System.ComponentModel
Imports galrarix.soltetia.UiLib
Imports galrarix.soltetia.UiLibForm
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.CoreStd

Public Class CtrlChiffreAffaire
    Implements UiLibForm.IContainable
    Implements INotifyPropertyChanged


    ''' <summary>
    ''' Created with the field, so the AppContext setter can pass the context into it at any time.
    ''' </summary>
    Private m_HelperFact2018 As Facture2018Helper = New Facture2018Helper

    ''' <summary>
    ''' Stays Nothing until a calculation runs, so the DataContext the constructor binds is
    ''' initially empty.
    ''' </summary>
    Private m_CA As ChiffreAffaire

    Private m_AppContext As ParametrageGeneral

    Public Property CA() As ChiffreAffaire
        Get
            Return m_CA
        End Get
        Set(ByVal value As ChiffreAffaire)
            m_CA = value
        End Set
    End Property

    Public Property AppContext As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal value As ParametrageGeneral)
            m_AppContext = value
            ' Keeps the helper's context the same as the control's, including when the context is
            ' replaced later.
            m_HelperFact2018.AppContext = value
        End Set
    End Property


    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged


    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        Me.DataContext = m_CA

    End Sub

    Public Sub ShowChiffreAffaire(_PeriodeDebut As Date, _PeriodeFin As Date,
                                   _CompteComptable As CompteComptable)

        Dim lobjCtrlProgressBarSimple As New CtrlProgressBarSimple

        ' Stages are marked on a 0-to-10 scale (3, 4, 7, 8, 10). Value is set before Maximum,
        ' which is valid because Maximum is still the default 100 at that point.
        lobjCtrlProgressBarSimple.ProgressBar1.Value = 3
        lobjCtrlProgressBarSimple.ProgressBar1.Maximum = 10
        lobjCtrlProgressBarSimple.TitreProgressBar = "Chargement des données, merci de patienter..."
        lobjCtrlProgressBarSimple.Label1.Text = String.Empty
        lobjCtrlProgressBarSimple.Label1.Visible = False
        lobjCtrlProgressBarSimple.AfficheUniquementBoutonFermer = True

        Dim lobjForm1 As FrmContainer
        lobjForm1 = New FrmContainer(lobjCtrlProgressBarSimple)
        lobjForm1.StartPosition = FormStartPosition.CenterScreen
        lobjForm1.FormBorderStyle = FormBorderStyle.FixedDialog
        ' Show does not block, so loading continues on the UI thread while the progress form is
        ' visible.
        lobjForm1.Show()

        Try
        lobjCtrlProgressBarSimple.ProgressBar1.Value = 4

        ' The progress window is closed in the Finally block even if an exception is thrown from here on.
        m_CA = m_HelperFact2018.GetChiffreAffaire(_PeriodeDebut, _PeriodeFin, _CompteComptable)

        lobjCtrlProgressBarSimple.ProgressBar1.Value = 7

        lblCAannuel.Text = " CA Global " + _PeriodeDebut.Year.ToString

        ' Only the start date's year is passed, so a period running from November into the next
        ' February charts the months of the first year.
        m_CA.CA_Mensuel_ValueCol = m_HelperFact2018.GetChiffreAffaireMensuelForAnnee(1, _PeriodeDebut.Year)

        ' The DataContext is reassigned because PropertyChanged is never raised, so replacing m_CA
        ' alone would not refresh the bindings.
        Me.DataContext = m_CA


        lobjCtrlProgressBarSimple.ProgressBar1.Value = 8

        ' The labels are not set here. They come from the object the helper returned.
        Me.ChartCA.ValeurCols = m_CA.CA_Mensuel_ValueCol
        Me.ChartCA.LabelCols = m_CA.CA_Mensuel_LabelCol

        lobjCtrlProgressBarSimple.ProgressBar1.Value = 10

        Finally
            lobjForm1.Hide()
            lobjForm1.Close()
        End Try

        ' This runs after Finally, so if loading throws, the chart is not drawn and the exception
        ' propagates once the progress form is closed.
        ChartCA.ShowGraphique()

    End Sub


    ''' <summary>
    ''' Uses the same progress-form pattern as ShowChiffreAffaire but fetches only the totals, with
    ''' no monthly series and no chart.
    ''' </summary>
    Public Sub ShowChiffreAffaireSansGraphique(_PeriodeDebut As Date, _PeriodeFin As Date,
                                  _CompteComptable As CompteComptable)

        Dim lobjCtrlProgressBarSimple As New CtrlProgressBarSimple

        lobjCtrlProgressBarSimple.ProgressBar1.Value = 3
        lobjCtrlProgressBarSimple.ProgressBar1.Maximum = 10
        lobjCtrlProgressBarSimple.TitreProgressBar = "Chargement des données, merci de patienter..."
        lobjCtrlProgressBarSimple.Label1.Text = String.Empty
        lobjCtrlProgressBarSimple.Label1.Visible = False
        lobjCtrlProgressBarSimple.AfficheUniquementBoutonFermer = True

        Dim lobjForm1 As FrmContainer
        lobjForm1 = New FrmContainer(lobjCtrlProgressBarSimple)
        lobjForm1.StartPosition = FormStartPosition.CenterScreen
        lobjForm1.FormBorderStyle = FormBorderStyle.FixedDialog
        lobjForm1.Show()

        Try
        lobjCtrlProgressBarSimple.ProgressBar1.Value = 4

        m_CA = m_HelperFact2018.GetChiffreAffaire(_PeriodeDebut, _PeriodeFin, _CompteComptable)
        lobjCtrlProgressBarSimple.ProgressBar1.Value = 8

        Me.DataContext = m_CA

        lobjCtrlProgressBarSimple.ProgressBar1.Value = 10

        Finally
            lobjForm1.Hide()
            lobjForm1.Close()
        End Try
    End Sub

    ''' <summary>
    ''' myEvents is initialised by its field initialiser when the control is constructed, so this
    ''' property does not return Nothing.
    ''' </summary>
    Public ReadOnly Property CustomEvents As UiLibForm.ContainableEvents Implements UiLibForm.IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    ''' <summary>
    ''' Always allows the host to close, since there is nothing to validate or save.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements UiLibForm.IContainable.PerformClosing
        Return True
    End Function

    Public Function PerformOK() As Boolean Implements UiLibForm.IContainable.PerformOK
        Return True
    End Function

    Public ReadOnly Property [Properties] As UiLibForm.ContainableProperties Implements UiLibForm.IContainable.Properties
        Get

            ' A new object is built on each read and returned through the property's implicit
            ' return variable.
            Properties = New galrarix.soltetia.UiLibForm.ContainableProperties
            With Properties
                .Title = "Chiffre d'affaires"
                .NoAcceptBouton = True
                .AffichageBoutonFermer = True
                .CancelButtonText = "Fermer"

            End With
        End Get
    End Property

    Private myEvents As UiLibForm.ContainableEvents = New UiLibForm.ContainableEvents

    Sub PerformLoad()
        ' Defaults the period to the current month. The end date is the first day of the next
        ' month minus one day, so in February it is the 28th or 29th.
        Me.DTP_PeriodeDebut.SelectedDate = New Date(Date.Now.Year, Date.Now.Month, 1)
        Me.DTP_PeriodeFin.SelectedDate = New Date(Date.Now.Year, Date.Now.Month, 1).AddMonths(1).AddDays(-1)


        ' Fills the account list with a "tous" entry and no "aucun" entry, then selects the first
        ' item.
        Me.CboCompteComptable1.ShowTousLesElements = True
        Me.CboCompteComptable1.ShowElementAucun = False
        Me.CboCompteComptable1.ShowCompteComptables()
        Me.CboCompteComptable1.SelectFirst()

    End Sub


    Private Sub btnCalculCA_Click(sender As Object, e As Windows.RoutedEventArgs) Handles btnCalculCA.Click

        If DTP_PeriodeDebut.SelectedDate.HasValue = True Then
            If DTP_PeriodeFin.SelectedDate.HasValue = True Then
                ' The comparison is strict, so a start and end on the same date is rejected.
                If DTP_PeriodeFin.SelectedDate.Value > DTP_PeriodeDebut.SelectedDate.Value Then
                    Me.ShowChiffreAffaire(DTP_PeriodeDebut.SelectedDate.Value, DTP_PeriodeFin.SelectedDate.Value, CboCompteComptable1.SelectedCompteComptable)
                Else
                    MessageBox.Show("La date de fin doit être supérieur à la date de début")
                End If
            Else
                MessageBox.Show("La date de fin et la date de début sont obligatoires ")
            End If

        Else
            MessageBox.Show("La date de fin et la date de début sont obligatoires ")

        End If


    End Sub
End Class
