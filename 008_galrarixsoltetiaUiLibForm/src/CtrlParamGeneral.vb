' Provides a general-settings panel that a container hosts through IContainable. PerformLoad
' switches the four time pickers to time-only mode, fills the numeric combo boxes, then applies
' the pro restriction from AutorisePro, so that property must be set beforehand. Checking
' chkUseGestionUser enables the user-management button. Clicking that button loads the user list
' from the user service into a CtrlUtilisateurs shown in its own FrmContainer. Validation
' currently always succeeds, so PerformOK and PerformClosing never block the host.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Public Class CtrlParamGeneral
    Implements IContainable

#Region "Déclarations variables"
    Private myEvents As New ContainableEvents
    Private svcUtilisateur As IServiceUtilisateur
    Public Event BtnCreateUserClicked As EventHandler
    Public Event ChkGestionUserCheckedChange As EventHandler
    Dim m_AutorisePro As Boolean
    Private m_Utilisateurs As System.ComponentModel.BindingList(Of Utilisateur)
    Dim m_AppContext As ParametrageGeneral
#End Region

#Region "Implémentation Interface IContainable"
    ''' <summary>
    ''' Listeners are notified before the button state changes, but they already see the new Checked
    ''' value.
    ''' </summary>
    Private Sub chkUseGestionUser_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseGestionUser.CheckedChanged
        RaiseEvent ChkGestionUserCheckedChange(Me, EventArgs.Empty)
        If chkUseGestionUser.Checked = True Then
            btnGestionUsers.Enabled = True
        Else
            btnGestionUsers.Enabled = False
        End If
    End Sub
    Sub New()
        InitializeComponent()
        ' The user service is created once per control and reused for every click on
        ' btnGestionUsers.
        svcUtilisateur = ServiceFactory.CreateServiceUtilisateur
    End Sub
    ''' <summary>
    ''' Reports success exactly when CheckValues does, and CheckValues returns True unconditionally.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        If CheckValues() = True Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            ' A new ContainableProperties is built on each read, so changing the returned object
            ' does not affect later reads.
            Dim prop As New ContainableProperties
            prop.Title = "Paramétrage ..."
            prop.BackColor = Color.Transparent
            prop.AffichageBoutonFermer = False
            Return prop
        End Get
    End Property

    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            ' The same ContainableEvents instance is returned every time, so hosts subscribe to
            ' one shared object.
            Return myEvents
        End Get
    End Property

    Public Function CheckValues() As Boolean
        Return True
    End Function
#End Region

#Region "Properties"
    Public Property AutorisePro() As Boolean
        Get
            Return m_AutorisePro
        End Get
        Set(ByVal Value As Boolean)
            m_AutorisePro = Value
        End Set
    End Property

    Public Property Utilisateurs() As System.ComponentModel.BindingList(Of Utilisateur)
        Get
            Return m_Utilisateurs
        End Get
        Set(ByVal Value As System.ComponentModel.BindingList(Of Utilisateur))
            m_Utilisateurs = Value
        End Set
    End Property
#End Region

#Region "Méthodes Publiques"
    Public Overloads Sub PerformLoad()
        DTP_HeureDebutJournee.ModeHeureSeul = True
        DTP_HeureFinJournee.ModeHeureSeul = True
        DTP_HeureDebutLoc.ModeHeureSeul = True
        DTP_HeureFinLoc.ModeHeureSeul = True
        Dim List1 As New CboListIntegerFiltre()
        ' Row heights are offered from 25 to 100 in steps of 5.
        List1.IntDebutPas1 = 25
        List1.IntFinPas1 = 100
        List1.Pas1 = 5
        CboHauteurLigne.ShowListeNombres(List1)
        Dim List2 As New CboListIntegerFiltre()
        List2.IntDebutPas1 = 1
        List2.IntFinPas1 = 2
        List2.Pas1 = 1
        CboNbMoisAAfficher.ShowListeNombres(List2)
        ' The month count is limited to 1 or 2 and defaults to the first entry.
        CboNbMoisAAfficher.SelectFirst()
        Dim List3 As New CboListIntegerFiltre()
        List3.IntDebutPas1 = 1
        List3.IntFinPas1 = 6
        List3.Pas1 = 1
        CboNbPeriodeJour.ShowListeNombres(List3)
        CboNbPeriodeJour.SelectFirst()

        ' Runs last so the restriction applies to combos that are already filled; it reads
        ' m_AutorisePro at call time.
        AppliqueRestrictionPro()
    End Sub
    ''' <summary>
    ''' Can be called again after AutorisePro changes to refresh the enabled states without
    ''' reloading the lists.
    ''' </summary>
    Public Overloads Sub AppliqueRestrictionPro()
        CboNbMoisAAfficher.Enabled = m_AutorisePro
        CboHauteurLigne.Enabled = m_AutorisePro
        CtrParamlJeuCouleurs1.AppliqueRestrictionPro(m_AutorisePro)
        ChkProlongationAuto.Enabled = m_AutorisePro
        ' The two pro notice labels are shown only when pro features are disabled.
        lblvpro2.Visible = (m_AutorisePro = False)
        lblvpro3.Visible = (m_AutorisePro = False)
    End Sub
    Public Property AppContext() As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal Value As ParametrageGeneral)
            m_AppContext = Value
        End Set
    End Property
#End Region


#Region "Evènements"
    Private Sub btnGestionUsers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGestionUsers.Click
        Try
            ' Subscribers are notified before the user list is fetched, even if fetching later
            ' fails.
            RaiseEvent BtnCreateUserClicked(Me, EventArgs.Empty)
            Dim ctrl As New CtrlUtilisateurs
            ctrl.TitreFormulaire = "Gestion des utilisateurs ..."
            ctrl.Dock = System.Windows.Forms.DockStyle.Fill

            ' The service result is wrapped in a SortableBindingList before being handed to the
            ' control.
            m_Utilisateurs = New SortableBindingList(Of Utilisateur)(svcUtilisateur.GetUtilisateurList(False))
            ctrl.ShowUtilisateurs(m_Utilisateurs)
            Dim frm As New galrarix.soltetia.UiLibForm.FrmContainer(ctrl)
            ' The field is reassigned from the control's list before the form is displayed.
            m_Utilisateurs = ctrl.Utilisateurs
            frm.Show()
        Catch ex As Exception
            ' Any failure, such as a service error, is only shown to the user, and the form is not
            ' opened.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#End Region
End Class
