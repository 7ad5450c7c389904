Imports System.Drawing

''' <summary>
''' Terms of use shown at the first start and after each new version. OK is accepted only when the
''' box is checked. It is hosted by WpfContainer (UiLib) at the very first start and by
''' FrmContainerWpf (UiLibForm) afterwards, so it answers both containers.
''' </summary>
Public Class CtrlWpfConditionUtilisation
    Implements galrarix.soltetia.UiLib.IContainable
    Implements galrarix.soltetia.UiLibForm.IContainable

    ''' <summary>
    ''' There is one events object for each container library. Each CustomEvents property returns
    ''' its own object, so the two hosts never share handlers.
    ''' </summary>
    Private m_EventsUiLib As New galrarix.soltetia.UiLib.ContainableEvents
    Private m_EventsUiLibForm As New galrarix.soltetia.UiLibForm.ContainableEvents

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Shows the terms for the running version, not yet accepted.
    ''' </summary>
    Public Sub ShowCondition()
        lblVersion.Text = "Version " & My.Application.Info.Version.ToString()
        txtCondition.Text = "L'utilisation du logiciel LocaPlanning est soumise à l'acceptation des présentes conditions générales d'utilisation. " &
            "Le logiciel est fourni avec sa licence ; la période d'essai et la licence sont contrôlées à chaque lancement. " &
            "Les données saisies restent dans la base de données choisie lors de l'installation."
        ' The box is reset on each call, so every showing needs a fresh tick before OK passes.
        chkAccepte.IsChecked = False
    End Sub

    ''' <summary>
    ''' This property answers the UiLib container. Its title and button texts match the UiLibForm
    ''' property below, so change the texts of both together.
    ''' </summary>
    Public ReadOnly Property PropertiesUiLib As galrarix.soltetia.UiLib.ContainableProperties Implements galrarix.soltetia.UiLib.IContainable.Properties
        Get
            Dim p As New galrarix.soltetia.UiLib.ContainableProperties
            p.Title = "Conditions générales d'utilisation"
            p.AcceptButtonText = "Accepter"
            p.CancelButtonText = "Refuser"
            Return p
        End Get
    End Property

    Public ReadOnly Property Properties As galrarix.soltetia.UiLibForm.ContainableProperties Implements galrarix.soltetia.UiLibForm.IContainable.Properties
        Get
            Dim p As New galrarix.soltetia.UiLibForm.ContainableProperties
            p.Title = "Conditions générales d'utilisation"
            ' Only the UiLibForm container receives a background colour. The UiLib properties set
            ' none.
            p.BackColor = SystemColors.Control
            p.AcceptButtonText = "Accepter"
            p.CancelButtonText = "Refuser"
            Return p
        End Get
    End Property

    Public ReadOnly Property CustomEventsUiLib As galrarix.soltetia.UiLib.ContainableEvents Implements galrarix.soltetia.UiLib.IContainable.CustomEvents
        Get
            Return m_EventsUiLib
        End Get
    End Property

    Public ReadOnly Property CustomEvents As galrarix.soltetia.UiLibForm.ContainableEvents Implements galrarix.soltetia.UiLibForm.IContainable.CustomEvents
        Get
            Return m_EventsUiLibForm
        End Get
    End Property

    ''' <summary>
    ''' One method answers OK for both containers, so the acceptance rule is the same whichever
    ''' container hosts the control.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements galrarix.soltetia.UiLib.IContainable.PerformOK, galrarix.soltetia.UiLibForm.IContainable.PerformOK
        ' IsChecked is a nullable Boolean. Compared with True, an unchecked box gives False and an
        ' undetermined box gives Nothing, and both fail the test.
        If chkAccepte.IsChecked = True Then Return True
        MessageBox.Show("Cochez la case pour accepter les conditions générales d'utilisation.")
        ' False reports to the host that OK did not succeed, and the message above tells the user
        ' why.
        Return False
    End Function

    Public Function PerformClosing() As Boolean Implements galrarix.soltetia.UiLib.IContainable.PerformClosing, galrarix.soltetia.UiLibForm.IContainable.PerformClosing
        ' Closing is never blocked, so refusing the terms closes the control in either container.
        Return True
    End Function

End Class
