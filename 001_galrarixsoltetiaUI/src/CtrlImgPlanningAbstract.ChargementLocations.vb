Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.UiLib
Imports System.ComponentModel

Partial Public Class CtrlImgPlanningAbstract
    Inherits UserControl
    Implements INotifyPropertyChanged

#Region "Methodes de traitement et filtre des données"

    ''' <summary>
    ''' Fills ParamCal2.DictionnaryDoublonItemInSameDay and NbLigneSuppCauseDoublonLoc from the
    ''' period 2 rentals. The dictionary must exist, and every location that falls in a slot
    ''' must already have LstItemLouer set by RechercheItemLouer, because For Each over Nothing
    ''' throws.
    ''' </summary>
    Protected Sub ChercheDoublonLocItemInSameDayCal2(ByVal _Chantier As Chantier)
        Dim oListTemp As New List(Of Integer) 'liste temporaire pour eliminer les doublons dats le même jour
        Dim oListeItemsEnDoublonDeLaJournee As New ItemList
        Dim oDateColonneEnCours As Date
        ' This is the slot width in hours. With NbPeriodeInJour = 2 each slot is 12 h, and
        ' with 4 it is 6 h. A value of 0 gives an infinite width, and AddHours then throws.
        Dim oEcartheure As Double = 24 / m_AppContext.NbPeriodeInJour
        Dim oDateDebCase As Date
        Dim oDateFinCase As Date
        Dim oListTempExtraction As New Dictionary(Of Integer, Integer)

        oDateColonneEnCours = m_DateDebutMois2

        ' Only the date part is compared, so slots are scanned up to the midnight that starts
        ' the end day. Slots on m_DateFinMois2's own day are never checked.
        While oDateColonneEnCours.Date < m_DateFinMois2.Date
            oDateDebCase = oDateColonneEnCours
            oDateFinCase = oDateColonneEnCours.AddHours(oEcartheure)

            'la condition teste si la Location est comprise entre deux dates pour traitement est validé si elle correspond à la colonne
            For Each oLoc As Location In _Chantier.ParamCal2.LocationList
                ' A start equal to the slot start, an end equal to the slot end, or a location
                ' covering the whole slot all count as falling in the slot.
                If (((oLoc.DateDebut >= oDateDebCase AndAlso oLoc.DateDebut < oDateFinCase) _
                    Or (oLoc.DateFin > oDateDebCase AndAlso oLoc.DateFin <= oDateFinCase) _
                    Or (oLoc.DateDebut <= oDateDebCase AndAlso oLoc.DateFin >= oDateFinCase))) Then

                    'compte le nombre de fois que l'item apparait
                    For Each oItem As Item In oLoc.LstItemLouer

                        If oListTempExtraction.ContainsKey(oItem.IdItem) Then
                            ' Every occurrence of the item in this slot is counted, including
                            ' the first one, so the value is the number of lines the item
                            ' needs here.
                            oListTempExtraction(oItem.IdItem) += 1
                        Else
                            oListTempExtraction.Add(oItem.IdItem, 1)
                        End If

                        'test si l'item est déjà present dans la liste des doublons pour la meme journée, si il ne l'est pas on le rajoute
                        'Si l'item en cours est deja present dans la liste, 
                        'on le rajoute dans la liste des doublons detecté sur la journée
                        If oListTemp.Contains(oItem.IdItem) Then
                            ' An item seen three times in one slot is added twice. This
                            ' does no harm because the dictionary update below only keeps
                            ' the highest count.
                            oListeItemsEnDoublonDeLaJournee.Add(oItem)
                        Else
                            'sinon on l'ajoute à la liste temporaire des items traités
                            oListTemp.Add(oItem.IdItem)
                        End If

                    Next
                End If
            Next

            If oListeItemsEnDoublonDeLaJournee.Count > 0 Then
                'on boucle sur chansue item en doublons pour cette journée
                For Each oItm As Item In oListeItemsEnDoublonDeLaJournee
                    Dim oNbLigneEnDoublons As Integer = 0
                    'si l'item en cours à des doublons alors on récupére le nombre de fois qu'il apparait
                    If oListTempExtraction.ContainsKey(oItm.IdItem) Then oNbLigneEnDoublons = oListTempExtraction(oItm.IdItem)

                    ' For each item the dictionary keeps the highest line count found in any
                    ' single slot, not a total over the period.
                    If _Chantier.ParamCal2.DictionnaryDoublonItemInSameDay.ContainsKey(oItm.IdItem) Then
                        'dans le cas où l'item est deja present dans le dictionnaire et que son compte enregistré est 
                        'inferieur au nombre de fois trouver pour cette journée, alors on met son compte en adéquation
                        If _Chantier.ParamCal2.DictionnaryDoublonItemInSameDay(oItm.IdItem) < oNbLigneEnDoublons Then _Chantier.ParamCal2.DictionnaryDoublonItemInSameDay(oItm.IdItem) = oNbLigneEnDoublons
                    Else
                        'dans le cas où l'item n'est pas deja present dans le dictionnaire, alors on l'ajoute avec sont compte
                        _Chantier.ParamCal2.DictionnaryDoublonItemInSameDay.Add(oItm.IdItem, oNbLigneEnDoublons)
                    End If

                Next
            End If
            'on passe à la colonne suivante
            oListTemp.Clear()
            oListeItemsEnDoublonDeLaJournee.Clear()
            oListTempExtraction.Clear()
            oDateColonneEnCours = oDateColonneEnCours.AddHours(oEcartheure)
        End While

        If _Chantier.ParamCal2.DictionnaryDoublonItemInSameDay.Count > 0 Then
            For Each oKeyval As KeyValuePair(Of Integer, Integer) In _Chantier.ParamCal2.DictionnaryDoublonItemInSameDay
                ' Each item needs one line anyway, so only the surplus is added. An item found
                ' 3 times in one slot adds 2 lines. Neither this counter nor the dictionary is
                ' reset here, so the caller must start them empty or earlier values are kept
                ' and added again.
                _Chantier.ParamCal2.NbLigneSuppCauseDoublonLoc += (oKeyval.Value - 1)
            Next
        End If

    End Sub

    Protected Sub EgaliseDoublonCa1AndCal2(ByVal _Chantier As Chantier)

        If _Chantier.ParamCal1.DictionnaryDoublonItemInSameDay IsNot Nothing AndAlso _Chantier.ParamCal2.DictionnaryDoublonItemInSameDay IsNot Nothing Then

            Dim oDictDoublons As New Dictionary(Of Integer, Integer)

            ' When both dictionaries are empty, oDictDoublons stays a new empty dictionary and
            ' the counters keep their earlier values until they are levelled below.
            If _Chantier.ParamCal1.DictionnaryDoublonItemInSameDay.Count > 0 AndAlso _Chantier.ParamCal2.DictionnaryDoublonItemInSameDay.Count > 0 Then
                ' This is the same instance as ParamCal1's dictionary, not a copy, so the
                ' merge below changes Cal1's dictionary in place.
                oDictDoublons = _Chantier.ParamCal1.DictionnaryDoublonItemInSameDay

                For Each oKv As KeyValuePair(Of Integer, Integer) In _Chantier.ParamCal2.DictionnaryDoublonItemInSameDay

                    If oDictDoublons.ContainsKey(oKv.Key) Then

                        Dim oKvExist As KeyValuePair(Of Integer, Integer) = oDictDoublons.Single(Function(x) x.Key = oKv.Key)

                        ' The merge keeps the larger count per item. Example: Cal1 {5:2} and
                        ' Cal2 {5:3, 8:2} give {5:3, 8:2}, which means 2 + 1 = 3 extra lines
                        ' for each calendar.
                        If oKvExist.Value < oKv.Value Then
                            oDictDoublons(oKv.Key) = oKv.Value
                        End If

                    Else
                        oDictDoublons.Add(oKv.Key, oKv.Value)
                    End If
                Next
            ElseIf Not _Chantier.ParamCal1.DictionnaryDoublonItemInSameDay.Count = 0 AndAlso _Chantier.ParamCal2.DictionnaryDoublonItemInSameDay.Count = 0 Then
                oDictDoublons = _Chantier.ParamCal1.DictionnaryDoublonItemInSameDay
            ElseIf _Chantier.ParamCal1.DictionnaryDoublonItemInSameDay.Count = 0 AndAlso Not _Chantier.ParamCal2.DictionnaryDoublonItemInSameDay.Count = 0 Then
                oDictDoublons = _Chantier.ParamCal2.DictionnaryDoublonItemInSameDay
            End If

            If oDictDoublons.Count > 0 Then
                _Chantier.ParamCal1.NbLigneSuppCauseDoublonLoc = 0
                _Chantier.ParamCal2.NbLigneSuppCauseDoublonLoc = 0

                For Each oKeyVal As KeyValuePair(Of Integer, Integer) In oDictDoublons
                    _Chantier.ParamCal1.NbLigneSuppCauseDoublonLoc += oKeyVal.Value - 1
                    _Chantier.ParamCal2.NbLigneSuppCauseDoublonLoc += oKeyVal.Value - 1
                Next
            End If
            'on cale les hauteurs d'image de chaque calendrier pour que le nombre de ligne supplementaire soit identique
            If _Chantier.ParamCal2.NbLigneSuppCauseDoublonLoc > _Chantier.ParamCal1.NbLigneSuppCauseDoublonLoc Then
                _Chantier.ParamCal1.NbLigneSuppCauseDoublonLoc = _Chantier.ParamCal2.NbLigneSuppCauseDoublonLoc
            ElseIf _Chantier.ParamCal2.NbLigneSuppCauseDoublonLoc < _Chantier.ParamCal1.NbLigneSuppCauseDoublonLoc Then
                _Chantier.ParamCal2.NbLigneSuppCauseDoublonLoc = _Chantier.ParamCal1.NbLigneSuppCauseDoublonLoc
            End If

            ' Both calendars now share one dictionary instance, so a later change made through
            ' either one is seen by the other.
            _Chantier.ParamCal1.DictionnaryDoublonItemInSameDay = oDictDoublons
            _Chantier.ParamCal2.DictionnaryDoublonItemInSameDay = oDictDoublons

            'on vérifie que le dictionnaire de la cal1 à bien été calculé pour caler les lignes pour
            'la cal 2
            If _Chantier.ParamCal2.LocationList IsNot Nothing AndAlso _Chantier.ParamCal2.LocationList.Count > 0 AndAlso _
            _Chantier.ParamCal1.DictionnaryDoublonItemInSameDay.Count > 0 Then

                ' ParamCal1.LocationList is read without a null check, so it must be loaded,
                ' as ChargeLocationDuChantier does.
                For Each oKP As KeyValuePair(Of Integer, Integer) In _Chantier.ParamCal1.DictionnaryDoublonItemInSameDay
                    Dim oIdItem As Integer = oKP.Key

                    'on boucle sur chaque location de la 1ere partie
                    For Each oLoc As Location In _Chantier.ParamCal1.LocationList

                        Dim oNumLigneAcaler As Integer
                        'test si la location contient l'id de l'item de la boucle sur le dictionnaire
                        If oLoc.ListIdItemsLier.Contains(oIdItem) Then
                            oNumLigneAcaler = oLoc.NumLigneDoublonInCal1

                            For Each oLocCal2 As Location In _Chantier.ParamCal2.LocationList
                                'si la location correspond alors on stock le numero de la ligne contenant 
                                'l'item en doublons pour la cal 1
                                If oLocCal2.IdEvenement = oLoc.IdEvenement Then
                                    ' A rental that spans both periods appears in both lists
                                    ' with the same IdEvenement, and here its Cal2 entry takes
                                    ' the line used in Cal1. A location holding several
                                    ' duplicated items is visited once per item, and each pass
                                    ' writes the same value.
                                    oLocCal2.NumLigneDoublon = oLoc.NumLigneDoublonInCal1
                                End If
                            Next

                        End If
                    Next
                Next
            End If
        End If

    End Sub

    ''' <remarks>Au chargement d'un chantier sélectionné, CA1 et CA2 sont calé sur les même ligne Item</remarks>
    Protected Sub AligneBarreLocationDoublonItem()

        ' This differs from EgaliseDoublonCa1AndCal2 in two ways: it also copies
        ' NumLigneDoublonInCal1 onto the Cal2 location, and it runs over every active chantier
        ' in m_ListChantier.
        For Each oChantier As Chantier In m_ListChantier
            ' ParamCal1.DictionnaryDoublonItemInSameDay is read without a null check once the
            ' earlier conditions hold, so it must exist for those chantiers.
            If oChantier.EstActif AndAlso oChantier.LstItemRattacher IsNot Nothing _
            AndAlso oChantier.LstItemRattacher.Count > 0 _
            AndAlso oChantier.ParamCal2.LocationList IsNot Nothing _
            AndAlso oChantier.ParamCal2.LocationList.Count > 0 _
            AndAlso oChantier.ParamCal1.DictionnaryDoublonItemInSameDay.Count > 0 Then

                For Each oKP As KeyValuePair(Of Integer, Integer) In oChantier.ParamCal1.DictionnaryDoublonItemInSameDay
                    Dim oIdItem As Integer = oKP.Key

                    'on boucle sur chaque location de la 1ere partie
                    For Each oLoc As Location In oChantier.ParamCal1.LocationList

                        Dim oNumLigneAcaler As Integer
                        'test si la location contient l'id de l'item de la boucle sur le dictionnaire
                        If oLoc.ListIdItemsLier.Contains(oIdItem) Then
                            oNumLigneAcaler = oLoc.NumLigneDoublonInCal1

                            For Each oLocCal2 As Location In oChantier.ParamCal2.LocationList
                                'si la location correspond alors on stock le numero de la ligne contenant 
                                'l'item en doublons pour la cal 1
                                If oLocCal2.IdEvenement = oLoc.IdEvenement Then
                                    oLocCal2.NumLigneDoublon = oLoc.NumLigneDoublonInCal1
                                    oLocCal2.NumLigneDoublonInCal1 = oLoc.NumLigneDoublonInCal1
                                End If
                            Next
                        End If
                    Next
                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Charge la liste des items qui ont été rattaché au chantier passé en paramètre dans lbase et les filtres rentrés dans le menu recherche
    ''' Les liste d'item de toutes les cad de cal1 et cal2 sont identiques
    ''' </summary>
    ''' <param name="_Chantier"></param>
    ''' <remarks></remarks>
    Protected Overridable Sub ChargeItemDuChantier(ByVal _Chantier As Chantier)
        ' The lists are reset first so that a chantier with no matching items ends with empty
        ' lists rather than those from an earlier load.
        _Chantier.ParamCal1.ItemList = New ItemList
        _Chantier.ParamCal2.ItemList = New ItemList
        _Chantier.LstItemRattacher = New ItemList

        'test si de base la liste des items n'a pas encore été créée ou si elle est à nothing, cela est fait pour filtrer avec la recherche
        'des item avec le moteur de recherche du menu recherche
        If Me.m_ListAllItem Is Nothing OrElse Me.m_ListAllItem.Count = 0 Then
            'test si les filtres de recherches sont différents de vide
            If Me.m_RestrictionAffichageMotCle <> String.Empty _
            Or Me.m_RestrictionAffichageItemImmat <> String.Empty _
            Or Me.m_RestrictionAffichageItemRef <> String.Empty Then

                Dim oFiltreItem As New ItemFiltre

                oFiltreItem.MotCle = m_RestrictionAffichageMotCle
                oFiltreItem.Immatriculation = Me.m_RestrictionAffichageItemImmat
                oFiltreItem.Reference = Me.m_RestrictionAffichageItemRef
                Me.m_ListAllItem = svcItem.GetItemListByFiltre(oFiltreItem, m_AppContext.ModeClassementItem, "")
            Else
                'On récupere la liste des items qui ont un lien avec le chantier de la liste
                Me.m_ListAllItem = svcItem.GetItemList(m_AppContext.ModeClassementItem)
            End If

        End If

        ' The item/chantier links follow the same cache rule: they are fetched once and reused
        ' for every chantier.
        If Me.m_ListAllLienItemChantier Is Nothing OrElse Me.m_ListAllLienItemChantier.Count = 0 Then
            Me.m_ListAllLienItemChantier = svcChantier.GetLienChantierItemList()
        End If

        If Me.m_ListAllItem IsNot Nothing AndAlso Me.m_ListAllItem.Count > 0 _
        AndAlso Me.m_ListAllLienItemChantier IsNot Nothing AndAlso m_ListAllLienItemChantier.Count > 0 Then
            Dim oListIdGroupItem As New List(Of Integer)
            Dim oListIdTempGroupItem = Me.m_AppContext.DisplayedIdtemGroupList

            ' With a group restriction, that group is kept only if it is among the displayed
            ' groups. Otherwise the list is empty and the chantier gets no items.
            If m_RestrictionAffichageIdGroupItem > 0 Then
                If oListIdTempGroupItem IsNot Nothing AndAlso oListIdTempGroupItem.Count > 0 Then
                    For Each oId As Integer In oListIdTempGroupItem
                        If oId = m_RestrictionAffichageIdGroupItem Then oListIdGroupItem.Add(oId)
                    Next
                End If
            Else
                ' This takes the displayed list itself, not a copy.
                oListIdGroupItem = oListIdTempGroupItem
            End If

            If oListIdGroupItem IsNot Nothing AndAlso oListIdGroupItem.Count > 0 Then
                Dim oListTempItem As New ItemList
                If m_RestrictionAffichageIdItem > 0 Then
                    oListTempItem = Me.m_ListAllItem.getListItemByIdChantierAndGroupItemAAfficher(_Chantier.IdChantier, Me.m_ListAllLienItemChantier, oListIdGroupItem, m_RestrictionAffichageIdItem)
                Else
                    oListTempItem = Me.m_ListAllItem.getListItemByIdChantierAndGroupItemAAfficher(_Chantier.IdChantier, Me.m_ListAllLienItemChantier, oListIdGroupItem, 0)
                End If


                ' Any other mode keeps the order returned by
                ' getListItemByIdChantierAndGroupItemAAfficher. A Nothing Libelle makes the
                ' sort throw.
                If m_AppContext.ModeClassementItem = ModeClassementItemEnum.ParOrdreAffichageClassique Then
                    oListTempItem.Sort(Function(x, y) x.OrdreAffichage.CompareTo(y.OrdreAffichage))
                ElseIf m_AppContext.ModeClassementItem = ModeClassementItemEnum.ParOrdreAlphabetique Then
                    oListTempItem.Sort(Function(x, y) x.Libelle.CompareTo(y.Libelle))
                End If

                ' Both calendars and LstItemRattacher share this one ItemList instance, which
                ' keeps their item lines identical.
                _Chantier.ParamCal1.ItemList = oListTempItem
                _Chantier.ParamCal2.ItemList = oListTempItem
                _Chantier.LstItemRattacher = oListTempItem

                'ajoute le chantier à la liste des chantiers contenant des items 
                If _Chantier.LstItemRattacher IsNot Nothing AndAlso _Chantier.LstItemRattacher.Count > 0 Then
                    ' There is no duplicate check, so loading the same chantier twice adds it
                    ' twice.
                    Me.m_ListChantierAvecItem.Add(_Chantier)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' 273 charge toutes les locations de la periode 1; date des mois affiché de la cal1,
    '''  Et toutes les associations de la table Evenement_Item_accessoire_Qte repondant au crtiere de base 
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub ChargeAllLocationInPeriodeCal1()
        'protection car date recalcules à chaque affichage
        If m_DateDebutMois1 <> DateTime.MinValue _
        And m_DateFinMois1 <> DateTime.MinValue Then
            ' Ids from the previously displayed period must not be sent along with the new
            ' ones.
            m_ListIdEvtCal1.Clear()
            'on récupere toutes les location présent pour toute les chantier de la periode d'affichage
            Me.m_ListAllLocationPeriodeCal1 = svcLocation.GetLocationListByPlageDate(m_DateDebutMois1, m_DateFinMois1, True)

            'construit la liste d'Idevt pour le LienEvtItemAcc
            If Me.m_ListAllLocationPeriodeCal1 IsNot Nothing AndAlso Me.m_ListAllLocationPeriodeCal1.Count > 0 Then
                For Each oLoc As Location In Me.m_ListAllLocationPeriodeCal1
                    m_ListIdEvtCal1.Add(oLoc.IdEvenement)
                Next

                ' When the period has no rentals this call is skipped and
                ' m_ListAllLienEvtItemCal1 keeps its previous content.
                ' ChargeLocationDuChantier then skips RechercheItemLouer for Cal1, so that
                ' content is not read.
                m_ListAllLienEvtItemCal1 = svcLienItemAccessoireEvt.GetLienItemAccessoireEventListByListIdEvent(m_ListIdEvtCal1)

            End If


        End If
    End Sub

    ''' <summary>
    ''' 273 charge toutes les locations de la periode 2, date des mois affiché de la cal2, on ne prend pas les lignes horaires
    ''' Et toutes les associations de la table Evenement_Item_accessoire_Qte repondant au crtiere de base 
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub ChargeAllLocationInPeriodeCal2()

        'protection car date recalcules à chaque affichage
        If m_DateDebutMois2 <> Nothing And m_DateFinMois2 <> Nothing Then
            ' The guard above compares with Nothing, which for a Date means DateTime.MinValue,
            ' the same test as for Cal1.
            m_ListIdEvtCal2.Clear()
            'on récupere toutes les location présent pour toute les chantier de la periode d'affichage
            Me.m_ListAllLocationPeriodeCal2 = svcLocation.GetLocationListByPlageDate(m_DateDebutMois2, m_DateFinMois2, True)


            'construit la liste d'Idevt pour le LienEvtItemAcc
            If Me.m_ListAllLocationPeriodeCal2 IsNot Nothing AndAlso Me.m_ListAllLocationPeriodeCal2.Count > 0 Then
                For Each oLoc As Location In Me.m_ListAllLocationPeriodeCal2
                    m_ListIdEvtCal2.Add(oLoc.IdEvenement)
                Next

                m_ListAllLienEvtItemCal2 = svcLienItemAccessoireEvt.GetLienItemAccessoireEventListByListIdEvent(m_ListIdEvtCal2)
            End If


        End If
    End Sub

    ''' <summary>
    ''' Pour le chantier passé en paramètre, on récupere dans la list All location charger
    ''' </summary>
    ''' <param name="_chantier"></param>
    ''' <remarks></remarks>
    Protected Sub ChargeLocationDuChantier(ByVal _chantier As Chantier)

        'Procedure de balayage des location de la liste chantier pour extraire ceux du chantier
        _chantier.ParamCal1.LocationList = New LocationList
        ' RechercheItemLouer reads ParamCal1.ItemList, so ChargeItemDuChantier must run first
        ' for the same chantier or no rented item is found. If the period has no rentals, the
        ' list stays empty and RechercheItemLouer is skipped.
        If Me.m_ListAllLocationPeriodeCal1 IsNot Nothing AndAlso Me.m_ListAllLocationPeriodeCal1.Count > 0 Then
            For Each oLoc As Location In Me.m_ListAllLocationPeriodeCal1
                If oLoc.IdChantier = _chantier.IdChantier Then
                    _chantier.ParamCal1.LocationList.Add(oLoc)
                End If
            Next
            'recherche des items loués
            RechercheItemLouer(_chantier.ParamCal1)
        End If

        _chantier.ParamCal2.LocationList = New LocationList
        If Me.m_ListAllLocationPeriodeCal2 IsNot Nothing AndAlso Me.m_ListAllLocationPeriodeCal2.Count > 0 Then
            For Each oLoc As Location In Me.m_ListAllLocationPeriodeCal2
                If oLoc.IdChantier = _chantier.IdChantier Then
                    _chantier.ParamCal2.LocationList.Add(oLoc)
                End If
            Next
            'recherche des items loués
            RechercheItemLouer(_chantier.ParamCal2)
        End If


    End Sub


    ''' <summary>
    ''' Permet de filtrer les items loués dans une location : recherche des items qui sont bien louer par le client et pas juste associé
    ''' au type d'evenement location
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub RechercheItemLouer(ByVal _objParamCal As ParametrageCalendrier)
        'ajout d'une condition : si l'item est uniquement associé au type d'evt location, il n'est pas pris en compte, seul les items
        'associés à l'event location alors il sont utilisés pour des prestation, ils ne sont pas loués

        'Ayant supprimé la table item prestation du modele de donnée, les items louer sont desormais ceux associé aux events locations
        Dim oListeDesIdItemDejaTraite As New List(Of Integer) 'utiliser pour eviter les doublons d'items

        If _objParamCal.LocationList IsNot Nothing Then
            Dim oListIdEvt As New List(Of Integer)
            For Each oLoc As Location In _objParamCal.LocationList
                oListIdEvt.Add(oLoc.IdEvenement)
            Next

            ' An IdCalendrier other than 1 or 2 leaves this at Nothing, and no rented item is
            ' set.
            Dim oListLienEvtItem As LienItemAccessoireChantierEventEtapeList = Nothing
            'on compare l'id des calendrier dans le but de charger les lien evt/item correspondant à la cal en cours
            If _objParamCal.IdCalendrier = 1 Then
                If Me.m_ListAllLienEvtItemCal1 Is Nothing Then Me.m_ListAllLienEvtItemCal1 = New LienItemAccessoireChantierEventEtapeList
                oListLienEvtItem = m_ListAllLienEvtItemCal1.GetByListIdEvt(oListIdEvt)
            ElseIf _objParamCal.IdCalendrier = 2 Then
                If Me.m_ListAllLienEvtItemCal2 Is Nothing Then Me.m_ListAllLienEvtItemCal2 = New LienItemAccessoireChantierEventEtapeList
                oListLienEvtItem = m_ListAllLienEvtItemCal2.GetByListIdEvt(oListIdEvt)
            End If

            'si la liste a été charger
            If Not oListLienEvtItem Is Nothing Then
                For Each oLoc As Location In _objParamCal.LocationList
                    ' The reset happens per location, so an item linked several times to one
                    ' event is listed once for it but can still be listed for other locations.
                    oListeDesIdItemDejaTraite.Clear()
                    For Each oLienEvtItem As LienItemAccessoireChantierEtapeEvent In oListLienEvtItem

                        'si l'idevt = à l'evt de l location en cours
                        If oLienEvtItem.IdEvenement = oLoc.IdEvenement Then

                            ' LstItemLouer is created only for a location with at least one
                            ' link, and it is only appended to, never cleared. Running this
                            ' twice on the same location objects lists its items twice.
                            If oLoc.LstItemLouer Is Nothing Then oLoc.LstItemLouer = New ItemList

                            'si la liste ne contient pas déjà l'item 
                            If oListeDesIdItemDejaTraite.Contains(oLienEvtItem.IdItem) = False Then
                                ' Only items in the chantier's filtered ItemList are kept, and
                                ' a link to any other item is dropped.
                                For Each oItem As Item In _objParamCal.ItemList
                                    If oItem.IdItem = oLienEvtItem.IdItem Then
                                        'On ajoute àly'item à l listr des item louer pour l'evt location en cours 
                                        'dans la liste temporaire des itemtraité
                                        oLoc.LstItemLouer.Add(oItem)
                                        oListeDesIdItemDejaTraite.Add(oItem.IdItem)
                                    End If
                                Next
                            End If
                        End If
                    Next
                Next
            End If
        End If
    End Sub


#End Region

#Region "Menu Contextuel sur barre evenement"
    Protected Sub AddOrUpdateEventSelected(_idEvent As Integer, _OperationMenuEnum As OperationMenuEnum)
        Dim oEvt As New Evenement
        Dim oIdTypeEvt = svcEvt.GetEvenementByIdEvt(_idEvent).IdTypeEvenement

        ' Only event type 1 is handled. Types 2 and 3, and any other value, return without
        ' doing anything.
        Select Case oIdTypeEvt
            Case EvenementTypeEnum.Location
                Dim oLoc As New Location
                oLoc = svcLocation.GetLocationByIdEvt(_idEvent)

                Select Case _OperationMenuEnum
                    Case OperationMenuEnum.UpdateLocation
                        ' UpdateLocation keeps IdMasterLocation, while Dupliquer passes 0 in its
                        ' place.
                        Me.AddOrUpdateLocation(oLoc, 0, 0, oLoc.IdMasterLocation)
                    Case OperationMenuEnum.Dupliquer
                        Me.AddOrUpdateLocation(oLoc, 0, 0, 0)
                    Case OperationMenuEnum.IsoleLocationLiee
                        If Me.IsoleLocation(oLoc) = True Then
                            MessageBox.Show("Isolation de la location réalisée avec succès")
                        Else
                            MessageBox.Show("Une erreur s'est produite lors de l'isolation de la location, merci de vérifier manuellement si la location a bien été isolée")
                        End If
                    Case OperationMenuEnum.CloturerLocation
                        If Me.CloturerLocation(oLoc) = True Then
                            MessageBox.Show("Location clôturée avec succès")
                        Else
                            MessageBox.Show("Une erreur s'est produite lors de la clôture de la location, merci de vérifier manuellement que la location a bien été réalisée")
                        End If
                End Select

            Case EvenementTypeEnum.Livraison
                Exit Sub

            Case EvenementTypeEnum.Alarme
                Exit Sub
        End Select

    End Sub


    Protected Sub SupprimeEventSelected(_idEvent As Integer)
        Dim oEvt As New Evenement
        Dim oIdTypeEvt = svcEvt.GetEvenementByIdEvt(_idEvent).IdTypeEvenement

        Select Case oIdTypeEvt
            Case EvenementTypeEnum.Location
                Dim oLoc As New Location
                oLoc = svcLocation.GetLocationByIdEvt(_idEvent)
                Me.SupprimeLocation(oLoc)

            Case EvenementTypeEnum.Livraison
                Exit Sub

            Case EvenementTypeEnum.Alarme
                Exit Sub
        End Select

    End Sub

    Protected Sub AfficheResumeEvtSelection()
        ' Without the Reinitialiser right only the message is shown and no event is raised.
        If Me.m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanShowEvt, Me.m_AppContext) = True Then


            ' Control.Invoke runs DeclencheEvtBarreSelected on the control's UI thread and
            ' waits for it to finish. It throws if the control's handle has not been created.
            Dim oDeleguate As New DeclencheEnvoiBarreSelecteddelegate(AddressOf Me.DeclencheEvtBarreSelected)
            Me.Invoke(oDeleguate)

        Else

            MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanShowEvt))
        End If
    End Sub

    Protected Sub DeclencheEvtBarreSelected()
        ' m_IdEventSelected is read at the moment the event is raised, not when
        ' AfficheResumeEvtSelection was called.
        RaiseEvent BarreEventSelected(Me, New EventInPlanningSelectedEventArgs(m_IdEventSelected))
    End Sub

#End Region


    Protected Sub SelectionneItemSelected(_infoCase As CoordonneeCalendrier)
        ' Only name cells with a positive IdItem change the selection, and any other click
        ' leaves the current selection as it is.
        If _infoCase IsNot Nothing AndAlso _infoCase.CaseEstNomItem Then
            If _infoCase.IdItem > 0 Then
                ' The previous selection is erased before the new one is drawn, so only one
                ' item name shows as selected.
                Me.EffaceImgSelection()
                Me.ToolTipInfoEvent.Hide(Me.PictureBoxCal1Vierge) 'masque les tooltip si present (infobulle evt, erreur item selectionner)
                Me.ContextMenuStrip1.Visible = False 'masque le menu contextuel de la barre si visible

                Me.m_IdNomItemSelectedInImage = _infoCase.IdItem
                Me.DessineCaseNomItemSelectionner(_infoCase)
            End If
        End If
    End Sub
End Class
