' Shows a waiting panel that polls the payment service for the payment held in
' PaiementEnValidation, and switches to a confirmation display once the service reports it
' validated. Load shows the wait state and starts Timer1. Each tick, or a click on
' btnForceTestManuel, runs ControleArriveePaiement, which looks the payment up by token and user,
' copies the service's fields into the held payment and sets m_PaiementEstValider.
' PaiementEnValidation must be set before checks begin, or nothing is queried.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

Public Class CtrlCheckAndWaitPaiement
    Implements IContainable

    Private m_VerrouTestManuelEnCours As Boolean = False

    ''' <summary>
    ''' Wait state: light blue message, timer icon and wait cursor, with the progress bar, auto-test
    ''' label and manual-check button shown.
    ''' </summary>
    Public Sub AfficheMessageWait()
        lblMess.Text = GetMessageWait()

        PictStatutConectBdd.Image = My.Resources.timer_32
        PictStatutConectBdd.Top = PictStatutConectBdd.Bottom - PictStatutConectBdd.Height
        ' Places the icon 15 pixels past the label's right edge; for example, a label with Left 10
        ' and Width 300 puts the icon at Left 325.
        PictStatutConectBdd.Left = lblMess.Left + lblMess.Width + 15

        lblMess.BackColor = Color.LightBlue
        lblMess.ForeColor = Color.DarkBlue

        Cursor.Current = Cursors.WaitCursor
        ProgressBar1.Visible = True
        lblInfoTestAuto.Visible = True
        btnForceTestManuel.Visible = True
    End Sub

    ''' <summary>
    ''' Final state: hides the manual-check button, so no further check can be started from the
    ''' control once payment is validated.
    ''' </summary>
    Public Sub AfficheMessageOK()
        lblMess.Text = GetMessageOk()

        PictStatutConectBdd.Image = My.Resources.icon_ok_32
        PictStatutConectBdd.Top = PictStatutConectBdd.Bottom - PictStatutConectBdd.Height
        PictStatutConectBdd.Left = lblMess.Left + lblMess.Width + 15

        lblMess.BackColor = Color.LightGreen
        lblMess.ForeColor = Color.DarkGreen

        Cursor.Current = Cursors.Default
        ProgressBar1.Visible = False
        lblInfoTestAuto.Visible = False
        btnForceTestManuel.Visible = False
    End Sub

    ''' <summary>
    ''' Failure state: the info label and manual button are shown again, but the progress bar's
    ''' visibility is left as it was.
    ''' </summary>
    Public Sub AfficheMessageNok()
        lblMess.Text = GetMessageNOk()

        PictStatutConectBdd.Image = My.Resources.icon_Nok_32
        PictStatutConectBdd.Top = PictStatutConectBdd.Bottom - PictStatutConectBdd.Height
        PictStatutConectBdd.Left = lblMess.Left + lblMess.Width + 15

        lblMess.BackColor = Color.LightSalmon
        lblMess.ForeColor = Color.DarkRed

        Cursor.Current = Cursors.WaitCursor
        lblInfoTestAuto.Visible = True

        lblInfoTestAuto.Visible = True
        btnForceTestManuel.Visible = True
    End Sub

    ''' <summary>
    ''' Acts only on success; a false flag leaves the timer running, so the next tick checks again.
    ''' </summary>
    Private Sub AfficheAndTraiteResultatControlePaiement()
        If Me.m_PaiementEstValider Then
            Timer1.Stop()
            AfficheMessageOK()
        End If
    End Sub

    Private svcPaiement As IServicePaiementBase

    Public Sub New()
        InitializeComponent()

        svcPaiement = ServiceFactory.CreateServicePaiementBase
    End Sub

    Private Sub CtrlCheckAndWaitPaiement_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' 30000 ms, so the check runs every 30 seconds, and the first one comes 30 seconds after
        ' load rather than at once.
        Timer1.Interval = 30000
        Timer1.Enabled = True
        AfficheMessageWait()
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' The leading and trailing space lines put a blank line above and below the text; the OK and
    ''' failure messages use the same layout.
    ''' </summary>
    Private Function GetMessageWait() As String
        Dim msg As New System.Text.StringBuilder

        msg.Append(" ")
        msg.AppendLine()

        msg.Append("Attente confirmation paiement, merci de patienter... ")
        msg.AppendLine()
        msg.Append(" ")

        Return msg.ToString
    End Function

    Private Function GetMessageOk() As String
        Dim msg As New System.Text.StringBuilder

        msg.Append(" ")
        msg.AppendLine()

        msg.Append("Félicitation, votre paiement a été validé, vous pouvez quitter cet écran !")
        msg.AppendLine()
        msg.Append(" ")

        Return msg.ToString
    End Function

    Private Function GetMessageNOk() As String
        Dim msg As New System.Text.StringBuilder

        msg.Append(" ")
        msg.AppendLine()

        msg.Append("Paiement non validé, reprise du test de réception de paiement !")
        msg.AppendLine()
        msg.Append(" ")

        Return msg.ToString
    End Function

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ControleArriveePaiement()
    End Sub

    ''' <summary>
    ''' When no payment is held or its token is empty, nothing happens, not even a display update.
    ''' </summary>
    Private Sub ControleArriveePaiement()
        'Controle si le paiement est finalisé
        If m_PaiementEnValidation IsNot Nothing AndAlso m_PaiementEnValidation.PaiementToken <> "" Then
            Dim filtre As New PaiementBaseFiltre
            filtre.PaiementToken = m_PaiementEnValidation.PaiementToken
            filtre.IdUserLogiciel = m_PaiementEnValidation.IdUserRegister
            Dim listPaiement As PaiementBaseList = svcPaiement.GetPaiementBaseListByFiltre(filtre, False, True)
            ' Only an answer with exactly one payment is examined; none or several leave
            ' m_PaiementEstValider unchanged.
            If listPaiement IsNot Nothing AndAlso listPaiement.Count = 1 Then
                Dim pEnControle As PaiementBase = listPaiement.Item(0)
                ' Token and user are checked again on the returned row, and the status must be
                ' Valider; any other status clears the flag.
                If pEnControle.PaiementToken = m_PaiementEnValidation.PaiementToken AndAlso
                pEnControle.IdUserRegister = m_PaiementEnValidation.IdUserRegister AndAlso
                pEnControle.PaiementStatut = PaiementStatutEnum.Valider Then
                    'le paiement est validé on recupere les valeurs dans le paiement en mode test, mais on ne traite pas le paiement, ca sera fait lors du close de la fenetre
                    PaiementEnValidation.PaiementStatut = PaiementStatutEnum.Valider
                    ' These writes go to the object in m_PaiementEnValidation, so a host holding
                    ' the same reference sees the received date, amount, key and item data.
                    PaiementEnValidation.DateReceptionPaiement = pEnControle.DateReceptionPaiement
                    PaiementEnValidation.IdPayeurPaypal = pEnControle.IdPayeurPaypal
                    PaiementEnValidation.Libelle = pEnControle.Libelle
                    PaiementEnValidation.MethodePaiement = pEnControle.MethodePaiement
                    PaiementEnValidation.MontantTotal = pEnControle.MontantTotal
                    PaiementEnValidation.PaiementKey = pEnControle.PaiementKey
                    PaiementEnValidation.ItemName = pEnControle.ItemName
                    PaiementEnValidation.ItemQty = pEnControle.ItemQty
                    m_PaiementEstValider = True
                Else
                    m_PaiementEstValider = False
                End If
            End If
            ' Runs after every query, even with no single match, but only changes the display when
            ' the flag is true.
            AfficheAndTraiteResultatControlePaiement()
        End If
    End Sub

    Public Property PaiementEnValidation As PaiementBase
        Get
            Return m_PaiementEnValidation
        End Get
        Set(value As PaiementBase)
            m_PaiementEnValidation = value
        End Set
    End Property

    ''' <summary>
    ''' Public so a host can read the outcome; a later single matching row with a non-validated
    ''' status sets it back to False.
    ''' </summary>
    Public m_PaiementEstValider As Boolean = False
    Private m_PaiementEnValidation As PaiementBase
    Private myEvents As New ContainableEvents

#Region "IContainable"

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    ''' <summary>
    ''' The result follows checkValues, which returns True in every case.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        If checkValues() Then
            Return True
        End If
        Return False
    End Function

    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            Dim prop As New ContainableProperties
            prop.Title = "Attente Validation Paiement..."
            prop.BackColor = Color.Transparent
            prop.NoAcceptBouton = True
            prop.AffichageBoutonFermer = True
            prop.CancelButtonText = "Terminer"
            prop.IsSizable = True
            Return prop
        End Get
    End Property

#End Region

    Public Function checkValues() As Boolean
        Dim bRet As Boolean = True
        Return bRet
    End Function

    Private Sub btnForceControleManuel_Click(sender As Object, e As EventArgs) Handles btnForceTestManuel.Click
        'verrou pour ne pas avoir 2 contrôles manuel lancé en même temp
        m_VerrouTestManuelEnCours = True

        ' Runs the same check as the timer; on success, the OK display has already been set by
        ' ControleArriveePaiement.
        ControleArriveePaiement()
        If Not m_PaiementEstValider Then
            Dim msg As New System.Text.StringBuilder
            msg.Append("Votre paiement est encore en attente de validation.")
            msg.AppendLine()
            msg.AppendLine()
            msg.AppendLine("Si vous venez de l'effectuer, merci de patienter, la confirmation devrait arriver...")
            msg.AppendLine("Fermé ce message pour reprendre la vérification automatique")

            ' Modal, so the lock is not released until the user closes the box.
            MessageBox.Show(msg.ToString)
        End If
        m_VerrouTestManuelEnCours = False
    End Sub

End Class
