Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
''' <summary>
''' Informations de la livraison rattachée à une location (panneau de CtrlInfosLocation).
''' </summary>
Public Class CtrlInfosLivraison
    ''' <summary>
    ''' Set by the caller; PerformLoad and ShowInfos only read it.
    ''' </summary>
    Private m_CurrentLivraison As Livraison
    Private m_CurrentAlarme As Alarme
    ''' <summary>
    ''' Filled by PerformLoad, read by ShowInfos.
    ''' </summary>
    Private m_VehiculeLivraison As VehiculeLivraison
    Private svcVehiculeLivr As IServiceVehiculeLivraison
    Public Event ctrlInfosEvtClicked As EventHandler

    ''' <summary>
    ''' Setting this does not reload anything. Call PerformLoad and then ShowInfos.
    ''' </summary>
    Public Property CurrentLivraison As Livraison
        Get
            Return m_CurrentLivraison
        End Get
        Set(ByVal value As Livraison)
            m_CurrentLivraison = value
        End Set
    End Property

    Public Property CurrentAlarme As Alarme
        Get
            Return m_CurrentAlarme
        End Get
        Set(ByVal value As Alarme)
            m_CurrentAlarme = value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        svcVehiculeLivr = ServiceFactory.CreateServiceVehiculeLivraison
    End Sub

    ''' <summary>
    ''' Loads the delivery vehicle of the current delivery.
    ''' </summary>
    Public Sub PerformLoad()
        ' Cleared first, so a delivery without a vehicle does not keep the previous delivery's
        ' vehicle.
        m_VehiculeLivraison = Nothing
        If m_CurrentLivraison IsNot Nothing AndAlso m_CurrentLivraison.IdVehiculeLivraison > 0 Then
            m_VehiculeLivraison = svcVehiculeLivr.GetVehiculeLivraisonById(m_CurrentLivraison.IdVehiculeLivraison)
        End If
    End Sub

    Public Sub ShowInfos()
        ' With no delivery the labels are left as they were; ResetInfos clears them.
        If m_CurrentLivraison IsNot Nothing Then
            lblDateLivraisonValue.Text = m_CurrentLivraison.DateDebut.ToString("dd/MM/yyyy HH:mm")
            ' Address, postcode and town joined with single spaces; an empty part still leaves its
            ' space.
            lblAdresseValue.Text = m_CurrentLivraison.AdresseLivraison & " " & m_CurrentLivraison.CPLivraison & " " & m_CurrentLivraison.VilleLivraison
            lblContactValue.Text = m_CurrentLivraison.ContactNom & " " & m_CurrentLivraison.ContactPrenom & " " & m_CurrentLivraison.ContactTel1
            ' Without a vehicle this label keeps its earlier text, so ResetInfos before ShowInfos
            ' clears it when the delivery changes.
            If m_VehiculeLivraison IsNot Nothing Then
                lblVehiculeValue.Text = m_VehiculeLivraison.Libelle & " " & m_VehiculeLivraison.Immatriculation
            End If
            lblRemarqueValue.Text = m_CurrentLivraison.Remarque
        End If
    End Sub

    ''' <summary>
    ''' Réinitialise les informations de livraison
    ''' </summary>
    Public Sub ResetInfos()
        lblDateLivraisonValue.Text = ""
        lblAdresseValue.Text = ""
        lblContactValue.Text = ""
        lblVehiculeValue.Text = ""
        lblRemarqueValue.Text = ""
    End Sub

    ''' <summary>
    ''' Clicks on the group box or on the control itself both raise the same event.
    ''' </summary>
    Private Sub GroupBoxInfosLivr_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GroupBoxInfosLivr.MouseClick, Me.MouseClick
        RaiseEvent ctrlInfosEvtClicked(Me, EventArgs.Empty)
    End Sub
End Class
