Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.CoreStd

''' <summary>
''' Completion window of the installation: the designer half lays out the message, icon and two
''' buttons, while this half holds the installer service and the database versions.
''' </summary>
Public Class FrmInstaller

    ''' <summary>
    ''' Set once in the constructor, after InitializeComponent.
    ''' </summary>
    Private svcInstaller As IServiceInstaller
    Private CtrlProgressBarBgw1 As CtrlProgressBarBgw

    ''' <summary>
    ''' Paramètres utilisés lors de la précédente installation.
    ''' </summary>
    Private ParamInstallationPrecedente As InstallerParam
    Private m_FirstInstallationBddOk As Boolean = False
    Private m_UpdateInstallationBddOk As Boolean = False
    ''' <summary>
    ''' Version de la bdd LocaPlanning avant de la mise ajour.
    ''' <strong>0 si c'est la première installation</strong> La version est stockée sous forme d'Integer : (V1.1.3.4 ==> 1010304)
    ''' </summary>
    Private m_AncienneVersionSQL As Integer
    ''' <summary>
    ''' Version de la bdd LocaPlanning a installer. 
    ''' <strong>La version est stockée sous forme d'Integer :  (V1.1.3.4 ==> 1010304)</strong>
    ''' </summary>
    Private m_NouvelleVersionSQL As Integer
    ''' <summary>Nom de la base de données utilisée pour Locaplanning</summary>
    Public Const ConstBddName As String = "lorritro2"


    ''' <summary>
    ''' Crée une nouvelle instance de la fenetre d'installation
    ''' </summary>
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        svcInstaller = ServiceFactory.CreateServiceInstaller()

    End Sub

    ''' <summary>
    ''' When shown with Show, Close also disposes the form; with ShowDialog it only hides it and the
    ''' caller must dispose it.
    ''' </summary>
    Private Sub btnFermer_Click(sender As Object, e As EventArgs) Handles btnFermer.Click
        Me.Close()
    End Sub

    Private Sub btnStartLoca_Click(sender As Object, e As EventArgs) Handles btnStartLoca.Click


    End Sub
End Class
