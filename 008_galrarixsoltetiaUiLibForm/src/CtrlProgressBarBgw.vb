' Runs a caller-supplied job on the Bgw1 BackgroundWorker and shows its progress. StartTraitement
' forbids closing through CustomEvents, sets the label and starts the worker; Bgw1_DoWork relays
' the work to BgwDoWork subscribers on a pool thread, and they report through ActualiseProgress,
' which Bgw1_ProgressChanged turns into the bar value. On completion closing is allowed again,
' then either BgwWorkerCompleted is raised or the control shows the outcome itself, as chosen by
' the two Dispatch flags.
Imports System.ComponentModel

Public Class CtrlProgressBarBgw
    Implements IContainable

    ''' <summary>
    ''' Evenement de fin de chargement
    ''' </summary>
    Public Event BgwWorkerCompleted As System.ComponentModel.RunWorkerCompletedEventHandler
    ''' <summary>
    ''' Action sur le travail en arrière plan
    ''' </summary>
    Public Event BgwDoWork As System.ComponentModel.DoWorkEventHandler

    Public Property DispatchEventDoWork As Boolean = True
    Public Property DispatchEventWorkerCompleted As Boolean = True

    Public Property TitreForm As String

    Public Property MinVal As Integer = 0
    Public Property CurrentVal As Integer = 0
    Public Property Maxval As Integer = 100

    Public Property LibelleProgresseBar As String

    Public Sub New()
        InitializeComponent()
        lblDescriptionAction.Text = "Initialisation ..."
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread, so BgwDoWork handlers must not touch controls directly; they
    ''' receive the same DoWorkEventArgs, so any e.Result or e.Cancel they set reaches
    ''' RunWorkerCompleted.
    ''' </summary>
    Private Sub Bgw1_DoWork(sender As Object, e As DoWorkEventArgs) Handles Bgw1.DoWork

        If Me.DispatchEventDoWork Then

            RaiseEvent BgwDoWork(Me, e)

        End If

    End Sub

    ''' <summary>
    ''' Closing is re-enabled first, for success, error and cancellation alike, before any
    ''' subscriber or label update runs.
    ''' </summary>
    Private Sub Bgw1_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles Bgw1.RunWorkerCompleted

        'Enivoi d'une choix "OK" pour quitter
        Me.CustomEvents.PerformAutoriseFermeture(True)

        If Me.DispatchEventWorkerCompleted Then

            RaiseEvent BgwWorkerCompleted(Me, e)

        Else

            ' Error is checked before Cancelled; the bar drops to 0 for both and goes to 100 only
            ' on success.
            If e.Error IsNot Nothing Then
                Me.lblDescriptionAction.Text = "Une erreur est survenue ! Détail : " & e.Error.Message
                Me.ProgressBar1.Value = 0
            ElseIf e.Cancelled Then
                Me.lblDescriptionAction.Text = "Traitement annulé par un évenement exterieur "
                Me.ProgressBar1.Value = 0
            Else
                Me.lblDescriptionAction.Text = "Traitement terminé !"
                Me.ProgressBar1.Value = 100
            End If

        End If

    End Sub

    ''' <summary>
    ''' RunWorkerAsync throws InvalidOperationException if the worker is still busy, after closing
    ''' has already been forbidden here; _max reaches the work handler boxed as e.Argument.
    ''' </summary>
    Public Sub StartTraitement(_max As Integer)

        Me.CustomEvents.PerformAutoriseFermeture(False)

        If LibelleProgresseBar <> "" Then
            Me.lblDescriptionAction.Text = LibelleProgresseBar
        Else
            Me.lblDescriptionAction.Text = "Traitement en cours, veuillez patienter ..."
        End If
        Bgw1.RunWorkerAsync(_max)

    End Sub

    Public Sub StartTraitement(_paramObj As Object)

        Me.CustomEvents.PerformAutoriseFermeture(False)

        If LibelleProgresseBar <> "" Then
            Me.lblDescriptionAction.Text = LibelleProgresseBar
        Else
            Me.lblDescriptionAction.Text = "Traitement en cours, veuillez patienter ..."
        End If

        Bgw1.RunWorkerAsync(_paramObj)

    End Sub

    Public Sub StartTraitement()

        Me.CustomEvents.PerformAutoriseFermeture(False)

        If LibelleProgresseBar <> "" Then
            Me.lblDescriptionAction.Text = LibelleProgresseBar
        Else
            Me.lblDescriptionAction.Text = "Traitement en cours, veuillez patienter ..."
        End If

        Bgw1.RunWorkerAsync()

    End Sub

    Public Sub StopTraitement()

        ' CancelAsync only raises CancellationPending; the work handler must poll it and set
        ' e.Cancel, so the label and bar change here before the job actually stops.
        Bgw1.CancelAsync()
        Me.lblDescriptionAction.Text = "Traitement annulé par un évenement exterieur"
        Me.ProgressBar1.Value = 0

    End Sub

    Public Sub ActualiseProgress(actual As Integer, total As Integer)

        Dim _percent As Integer = 0
        If total <> 0 Then
            ' Integer division truncates: actual 37 of total 150 gives 3700 \ 150 = 24. A total of
            ' 0 reports 0, and actual above total gives more than 100 with no clamping.
            _percent = (100 * actual) \ total
        End If
        Bgw1.ReportProgress(_percent)

    End Sub

    Private Sub Bgw1_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles Bgw1.ProgressChanged
        Me.ProgressBar1.Value = e.ProgressPercentage
    End Sub

#Region "IContainable"

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    Private myEvents As New ContainableEvents

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Return True
    End Function

    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            Dim _props As New ContainableProperties
            _props.Title = Me._TitreForm
            _props.BackColor = Color.Transparent
            _props.AffichageBoutonFermer = True
            _props.NoAcceptBouton = True 'Suppression des boutons pour empecher l'utilisateur de modifier la page sous forme modal pendant le déroulement de la barre
            _props.CancelButtonText = "Continuer" 'Texte a cahcher pour dire a l'utilisateur que le processus est terminé
            Return _props
        End Get
    End Property

#End Region

End Class
