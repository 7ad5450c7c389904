' Shows a quick summary of one planning event in a user control: its rental dates, rented items
' and accessories, delivery slot and address, invoiced client and remark.
' ShowDescriptifEvtSelected runs LoadInfoseventSelectedAsync on a worker task, which fills the
' shared m_tmpEvtSelected from the services. It waits for that task, then runs the Affiche methods
' on the calling thread to copy that object into the labels. The delivery part also computes a
' distance and drives the address and route buttons. Those steps geocode the departure address,
' taken from AppContext, and the delivery address through MapsTools, after an internet check by
' ConnexionHelper.
Imports System.Text
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

Public Class CtrlInfosRapideLocation

#Region "Properties"
    ''' <summary>
    ''' Id of the last event passed to the loader with a positive value; it is the key for the
    ''' location and delivery lookups.
    ''' </summary>
    Private m_IdEventSelectedInPlanning As Integer
    ''' <summary>
    ''' Aggregate filled by LoadInfoseventSelectedAsync and read by every display method and both
    ''' button handlers. It is replaced on each load with a positive id, so the buttons act on the
    ''' event shown last.
    ''' </summary>
    Private m_tmpEvtSelected As InfosEvtSelected
    ''' <summary>
    ''' Event header read first by the loader; its IdTypeEvenement decides whether location details
    ''' are fetched at all.
    ''' </summary>
    Private m_Evt As Evenement
    ''' <summary>
    ''' Used to check connectivity before each map or geocoding call, so offline use shows a message
    ''' instead of calling MapsTools.
    ''' </summary>
    Dim m_connexionHelper As New ConnexionHelper()

    Private svcLocation As galrarix.soltetia.ServiceStd.IserviceLocation
    Private svcEvt As galrarix.soltetia.ServiceStd.IServiceEvenement
    Private svcCaution As galrarix.soltetia.ServiceStd.IserviceCaution
    Private svcClient As galrarix.soltetia.ServiceStd.IServiceClient
    Private svcLienItemAccessoireEvt As galrarix.soltetia.ServiceStd.IServiceLienItemAccessoireEvent
    Private svcItem As galrarix.soltetia.ServiceStd.IServiceItem
    Private svcAccesoire As galrarix.soltetia.ServiceStd.IServiceAccessoire
    Private svcLienEvt As galrarix.soltetia.ServiceStd.IServiceLienEvenement
    Private svcLivraison As galrarix.soltetia.ServiceStd.IserviceLivraison
    Private svcVehiculeLivr As galrarix.soltetia.ServiceStd.IServiceVehiculeLivraison
    Private svcTarification As galrarix.soltetia.ServiceStd.IServiceTarification
    Private svcLocalisation As galrarix.soltetia.ServiceStd.IServiceLocalisation

    ''' <summary>
    ''' Supplies the software user's own client record, whose address is the departure point for
    ''' distance and route. AfficheInfosLivraison reads it without a null check, so it must be
    ''' assigned before a delivery is displayed.
    ''' </summary>
    Private m_AppContext As galrarix.soltetia.CoreStd.ParametrageGeneral

#End Region

#Region "Properties"

    ''' <summary>
    ''' Must be set by the host form before ShowDescriptifEvtSelected is called for an event with a
    ''' delivery.
    ''' </summary>
    Public Property AppContext As galrarix.soltetia.CoreStd.ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(value As galrarix.soltetia.CoreStd.ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property

#End Region


    ''' <summary>
    ''' Services are created right after the designer controls exist, so the control can load data
    ''' as soon as it is constructed.
    ''' </summary>
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        InitialiseInterface()
        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub

#Region "Constructors"
    Private Sub InitialiseInterface()
        ' Each service is built once per control and reused for every later selection.
        Me.svcLocation = galrarix.soltetia.ServiceStd.ServiceFactory.CreateServiceLocation()
        Me.svcEvt = galrarix.soltetia.ServiceStd.ServiceFactory.CreateServiceEvenement
        Me.svcCaution = galrarix.soltetia.ServiceStd.ServiceFactory.CreateServiceCaution
        Me.svcClient = galrarix.soltetia.ServiceStd.ServiceFactory.CreateServiceClient()
        Me.svcLienItemAccessoireEvt = galrarix.soltetia.ServiceStd.ServiceFactory.CreateServiceLienItemAccessoireEvent()
        Me.svcItem = galrarix.soltetia.ServiceStd.ServiceFactory.CreateServiceItem()
        Me.svcAccesoire = galrarix.soltetia.ServiceStd.ServiceFactory.CreateServiceAccessoire()
        Me.svcLienEvt = galrarix.soltetia.ServiceStd.ServiceFactory.CreateServiceLienEvenement
        Me.svcLivraison = galrarix.soltetia.ServiceStd.ServiceFactory.CreateServiceLivraison()
        Me.svcVehiculeLivr = galrarix.soltetia.ServiceStd.ServiceFactory.CreateServiceVehiculeLivraison()
        Me.svcTarification = galrarix.soltetia.ServiceStd.ServiceFactory.CreateServiceTarification()
        Me.svcLocalisation = galrarix.soltetia.ServiceStd.ServiceFactory.CreateServiceLocalisation()
    End Sub

    Public Sub resetInfos()

        ' The loader calls this from a worker thread, so the call is reposted to the UI thread
        ' with BeginInvoke and this invocation returns at once. BeginInvoke does not block, so it
        ' cannot deadlock against the Wait in ShowDescriptifEvtSelected; the clearing simply runs
        ' later on the UI thread.
        If Me.InvokeRequired Then
            Me.BeginInvoke(New MethodInvoker(AddressOf resetInfos))
            Return
        End If

        lblNumLoc.Text = ""
        lblDateLocDebut.Text = ""
        lblDateLocFin.Text = ""
        LblLivraisonAllerValue.Text = ""
        LblLivraisonRetourValue.Text = ""
        LblAdresseLivraisonValue.Text = ""
        lblDistanceValue.Text = ""
        lblClientValue.Text = ""
        lblItemLouerValue.Text = ""
        lblAccessoireValue.Text = ""
        lblRemarqueValue.Text = ""
        ' Both buttons are disabled so they cannot act on a stale or missing delivery.
        btnItineraire.Enabled = False
        BtViewAdresse.Enabled = False

    End Sub

    ''' <summary>
    ''' Entry point for the planning: loads then displays the event, or clears everything when the
    ''' id is zero or negative.
    ''' </summary>
    Public Sub ShowDescriptifEvtSelected(_IdEventSelectedInPlanning As Integer)

        If _IdEventSelectedInPlanning > 0 Then
            ' The load runs on a separate Task, and Wait blocks this thread until
            ' LoadInfoseventSelectedAsync completes. The Affiche methods below then read the
            ' m_tmpEvtSelected that the load has just filled.
            Dim loadingTask As New Task(Sub(state As Object) LoadInfoseventSelectedAsync(CInt(state)).Wait(), _IdEventSelectedInPlanning)
            loadingTask.Start()
            ' An exception inside the loader surfaces here as AggregateException and is swallowed.
            ' The task then ends Faulted, so the labels keep their previous contents.
            Try
                loadingTask.Wait()
            Catch ex As AggregateException
            End Try
            ' Display only follows a successful load, so the Affiche methods read a complete
            ' m_tmpEvtSelected.
            If loadingTask.Status = TaskStatus.RanToCompletion Then

                ' Order does not matter among these four; each one reads a different part of
                ' m_tmpEvtSelected and writes its own labels.
                AfficheInfosLocation()
                AfficheInfosLivraison()
                AfficheClient()
                AfficheRemarque()

            End If
        Else
            resetInfos()

        End If


    End Sub


    ''' <summary>
    ''' Looks the location up by event id, so the planning event id is passed directly. A
    ''' non-positive id returns an empty Location.
    ''' </summary>
    Private Function ChercheInfosLocation(_IdLocation As Integer) As Location
        Dim RetLoc As New Location
        If _IdLocation > 0 Then
            RetLoc = Me.svcLocation.GetLocationByIdEvt(_IdLocation)

        End If
        Return RetLoc
    End Function

    ''' <summary>
    ''' Fills the rental labels when the location has a positive IdEvenement. Otherwise it clears
    ''' them, which happens for non-rental events whose Location stays Nothing.
    ''' </summary>
    Private Sub AfficheInfosLocation()

        If Not (m_tmpEvtSelected Is Nothing) Then

            If (Not (m_tmpEvtSelected.Location Is Nothing)) AndAlso (m_tmpEvtSelected.Location.IdEvenement > 0) Then
                ' For example, IdEvenement 42 and IdMasterLocation 7 display as "42 (contrat
                ' n°7)".
                lblNumLoc.Text = m_tmpEvtSelected.Location.IdEvenement.ToString & " (contrat n°" & m_tmpEvtSelected.Location.IdMasterLocation.ToString & ")"
                lblDateLocDebut.Text = m_tmpEvtSelected.Location.DateDebut.ToShortDateString & " à " & m_tmpEvtSelected.Location.DateDebut.ToShortTimeString
                lblDateLocFin.Text = m_tmpEvtSelected.Location.DateFin.ToShortDateString & " à " & m_tmpEvtSelected.Location.DateFin.ToShortTimeString

                ' Items and accessories are fetched here on demand, keyed by the same event id.
                ShowItemAccessoire(m_tmpEvtSelected.Location.IdEvenement)
            Else
                lblNumLoc.Text = ""
                lblDateLocDebut.Text = ""
                lblDateLocFin.Text = ""
                lblAccessoireValue.Text = ""
                lblItemLouerValue.Text = ""

            End If

        End If

    End Sub

    ''' <summary>
    ''' A non-positive id returns an empty Client instead of querying the service.
    ''' </summary>
    Private Function ChercheInfosClient(_IdClient As Integer) As Client
        Dim _Result As New Client
        If _IdClient > 0 Then
            ' soit chercher en base, soit stocker lors premier chargement
            _Result = svcClient.GetClientById(_IdClient)
        End If

        Return _Result

    End Function

    ''' <summary>
    ''' Builds "libelle (type) - Tel :number"; each part is added only when its data is present.
    ''' </summary>
    Private Sub AfficheClient()

        If Not (m_tmpEvtSelected Is Nothing) Then
            If (Not (m_tmpEvtSelected.Client) Is Nothing) AndAlso (m_tmpEvtSelected.Client.idClient > 0) Then
                Dim sbClt As New StringBuilder
                If (Not (m_tmpEvtSelected.Client.Libelle) Is Nothing) Then
                    sbClt = New StringBuilder(m_tmpEvtSelected.Client.Libelle)
                    ' Only the two known client types get a suffix; any other value leaves the
                    ' name alone.
                    Select Case m_tmpEvtSelected.Client.TypeClient
                        Case ClientTypeEnum.particulier
                            sbClt.Append(" (Particulier)")
                        Case ClientTypeEnum.professionnel
                            sbClt.Append(" (Professionnel)")
                    End Select
                End If

                ' The phone is added even when Libelle is Nothing, so the label can start with " -
                ' Tel :".
                If (Not (m_tmpEvtSelected.Client.Adresse.Tel1) Is Nothing) AndAlso (Trim(m_tmpEvtSelected.Client.Adresse.Tel1) <> "") Then
                    sbClt.Append(" - Tel :" & m_tmpEvtSelected.Client.Adresse.Tel1)

                End If
                lblClientValue.Text = sbClt.ToString
            Else
                lblClientValue.Text = ""

            End If

        End If

    End Sub

    ''' <summary>
    ''' Follows the event's child links and takes the first child as the delivery. With no children
    ''' the result stays Nothing, which AfficheInfosLivraison treats as "no delivery".
    ''' </summary>
    Private Function ChercheInfosLivraisonLoc(_IdLocation As Integer) As Livraison
        Dim _Result As Livraison = Nothing

        Dim lstLientEvtEnfant As New LienEvenementList
        lstLientEvtEnfant = Me.svcLienEvt.GetListLienEvenementByIdParent(_IdLocation)
        If lstLientEvtEnfant.Count > 0 Then
            _Result = New Livraison
            _Result = Me.svcLivraison.GetLivraisonByIdEvt(lstLientEvtEnfant.Item(0).EvtEnfant)
        End If
        Return _Result

    End Function

    ''' <summary>
    ''' Writes the delivery slot and address, then decides which map buttons are usable and fills
    ''' the distance label.
    ''' </summary>
    Private Sub AfficheInfosLivraison()

        If Not (m_tmpEvtSelected Is Nothing) Then

            If (Not (m_tmpEvtSelected.Livraison Is Nothing)) AndAlso m_tmpEvtSelected.Livraison.IdEvenement > 0 Then

                LblLivraisonAllerValue.Text = m_tmpEvtSelected.Livraison.DateDebut.ToShortDateString & " à " & m_tmpEvtSelected.Livraison.DateDebut.ToShortTimeString
                LblLivraisonRetourValue.Text = m_tmpEvtSelected.Livraison.DateFin.ToShortDateString() & " à " & m_tmpEvtSelected.Livraison.DateFin.ToShortTimeString
                LblAdresseLivraisonValue.Text = m_tmpEvtSelected.Livraison.AdresseLivraison & " " & m_tmpEvtSelected.Livraison.CPLivraison & " " & m_tmpEvtSelected.Livraison.VilleLivraison
                ' The address view is enabled when any one of city, postal code, latitude or
                ' longitude is non-empty; a single field is enough.
                If m_tmpEvtSelected.Livraison.VilleLivraison <> "" Or m_tmpEvtSelected.Livraison.CPLivraison <> "" _
                    OrElse (m_tmpEvtSelected.Livraison.LatitudeLivraison <> "" Or m_tmpEvtSelected.Livraison.LongitudeLivraison <> "") Then

                    BtViewAdresse.Enabled = True

                Else
                    BtViewAdresse.Enabled = False

                End If

                ' The departure must be locatable the same way GetCoordonneesGpsDepart locates it:
                ' both GPS values, or both postal code and city. Without this, the route button
                ' stays disabled whatever the delivery holds.
                If (Not (m_AppContext.ClientUserLogiciel) Is Nothing) AndAlso ((m_AppContext.ClientUserLogiciel.Adresse.GPS_Coordonnees.Latitude <> "" AndAlso m_AppContext.ClientUserLogiciel.Adresse.GPS_Coordonnees.Longitude <> "") _
                        OrElse (m_AppContext.ClientUserLogiciel.Adresse.CodePostal <> "" And m_AppContext.ClientUserLogiciel.Adresse.Ville <> "")) Then

                    If m_tmpEvtSelected.Livraison.VilleLivraison <> "" Or m_tmpEvtSelected.Livraison.CPLivraison <> "" _
                        OrElse (m_tmpEvtSelected.Livraison.LatitudeLivraison <> "" Or m_tmpEvtSelected.Livraison.LongitudeLivraison <> "") Then

                        btnItineraire.Enabled = True

                    Else
                        btnItineraire.Enabled = False

                    End If


                Else
                    btnItineraire.Enabled = False

                End If

                ' This can geocode up to two addresses and query a route over the network, so it
                ' is the slowest step of the display.
                lblDistanceValue.Text = GetDistanceLivraison()
            Else
                LblLivraisonAllerValue.Text = ""
                LblLivraisonRetourValue.Text = ""
                LblAdresseLivraisonValue.Text = ""
                lblDistanceValue.Text = ""
                BtViewAdresse.Enabled = False
                btnItineraire.Enabled = False

            End If

        End If

    End Sub

    ''' <summary>
    ''' Shows the location remark only when it is a non-empty string; every other case blanks the
    ''' label.
    ''' </summary>
    Private Sub AfficheRemarque()

        If Not (m_tmpEvtSelected Is Nothing) Then
            'Affichage Remarque
            If (Not (m_tmpEvtSelected.Location) Is Nothing) AndAlso (Not (m_tmpEvtSelected.Location.Remarque) Is Nothing) AndAlso (m_tmpEvtSelected.Location.Remarque <> "") Then
                lblRemarqueValue.Text = m_tmpEvtSelected.Location.Remarque

            Else
                lblRemarqueValue.Text = ""
            End If

        End If

    End Sub


#End Region


#Region "Methods"
    ''' <summary>
    ''' Returns display text, never Nothing. It starts as "manque information ..." and keeps that
    ''' value when the route lookup returns Nothing or an empty distance.
    ''' </summary>
    Public Function GetDistanceLivraison() As String

        Dim _Result As String = "manque information ..."

        ' Without a connection no geocoding is attempted and the offline message is returned.
        If m_connexionHelper.CheckForInternetConnection() = True Then
            Dim mt As New MapsTools
            Dim itineraire As New galrarix.soltetia.CoreStd.ItineraireInfos


            ' Each endpoint is either built from stored coordinates or geocoded from its address;
            ' either call may return Nothing.
            Dim geocoordonneesDepart As galrarix.soltetia.CoreStd.CoordonneesGPS = GetCoordonneesGpsDepart(mt)
            Dim geocoordonneesArrivee As galrarix.soltetia.CoreStd.CoordonneesGPS = GetCoordonneesGpsArrivee(mt, Me.m_tmpEvtSelected)

            ' Both endpoints need both coordinates non-empty before a route is requested;
            ' otherwise the GPS message is returned.
            If Not (geocoordonneesDepart Is Nothing) AndAlso geocoordonneesDepart.Longitude <> "" AndAlso geocoordonneesDepart.Latitude <> "" AndAlso (Not (geocoordonneesArrivee Is Nothing)) _
            AndAlso (geocoordonneesArrivee.Latitude <> "" AndAlso geocoordonneesArrivee.Longitude <> "") Then
                itineraire = mt.GetDistanceTempsItineraireByGeocode(geocoordonneesDepart, geocoordonneesArrivee)

                If Not (itineraire Is Nothing) Then

                    ' For example, distance "12" and time "15 min" give "12 km (environ 15 min )";
                    ' a distance with no time gives "12 km".
                    If itineraire.ItineraireDistance <> "" And itineraire.ItineraireTemps <> "" Then
                        _Result = itineraire.ItineraireDistance & " km (environ " & itineraire.ItineraireTemps & " )"

                    ElseIf itineraire.ItineraireDistance <> "" Then
                        _Result = itineraire.ItineraireDistance & " km"

                    End If

                End If

            Else
                _Result = "Coordonnées GPS non définies..."

            End If

        Else
            _Result = "Pas de connexion Internet..."
        End If


        Return _Result
    End Function

    ''' <summary>
    ''' Clears the labels when the control loads, so no designer placeholder text shows before the
    ''' first selection.
    ''' </summary>
    Private Sub CtrlInfosRapideLocation_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.resetInfos()


    End Sub

    ''' <summary>
    ''' Opens a map of the delivery address, from coordinates when both are stored, otherwise from
    ''' the postal address.
    ''' </summary>
    Private Sub BtViewAdresse_Click(sender As Object, e As EventArgs) Handles BtViewAdresse.Click

        If m_connexionHelper.CheckForInternetConnection() = True Then

            If (Not (m_tmpEvtSelected.Livraison Is Nothing)) AndAlso m_tmpEvtSelected.Livraison.IdEvenement > 0 Then
                Dim urlMaps As String = String.Empty
                If m_tmpEvtSelected.Livraison.LatitudeLivraison <> "" AndAlso m_tmpEvtSelected.Livraison.LongitudeLivraison <> "" Then

                    Dim maptools As New MapsTools
                    Dim coordonnees As New CoordonneesGPS
                    coordonnees.Latitude = m_tmpEvtSelected.Livraison.LatitudeLivraison
                    coordonnees.Longitude = m_tmpEvtSelected.Livraison.LongitudeLivraison
                    urlMaps = maptools.PrepareRequestGetMapsByGeoCode(coordonnees)

                ElseIf m_tmpEvtSelected.Livraison.CPLivraison <> "" _
                    OrElse m_tmpEvtSelected.Livraison.VilleLivraison <> "" Then
                    Dim maptools As New MapsTools
                    ' Country used in the address query when the delivery has no country id or the
                    ' lookup fails.
                    Dim PaysLivraison As String = "france"
                    If (m_tmpEvtSelected.Livraison.IdPaysLivraison > 0) Then
                        Dim pays As Pays = Me.svcLocalisation.GetPaysByIdPays(m_tmpEvtSelected.Livraison.IdPaysLivraison)
                        ' The id comparison ignores a result that does not match the requested
                        ' country, such as an empty object, and keeps the default.
                        If Not (pays Is Nothing) AndAlso pays.IdPays = m_tmpEvtSelected.Livraison.IdPaysLivraison Then
                            PaysLivraison = pays.LibelleFR
                        End If
                    End If
                    urlMaps = maptools.PrepareRequestGetMapsByAdress(m_tmpEvtSelected.Livraison.AdresseLivraison, m_tmpEvtSelected.Livraison.CPLivraison, m_tmpEvtSelected.Livraison.VilleLivraison, PaysLivraison)

                End If
                ' If neither branch assigned urlMaps, it still holds the String.Empty it was given
                ' at declaration and nothing is launched.
                If Not (urlMaps Is String.Empty) Then
                    ' Hands the URL to the shell, which opens it in the default handler.
                    Process.Start(urlMaps)

                End If


            End If
        Else
            MessageBox.Show("Erreur, votre connexion Internet ne semble pas être foctionnelle")

        End If


    End Sub

    ''' <summary>
    ''' Opens a route from the user's address to the delivery address, using coordinates when both
    ''' ends have them and postal addresses otherwise.
    ''' </summary>
    Private Sub btnItineraire_Click(sender As Object, e As EventArgs) Handles btnItineraire.Click

        If m_connexionHelper.CheckForInternetConnection() = True Then

            If (Not (m_tmpEvtSelected.Livraison Is Nothing)) AndAlso m_tmpEvtSelected.Livraison.IdEvenement > 0 AndAlso Not (m_AppContext.ClientUserLogiciel Is Nothing) Then
                Dim mt As New MapsTools



                Dim itineraireUrl As New StringBuilder
                Dim results As String = ""

                ' recherche si un itineraire peut etre détérminé par coordonnées gps
                Dim geocoordonneesDepart As galrarix.soltetia.CoreStd.CoordonneesGPS = GetCoordonneesGpsDepart(mt)
                Dim geocoordonneesArrivee As galrarix.soltetia.CoreStd.CoordonneesGPS = GetCoordonneesGpsArrivee(mt, Me.m_tmpEvtSelected)

                ' Same test as in GetDistanceLivraison: if either end lacks full coordinates, the
                ' route is built from addresses for both ends.
                If Not (geocoordonneesDepart Is Nothing) AndAlso geocoordonneesDepart.Longitude <> "" AndAlso geocoordonneesDepart.Latitude <> "" AndAlso (Not (geocoordonneesArrivee Is Nothing)) _
                AndAlso (geocoordonneesArrivee.Latitude <> "" AndAlso geocoordonneesArrivee.Longitude <> "") Then
                    itineraireUrl.Append(mt.PrepareUrlForItineraireByGeocode(geocoordonneesDepart, geocoordonneesArrivee))
                Else
                    ' Both countries default to "france" and are replaced only by a lookup whose
                    ' IdPays matches the requested id.
                    Dim paysDepart As String = "france"
                    Dim paysArrivee As String = "france"
                    Dim pays As Pays
                    If (m_AppContext.ClientUserLogiciel.Adresse.IdPays > 0) Then
                        pays = Me.svcLocalisation.GetPaysByIdPays(m_AppContext.ClientUserLogiciel.Adresse.IdPays)
                        If Not (pays Is Nothing) AndAlso pays.IdPays = m_AppContext.ClientUserLogiciel.Adresse.IdPays Then
                            paysDepart = pays.LibelleFR
                        End If
                    End If

                    If (m_tmpEvtSelected.Livraison.IdPaysLivraison > 0) Then
                        pays = Me.svcLocalisation.GetPaysByIdPays(m_tmpEvtSelected.Livraison.IdPaysLivraison)
                        If Not (pays Is Nothing) AndAlso pays.IdPays = m_tmpEvtSelected.Livraison.IdPaysLivraison Then
                            paysArrivee = pays.LibelleFR
                        End If
                    End If
                    ' The departure street is Numero and AdresseLigne1 joined by a space; the
                    ' arrival uses the single AdresseLivraison field.
                    Dim enseigneDepart As String = m_AppContext.ClientUserLogiciel.Adresse.Numero & " " & m_AppContext.ClientUserLogiciel.Adresse.AdresseLigne1
                    Dim CodepostalDepart As String = m_AppContext.ClientUserLogiciel.Adresse.CodePostal
                    Dim VilleDepart As String = m_AppContext.ClientUserLogiciel.Adresse.Ville

                    Dim enseigneArrivee As String = m_tmpEvtSelected.Livraison.AdresseLivraison
                    Dim CodepostalArrivee As String = m_tmpEvtSelected.Livraison.CPLivraison
                    Dim VilleArrivee As String = m_tmpEvtSelected.Livraison.VilleLivraison

                    itineraireUrl.Append(mt.PrepareUrlForItineraireByAdress(enseigneDepart, CodepostalDepart, VilleDepart, enseigneArrivee, CodepostalArrivee, VilleArrivee, paysDepart, paysArrivee))

                End If


                results = itineraireUrl.ToString
                ' When a URL was produced it is opened the same way as the address map.
                If Not (results Is String.Empty) Then
                    Process.Start(results)

                End If

            End If
        Else
            MessageBox.Show("Erreur, votre connexion Internet ne semble pas être foctionnelle")

        End If


    End Sub

    ''' <summary>
    ''' Returns Nothing unless AppContext holds a user client with a positive id. It prefers both
    ''' stored GPS values; otherwise it needs both postal code and city to geocode the address.
    ''' </summary>
    Private Function GetCoordonneesGpsDepart(mt As MapsTools) As galrarix.soltetia.CoreStd.CoordonneesGPS
        Dim _ReturnResult As galrarix.soltetia.CoreStd.CoordonneesGPS = Nothing

        If Not (m_AppContext Is Nothing) AndAlso Not (m_AppContext.ClientUserLogiciel Is Nothing) AndAlso m_AppContext.ClientUserLogiciel.idClient > 0 Then

            If m_AppContext.ClientUserLogiciel.Adresse.GPS_Coordonnees.Latitude <> "" AndAlso m_AppContext.ClientUserLogiciel.Adresse.GPS_Coordonnees.Longitude <> "" Then
                _ReturnResult = New galrarix.soltetia.CoreStd.CoordonneesGPS
                _ReturnResult.Latitude = m_AppContext.ClientUserLogiciel.Adresse.GPS_Coordonnees.Latitude
                _ReturnResult.Longitude = m_AppContext.ClientUserLogiciel.Adresse.GPS_Coordonnees.Longitude
            ElseIf m_AppContext.ClientUserLogiciel.Adresse.CodePostal <> "" AndAlso m_AppContext.ClientUserLogiciel.Adresse.Ville <> "" Then
                ' The query is Numero, AdresseLigne1, CodePostal, Ville and then a country, all
                ' joined by spaces. For example, "N L CP V" becomes "N L CP V france" when no
                ' country matches.
                Dim enseigneDepart As String = m_AppContext.ClientUserLogiciel.Adresse.Numero & " " & m_AppContext.ClientUserLogiciel.Adresse.AdresseLigne1 & " " & m_AppContext.ClientUserLogiciel.Adresse.CodePostal & " " & m_AppContext.ClientUserLogiciel.Adresse.Ville
                Dim pays As galrarix.soltetia.CoreStd.Pays = Nothing
                If (m_AppContext.ClientUserLogiciel.Adresse.IdPays > 0) Then
                    pays = Me.svcLocalisation.GetPaysByIdPays(m_AppContext.ClientUserLogiciel.Adresse.IdPays)
                End If
                If Not (pays Is Nothing) AndAlso pays.IdPays = m_AppContext.ClientUserLogiciel.Adresse.IdPays Then
                    enseigneDepart = enseigneDepart & " " & pays.LibelleFR
                Else
                    enseigneDepart = enseigneDepart & " france"
                End If

                ' The result depends on the geocoder and may be Nothing or have empty coordinates;
                ' callers check both.
                _ReturnResult = mt.getGoogleMapsGeocode(enseigneDepart)
            End If

        End If

        Return _ReturnResult

    End Function

    ''' <summary>
    ''' The parameter shadows the field of the same name, so this reads only the object passed in.
    ''' Unlike the departure, either postal code or city alone is enough to attempt geocoding.
    ''' </summary>
    Private Function GetCoordonneesGpsArrivee(mt As MapsTools, ByVal m_tmpEvtSelected As galrarix.soltetia.CoreStd.InfosEvtSelected) As galrarix.soltetia.CoreStd.CoordonneesGPS
        Dim _ReturnResult As galrarix.soltetia.CoreStd.CoordonneesGPS = Nothing
        If m_tmpEvtSelected.Livraison.LatitudeLivraison <> "" AndAlso m_tmpEvtSelected.Livraison.LongitudeLivraison <> "" Then
            _ReturnResult = New galrarix.soltetia.CoreStd.CoordonneesGPS
            _ReturnResult.Latitude = m_tmpEvtSelected.Livraison.LatitudeLivraison
            _ReturnResult.Longitude = m_tmpEvtSelected.Livraison.LongitudeLivraison
        ElseIf m_tmpEvtSelected.Livraison.CPLivraison <> "" _
            OrElse m_tmpEvtSelected.Livraison.VilleLivraison <> "" Then
            ' Empty parts still add spaces, so a delivery with only a city gives "  city" followed
            ' by the country.
            Dim enseigneArrivee As String = m_tmpEvtSelected.Livraison.AdresseLivraison & " " & m_tmpEvtSelected.Livraison.CPLivraison & " " & m_tmpEvtSelected.Livraison.VilleLivraison
            Dim pays As galrarix.soltetia.CoreStd.Pays = Nothing
            If (m_tmpEvtSelected.Livraison.IdPaysLivraison > 0) Then
                pays = Me.svcLocalisation.GetPaysByIdPays(m_tmpEvtSelected.Livraison.IdPaysLivraison)
            End If
            If Not (pays Is Nothing) AndAlso pays.IdPays = m_tmpEvtSelected.Livraison.IdPaysLivraison Then
                enseigneArrivee = enseigneArrivee & " " & pays.LibelleFR
            Else
                enseigneArrivee = enseigneArrivee & " france"
            End If

            _ReturnResult = mt.getGoogleMapsGeocode(enseigneArrivee)
        End If
        Return _ReturnResult

    End Function

    ''' <summary>
    ''' Lists the distinct item names and distinct accessory names linked to the event,
    ''' comma-separated in first-seen order.
    ''' </summary>
    Private Sub ShowItemAccessoire(_idEvt As Integer)

        Dim _LstLIEC = Me.svcLienItemAccessoireEvt.GetLienItemAccessoireEventListByIdEvent(_idEvt)
        Dim sbItem As New StringBuilder
        Dim sbAcc As New StringBuilder

        Dim i As Integer = 0
        If Not (_LstLIEC Is Nothing) AndAlso _LstLIEC.Count > 0 Then
            Dim lstItem As New ItemList
            Dim lstAccessoire As New AccessoireList
            Dim lstTmpItem As New List(Of Integer)
            Dim lstTmpAccessoire As New List(Of Integer)

            ' Each link row carries one item id and one accessory id. For example, rows (3,7),
            ' (3,8) and (5,7) give items [3,5] and accessories [7,8].
            For Each item In _LstLIEC
                If Not lstTmpItem.Contains(item.IdItem) Then
                    lstTmpItem.Add(item.IdItem)
                End If

                If Not lstTmpAccessoire.Contains(item.IdAccessoire) Then
                    lstTmpAccessoire.Add(item.IdAccessoire)
                End If
            Next
            ' The counter is reset before each list, so a separator is added only before the
            ' second and later names.
            i = 1
            If lstTmpItem.Count > 0 Then
                For Each idItem As Integer In lstTmpItem
                    If i > 1 Then
                        sbItem.Append(", ")
                    End If
                    ' Each distinct id costs one service call, made when the label is built.
                    sbItem.Append(svcItem.GetItemById(idItem).Libelle)
                    i = i + 1
                Next
            End If
            i = 1
            If lstTmpAccessoire.Count > 0 Then
                For Each Acc As Integer In lstTmpAccessoire
                    If i = 1 Then
                    ElseIf i > 1 Then
                        sbAcc.Append(", ")
                    End If
                    sbAcc.Append(svcAccesoire.GetAccessoireById(Acc).Libelle)
                    i = i + 1
                Next
            End If

        End If


        ' Both labels are always written, so with no links they are cleared.
        lblAccessoireValue.Text = sbAcc.ToString
        lblItemLouerValue.Text = sbItem.ToString

    End Sub

    ''' <summary>
    ''' Fills the control state for one event and always returns 0. A non-positive id, or an event
    ''' that is not a rental, clears the labels and leaves Location, Client and Livraison as
    ''' Nothing.
    ''' </summary>
    Public Async Function LoadInfoseventSelectedAsync(ByVal _IdEventSelectedInPlanning As Integer) As Task(Of Integer)
        If _IdEventSelectedInPlanning > 0 Then
            ' A new aggregate is created before the fetch, so data from the previous selection
            ' never mixes with the new one.
            m_tmpEvtSelected = New InfosEvtSelected
            Me.m_IdEventSelectedInPlanning = _IdEventSelectedInPlanning
            Me.m_Evt = Me.svcEvt.GetEvenementByIdEvt(Me.m_IdEventSelectedInPlanning)

            Select Case Me.m_Evt.IdTypeEvenement
                Case EvenementTypeEnum.Location

                    Me.m_tmpEvtSelected.Location = Me.ChercheInfosLocation(Me.m_IdEventSelectedInPlanning)
                    ' The client shown is the one the location is invoiced to, read from the
                    ' location just loaded; this call must follow ChercheInfosLocation.
                    Me.m_tmpEvtSelected.Client = Me.ChercheInfosClient(Me.m_tmpEvtSelected.Location.IdClientAFacturer)

                    Me.m_tmpEvtSelected.Livraison = Me.ChercheInfosLivraisonLoc(Me.m_IdEventSelectedInPlanning)

                ' Sales and interventions get no quick view; their labels are cleared like those
                ' of any other type.
                Case EvenementTypeEnum.VenteMarchandise
                    Me.resetInfos()

                Case EvenementTypeEnum.Intervention
                    Me.resetInfos()

                Case Else
                    Me.resetInfos()

            End Select


        Else
            Me.resetInfos()
        End If
        ' Every load step sits above this Await, so it runs synchronously and is finished when
        ' ShowDescriptifEvtSelected stops waiting. Any step placed after this line would run on
        ' a continuation before the display methods read m_tmpEvtSelected.
        Await Task.Delay(1)
        Return 0

    End Function

#End Region

End Class
