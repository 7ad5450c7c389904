' A Windows Forms user control that shows the details of a rental (Location) and, when one is
' linked, its delivery through the nested CtrlInfosLivraison1 control. Callers set
' CurrentLocation, call PerformLoad to fetch the rented item and accessory links, the deposit and
' the linked delivery, then call ShowInfos to fill the labels from that data. All lookups go
' through service objects that the constructor creates once. PerformLoad must run before
' ShowInfos, because the rented-elements label reads the list that PerformLoad stores on the
' Location. Clicks on the group box, on the control itself or inside the delivery control all come
' out as the single ctrlInfosEvtClicked event, with this control as sender.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
''' <summary>
''' Ce contrôle contiendra les informations supplémentaire sur la location
''' </summary>
Public Class CtrlInfosLocation
    ''' <summary>
    ''' Rental shared by the load and display steps; nothing is shown until it is set.
    ''' </summary>
    Private m_CurrentLocation As Location
    ''' <summary>
    ''' Filled by ChercheInfosLivraisonRattachee and handed to the nested delivery control; it is
    ''' assigned only when a linked event is found.
    ''' </summary>
    Private m_CurrentLivraison As Livraison
    ''' <summary>
    ''' Filled by ChercheCaution, but ShowInfos does not read it: GetInfosCaution fetches its own
    ''' copy of the deposit.
    ''' </summary>
    Private m_CurrentCaution As Caution
    ''' <summary>
    ''' Service fields are created together in InitialiseInterface before any load runs.
    ''' </summary>
    Private svcItem As IServiceItem
    Private svcAccesoire As IServiceAccessoire
    Private svcLienItemAccessoireEvt As IServiceLienItemAccessoireEvent
    Private svcLienEvt As IServiceLienEvenement
    Private svcLivraison As IserviceLivraison
    Private svcCaution As IserviceCaution
    Private svcAlarme As IserviceAlarme
    Private svcClient As IServiceClient
    Private svcVehiculeLivr As IServiceVehiculeLivraison
    ''' <summary>
    ''' Raised for clicks on the group box, on the control itself, and on the nested delivery
    ''' control.
    ''' </summary>
    Public Event ctrlInfosEvtClicked As EventHandler

    Public Property CurrentLocation As Location
        Get
            Return m_CurrentLocation
        End Get
        Set(ByVal value As Location)
            m_CurrentLocation = value
        End Set
    End Property

    Public Property CurrentLivraison As Livraison
        Get
            Return m_CurrentLivraison
        End Get
        Set(ByVal value As Livraison)
            m_CurrentLivraison = value
        End Set
    End Property

    Public Property CurrentCaution As Caution
        Get
            Return m_CurrentCaution
        End Get
        Set(ByVal value As Caution)
            m_CurrentCaution = value
        End Set
    End Property

    ''' <summary>
    ''' Constructeur par défaut du ctrl infos location
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent so the services exist before any caller can reach
        ' PerformLoad.
        InitialiseInterface()
    End Sub

    Private Sub InitialiseInterface()
        svcItem = ServiceFactory.CreateServiceItem
        svcAccesoire = ServiceFactory.CreateServiceAccessoire
        svcLienItemAccessoireEvt = ServiceFactory.CreateServiceLienItemAccessoireEvent
        svcLienEvt = ServiceFactory.CreateServiceLienEvenement
        svcLivraison = ServiceFactory.CreateServiceLivraison
        svcCaution = ServiceFactory.CreateServiceCaution
        svcAlarme = ServiceFactory.CreateServiceAlarme
        svcClient = ServiceFactory.CreateServiceClient
        svcVehiculeLivr = ServiceFactory.CreateServiceVehiculeLivraison
    End Sub

    Public Sub PerformLoad()
        ' The rental data is fetched first. The delivery's visibility then depends only on whether
        ' m_CurrentLivraison is set after the lookup.
        ChercheInfosLocation()
        ChercheInfosLivraisonRattachee()
        If m_CurrentLivraison IsNot Nothing Then
            CtrlInfosLivraison1.Visible = True
            ' The nested control goes through its own reset, load and show sequence, in the same
            ' order a caller uses on this control.
            CtrlInfosLivraison1.CurrentLivraison = Me.CurrentLivraison
            CtrlInfosLivraison1.ResetInfos()
            CtrlInfosLivraison1.PerformLoad()
            CtrlInfosLivraison1.ShowInfos()
        Else
            CtrlInfosLivraison1.Visible = False
        End If
    End Sub

    Private Sub ChercheInfosLocation()
        ' A missing Location, or an IdEvenement of zero or less, skips both lookups and leaves the
        ' current data untouched.
        If m_CurrentLocation IsNot Nothing _
            AndAlso m_CurrentLocation.IdEvenement > 0 Then
            ChercheItemAccLoc()
            ChercheCaution()
        End If
    End Sub

    Private Sub ChercheInfosLivraisonRattachee()
        If m_CurrentLocation IsNot Nothing _
            AndAlso m_CurrentLocation.IdEvenement > 0 Then
            Dim lstLienEvt As New LienEvenementList
            ' Links whose parent is the rental event. Only the first link's child event is used as
            ' the delivery: with children 12 and 15, the delivery of event 12 is loaded.
            lstLienEvt = svcLienEvt.GetListLienEvenementByIdParent(m_CurrentLocation.IdEvenement)
            If lstLienEvt.Count > 0 Then
                m_CurrentLivraison = New Livraison
                m_CurrentLivraison = svcLivraison.GetLivraisonByIdEvt(lstLienEvt(0).EvtEnfant)
            End If
        End If
    End Sub

    Private Sub ChercheItemAccLoc()
        If m_CurrentLocation IsNot Nothing _
            AndAlso m_CurrentLocation.IdEvenement > 0 Then
            If m_CurrentLocation.LstItemAccessoireChantierLouer Is Nothing Then m_CurrentLocation.LstItemAccessoireChantierLouer = New LienItemAccessoireChantierEventEtapeList
            ' Replaces the list on the Location with the service result; GetInfosElementsLoues
            ' later reads this list.
            m_CurrentLocation.LstItemAccessoireChantierLouer = svcLienItemAccessoireEvt.GetLienItemAccessoireEventListByIdEvent(m_CurrentLocation.IdEvenement)
        End If
    End Sub

    Private Sub ChercheCaution()
        ' The deposit lookup depends on IdCaution, not on the event id checked by
        ' ChercheInfosLocation.
        If m_CurrentLocation IsNot Nothing _
             AndAlso m_CurrentLocation.IdCaution > 0 Then
            If m_CurrentCaution Is Nothing Then m_CurrentCaution = New Caution
            m_CurrentCaution = svcCaution.GetCautionByIdCaution(m_CurrentLocation.IdCaution)
        End If
    End Sub

    Public Sub ShowInfos()
        ' With no Location the labels keep their previous text, so call ResetInfos first to clear
        ' them.
        If m_CurrentLocation IsNot Nothing Then
            lblDebutLocValue.Text = getInfosDateDebutLoc()
            lblFinLocValue.Text = getInfosDateFinLoc()
            lblClientValue.Text = GetInfosClients()
            lblCautionValue.Text = GetInfosCaution()
            lblElementLouerValue.Text = GetInfosElementsLoues()
            lblRemarqueLocationValue.Text = GetInfosRemarqueLoc()
        End If
    End Sub

    ''' <summary>
    ''' DateTime.MinValue means no date is set and gives an empty string. ToShortDateString gives the
    ''' date alone in the current culture, and the time follows the separator.
    ''' </summary>
    Private Function getInfosDateDebutLoc() As String
        Dim sbDateDebut As New Text.StringBuilder
        If m_CurrentLocation.DateDebut <> DateTime.MinValue Then sbDateDebut.Append(m_CurrentLocation.DateDebut.ToShortDateString & " à " & m_CurrentLocation.DateDebut.ToShortTimeString)
        Return sbDateDebut.ToString
    End Function

    Private Function getInfosDateFinLoc() As String
        Dim sbDateFin As New Text.StringBuilder
        If m_CurrentLocation.DateFin <> DateTime.MinValue Then sbDateFin.Append(m_CurrentLocation.DateFin.ToShortDateString & " à " & m_CurrentLocation.DateFin.ToShortTimeString)
        Return sbDateFin.ToString
    End Function

    Private Function GetInfosClients() As String
        ' Returns Libelle followed by the client type, e.g. "X (Client particulier)". Any other
        ' TypeClient gives Libelle alone. A non-positive id, an unknown client or a Nothing
        ' Libelle gives an empty string.
        If m_CurrentLocation.IdClientAFacturer > 0 Then
            Dim sBClient As Text.StringBuilder = Nothing
            Dim clt As Client = svcClient.GetClientById(m_CurrentLocation.IdClientAFacturer)
            If clt IsNot Nothing Then
                If clt.Libelle IsNot Nothing Then
                    sBClient = New Text.StringBuilder(clt.Libelle)
                    Select Case clt.TypeClient
                        Case ClientTypeEnum.particulier
                            sBClient.Append(" (Client particulier)")
                        Case ClientTypeEnum.professionnel
                            sBClient.Append(" (Client professionnel)")
                    End Select
                    Return sBClient.ToString
                End If
            End If
        End If
        Return String.Empty
    End Function

    Private Function GetInfosCaution() As String
        ' Montant is formatted in the current culture: 150 with type Cheque gives "150 (Chèque)".
        ' Other types show the amount alone.
        If m_CurrentLocation.IdCaution > 0 Then
            Dim sbCaution As Text.StringBuilder = Nothing
            Dim laCaution As Caution = svcCaution.GetCautionByIdCaution(m_CurrentLocation.IdCaution)
            If laCaution IsNot Nothing Then
                sbCaution = New Text.StringBuilder(laCaution.Montant.ToString)
                Select Case laCaution.TypeCaution
                    Case CautionTypeEnum.Cheque
                        sbCaution.Append(" (Chèque)")
                    Case CautionTypeEnum.Liquide
                        sbCaution.Append(" (Espèce)")
                End Select
                Return sbCaution.ToString
            End If
        End If
        Return String.Empty
    End Function

    Private Function GetInfosElementsLoues() As String
        Dim sbElementS As New Text.StringBuilder
        ' An empty or Nothing list gives an empty string.
        If m_CurrentLocation.LstItemAccessoireChantierLouer IsNot Nothing _
            AndAlso m_CurrentLocation.LstItemAccessoireChantierLouer.Count > 0 Then
            Dim lstIt As New ItemList
            Dim lstAcc As New AccessoireList
            Dim lstIdItems As New List(Of Integer)
            Dim lstIdAccs As New List(Of Integer)
            ' Collects distinct ids in first-seen order. The links (item 3, acc 7) and (item 3,
            ' acc 9) give items [3] and accessories [7, 9].
            For Each itm In m_CurrentLocation.LstItemAccessoireChantierLouer
                If Not lstIdItems.Contains(itm.IdItem) Then lstIdItems.Add(itm.IdItem)
                If Not lstIdAccs.Contains(itm.IdAccessoire) Then lstIdAccs.Add(itm.IdAccessoire)
            Next
            ' k counts entries written, so the separator goes before every entry except the first.
            Dim k As Integer = 1
            If lstIdItems.Count > 0 Then
                For Each i As Integer In lstIdItems
                    If k > 1 Then
                        sbElementS.Append(", ")
                    End If
                    ' Each distinct item costs one service call; its Libelle is added in list
                    ' order.
                    sbElementS.Append(svcItem.GetItemById(i).Libelle)
                    k += 1
                Next
            End If
            k = 1
            If lstIdAccs.Count > 0 Then
                For Each i As Integer In lstIdAccs
                    ' The first accessory always starts a new line, so accessories sit on a second
                    ' line below the items, comma-separated.
                    If k = 1 Then
                        sbElementS.Append(Environment.NewLine)
                    ElseIf k > 1 Then
                        sbElementS.Append(", ")
                    End If
                    sbElementS.Append(svcAccesoire.GetAccessoireById(i).Libelle)
                    k += 1
                Next
            End If
        End If
        Return sbElementS.ToString
    End Function

    Private Function GetInfosRemarqueLoc() As String
        Dim sbRemarque As New Text.StringBuilder
        ' A Nothing Remarque gives an empty string.
        If m_CurrentLocation.Remarque IsNot Nothing Then
            sbRemarque.Append(m_CurrentLocation.Remarque)
        End If
        Return sbRemarque.ToString
    End Function

    ''' <summary>
    ''' Réinitialise les informations de location et livraison
    ''' </summary>
    Public Sub ResetInfos()
        lblDebutLocValue.Text = ""
        lblFinLocValue.Text = ""
        lblCautionValue.Text = ""
        lblClientValue.Text = ""
        lblElementLouerValue.Text = ""
        lblRemarqueLocationValue.Text = ""
        CtrlInfosLivraison1.ResetInfos()
    End Sub

    Private Sub GroupBoxInfosLoc_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GroupBoxInfosLoc.MouseClick
        ' Relays the group box click as this control's own event.
        RaiseEvent ctrlInfosEvtClicked(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' One handler covers clicks on the nested delivery control and on this control, so both reach
    ''' the parent the same way.
    ''' </summary>
    Private Sub CtrlInfosLivraison1_ctrlInfosEvtClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtrlInfosLivraison1.ctrlInfosEvtClicked, Me.Click
        RaiseEvent ctrlInfosEvtClicked(Me, EventArgs.Empty)
    End Sub
End Class
