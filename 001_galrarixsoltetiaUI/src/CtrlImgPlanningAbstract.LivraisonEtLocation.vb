' Handles the planning image's context-menu actions for deliveries, rentals and items, and opens
' dialogs and map pages. Menu handlers read the item or event selected in the planning
' (m_IdNomItemSelectedInImage, m_IdEventSelected), check the user's rights through
' m_UserDroitHelper, and then call the data services or helpers. Map actions resolve a rental's
' delivery through its event links, then build either a geocode URL or an address URL and open it
' with Process.Start. AddOrUpdateLocation edits or creates rentals in a modal dialog and persists
' the result through the event helpers. Each change that is saved ends with DessinePlanning so the
' image shows the new state.
Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.UiLib
Imports galrarix.soltetia.UiLibForm

Partial Public Class CtrlImgPlanningAbstract
    Inherits System.Windows.Forms.UserControl

#Region " Contrôles "
#End Region

#Region " Champs privés du formulaire "
#End Region

#Region " Déclaration des services "
#End Region

#Region " déclaration des propriétés et variables pour Database "
#End Region

#Region "fonctions ou procedure pour actions sur des evenements "
    ''' <summary>
    ''' Opens the map of the selected event's delivery destination. It requires the CanShowEvt right
    ''' and a selected event id above zero. A delivery is only found when the selected event is a
    ''' rental (see CompleteInfosLivraisonEvtSelected), so for any other event type nothing happens
    ''' and no message is shown.
    ''' </summary>
    Private Sub PlanDestinationLivraisonToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PlanDestinationLivraisonToolStripMenuItem.Click
        Try
            ' The hover tooltip is hidden first so it does not stay over the planning while the
            ' map or a message box opens.
            ToolTipBarreEvt.Hide(Me.PictureBoxCal1Vierge)
            If Me.m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanShowEvt, m_AppContext) Then
                If (m_IdEventSelected > 0) Then
                    Dim LivraisonCourante As Livraison = Nothing
                    LivraisonCourante = CompleteInfosLivraisonEvtSelected(m_IdEventSelected)
                    If IsNothing(LivraisonCourante) = False AndAlso LivraisonCourante.IdEvenement > 0 Then
                        ' The map is only attempted when the delivery has a city, a postal code or
                        ' a GPS value. Otherwise the user is told that the address is missing.
                        If LivraisonCourante.VilleLivraison <> "" Or LivraisonCourante.CPLivraison <> "" OrElse (LivraisonCourante.LatitudeLivraison <> "" Or LivraisonCourante.LongitudeLivraison <> "") Then
                            Me.AffichePlanDestinationLivraison(LivraisonCourante)
                        Else
                            MessageBox.Show("Adresse de livraison non définie ou non trouvée")
                        End If
                    End If
                End If
            Else
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanShowEvt))
            End If
        Catch ex As Exception
            ' Any exception from the services or from Process.Start ends here as a message box, so
            ' the planning control stays usable.
            MessageBox.Show("Erreur :" & ex.Message)
        End Try
    End Sub

    Private Sub FicheÉlémentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FicheÉlémentToolStripMenuItem.Click
        ' Zero means that no item line was clicked in the image, so the item sheet is not opened.
        If Me.m_IdNomItemSelectedInImage > 0 Then
            Me.ToolTipBarreEvt.Hide(Me.PictureBoxCal1Vierge)
            ShowOrUpdateItemFromPlanning(Me.m_IdNomItemSelectedInImage)
        End If
    End Sub

    ''' <summary>
    ''' Shows the clicked item's id in a tooltip and records its group in IdGroupForItemClicked. The
    ''' group is 0 when no item is selected or when the service returns Nothing for the id.
    ''' </summary>
    Private Sub AfficherDétailsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AfficherDétailsToolStripMenuItem.Click
        Dim infos As String
        If Me.m_IdNomItemSelectedInImage > 0 Then
            Dim tmpItemClicked As Item = Me.svcItem.GetItemById(Me.m_IdNomItemSelectedInImage)
            Me.IdGroupForItemClicked = If(IsNothing(tmpItemClicked), 0, tmpItemClicked.IdItemGroup)
            infos = CStr(Me.m_IdNomItemSelectedInImage)
        Else
            Me.IdGroupForItemClicked = 0
            infos = "0"
        End If
        ' ShowAlways keeps the tooltip visible even when the parent form is not active. The offset
        ' (150, -20) is relative to the parent form, not to the picture box.
        Me.ToolTipInfoEvent.ShowAlways = True
        Me.ToolTipInfoEvent.Show(infos, Me.ParentForm, 150, -20)
    End Sub

    ''' <summary>
    ''' Opens the item's classified ad in the default handler for its URL. The ad is only looked up
    ''' when a registered user is present in the application context; otherwise petiteAnnonce stays
    ''' Nothing and the "no ad" message is shown.
    ''' </summary>
    Private Sub AfficherPetiteAnnonceDeLélémentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AfficherPetiteAnnonceDeLélémentToolStripMenuItem.Click
        If Me.m_IdNomItemSelectedInImage > 0 Then
            Dim petiteAnnonce As PetiteAnnonce = Nothing
            Dim helperItem As New ItemHelper
            If IsNothing(Me.m_AppContext) = False AndAlso IsNothing(Me.m_AppContext.CurrentUserRegister) = False Then
                petiteAnnonce = helperItem.GetPetiteAnnonceItem(Me.m_IdNomItemSelectedInImage, Me.m_AppContext.CurrentUserRegister.IdUserRegister)
            End If
            ' An ad counts only when it has a positive id and a non-empty URL. An ad record
            ' without a URL gives the same message as a missing ad.
            If IsNothing(petiteAnnonce) = False AndAlso petiteAnnonce.IdAnnonce > 0 AndAlso petiteAnnonce.UrlAnnonce <> "" Then
                Process.Start(petiteAnnonce.UrlAnnonce)
            Else
                MessageBox.Show("Aucune annonce n'a été trouvé pour cet élément." & Environment.NewLine & _
                                "Vous pouvez créer une petite annonce via la fiche de l'élément")
            End If
        End If
    End Sub

    Private Sub AfficherImagesPhotosElémentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AfficherImagesPhotosElémentToolStripMenuItem.Click
        MessageBox.Show("Fonctionnalité en cours de développement")
    End Sub

    ''' <summary>
    ''' Wired to EmplacementElementsToolStripMenuItem. It requires CanUpdateItem, lets the user edit
    ''' a location for the selected item in a dialog, and then inserts it.
    ''' </summary>
    Private Sub RetourÉlémentsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EmplacementElementsToolStripMenuItem.Click
        Try
            If Me.m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanUpdateItem, m_AppContext) Then
                If Me.m_IdNomItemSelectedInImage > 0 Then
                    Dim tmpItem As Item = Me.svcItem.GetItemById(Me.m_IdNomItemSelectedInImage)
                    ' The returned item must carry the requested id. Otherwise nothing is shown
                    ' and no location is created.
                    If IsNothing(tmpItem) = False AndAlso tmpItem.IdItem = Me.m_IdNomItemSelectedInImage Then
                        ' The progress window is built here but only shown after the user confirms
                        ' the location dialog. Its bar runs from 0 to 10 in steps of 2.
                        Dim CtrlProgress As New CtrlProgressBarSimple
                        CtrlProgress.ProgressBar1.Value = 0
                        CtrlProgress.ProgressBar1.Maximum = 10
                        CtrlProgress.TitreProgressBar = "Création Emplacement, veuillez patienter ..."
                        CtrlProgress.Label1.Text = ""
                        CtrlProgress.Label1.Visible = False
                        CtrlProgress.AfficheUniquementBoutonFermer = True
                        Dim FrmConteneur As New FrmContainer(CtrlProgress)
                        FrmConteneur.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
                        FrmConteneur.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
                        Dim CtrlEmplacement As New CtrlItemEmplacement
                        CtrlEmplacement.AppContext = Me.m_AppContext
                        CtrlEmplacement.m_IdItemSelectedInImagePlanning = Me.m_IdNomItemSelectedInImage
                        ' PerformLoad runs before the control is wrapped in its container, so the
                        ' dialog opens with the item's data already loaded.
                        CtrlEmplacement.PerformLoad()
                        Dim FrmEmplacementContainer As New FrmContainer(CtrlEmplacement)
                        Try
                        ' Order matters. updateItemEmplacement copies the dialog's fields into
                        ' CurrentItemEmplacement before it is read. The insert's returned id is
                        ' written back onto the object. Then the cached locations in the app
                        ' context are refreshed, so the new location is visible.
                        If FrmEmplacementContainer.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                            FrmConteneur.Show()
                            CType(FrmConteneur.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2
                            CtrlEmplacement.updateItemEmplacement()
                            CType(FrmConteneur.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4
                            Dim monEmplacement As ItemEmplacement = CtrlEmplacement.CurrentItemEmplacement
                            CType(FrmConteneur.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6
                            monEmplacement.Id = Me.svcItem.InsertEmplacement(monEmplacement)
                            CType(FrmConteneur.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
                            ' The refresh is given the current time, so it reloads as of the
                            ' moment of the insert.
                            Me.m_helperAppContext.RefreshOrLoadEmplacmentItem(Me.m_AppContext, DateTime.Now)
                            CType(FrmConteneur.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
                            FrmConteneur.Hide()
                        End If
                        Finally
                            ' Both containers are disposed in Finally, so a failed insert or a
                            ' cancelled dialog does not leave the hidden progress form alive. The
                            ' outer Catch still reports the exception.
                            FrmConteneur.Dispose()
                            FrmEmplacementContainer.Dispose()
                        End Try
                    End If
                End If
            Else
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanUpdateItem))
            End If
        Catch ex As Exception
            MessageBox.Show("Erreur :" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the delivery linked to an event, or Nothing. Only a rental
    ''' (EvenementTypeEnum.Location) is searched for a delivery; delivery, site and any other type
    ''' give Nothing, which the caller checks before using the result.
    ''' </summary>
    Protected Function CompleteInfosLivraisonEvtSelected(ByVal _idEvent As Integer) As Livraison
        Dim LocationCourante As New Evenement
        Dim LivraisonCourante As Livraison
        Select Case Me.svcEvt.GetEvenementByIdEvt(_idEvent).IdTypeEvenement
            Case EvenementTypeEnum.Location
                LivraisonCourante = Me.ChercheInfosLivraisonLoc(_idEvent)
            Case EvenementTypeEnum.Livraison
                LivraisonCourante = Nothing
            Case EvenementTypeEnum.Chantier
                LivraisonCourante = Nothing
            Case Else
                LivraisonCourante = Nothing
        End Select

        Return LivraisonCourante
    End Function

    ''' <summary>
    ''' A rental's delivery is stored as a child event linked to it. Only the first link returned
    ''' for the parent is used. Example: links [12, 15] give the delivery of event 12. With no links
    ''' the result is Nothing.
    ''' </summary>
    Private Function ChercheInfosLivraisonLoc(ByVal _IdLocation As Integer) As Livraison
        Dim lstLienEvt As New LienEvenementList
        Dim LivraisonCourante As Livraison = Nothing
        lstLienEvt = Me.svcLienEvt.GetListLienEvenementByIdParent(_IdLocation)
        If lstLienEvt.Count > 0 Then
            LivraisonCourante = New Livraison
            LivraisonCourante = Me.svcLivraison.GetLivraisonByIdEvt(lstLienEvt.Item(0).EvtEnfant)
        End If
        Return LivraisonCourante
    End Function

    ''' <summary>
    ''' Opens a route from the client company's headquarters to the delivery address. It needs a
    ''' working internet connection, a delivery with a positive event id and a client in the app
    ''' context. Without a client nothing happens and no message is shown.
    ''' </summary>
    Private Sub AfficheItineraire(ByVal _LivraisonCourante As Livraison)
        Try
            If Me.m_connexionHelper.CheckForInternetConnection Then
                If IsNothing(_LivraisonCourante) = False AndAlso _LivraisonCourante.IdEvenement > 0 AndAlso Not (IsNothing(Me.m_AppContext.ClientUserLogiciel)) Then
                    Dim helpMaps As New MapsTools
                    Dim sbUrl As New Text.StringBuilder
                    Dim Url As String = ""
                    ' Both ends are resolved first, from stored GPS values or by geocoding an
                    ' address. The route is built from coordinates only when both ends have a
                    ' latitude and a longitude.
                    Dim CoordonneesGpsDepart As CoordonneesGPS = Me.GetCoordonneesGpsDepart(helpMaps, _LivraisonCourante)
                    Dim CoordonneesGpsArrivee As CoordonneesGPS = Me.GetCoordonneesGpsArrivee(helpMaps, _LivraisonCourante)

                    'si on a les cordonnees du depart et de l'arrivée alors on prépare l'itineraire
                    If IsNothing(CoordonneesGpsDepart) = False AndAlso CoordonneesGpsDepart.Longitude <> "" AndAlso CoordonneesGpsDepart.Latitude <> "" AndAlso _
                            IsNothing(CoordonneesGpsArrivee) = False AndAlso _
                            CoordonneesGpsArrivee.Latitude <> "" AndAlso _
                            CoordonneesGpsArrivee.Longitude <> "" Then
                        sbUrl.Append(helpMaps.PrepareUrlForItineraireByGeocode(CoordonneesGpsDepart, CoordonneesGpsArrivee))
                    Else
                        ' Fallback route by text addresses. Each country name defaults to "france"
                        ' and is replaced by the French label only when the lookup returns the
                        ' same country id that was asked for.
                        Dim PaysDepart As String = "france"
                        Dim PaysArrivee As String = "france"
                        Dim tmppays As Pays
                        If Me.m_AppContext.ClientUserLogiciel.Adresse.IdPays > 0 Then
                            tmppays = Me.svcLocalisation.GetPaysByIdPays(Me.m_AppContext.ClientUserLogiciel.Adresse.IdPays)
                            If IsNothing(tmppays) = False AndAlso tmppays.IdPays = Me.m_AppContext.ClientUserLogiciel.Adresse.IdPays Then
                                PaysDepart = tmppays.LibelleFR
                            End If
                        End If
                        If _LivraisonCourante.IdPaysLivraison > 0 Then
                            tmppays = Me.svcLocalisation.GetPaysByIdPays(_LivraisonCourante.IdPaysLivraison)
                            If IsNothing(tmppays) = False AndAlso tmppays.IdPays = _LivraisonCourante.IdPaysLivraison Then
                                PaysArrivee = tmppays.LibelleFR
                            End If
                        End If

                        ' Argument order: departure street, postal code and city, then arrival
                        ' street, postal code and city, then the departure and arrival countries.
                        sbUrl.Append(helpMaps.PrepareUrlForItineraireByAdress( _
                                                                               Me.m_AppContext.ClientUserLogiciel.Adresse.AdresseLigne1, _
                                                                                Me.m_AppContext.ClientUserLogiciel.Adresse.CodePostal, Me.m_AppContext.ClientUserLogiciel.Adresse.Ville, _
                                                                                _LivraisonCourante.AdresseLivraison, _
                                                                                _LivraisonCourante.CPLivraison, _LivraisonCourante.VilleLivraison, _
                                                                                PaysDepart, _
                                                                                PaysArrivee _
                                                                                ))
                    End If
                    Url = sbUrl.ToString
                    If Url IsNot String.Empty Then
                        Process.Start(Url)
                    End If
                End If
            Else
                MessageBox.Show("Erreur, votre connexion Internet ne semble pas être foctionnelle")
            End If
        Catch ex As Exception
            ' Any failure, including a geocoding call, is shown as a message. The control keeps
            ' running.
            MessageBox.Show(ex.Message, "Probleme recherche google map :")
        End Try
    End Sub

    ''' <summary>
    ''' Arrival point of a route. The delivery's stored latitude and longitude are used when both
    ''' are filled. Otherwise, if a postal code or a city exists, the text "address CP city country"
    ''' is geocoded, for example "1 Rue A 75001 Paris france". If neither exists the result is
    ''' Nothing.
    ''' </summary>
    Private Function GetCoordonneesGpsArrivee(ByVal mt As MapsTools, ByVal _LivraisonCourante As Livraison) As CoordonneesGPS
        Dim Coordonnees As CoordonneesGPS = Nothing
        'On récupére les cordonnees de la location
        If _LivraisonCourante.LatitudeLivraison <> "" AndAlso _LivraisonCourante.LongitudeLivraison <> "" Then
            Coordonnees = New CoordonneesGPS
            Coordonnees.Latitude = _LivraisonCourante.LatitudeLivraison
            Coordonnees.Longitude = _LivraisonCourante.LongitudeLivraison
        ElseIf _LivraisonCourante.CPLivraison <> "" OrElse _LivraisonCourante.VilleLivraison <> "" Then
            Dim tmpAdress As String = _LivraisonCourante.AdresseLivraison & " " & _LivraisonCourante.CPLivraison & " " & _LivraisonCourante.VilleLivraison
            Dim tmpPays As Pays = Nothing
            If _LivraisonCourante.IdPaysLivraison > 0 Then
                tmpPays = Me.svcLocalisation.GetPaysByIdPays(_LivraisonCourante.IdPaysLivraison)
            End If
            ' A country id of zero, or a lookup that returns another id or Nothing, falls back to
            ' " france". The geocoder therefore always receives a country word.
            If IsNothing(tmpPays) = False AndAlso tmpPays.IdPays = _LivraisonCourante.IdPaysLivraison Then
                tmpAdress &= " " & tmpPays.LibelleFR
            Else
                tmpAdress &= " france"
            End If
            Coordonnees = mt.getGoogleMapsGeocode(tmpAdress)
        End If
        Return Coordonnees
    End Function

    ''' <summary>
    ''' Departure point of a route: the address of the software's client company. It requires a
    ''' context, a client and a client id above zero; otherwise the result is Nothing. Unlike the
    ''' arrival point, geocoding here needs both the postal code and the city.
    ''' </summary>
    Private Function GetCoordonneesGpsDepart(ByVal mt As MapsTools, ByVal _LivraisonCourante As Livraison) As CoordonneesGPS
        Dim Coordonnees As CoordonneesGPS = Nothing
        'On récupére les cordonnees du siége
        If IsNothing(Me.m_AppContext) = False AndAlso IsNothing(Me.m_AppContext.ClientUserLogiciel) = False AndAlso Me.m_AppContext.ClientUserLogiciel.idClient > 0 Then
            'dans tous les cas on prépare l'adresse du siege
            If Me.m_AppContext.ClientUserLogiciel.Adresse.GPS_Coordonnees.Latitude <> "" AndAlso _
               Me.m_AppContext.ClientUserLogiciel.Adresse.GPS_Coordonnees.Longitude <> "" Then
                Coordonnees = New CoordonneesGPS
                Coordonnees.Latitude = Me.m_AppContext.ClientUserLogiciel.Adresse.GPS_Coordonnees.Latitude
                Coordonnees.Longitude = Me.m_AppContext.ClientUserLogiciel.Adresse.GPS_Coordonnees.Longitude
            ElseIf Me.m_AppContext.ClientUserLogiciel.Adresse.CodePostal <> "" AndAlso Me.m_AppContext.ClientUserLogiciel.Adresse.Ville <> "" Then
                Dim tmpAdress As String = Me.m_AppContext.ClientUserLogiciel.Adresse.AdresseLigne1 & " " & Me.m_AppContext.ClientUserLogiciel.Adresse.CodePostal & " " & Me.m_AppContext.ClientUserLogiciel.Adresse.Ville
                Dim tmpPays As Pays = Nothing
                If Me.m_AppContext.ClientUserLogiciel.Adresse.IdPays > 0 Then
                    tmpPays = Me.svcLocalisation.GetPaysByIdPays(Me.m_AppContext.ClientUserLogiciel.Adresse.IdPays)
                End If
                If IsNothing(tmpPays) = False AndAlso tmpPays.IdPays = Me.m_AppContext.ClientUserLogiciel.Adresse.IdPays Then
                    tmpAdress &= " " & tmpPays.LibelleFR
                Else
                    tmpAdress &= " france"
                End If
                Coordonnees = mt.getGoogleMapsGeocode(tmpAdress)
            End If
        End If
        Return Coordonnees
    End Function

    ''' <summary>
    ''' Opens a map centred on the delivery destination alone. Stored coordinates are preferred;
    ''' otherwise the address, postal code, city and country are used. Url stays String.Empty when
    ''' neither is available, and then nothing is opened.
    ''' </summary>
    Private Sub AffichePlanDestinationLivraison(ByVal _LivraisonCourante As Livraison)
        'TEST GOOGLE API MAPS
        If Me.m_connexionHelper.CheckForInternetConnection Then
            If IsNothing(_LivraisonCourante) = False AndAlso _LivraisonCourante.IdEvenement > 0 Then
                Dim Url As String = String.Empty
                If _LivraisonCourante.LatitudeLivraison <> "" AndAlso _LivraisonCourante.LongitudeLivraison <> "" Then
                    Dim helpMaps As New MapsTools
                    Dim coords As New CoordonneesGPS
                    coords.Latitude = _LivraisonCourante.LatitudeLivraison
                    coords.Longitude = _LivraisonCourante.LongitudeLivraison
                    Url = helpMaps.PrepareRequestGetMapsByGeoCode(coords)
                ElseIf _LivraisonCourante.CPLivraison <> "" OrElse _LivraisonCourante.VilleLivraison <> "" Then
                    Dim helpMaps As New MapsTools
                    ' Same country rule as for routes: "france" unless the delivery's country id
                    ' resolves to a country with that same id.
                    Dim PaysLivraison As String = "france"
                    If _LivraisonCourante.IdPaysLivraison > 0 Then
                        Dim tmppays As Pays = Me.svcLocalisation.GetPaysByIdPays(_LivraisonCourante.IdPaysLivraison)
                        If IsNothing(tmppays) = False AndAlso tmppays.IdPays = _LivraisonCourante.IdPaysLivraison Then
                            PaysLivraison = tmppays.LibelleFR
                        End If
                    End If
                    Url = helpMaps.PrepareRequestGetMapsByAdress( _
                        _LivraisonCourante.AdresseLivraison, _
                        _LivraisonCourante.CPLivraison, _
                        _LivraisonCourante.VilleLivraison, _
                        PaysLivraison)
                End If
                If Url IsNot String.Empty Then
                    Process.Start(Url)
                End If
                Return
            End If
        Else
            ' This message appears only when the connection check fails. A delivery without an id
            ' gives no feedback.
            MessageBox.Show("Erreur, votre connexion Internet ne semble pas être foctionnelle")
        End If
    End Sub

    ''' <summary>
    ''' Fonction pour ajouter ou mettre à jour une location ou le master plan de location
    ''' </summary>
    ''' <param name="tmpLocation"></param>
    ''' <param name="_idChantier"></param>
    ''' <param name="_idItem"></param>
    ''' <param name="_idMasterLoc"></param>
    ''' <remarks></remarks>
    Protected Sub AddOrUpdateLocation(tmpLocation As Location, ByVal _idChantier As Integer, ByVal _idItem As Integer, ByVal _idMasterLoc As Integer)
        ' Shows the rental editor for either an existing rental or a new one, then saves according
        ' to which case applies. Callers choose the mode. A positive _idMasterLoc means a linked
        ' rental is added under that master plan. A tmpLocation with a positive IdEvenement means
        ' that rental is edited. Otherwise a new rental is created. The whole method requires
        ' CanShowEvt.
        If Me.m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanShowEvt, m_AppContext) Then
            Dim CtrlProgress As New CtrlProgressBarSimple
            CtrlProgress.ProgressBar1.Value = 0
            CtrlProgress.ProgressBar1.Maximum = 10
            CtrlProgress.TitreProgressBar = "Recherche des informations, merci de patienter..."
            CtrlProgress.Label1.Text = ""
            CtrlProgress.Label1.Visible = False
            CtrlProgress.AfficheUniquementBoutonFermer = True
            Dim FrmConteneur As New FrmContainer(CtrlProgress)
            FrmConteneur.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            FrmConteneur.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            ' The progress form is shown before the WPF control is built and loaded, and is hidden
            ' at step 10 just before the modal editor opens.
            FrmConteneur.Show()
            Try
            CType(FrmConteneur.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4
            Dim CtrlLocation As New CtrlLocationWpf
            CtrlLocation.AppContext = Me.AppContext
            CType(FrmConteneur.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 7
            If _idItem > 0 Then
                CtrlLocation.IdItemDeImagePlanning = _idItem
            End If
            If _idChantier > 0 Then
                CtrlLocation.IdChantierDeImagePlanning = _idChantier
            End If
            ' A master plan id forces IdEvenement to 0. Example: _idMasterLoc = 5 with an existing
            ' rental 40 turns it into a new rental, so after validation the creation branch runs,
            ' not the update branch.
            If _idMasterLoc > 0 Then
                CtrlLocation.IdMasterLoc = _idMasterLoc
                tmpLocation.IdEvenement = 0
            End If
            CtrlLocation.CurrentLocation = tmpLocation
            If _idMasterLoc <> 0 OrElse tmpLocation.IdEvenement <> 0 Then 'alors ajout location liee apartir du master plan ou de la location deja existante
                ' The editor is flagged for a linked addition only when a master plan is given,
                ' the rental is new and the context has UseLocationLiee enabled.
                If _idMasterLoc > 0 AndAlso IsNothing(tmpLocation) = False AndAlso tmpLocation.IdEvenement = 0 AndAlso Me.m_AppContext.UseLocationLiee Then 'alors ajout d'une location liée
                    CtrlLocation._EstAjoutLocLiee = True
                ElseIf IsNothing(tmpLocation) = False AndAlso tmpLocation.IdEvenement > 0 AndAlso Me.m_AppContext.UseLocationLiee Then 'alors on update une location existante
                End If
            End If

            CType(FrmConteneur.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
            CtrlLocation.PerformLoad()
            CType(FrmConteneur.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 9
            CtrlLocation.ShowLocation()
            CType(FrmConteneur.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
            FrmConteneur.Hide()

            Dim winWpf As WpfContainer
            ' Users with CanFact get the plain container. Otherwise the container also receives
            ' the CanFact right, the context and True.
            If Me.m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanFact, m_AppContext) Then
                winWpf = New WpfContainer(CtrlLocation)
            Else
                winWpf = New WpfContainer(CtrlLocation, UtilisateurDroitEnum.CanFact, m_AppContext, True)
            End If

            Dim EstValide As Boolean
            ' EstValide stays False unless the dialog returns True. Closing or cancelling the
            ' editor therefore skips every save, the redraw and the refresh event below.
            If winWpf.ShowDialog = True Then
                EstValide = True
                winWpf.Close()
            End If

            If EstValide Then
                ' UpdateLocation copies the editor's fields into its Current* objects. It must run
                ' before those objects are passed to the helpers.
                CtrlLocation.UpdateLocation()
                If IsNothing(tmpLocation) = False AndAlso tmpLocation.IdEvenement > 0 Then
                    If Me.m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanFact, m_AppContext) Then
                        ' A direct update is used when linked rentals are off, or when the
                        ' accessory list from before the update has more than one entry. Otherwise
                        ' the update goes through UpdateLocationLiee. Both paths receive the ids
                        ' from before the edit, so the helpers can tell which caution, pricing,
                        ' deposits and delivery were replaced.
                        If IsNothing(Me.m_AppContext) = False AndAlso _
                            ((Me.m_AppContext.UseLocationLiee = False) Or _
                            (IsNothing(CtrlLocation._lstLienItemAccessoireEvtLouerBeforUpdate) = False AndAlso CtrlLocation._lstLienItemAccessoireEvtLouerBeforUpdate.Count > 1)) Then
                            tmpLocation = Me.m_helperEvt.UpdateLocation(CtrlLocation.CurrentMasterLocation,
                                                                    CtrlLocation.CurrentLocation,
                                                                    CtrlLocation.CurrentCaution, CtrlLocation._IdCautionBeforUpdate,
                                                                    CtrlLocation.CurrentTarification, CtrlLocation.CurrentTarification2018,
                                                                    CtrlLocation._IdTarificationBeforUpdate, CtrlLocation._IdTarification2018BeforUpdate,
                                                                    CtrlLocation._lstLienItemAccessoireEvtLouerBeforUpdate,
                                                                    CtrlLocation.CurrentArrhes, CtrlLocation._IdArrhesBeforUpdate,
                                                                    CtrlLocation.CurrentDepotGarantie, CtrlLocation._IdDepotGarantieBeforUpdate,
                                                                    CtrlLocation.CurrentAcompte, CtrlLocation._IdAcompteBeforUpdate)
                            Me.m_helperEvtUI.AddOrUpdateLivraisonFromLocation(CtrlLocation._IdLivraisonBeforUpdate, tmpLocation)
                            Me.m_helperEvt.CreateOrUpdatePopupInfoEvt(tmpLocation)
                        Else
                            Me.m_helperEvtUI.UpdateLocationLiee(CtrlLocation.CurrentMasterLocation,
                                                   CtrlLocation.CurrentCaution, CtrlLocation._IdCautionBeforUpdate,
                                                   CtrlLocation.CurrentTarification, CtrlLocation.CurrentTarification2018,
                                                   CtrlLocation._IdTarificationBeforUpdate, CtrlLocation._IdTarification2018BeforUpdate,
                                                   CtrlLocation._lstLienItemAccessoireEvtLouerBeforUpdate,
                                                   CtrlLocation.CurrentArrhes, CtrlLocation._IdArrhesBeforUpdate,
                                                   CtrlLocation.CurrentDepotGarantie, CtrlLocation._IdDepotGarantieBeforUpdate,
                                                   CtrlLocation.CurrentAcompte, CtrlLocation._IdAcompteBeforUpdate,
                                                   CtrlLocation._IdClientBeforUpdate, CtrlLocation._IdLivraisonBeforUpdate,
                                                   tmpLocation
                                                   )
                        End If

                        Me.DessinePlanning()
                    Else
                        MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanFact))
                    End If
                Else
                    If Me.m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanCreateEvt, m_AppContext) Then
                        ' Creation builds a master plan that holds one or more linked rentals, and
                        ' each rental is then added individually. The CanCreateEvt right is
                        ' checked here, and editing uses CanFact instead.
                        Dim LocationDeplanning As MasterLocation = Me.m_helperEvt.CreateMasterLocation(CtrlLocation.CurrentMasterLocation, CtrlLocation.CurrentLocation, m_AppContext)
                        Dim Compteur As Integer
                        If IsNothing(LocationDeplanning) = False AndAlso LocationDeplanning.ListeLocationLiee.Count > 0 Then
                            ' With a single rental, it is added together with all attached pieces
                            ' from the editor, its delivery is created from the editor, and its
                            ' popup info is written.
                            If LocationDeplanning.ListeLocationLiee.Count = 1 Then
                                For Each tmpLoc As Location In LocationDeplanning.ListeLocationLiee
                                    tmpLocation = Me.m_helperEvt.AddLocation(tmpLoc, CtrlLocation.CurrentCaution, CtrlLocation.CurrentTarification, CtrlLocation.CurrentTarification2018, CtrlLocation.CurrentArrhes, CtrlLocation.CurrentDepotGarantie, CtrlLocation.CurrentAcompte)
                                    Me.AddOrUpdateLivraisonFromLocation(CtrlLocation, tmpLoc)
                                    Me.m_helperEvt.CreateOrUpdatePopupInfoEvt(tmpLocation)
                                Next
                            Else
                                Compteur = 0
                                Dim LivraisonMAEvt As Livraison = Nothing
                                Dim ClauseMAEvt As Caution = Nothing
                                Dim ArrhesMAEvt As Arrhes = Nothing
                                Dim DepotGarantieMAEvt As DepotGarantie = Nothing
                                Dim AcompteMAEvt As Acompte = Nothing
                                For Each tmpLoc As Location In LocationDeplanning.ListeLocationLiee
                                    Compteur = Compteur + 1
                                    ' From the second rental on, a 2018 pricing whose scope is
                                    ' UniquementLocationEnCours is dropped from the editor.
                                    ' Example: three linked rentals give that pricing only to the
                                    ' first, and the second and third get Nothing.
                                    If Compteur > 1 Then
                                        If IsNothing(CtrlLocation.CurrentTarification2018) = False AndAlso CtrlLocation.CurrentTarification2018.IdTarification2018 > 0 AndAlso CtrlLocation.CurrentTarification2018.PorteeTarification = Tarificatrion2018PorteeEnum.UniquementLocationEnCours Then
                                            CtrlLocation.CurrentTarification2018 = Nothing
                                        End If
                                    End If
                                    ' The first rental receives the caution, arrhes, deposit and
                                    ' acompte from the editor, and its delivery is created. That
                                    ' delivery is read back into LivraisonMAEvt so it can be
                                    ' cloned for the following rentals.
                                    If Compteur = 1 Then
                                        'premiere iteration de la boucle on ajoute les pieces lieés a la location + la livraison
                                        tmpLocation = Me.m_helperEvt.AddLocation(tmpLoc, CtrlLocation.CurrentCaution, CtrlLocation.CurrentTarification, CtrlLocation.CurrentTarification2018, CtrlLocation.CurrentArrhes, CtrlLocation.CurrentDepotGarantie, CtrlLocation.CurrentAcompte)
                                        Me.AddOrUpdateLivraisonFromLocation(CtrlLocation, tmpLoc)
                                        LivraisonMAEvt = Me.m_helperEvt.GetLivraisonDeLaLoc(tmpLoc)
                                        Me.m_helperEvt.CreateOrUpdatePopupInfoEvt(tmpLocation)
                                    Else
                                        'deuxieme iteration de la boucle on clone les pieces louées ajoutées et la livraison
                                        'mais on ajoute des locations enfant sur les pieces clonées
                                        tmpLocation = Me.m_helperEvt.AddLocation(tmpLoc, ClauseMAEvt, CtrlLocation.CurrentTarification, CtrlLocation.CurrentTarification2018, ArrhesMAEvt, DepotGarantieMAEvt, AcompteMAEvt)
                                        ' The delivery is cloned onto each later rental only if
                                        ' the first rental really received a delivery with a
                                        ' positive event id.
                                        If IsNothing(LivraisonMAEvt) = False AndAlso LivraisonMAEvt.IdEvenement > 0 Then
                                            Me.m_helperEvt.CloneLaLivraison(LivraisonMAEvt, tmpLocation)
                                        End If
                                        Me.m_helperEvt.CreateOrUpdatePopupInfoEvt(tmpLocation)
                                    End If
                                Next
                            End If
                        End If
                        Me.DessinePlanning()
                    Else
                        MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanCreateEvt))
                    End If
                End If
                ' Raised after any validated edit, even when the save was refused for missing
                ' rights, so listeners refresh their messages.
                RaiseEvent DeclencheRaffraichissementMessage(Me, EventArgs.Empty)
            End If
            Finally
                ' The progress form is disposed even when a helper throws. There is no Catch here,
                ' so the exception then propagates to the caller.
                FrmConteneur.Dispose()
            End Try
        Else
            MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanShowEvt))
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the user has CanFact, the rental has a positive id, and the event
    ''' helper's IsoleLocation returns a value above zero. Otherwise it returns False, with a rights
    ''' message in the first case.
    ''' </summary>
    Private Function IsoleLocation(ByVal _tmpLocation As Location) As Boolean
        Dim res As Boolean = False
        If Me.m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanFact, m_AppContext) Then
            If IsNothing(_tmpLocation) = False AndAlso _tmpLocation.IdEvenement > 0 Then
                ' A fresh EvenementHelper bound to this control's context is created for each
                ' call, rather than reusing m_helperEvt.
                Dim EvenementHlp As EvenementHelper = New EvenementHelper With {
                    .AppContext = Me.AppContext
                }
                If EvenementHlp.IsoleLocation(_tmpLocation) > 0 Then
                    res = True
                End If
            End If
        Else
            MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanFact))
        End If
        Return res
    End Function

    ''' <summary>
    ''' Closes a rental through a new EvenementHelper and returns its result. It returns False
    ''' without calling the helper when the rental is Nothing or has no positive id, or when CanFact
    ''' is missing.
    ''' </summary>
    Private Function CloturerLocation(ByVal _tmpLocation As Location) As Boolean
        Dim res As Boolean = False
        If Me.m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanFact, m_AppContext) Then
            If IsNothing(_tmpLocation) = False AndAlso _tmpLocation.IdEvenement > 0 Then
                Dim EvenementHlp As EvenementHelper = New EvenementHelper With {
                    .AppContext = Me.AppContext
                }
                res = EvenementHlp.CloturerLocation(_tmpLocation)
            End If
        Else
            MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanFact))
        End If
        Return res
    End Function

    ''' <summary>
    ''' Creates or updates the delivery of a rental from the editor's pre-edit delivery id, then
    ''' redraws the planning. When several rentals are created, the planning is therefore redrawn
    ''' once per rental that gets a delivery, and again at the end.
    ''' </summary>
    Protected Sub AddOrUpdateLivraisonFromLocation(ByVal _control As CtrlLocationWpf, ByVal _tmpLocation As Location)
        m_helperEvtUI.AddOrUpdateLivraisonFromLocation(_control._IdLivraisonBeforUpdate, _tmpLocation)
        Me.DessinePlanning()
    End Sub
#End Region

End Class
