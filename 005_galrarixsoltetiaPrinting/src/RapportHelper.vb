' Builds the rows of several rental reports (rentals over a period, rentals of one item,
' deliveries, rented days per item, item placement per agency) and stores them in the RapportData
' object passed in. Each public CompleteInfosRapport_ method loads the period's events through the
' service interfaces, loads all clients, items and accessories, and attaches each event's linked
' items and accessories. It then applies the site, client and item-group restrictions held in
' RapportData and writes LigneRapport rows to _rdata.ListeLigneRapport. The attach step must run
' before the row builders, because the item text, the accessory text and the day counts all read
' the lists it fills. Tariff helpers find an item's rate through its group-specific record, which
' is used to price the days an item was not rented.
Imports System.Text
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.CoreStd

''' <summary>
''' Keeps one service instance per data source, all created in the constructor. Every intermediate
''' list lives in the RapportData argument, so the instance holds no report state between calls; the
''' only setting it reads is AppContext, and only for the item sort mode.
''' </summary>
Public Class RapportHelper

  Dim m_svcChantier As IServiceChantier
  Dim m_svcLocation As IserviceLocation
  Dim m_svcLivraison As IserviceLivraison
  Dim m_svclient As IServiceClient
  Dim m_svcLienItemAccessoireEvt As IServiceLienItemAccessoireEvent
  Dim m_svcItem As IServiceItem
  Dim m_svcAccessoire As IServiceAccessoire

  ''' <summary>
  ''' Only GetTarifForFrequenceAndType uses these four services, to fetch the group-specific record
  ''' that carries an item's TarifBaseItem.
  ''' </summary>
  Protected m_svcItemMatTP As IServiceMaterielTP
  Protected m_svcGenericItem As IServiceGenericItem
  Protected m_svcBienImmobilier As IServiceBienImmobilier
  Protected m_svcPersonne As IServicePersonne

  ''' <summary>
  ''' Optional settings. When set, ChargeListAllItem passes their ModeClassementItem to the item
  ''' service; when Nothing, it passes 2. The placement report takes its own settings argument
  ''' instead of this property.
  ''' </summary>
  Dim m_AppContext As ParametrageGeneral
  Property AppContext As ParametrageGeneral
    Get
      Return Me.m_AppContext
    End Get
    Set(value As ParametrageGeneral)
      Me.m_AppContext = value
    End Set
  End Property

#Region "constructeur"
  ''' <summary>
  ''' Creates every service here, so no later method checks a service field for Nothing; an
  ''' exception from a factory leaves New.
  ''' </summary>
  Public Sub New()
    Initialiseinterface()
  End Sub

  Private Sub Initialiseinterface()
    m_svcChantier = ServiceFactory.CreateServiceChantier()
    m_svcLocation = ServiceFactory.CreateServiceLocation()
    m_svcLivraison = ServiceFactory.CreateServiceLivraison()
    m_svclient = ServiceFactory.CreateServiceClient()
    m_svcLienItemAccessoireEvt = ServiceFactory.CreateServiceLienItemAccessoireEvent()
    m_svcItem = ServiceFactory.CreateServiceItem()
    m_svcAccessoire = ServiceFactory.CreateServiceAccessoire()

  ' The tariff services come from the factory qualified with ServiceStd; the first group uses the
  ' factory name as imported.
  m_svcItemMatTP = ServiceStd.ServiceFactory.CreateServiceMaterielTP()
  m_svcGenericItem = ServiceStd.ServiceFactory.CreateServiceGenericItem()
  m_svcBienImmobilier = ServiceStd.ServiceFactory.CreateServiceBienImmobilier()
  m_svcPersonne = ServiceStd.ServiceFactory.CreateServicePersonne()
  End Sub
#End Region

#Region "Stat frequence location Item"

#Region "Rapport simple"
  ''' <summary>
  ''' Overwrites _rdata.ListLocation with the period's rentals, then fills _rdata.ListeLigneRapport.
  ''' When the service returns Nothing or no rental, every step is skipped and ListeLigneRapport
  ''' keeps whatever an earlier report left in it.
  ''' </summary>
  Public Function CompleteInfosRapport_ListeLocation(_rdata As RapportData) As LigneRapportList
    Dim myRes As New LigneRapportList()
    _rdata.ListLocation = m_svcLocation.GetLocationListByPlageDate(_rdata.PeriodeDebutRapport, _rdata.PeriodeFinRapport, False)
    If _rdata.ListLocation IsNot Nothing Then
      If _rdata.ListLocation.Count > 0 Then
        ' Links are fetched for the whole unfiltered list, because this report applies the site
        ' and client restrictions one row at a time in the generator.
        _rdata.ListLienItemAccEvtLoc = ChercheLienItemAccessoireLocation(_rdata.ListLocation)
        _rdata.ListAllClient = ChercheListAllClients()
        _rdata.ListAllItem = ChargeListAllItem()
        _rdata.ListAllAccessoire = ChercheListAllAccessoire()
        ' Must follow the three catalog loads: it copies Item and Accessoire objects out of
        ' ListAllItem and ListAllAccessoire into each rental.
        ChercheItemEtAccessoireLouer(_rdata)
        GenereLigneRapport_ListeLocation(_rdata)
      End If
    End If
    ' Nothing is ever added to myRes, so this always returns an empty list; callers read the rows
    ' from _rdata.ListeLigneRapport.
    Return myRes
  End Function

  ''' <summary>
  ''' Clears and refills ListeLigneRapport with one row per rental that passes both restriction
  ''' checks, showing only the client's name. Exceptions are swallowed, so rows added before a
  ''' failure stay and no error reaches the caller.
  ''' </summary>
  Private Sub GenereLigneRapport_ListeLocation(_rdata As RapportData)
    Try
      If _rdata.ListeLigneRapport Is Nothing Then
        _rdata.ListeLigneRapport = New LigneRapportList()
      End If
      _rdata.ListeLigneRapport.Clear()
      Dim tmpLigne As New LigneRapport()
      Dim flagTraiterAjouterLigne As Boolean = True
      If _rdata.ListLocation IsNot Nothing Then
        If _rdata.ListLocation.Count > 0 Then
          For Each tmpLocation In _rdata.ListLocation
            flagTraiterAjouterLigne = True
            ' Both checks run even when the first one has already failed. A rental with
            ' IdEvenement of zero or less fails both checks and is dropped.
            If Not AppliqueRestrictionChantier(tmpLocation, _rdata) Then
              flagTraiterAjouterLigne = False
            End If
            If Not AppliqueRestrictionClient(tmpLocation, _rdata) Then
              flagTraiterAjouterLigne = False
            End If
            If flagTraiterAjouterLigne Then
              tmpLigne = New LigneRapport()
              tmpLigne.DateDebutLoc = tmpLocation.DateDebut
              tmpLigne.DateFinLoc = tmpLocation.DateFin
              tmpLigne.libelleLigne = tmpLocation.Libelle
              tmpLigne.InfosClient = ExtraitInfosClient(_rdata, tmpLocation)
              ' Call order matters: ExtraitInfosItemLouer sets the rental's BloquerAffichage
              ' flags, and ExtraitInfosAccessoireLouer reads them on the next line. Swapping the
              ' two would show accessories for rentals whose items are filtered out.
              tmpLigne.InfosItemLouer = ExtraitInfosItemLouer(_rdata, tmpLocation)
              tmpLigne.InfosAccessoireLouer = ExtraitInfosAccessoireLouer(_rdata, tmpLocation)
              tmpLigne.RemarqueLigne = tmpLocation.Remarque
              _rdata.ListeLigneRapport.Add(tmpLigne)
            End If
          Next
        End If
      End If
    Catch ex As Exception

    End Try
  End Sub

  ''' <summary>
  ''' Returns a line break, then "Accessoires :", then the labels joined by " - ". For example,
  ''' accessories Bache and Cale give a new line followed by "Accessoires :Bache - Cale". Returns an
  ''' empty string when the rental has no accessory list, the list is empty, or either display flag
  ''' is True.
  ''' </summary>
  Private Function ExtraitInfosAccessoireLouer(_rdata As RapportData, _lo As Location) As String
    Dim strRes As String = ""
    Dim myBuilder As New System.Text.StringBuilder()

    If _lo IsNot Nothing Then
      If _lo.LstAccessoireLouer IsNot Nothing Then
        If _lo.LstAccessoireLouer.Count > 0 Then
          ' The flags are only ever set to True, by ExtraitInfosItemLouer. The first hides the
          ' whole event's accessories when no item passed the group restriction; the second hides
          ' them when only some items passed.
          If Not _lo.BloquerAffichageEvtSurRapport Then
            If Not _lo.BloquerAffichageAccessoireSurRapport Then
              ' cpt starts at 1, so the separator is written before every label except the first.
              Dim cpt As Integer = 1
              myBuilder.Append(Environment.NewLine & "Accessoires :")
              For Each ac In _lo.LstAccessoireLouer
                If cpt > 1 Then
                  myBuilder.Append(" - ")
                End If
                myBuilder.Append(ac.Libelle)
                cpt = cpt + 1
              Next
            End If
          End If

        End If
      End If
    End If
    strRes = myBuilder.ToString()
    Return strRes
  End Function

#End Region

#Region "Stat ocupation item par periode"
  ''' <summary>
  ''' Follows the same steps as CompleteInfosRapport_ListeLocation, with one filter added by item.
  ''' That filter must come after ChercheItemEtAccessoireLouer, because it reads the LstItemLouer
  ''' lists that the attach step fills. Rows show the full client block rather than the name alone.
  ''' </summary>
  Public Function CompleteInfosRapport_ListeLocationParItem(_rdata As RapportData, _itemRestriction As Item) As LigneRapportList
    Dim myRes As New LigneRapportList()
    _rdata.ListLocation = m_svcLocation.GetLocationListByPlageDate(_rdata.PeriodeDebutRapport, _rdata.PeriodeFinRapport, False)
    If _rdata.ListLocation IsNot Nothing Then
      If _rdata.ListLocation.Count > 0 Then
        _rdata.ListLienItemAccEvtLoc = ChercheLienItemAccessoireLocation(_rdata.ListLocation)
        _rdata.ListAllClient = ChercheListAllClients()
        _rdata.ListAllItem = ChargeListAllItem()
        _rdata.ListAllAccessoire = ChercheListAllAccessoire()
        ChercheItemEtAccessoireLouer(_rdata)
        LimiteLocationAItemRestriction(_rdata, _itemRestriction)
        GenereLigneRapport_ListeLocationParItem(_rdata)
      End If
    End If
    Return myRes
  End Function

  ''' <summary>
  ''' Replaces ListLocation with the rentals whose item list contains the restriction's IdItem.
  ''' There is no filtering when the restriction is Nothing or its IdItem is zero or less. A rental
  ''' is added once for each matching entry in its own item list.
  ''' </summary>
  Private Sub LimiteLocationAItemRestriction(_rdata As RapportData, itemRestriction As Item)
    If _rdata.ListLocation IsNot Nothing Then
      If _rdata.ListLocation.Count > 0 Then
        ' An item id of zero or less acts as "no restriction", so the list stays unfiltered.
        If itemRestriction IsNot Nothing AndAlso itemRestriction.IdItem > 0 Then
          Dim lstFinale As New LocationList()
          For Each tmpLoc In _rdata.ListLocation
            If tmpLoc.LstItemLouer IsNot Nothing Then
              If tmpLoc.LstItemLouer.Count > 0 Then
                For Each it In tmpLoc.LstItemLouer
                  If it.IdItem > 0 AndAlso it.IdItem = itemRestriction.IdItem Then
                    lstFinale.Add(tmpLoc)
                  End If
                Next
              End If
            End If
          Next
          ' The result can be empty. The generator then produces no rows, but it still clears
          ' ListeLigneRapport.
          _rdata.ListLocation = lstFinale
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' Same row rules and restriction checks as GenereLigneRapport_ListeLocation. The client column
  ''' comes from ExtraitInfosClientComplete: name, contact, address and phone lines.
  ''' </summary>
  Private Sub GenereLigneRapport_ListeLocationParItem(_rdata As RapportData)
    Try
      If _rdata.ListeLigneRapport Is Nothing Then
        _rdata.ListeLigneRapport = New LigneRapportList()
      End If
      _rdata.ListeLigneRapport.Clear()
      Dim tmpLigne As New LigneRapport()
      Dim flagTraiterAjouterLigne As Boolean = True
      If _rdata.ListLocation IsNot Nothing Then
        If _rdata.ListLocation.Count > 0 Then
          For Each tmpLocation In _rdata.ListLocation
            flagTraiterAjouterLigne = True
            If Not AppliqueRestrictionChantier(tmpLocation, _rdata) Then
              flagTraiterAjouterLigne = False
            End If
            If Not AppliqueRestrictionClient(tmpLocation, _rdata) Then
              flagTraiterAjouterLigne = False
            End If
            If flagTraiterAjouterLigne Then
              tmpLigne = New LigneRapport()
              tmpLigne.DateDebutLoc = tmpLocation.DateDebut
              tmpLigne.DateFinLoc = tmpLocation.DateFin
              tmpLigne.libelleLigne = tmpLocation.Libelle
              tmpLigne.InfosClient = ExtraitInfosClientComplete(_rdata, tmpLocation)
              tmpLigne.InfosItemLouer = ExtraitInfosItemLouer(_rdata, tmpLocation)
              tmpLigne.InfosAccessoireLouer = ExtraitInfosAccessoireLouer(_rdata, tmpLocation)
              tmpLigne.RemarqueLigne = tmpLocation.Remarque
              _rdata.ListeLigneRapport.Add(tmpLigne)
            End If
          Next
        End If
      End If
    Catch ex As Exception

    End Try
  End Sub
#End Region

#Region "Rapport livraison"
  ''' <summary>
  ''' Delivery report. It fetches the period's deliveries and their links, loads the catalogs,
  ''' attaches the items and accessories to deliver, then builds the rows. No site, client or
  ''' item-group restriction is applied here.
  ''' </summary>
  Public Function CompleteInfosRapport_ListeLivraison(_rdata As RapportData) As LigneRapportList
    Dim myRes As New LigneRapportList()
    _rdata.ListLivraison = m_svcLivraison.GetLivraisonListByPlageDate(_rdata.PeriodeDebutRapport, _rdata.PeriodeFinRapport)
    If _rdata.ListLivraison IsNot Nothing Then
      If _rdata.ListLivraison.Count > 0 Then
        ' Links for deliveries go to ListLienItemAccEvtLivr, separate from the rental links, and
        ' ChercheItemEtAccessoireALivrer reads them from there.
        _rdata.ListLienItemAccEvtLivr = ChercheLienItemAccessoireLivraison(_rdata.ListLivraison)
        _rdata.ListAllClient = ChercheListAllClients()
        _rdata.ListAllItem = ChargeListAllItem()
        _rdata.ListAllAccessoire = ChercheListAllAccessoire()
        ChercheItemEtAccessoireALivrer(_rdata)
        GenereLigneRapport_ListeLivraison(_rdata)
      End If
    End If

    Return myRes
  End Function

  ''' <summary>
  ''' One row per delivery, with no filtering. The delivery's DateDebut and DateFin become the
  ''' outbound and return delivery dates. Exceptions are swallowed, so a failure stops the list
  ''' part-way without notice.
  ''' </summary>
  Private Sub GenereLigneRapport_ListeLivraison(_rdata As RapportData)
    Try
      If _rdata.ListeLigneRapport Is Nothing Then
        _rdata.ListeLigneRapport = New LigneRapportList()
      End If
      _rdata.ListeLigneRapport.Clear()
      Dim tmpLigne As New LigneRapport()

      If _rdata.ListLivraison IsNot Nothing Then
        If _rdata.ListLivraison.Count > 0 Then
          For Each tmpLivraison In _rdata.ListLivraison
            tmpLigne = New LigneRapport()
            tmpLigne.DateLivraisonAller = tmpLivraison.DateDebut
            tmpLigne.DateLivraisonRetour = tmpLivraison.DateFin
            tmpLigne.libelleLigne = tmpLivraison.Libelle
            tmpLigne.InfosClient = ExtraitInfosClient(_rdata, tmpLivraison)
            tmpLigne.strItemALivrer = ExtraitInfosItemALivrer(_rdata, tmpLivraison)
            tmpLigne.strAccessoireALivrer = ExtraitInfosAccessoireALivrer(_rdata, tmpLivraison)
            tmpLigne.strAdresseLivraison = ExtraitInfosAdresseLivraison(_rdata, tmpLivraison)
            tmpLigne.strContactLivraison = ExtraitInfosContactLivraison(_rdata, tmpLivraison)
            tmpLigne.RemarqueLigne = ExtraitInfosRemarqueLivraison(_rdata, tmpLivraison)
            _rdata.ListeLigneRapport.Add(tmpLigne)
          Next
        End If
      End If
    Catch ex As Exception

    End Try
  End Sub
#End Region

#Region "Statistique frequence locaction materiel"
  ''' <summary>
  ''' Shows a progress window with a maximum of 10 while it works. Unlike the other reports, this
  ''' one filters the rentals by site and then by client first, and fetches links only for the
  ''' rentals it keeps. It then counts rented days per item, builds one row per item and sorts the
  ''' rows. This method sets progress values 1 to 4 and 10; the generator moves the bar between 4
  ''' and 10.
  ''' </summary>
  Public Function CompleteInfosRapport_StatFrequenceLocationMateriel(_rdata As RapportData) As LigneRapportList
    Dim myRes As New LigneRapportList()
    _rdata.ListLocation = m_svcLocation.GetLocationListByPlageDate(_rdata.PeriodeDebutRapport, _rdata.PeriodeFinRapport, False)
    If _rdata.ListLocation IsNot Nothing Then
      If _rdata.ListLocation.Count > 0 Then
        'ProgressBar
        Dim myProgress As New CtrlProgressBarSimple()
        myProgress.ProgressBar1.Value = 0
        myProgress.ProgressBar1.Maximum = 10
        myProgress.TitreProgressBar = "Génération du rapport, merci de patienter ..."
        myProgress.Label1.Text = ""
        myProgress.Label1.Visible = False
        myProgress.AfficheUniquementBoutonFermer = True
        Dim myFrm As New FrmContainer(myProgress)
        myFrm.FormBorderStyle = FormBorderStyle.FixedDialog
        ' Halving the working area puts the form's top-left corner, not its centre, at the middle
        ' of the screen. The Double results of / are converted to Integer for Point.
        myFrm.Location = New Point(My.Computer.Screen.WorkingArea.Width / 2, My.Computer.Screen.WorkingArea.Height / 2)
        myFrm.Show()
        CType(myFrm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 1

        ' Both overloads replace _rdata.ListLocation with a filtered copy, so the link lookup on
        ' the following line only sees the rentals that were kept. If none remain,
        ' ComptabiliseJourLocationDeChaqueItem returns before clearing its dictionary, and the
        ' generator reads whatever the dictionary already held.
        AppliqueRestrictionChantier(_rdata.ListLocation, _rdata)
        AppliqueRestrictionClient(_rdata.ListLocation, _rdata)
        _rdata.ListLienItemAccEvtLoc = ChercheLienItemAccessoireLocation(_rdata.ListLocation)
        'ProgressBar
        CType(myFrm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2
        _rdata.ListAllClient = ChercheListAllClients()
        _rdata.ListAllItem = ChargeListAllItem()
        _rdata.ListAllAccessoire = ChercheListAllAccessoire()
        'ProgressBar
        CType(myFrm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 3
        ChercheItemEtAccessoireLouer(_rdata)
        ' Fills DicoNbJourLocDeChaqueItem and NbJourTotalPeriode, which the generator needs for
        ' every row. It must follow ChercheItemEtAccessoireLouer, because it reads each rental's
        ' LstItemLouer.
        ComptabiliseJourLocationDeChaqueItem(_rdata)
        'ProgressBar
        CType(myFrm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4
        GenereLigneRapport_StatFrequenceLocationMateriel(_rdata, myFrm)
        'ProgressBar
        CType(myFrm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
        ' Sorting comes after all rows exist. ReordonneLigneRapport puts the most-rented items
        ' first.
        ReordonneLigneRapport(_rdata)
        myFrm.Hide()
      End If
    End If
    Return myRes
  End Function

  ''' <summary>
  ''' One row per dictionary entry whose item is found in ListAllItem with an IdItem above zero and
  ''' passes the group restriction. Each row holds the days rented, the days in the period, the idle
  ''' days, the percentage rented and the lost income (idle days times the item's TarifA day rate).
  ''' Example: a 30-day period and an item rented 12 days give 18 idle days and 40 percent; at a day
  ''' rate of 50, the lost income is 900.
  ''' </summary>
  Private Sub GenereLigneRapport_StatFrequenceLocationMateriel(_rdata As RapportData, _frm As FrmContainer)
    Try
      If _rdata.ListeLigneRapport Is Nothing Then
        _rdata.ListeLigneRapport = New LigneRapportList()
      End If
      _rdata.ListeLigneRapport.Clear()

      If _rdata.DicoNbJourLocDeChaqueItem IsNot Nothing Then
        If _rdata.DicoNbJourLocDeChaqueItem.Count > 0 Then

          ' Dividing two Integers with / gives a Double, which is rounded to even when stored.
          ' With 20 entries, 3.33 becomes 3. The bar then moves when the counter reaches 1, the
          ' threshold doubles to 6 and the bar moves at 4, then at 10 with a threshold of 12. The
          ' next target, 22, is past 20, so the bar goes from 4 to 7. With fewer than 16 entries
          ' the value rounds to 2 or less, and the bar never moves.
          Dim pourProgressBar As Integer = _rdata.DicoNbJourLocDeChaqueItem.Count / 6
          Dim compteurProgression As Integer = 0

          Dim flagTraiterAjouterLigne As Boolean = True
          For Each entry In _rdata.DicoNbJourLocDeChaqueItem
            compteurProgression = compteurProgression + 1
            ''''''progressbar''''''''''''''''''''''''''
            If compteurProgression = pourProgressBar - 2 Then
              pourProgressBar = pourProgressBar + pourProgressBar
              CType(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = CType(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value + 1
            End If
            flagTraiterAjouterLigne = True
            ' Keys come from ListAllItem in ComptabiliseJourLocationDeChaqueItem, so the lookup
            ' normally finds the item; items with an IdItem of zero or less are skipped below.
            Dim tmpItem As Item = _rdata.ListAllItem.getById(entry.Key)
            If tmpItem IsNot Nothing Then
              If tmpItem.IdItem > 0 Then
                If Not AppliqueRestrictionItemGroup(tmpItem, _rdata) Then
                  flagTraiterAjouterLigne = False
                End If
                If flagTraiterAjouterLigne Then
                  Dim tmpLigne As New LigneRapport()
                  tmpLigne.LibelleItem = tmpItem.Libelle
                  tmpLigne.NbJourLouer = entry.Value
                  tmpLigne.NbJourTotalPeriodeEvaluation = _rdata.NbJourTotalPeriode
                  tmpLigne.NbJourNonLouerLouer = _rdata.NbJourTotalPeriode - entry.Value
                  ' Converts to a Double percentage rounded to two decimals. For example, 1 day
                  ' out of 3 gives 33.333, which becomes 33.33.
                  tmpLigne.PourcentageTempsLouer = Math.Round((entry.Value * 100) / _rdata.NbJourTotalPeriode, 2)
                  ' Each row makes fresh service calls: one for the item by id and one for its
                  ' group-specific record.
                  tmpLigne.ManqueAGagner = tmpLigne.NbJourNonLouerLouer * GetTarifForFrequenceAndType(tmpItem.IdItem, FrequenceTarificationEnum.Jour, TypeTarifEnum.TarifA)
                  _rdata.ListeLigneRapport.Add(tmpLigne)
                End If
              End If
            End If

          Next
        End If
      End If
    Catch ex As Exception

    End Try
  End Sub

#End Region

#Region "Fonctions reutlisables"
#Region "Commun"
  ''' <summary>
  ''' For each rental, scans every link whose IdEvenement matches and copies the matching items and
  ''' accessories from the full catalogs into LstItemLouer and LstAccessoireLouer. The lists are
  ''' created on the first matching link, so a rental with no link keeps Nothing lists. The lists
  ''' are only appended to. A Nothing link list or accessory catalog raises an error inside the Try,
  ''' which is swallowed, and the remaining rentals stay unfilled.
  ''' </summary>
  Protected Sub ChercheItemEtAccessoireLouer(_rdata As RapportData)
    Try
      If _rdata IsNot Nothing Then
        If _rdata.ListLocation IsNot Nothing Then
          If _rdata.ListLocation.Count > 0 AndAlso _rdata.ListAllItem IsNot Nothing Then
            Dim lstTmpItem As New List(Of Integer)
            Dim lstTmpAccessoire As New AccessoireList()
            Dim lstTmpAcc As New List(Of Integer)
            '''''''''''''''''''''
            For Each loc As Location In _rdata.ListLocation
              ' Item and accessory deduplication is reset for each location. An item linked several
              ' times to the same event is therefore attached once to that location.
              lstTmpItem.Clear()
              ' Each location uses its own set of accessory ids; the set for items is cleared just
              ' above it for the same reason.
              lstTmpAcc.Clear()
              For Each liItemAccEvt In _rdata.ListLienItemAccEvtLoc
                If liItemAccEvt.IdEvenement = loc.IdEvenement Then
                  If loc.LstItemLouer Is Nothing Then
                    loc.LstItemLouer = New ItemList()
                  End If
                  If loc.LstAccessoireLouer Is Nothing Then
                    loc.LstAccessoireLouer = New AccessoireList()
                  End If

                  ''''''''''''''''''''''''''''''''''
                  'Item
                  If Not lstTmpItem.Contains(liItemAccEvt.IdItem) Then
                    For Each it In _rdata.ListAllItem
                      If it.IdItem = liItemAccEvt.IdItem Then
                        loc.LstItemLouer.Add(it)
                        lstTmpItem.Add(it.IdItem)
                      End If
                    Next
                  End If
                  'Accessoire
                  If Not lstTmpAcc.Contains(liItemAccEvt.IdAccessoire) Then
                    For Each ac In _rdata.ListAllAccessoire
                      If ac.idAcccessoire = liItemAccEvt.IdAccessoire Then
                        loc.LstAccessoireLouer.Add(ac)
                        lstTmpAcc.Add(ac.idAcccessoire)
                      End If
                    Next
                  End If
                  ''''''''''''''''''''''''''''''''''''
                End If
              Next

            Next
          End If
        End If
      End If
    Catch ex As Exception

    End Try
  End Sub

#Region "Location"
  ''' <summary>
  ''' Collects the IdEvenement of each rental, keeping duplicates, and fetches all their links in
  ''' one service call. Any exception, including one from a Nothing list, gives Nothing, and the
  ''' attach step then swallows the resulting error.
  ''' </summary>
  Private Function ChercheLienItemAccessoireLocation(_lstLocInPeriode As LocationList) As LienItemAccessoireChantierEventEtapeList
    Dim myRes As LienItemAccessoireChantierEventEtapeList
    Try
      Dim lstIdEvt As New List(Of Integer)
      For Each loc As Location In _lstLocInPeriode
        lstIdEvt.Add(loc.IdEvenement)
      Next
      myRes = m_svcLienItemAccessoireEvt.GetLienItemAccessoireEventListByListIdEvent(lstIdEvt)
    Catch ex As Exception
      myRes = Nothing
    End Try
    Return myRes
  End Function

  ''' <summary>
  ''' Joins the labels of the rental's items that pass the group restriction, separated by " - ". As
  ''' a side effect it sets the rental's display flags: if no item passes,
  ''' BloquerAffichageEvtSurRapport is set; if some pass but not all,
  ''' BloquerAffichageAccessoireSurRapport is set. Example: items A in group 2 and B in group 1,
  ''' with a group 2 restriction, give "A"; one item passed out of two, so the accessories are
  ''' hidden.
  ''' </summary>
  Private Function ExtraitInfosItemLouer(_rdata As RapportData, _lo As Location) As String
    Dim strRes As String = ""
    Dim myBuilder As New System.Text.StringBuilder()
    If _lo IsNot Nothing Then
      If _lo.LstItemLouer IsNot Nothing Then
        If _lo.LstItemLouer.Count > 0 Then
          ' cpt counts the items that passed and decides which flag is set; cpt2 counts every item
          ' visited and decides when to write the separator.
          Dim cpt As Integer = 0
          Dim cpt2 As Integer = 1
          For Each it In _lo.LstItemLouer
            If AppliqueRestrictionItemGroup(it, _rdata) Then
              If cpt2 > 1 Then
                myBuilder.Append(" - ")
              End If
              myBuilder.Append(it.Libelle)
              cpt = cpt + 1
            End If
            cpt2 = cpt2 + 1
          Next
          ' Neither flag is ever reset to False here. Once set on a Location object, a flag stays
          ' set for any later call with the same object.
          If cpt = 0 Then
            _lo.BloquerAffichageEvtSurRapport = True
          ElseIf cpt < _lo.LstItemLouer.Count Then
            _lo.BloquerAffichageAccessoireSurRapport = True
          End If
        End If
      End If
    End If
    strRes = myBuilder.ToString()
    Return strRes
  End Function

  ''' <summary>
  ''' For each day of the period, both ends included, and for each catalog item, adds one per rental
  ''' that covers that day and lists the item. Two overlapping rentals of the same item on one day
  ''' therefore add two for that day. Example: a period from the 1st to the 10th counts 10 days, and
  ''' a single rental from the 3rd to the 5th holding item 7 gives item 7 a count of 3.
  ''' </summary>
  Protected Sub ComptabiliseJourLocationDeChaqueItem(_rdata As RapportData)
    Try
      If _rdata IsNot Nothing Then
        If _rdata.ListLocation IsNot Nothing Then
          If _rdata.ListLocation.Count > 0 AndAlso _rdata.ListAllItem IsNot Nothing Then
            Dim lstTmpItem As New List(Of Integer)
            Dim cptNbJout As Integer = 0
            If _rdata.DicoNbJourLocDeChaqueItem Is Nothing Then
              _rdata.DicoNbJourLocDeChaqueItem = New Dictionary(Of Integer, Integer)
            End If
            _rdata.DicoNbJourLocDeChaqueItem.Clear()

            ' On parcoure le periodes
            Dim tmpDateDeb As Date = _rdata.PeriodeDebutRapport
            ' Every comparison below uses full date-time values. The day cursor keeps the time of
            ' day of PeriodeDebutRapport, so a rental starting later that day is not counted for
            ' it.
            Dim tmpDateFin As Date = _rdata.PeriodeFinRapport
            ' If the start date is after the end date, the loop never runs, the dictionary stays
            ' empty and NbJourTotalPeriode is 0.
            While tmpDateDeb <= tmpDateFin
              cptNbJout = cptNbJout + 1
              If _rdata.ListAllItem IsNot Nothing Then
                If _rdata.ListAllItem.Count > 0 Then
                  For Each tmpItem In _rdata.ListAllItem
                    For Each tmpLoc In _rdata.ListLocation
                      'Test interval jourée sur lequel est lou'e l'item
                      If tmpLoc.DateDebut <= tmpDateDeb AndAlso tmpDateDeb <= tmpLoc.DateFin Then
                        ' Rebuilt for each covering rental as the set of that rental's item ids.
                        ' An item listed twice in one rental therefore still adds only one for
                        ' that rental and day.
                        lstTmpItem.Clear()
                        If tmpLoc.LstItemLouer IsNot Nothing Then
                          If tmpLoc.LstItemLouer.Count > 0 Then
                            For Each it In tmpLoc.LstItemLouer
                              If Not lstTmpItem.Contains(it.IdItem) Then
                                lstTmpItem.Add(it.IdItem)
                              End If
                            Next
                          End If
                        End If
                        If lstTmpItem.Contains(tmpItem.IdItem) Then
                          If _rdata.DicoNbJourLocDeChaqueItem.ContainsKey(tmpItem.IdItem) Then
                            _rdata.DicoNbJourLocDeChaqueItem(tmpItem.IdItem) += 1
                          Else
                            _rdata.DicoNbJourLocDeChaqueItem.Add(tmpItem.IdItem, 1)
                          End If
                        End If

                      End If

                    Next
                    ' Gives every catalog item a key, with 0 when it is never rented, so the
                    ' frequency report also lists idle items.
                    If Not _rdata.DicoNbJourLocDeChaqueItem.ContainsKey(tmpItem.IdItem) Then
                      _rdata.DicoNbJourLocDeChaqueItem.Add(tmpItem.IdItem, 0)
                    End If
                  Next
                End If
              End If
              tmpDateDeb = tmpDateDeb.AddDays(1)
            End While
            ' The number of loop passes, which is the number of days in the period. It is the
            ' divisor of the percentage and the total from which idle days are computed.
            _rdata.NbJourTotalPeriode = cptNbJout
          End If
        End If
      End If
    Catch ex As Exception

    End Try
  End Sub
#End Region

#Region "Livraison"
  ''' <summary>
  ''' Same as ChercheLienItemAccessoireLocation, but takes its event ids from the deliveries.
  ''' Returns Nothing on any exception.
  ''' </summary>
  Private Function ChercheLienItemAccessoireLivraison(_lstLivrInPeriode As LivraisonList) As LienItemAccessoireChantierEventEtapeList
    Dim myRes As LienItemAccessoireChantierEventEtapeList
    Try
      Dim lstIdEvt As New List(Of Integer)
      For Each li In _lstLivrInPeriode
        lstIdEvt.Add(li.IdEvenement)
      Next
      myRes = m_svcLienItemAccessoireEvt.GetLienItemAccessoireEventListByListIdEvent(lstIdEvt)
    Catch ex As Exception
      myRes = Nothing
    End Try
    Return myRes
  End Function

  ''' <summary>
  ''' Same matching and per-event id sets as ChercheItemEtAccessoireLouer, writing into
  ''' lstItemALivrer and LstAccessoireALivrer. There is no Try here. It checks
  ''' ListLienItemAccEvtLivr for Nothing itself, but a Nothing item or accessory catalog, reached
  ''' through a matching link, raises an error in the caller, whose Try does not cover this call.
  ''' </summary>
  Private Sub ChercheItemEtAccessoireALivrer(_rdata As RapportData)
    If _rdata.ListLivraison IsNot Nothing Then
      If _rdata.ListLivraison.Count > 0 Then
        Dim lstTmpItem As New List(Of Integer)
        Dim lstTmpAccessoire As New AccessoireList()
        Dim lstTmpAcc As New List(Of Integer)

        If _rdata.ListLienItemAccEvtLivr IsNot Nothing Then
          For Each livr In _rdata.ListLivraison
            lstTmpItem.Clear()
            lstTmpAcc.Clear()
            For Each liItemAccEvt In _rdata.ListLienItemAccEvtLivr
              If liItemAccEvt.IdEvenement = livr.IdEvenement Then
                If livr.lstItemALivrer Is Nothing Then
                  livr.lstItemALivrer = New ItemList()
                End If
                If livr.LstAccessoireALivrer Is Nothing Then
                  livr.LstAccessoireALivrer = New AccessoireList()
                End If

                ''''''''''''''''''''''''''''''''''
                'Item
                If Not lstTmpItem.Contains(liItemAccEvt.IdItem) Then
                  For Each it In _rdata.ListAllItem
                    If it.IdItem = liItemAccEvt.IdItem Then
                      livr.lstItemALivrer.Add(it)
                      lstTmpItem.Add(it.IdItem)
                    End If
                  Next
                End If
                'Accessoire
                If Not lstTmpAcc.Contains(liItemAccEvt.IdAccessoire) Then
                  For Each ac In _rdata.ListAllAccessoire
                    If ac.idAcccessoire = liItemAccEvt.IdAccessoire Then
                      livr.LstAccessoireALivrer.Add(ac)
                      lstTmpAcc.Add(ac.idAcccessoire)
                    End If
                  Next
                End If
                ''''''''''''''''''''''''''''''''''''
              End If
            Next
          Next
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' Joins the labels of every item to deliver with " - ". Unlike the rental version, there is no
  ''' group restriction and no flag is set. Returns an empty string when the list is Nothing or
  ''' empty.
  ''' </summary>
  Private Function ExtraitInfosItemALivrer(_rdata As RapportData, _li As Livraison) As String
    Dim strRes As String = ""
    Dim myBuilder As New System.Text.StringBuilder()

    If _li IsNot Nothing Then
      If _li.lstItemALivrer IsNot Nothing Then
        If _li.lstItemALivrer.Count > 0 Then
          Dim cpt2 As Integer = 1
          For Each it In _li.lstItemALivrer
            If cpt2 > 1 Then
              myBuilder.Append(" - ")
            End If
            myBuilder.Append(it.Libelle)
            cpt2 = cpt2 + 1
          Next
        End If
      End If
    End If
    strRes = myBuilder.ToString()
    Return strRes
  End Function

  ''' <summary>
  ''' Writes a line break, "Accessoires :" and the labels joined by " - " whenever the delivery has
  ''' at least one accessory. No display flag is checked.
  ''' </summary>
  Private Function ExtraitInfosAccessoireALivrer(_rdata As RapportData, _li As Livraison) As String
    Dim strRes As String = ""
    Dim myBuilder As New System.Text.StringBuilder()
    If _li IsNot Nothing Then
      If _li.LstAccessoireALivrer IsNot Nothing Then
        If _li.LstAccessoireALivrer.Count > 0 Then
          Dim cpt2 As Integer = 1
          myBuilder.Append(Environment.NewLine & "Accessoires :")
          For Each ac In _li.LstAccessoireALivrer
            If cpt2 > 1 Then
              myBuilder.Append(" - ")
            End If
            myBuilder.Append(ac.Libelle)
            cpt2 = cpt2 + 1
          Next
        End If
      End If
    End If
    strRes = myBuilder.ToString()
    Return strRes
  End Function

  ''' <summary>
  ''' The contact's last and first names are always written, so a missing contact still gives a
  ''' string of spaces. Each phone number is added only when it is not blank after Trim. The remark
  ''' is added when it is not empty, even if it is only whitespace.
  ''' </summary>
  Private Function ExtraitInfosContactLivraison(rdata As RapportData, _li As Livraison) As String
    Dim myBuilder As New StringBuilder()
    If _li IsNot Nothing Then
      myBuilder.Append(_li.ContactNom & " " & _li.ContactPrenom & " ")
      If _li.ContactTel1 IsNot Nothing AndAlso _li.ContactTel1 <> "" AndAlso Trim(_li.ContactTel1) <> "" Then
        myBuilder.Append("Tel1: " & _li.ContactTel1 & " ")
      End If
      If _li.ContactTel2 IsNot Nothing AndAlso _li.ContactTel2 <> "" AndAlso Trim(_li.ContactTel2) <> "" Then
        myBuilder.Append("Tel2: " & _li.ContactTel2 & " ")
      End If
      If _li.ContactRemarque IsNot Nothing AndAlso _li.ContactRemarque <> "" Then
        myBuilder.Append("remarque : " & _li.ContactRemarque & " ")
      End If
    End If
    Return myBuilder.ToString()
  End Function

  ''' <summary>
  ''' Address, postcode and city are always written, separated by spaces. The GPS part is added only
  ''' when both coordinates are non-empty. In VB, Nothing compares equal to "", so a coordinate that
  ''' is Nothing counts as empty.
  ''' </summary>
  Private Function ExtraitInfosAdresseLivraison(rdata As RapportData, _li As Livraison) As String
    Dim myBuilder As New StringBuilder()
    If _li IsNot Nothing Then
      myBuilder.Append(_li.AdresseLivraison & " " & _li.CPLivraison & " " & _li.VilleLivraison & " ")
      If _li.LatitudeLivraison <> "" AndAlso _li.LongitudeLivraison <> "" Then
        myBuilder.Append("GPS => lat: " & _li.LatitudeLivraison & " / long: " & _li.LongitudeLivraison)
      End If
    End If
    Return myBuilder.ToString()
  End Function

  ''' <summary>
  ''' StringBuilder.Append with a Nothing string adds nothing, so a delivery with no remark gives an
  ''' empty string rather than an error.
  ''' </summary>
  Private Function ExtraitInfosRemarqueLivraison(_rdata As RapportData, _li As Livraison) As String
    Dim myBuilder As New StringBuilder()
    If _li IsNot Nothing Then
      myBuilder.Append(_li.Remarque)
    End If
    Return myBuilder.ToString()
  End Function
#End Region
#End Region
#End Region

#End Region


#Region "Emplacement item"
  ''' <summary>
  ''' Queries no events. It asks ParametrageGeneralHelper to refresh item placements in the given
  ''' settings for _dateEffet, then reads the agencies, current placements and items from those
  ''' settings. The progress window starts at 5, moves to 7 once the data is ready, and reaches 10
  ''' after the rows are built.
  ''' </summary>
  Public Function CompleteInfosRapport_ListeEmplacementItem(_rdata As RapportData, _appContext As ParametrageGeneral, _dateEffet As Date) As LigneRapportList
    Dim myRes As New LigneRapportList()
    'ProgressBar
    Dim myProgress As New CtrlProgressBarSimple()
    myProgress.ProgressBar1.Value = 0
    myProgress.ProgressBar1.Maximum = 10
    myProgress.TitreProgressBar = "Génération du rapport, merci de patienter ..."
    myProgress.Label1.Text = ""
    myProgress.Label1.Visible = False
    myProgress.AfficheUniquementBoutonFermer = True
    Dim myFrm As New FrmContainer(myProgress)
    myFrm.FormBorderStyle = FormBorderStyle.FixedDialog
    myFrm.Location = New Point(My.Computer.Screen.WorkingArea.Width / 2, My.Computer.Screen.WorkingArea.Height / 2)
    myFrm.Show()
    CType(myFrm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 5

    Dim svcParamGen As New ParametrageGeneralHelper()
    ' Must run before the three reads that follow, which take the refreshed lists straight from
    ' _appContext.
    svcParamGen.RefreshOrLoadEmplacmentItem(_appContext, _dateEffet)
    _rdata.ListAgence = _appContext.LstAllAgence
    _rdata.ListEmplacementItem = _appContext.lstAllCurrentAgenceItem
    _rdata.ListAllItem = _appContext.LstAllItem
    'ProgressBar
    CType(myFrm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 7
    GenereLigneRapport_ListEmplacementItem(_rdata, myFrm)
    'ProgressBar
    CType(myFrm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
    myFrm.Hide()
    Return myRes
  End Function

  ''' <summary>
  ''' One row per placement whose item and agency both exist with ids above zero and whose item
  ''' passes the group restriction. No sorting is done, so the rows keep the placement list's order.
  ''' The progress threshold works as in the frequency report; with fewer than 16 placements, the
  ''' bar does not move here.
  ''' </summary>
  Private Sub GenereLigneRapport_ListEmplacementItem(_rdata As RapportData, _frm As FrmContainer)
    Try
      If _rdata.ListeLigneRapport Is Nothing Then
        _rdata.ListeLigneRapport = New LigneRapportList()
      End If
      _rdata.ListeLigneRapport.Clear()

      If _rdata.ListAgence IsNot Nothing AndAlso _rdata.ListAgence.Count > 0 Then
        If _rdata.ListAllItem IsNot Nothing AndAlso _rdata.ListAllItem.Count > 0 Then
          If _rdata.ListEmplacementItem IsNot Nothing AndAlso _rdata.ListEmplacementItem.Count > 0 Then

            Dim pourProgressBar As Integer = _rdata.ListEmplacementItem.Count / 6
            Dim flagTraiterAjouterLigne As Boolean = True
            Dim compteurProgression As Integer = 0

            For Each entry In _rdata.ListEmplacementItem
              compteurProgression = compteurProgression + 1
              ''''''progressbar''''''''''''''''''''''''''
              If compteurProgression = pourProgressBar - 2 Then
                pourProgressBar = pourProgressBar + pourProgressBar
                CType(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = CType(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value + 1
              End If
              flagTraiterAjouterLigne = True
              Dim tmpItem As Item = _rdata.ListAllItem.getById(entry.IdItem)
              Dim tmpAgence As Agence = _rdata.ListAgence.GetById(entry.IdAgence)
              ' A placement pointing to an unknown item or agency is skipped silently, without a
              ' row.
              If tmpItem IsNot Nothing AndAlso tmpItem.IdItem > 0 AndAlso tmpAgence IsNot Nothing AndAlso tmpAgence.IdAgence > 0 Then
                If Not AppliqueRestrictionItemGroup(tmpItem, _rdata) Then
                  flagTraiterAjouterLigne = False
                End If
                If flagTraiterAjouterLigne Then
                  Dim tmpLigne As New LigneRapport()
                  tmpLigne.LibelleItem = tmpItem.Libelle
                  tmpLigne.LibelleAgence = tmpAgence.Libelle
                  tmpLigne.DatePresenteItemInAgence = entry.DateAffectation
                  _rdata.ListeLigneRapport.Add(tmpLigne)
                End If
              End If

            Next
          End If
        End If
      End If

    Catch ex As Exception

    End Try
  End Sub
#End Region

#Region "Fonctions reutlisables"
#Region "Commun"

  ''' <summary>
  ''' Returns Nothing on any service failure. ExtraitInfosClient and ExtraitInfosClientComplete then
  ''' give empty strings, because both check the list first.
  ''' </summary>
  Private Function ChercheListAllClients() As ClientList
    Dim myRes As ClientList
    Try
      myRes = m_svclient.GetClientList()
    Catch ex As Exception
      myRes = Nothing
    End Try
    Return myRes
  End Function

  ''' <summary>
  ''' Returns the name of the client billed for the event (IdClientAFacturer), looked up in the
  ''' loaded list. Returns an empty string when the list is Nothing or empty, or when no client has
  ''' that id.
  ''' </summary>
  Private Function ExtraitInfosClient(_rdata As RapportData, _evt As Evenement) As String
    Dim strRes As String = ""
    Dim myBuilder As New System.Text.StringBuilder()
    If _rdata.ListAllClient IsNot Nothing Then
      If _rdata.ListAllClient.Count > 0 Then
        If _evt IsNot Nothing Then
          Dim tmpClient As Client = _rdata.ListAllClient.GetById(_evt.IdClientAFacturer)
          If tmpClient IsNot Nothing Then
            myBuilder.Append(tmpClient.Libelle)
          End If
        End If
      End If
    End If
    strRes = myBuilder.ToString()
    Return strRes
  End Function

  ''' <summary>
  ''' Multi-line client block, with AppendLine ending every part, so the text ends with a line
  ''' break. It holds the name, the contact's names, the street line and the postcode with city,
  ''' plus each phone only when not blank. Unlike ExtraitInfosClient, it also requires an idClient
  ''' above zero; the address lines appear only when Adresse is set.
  ''' </summary>
  Private Function ExtraitInfosClientComplete(_rdata As RapportData, _evt As Evenement) As String
    Dim strRes As String = ""
    Dim myBuilder As New System.Text.StringBuilder()
    If _rdata.ListAllClient IsNot Nothing Then
      If _rdata.ListAllClient.Count > 0 Then
        If _evt IsNot Nothing Then
          Dim tmpClient As Client = _rdata.ListAllClient.GetById(_evt.IdClientAFacturer)
          If tmpClient IsNot Nothing AndAlso tmpClient.idClient > 0 Then
            Dim myBuilderAdresse As New StringBuilder()
            myBuilder.AppendLine(tmpClient.Libelle)
            If tmpClient.Adresse IsNot Nothing Then
              myBuilder.AppendLine(tmpClient.Adresse.Nom & " " & tmpClient.Adresse.Prenom)
              myBuilder.AppendLine(tmpClient.Adresse.Numero & " " & tmpClient.Adresse.AdresseLigne1 & " " & tmpClient.Adresse.AdresseLigne2)
              myBuilder.AppendLine(tmpClient.Adresse.CodePostal & " " & tmpClient.Adresse.Ville)
              If tmpClient.Adresse.Tel1 IsNot Nothing AndAlso Trim(tmpClient.Adresse.Tel1) <> "" Then
                myBuilder.AppendLine("Tel. " & tmpClient.Adresse.Tel1)
              End If
              If tmpClient.Adresse.Tel2 IsNot Nothing AndAlso Trim(tmpClient.Adresse.Tel2) <> "" Then
                myBuilder.AppendLine("Tel. " & tmpClient.Adresse.Tel2)
              End If
            End If
          End If
        End If
      End If
    End If
    strRes = myBuilder.ToString()
    Return strRes
  End Function

  ''' <summary>
  ''' Sends ModeClassementItem from AppContext to GetItemList, or 2 when AppContext is Nothing.
  ''' Returns Nothing on any failure, which the attach steps and the frequency count treat as "no
  ''' items".
  ''' </summary>
  Private Function ChargeListAllItem() As ItemList
    Dim myRes As ItemList
    Try
      Dim myClassementItem As Int16 = 2
      If m_AppContext IsNot Nothing Then
        myClassementItem = m_AppContext.ModeClassementItem
      End If
      myRes = m_svcItem.GetItemList(myClassementItem)
    Catch ex As Exception
      myRes = Nothing
    End Try
    Return myRes
  End Function

  ''' <summary>
  ''' Returns Nothing on any failure. ChercheItemEtAccessoireLouer then raises an error inside its
  ''' Try for the first matching link.
  ''' </summary>
  Private Function ChercheListAllAccessoire() As AccessoireList
    Dim myRes As AccessoireList
    Try
      myRes = m_svcAccessoire.GetAccessoireList()
    Catch ex As Exception
      myRes = Nothing
    End Try
    Return myRes
  End Function

#Region "Restriction"
#Region "Evenement"
#Region "RestrictionChantier"
  ''' <summary>
  ''' Returns True when the event passes the site restriction. With no restriction, or a restriction
  ''' id of zero or less, every event with a positive IdEvenement passes; otherwise IdChantier must
  ''' equal the restriction's id. A Nothing event, an IdEvenement of zero or less, or a Nothing
  ''' RapportData gives False.
  ''' </summary>
  Private Function AppliqueRestrictionChantier(_evt As Evenement, _rdata As RapportData) As Boolean
    Dim myRes As Boolean = True
    If _evt IsNot Nothing AndAlso _evt.IdEvenement > 0 AndAlso _rdata IsNot Nothing Then
      If _rdata.ChantierRestriction IsNot Nothing Then
        If _rdata.ChantierRestriction.IdChantier > 0 Then
          If Not _evt.IdChantier = _rdata.ChantierRestriction.IdChantier Then
            myRes = False
          End If
        End If
      End If
    Else
      myRes = False
    End If
    Return myRes

  End Function

  ''' <summary>
  ''' Puts the rentals that pass into a new list assigned to _rdata.ListLocation, whichever list was
  ''' passed in; the argument list itself is not changed. A Nothing or empty input leaves
  ''' ListLocation untouched.
  ''' </summary>
  Private Sub AppliqueRestrictionChantier(_locationList As LocationList, _rdata As RapportData)
    If _locationList IsNot Nothing AndAlso _locationList.Count > 0 AndAlso _rdata IsNot Nothing Then
      Dim tmpListFinale As New LocationList
      For Each evt In _locationList
        If AppliqueRestrictionChantier(evt, _rdata) Then
          tmpListFinale.Add(evt)
        End If
      Next
      _rdata.ListLocation = tmpListFinale
    End If
  End Sub
#End Region

#Region "RestrictionClient"
  ''' <summary>
  ''' Works like the site check, but compares the event's IdClientAFacturer with the restriction's
  ''' idClient. Example: a restriction on client 12 keeps only events billed to client 12; a
  ''' restriction id of 0 keeps every event with a positive id.
  ''' </summary>
  Private Function AppliqueRestrictionClient(_evt As Evenement, _rdata As RapportData) As Boolean
    Dim myRes As Boolean = True
    If _evt IsNot Nothing AndAlso _evt.IdEvenement > 0 AndAlso _rdata IsNot Nothing Then
      If _rdata.ClientRestriction IsNot Nothing Then
        If _rdata.ClientRestriction.idClient > 0 Then
          If Not _evt.IdClientAFacturer = _rdata.ClientRestriction.idClient Then
            myRes = False
          End If
        End If
      End If
    Else
      myRes = False
    End If
    Return myRes

  End Function

  ''' <summary>
  ''' Same list replacement as the site overload. Called after the site filter, it therefore narrows
  ''' the list the site filter already produced.
  ''' </summary>
  Private Sub AppliqueRestrictionClient(_locationList As LocationList, _rdata As RapportData)
    If _locationList IsNot Nothing AndAlso _locationList.Count > 0 AndAlso _rdata IsNot Nothing Then
      Dim tmpListFinale As New LocationList
      For Each evt In _locationList
        If AppliqueRestrictionClient(evt, _rdata) Then
          tmpListFinale.Add(evt)
        End If
      Next
      _rdata.ListLocation = tmpListFinale
    End If
  End Sub
#End Region
#End Region


#Region "ItemGroup"
  ''' <summary>
  ''' Compares the item's IdItemGroup with the restriction's IdItemGroupType. It passes when there
  ''' is no restriction or the restriction id is zero or less. A Nothing item or an IdItem of zero
  ''' or less gives False, so such items never reach a row.
  ''' </summary>
  Private Function AppliqueRestrictionItemGroup(it As Item, _rdata As RapportData) As Boolean
    Dim myRes As Boolean = True
    If it IsNot Nothing AndAlso it.IdItem > 0 AndAlso _rdata IsNot Nothing Then
      If _rdata.ItemGroupTypeRestriction IsNot Nothing Then
        If _rdata.ItemGroupTypeRestriction.IdItemGroupType > 0 Then
          If Not it.IdItemGroup = _rdata.ItemGroupTypeRestriction.IdItemGroupType Then
            myRes = False
          End If
        End If
      End If
    Else
      myRes = False
    End If
    Return myRes
  End Function

  ''' <summary>
  ''' Looks the id up in ListAllItem, which must already be loaded. Unlike the Item overload, an id
  ''' that matches no item, or matches one with an IdItem of zero or less, returns True.
  ''' </summary>
  Private Function AppliqueRestrictionItemGroup(idItem As Integer, _rdata As RapportData) As Boolean
    Dim myRes As Boolean = True
    If _rdata IsNot Nothing Then
      Dim tmpItem As Item = _rdata.ListAllItem.getById(idItem)
      If tmpItem IsNot Nothing AndAlso tmpItem.IdItem > 0 Then
        If _rdata.ItemGroupTypeRestriction IsNot Nothing Then
          If _rdata.ItemGroupTypeRestriction.IdItemGroupType > 0 Then
            If Not tmpItem.IdItemGroup = _rdata.ItemGroupTypeRestriction.IdItemGroupType Then
              myRes = False
            End If
          End If
        End If
      End If
    End If
    Return myRes
  End Function

#End Region


#End Region

  ''' <summary>
  ''' flagOrdreCroissant is fixed to False, so the rows are always sorted by NbJourLouer from
  ''' highest to lowest. The rows must already exist, since an empty or Nothing list is left
  ''' unchanged.
  ''' </summary>
  Private Sub ReordonneLigneRapport(_rdata As RapportData)
    If _rdata IsNot Nothing Then
      If _rdata.ListeLigneRapport IsNot Nothing Then
        If _rdata.ListeLigneRapport.Count > 0 Then
          Dim flagOrdreCroissant As Boolean = False
          If flagOrdreCroissant Then
            _rdata.ListeLigneRapport.Sort(Function(x, y) x.NbJourLouer.CompareTo(y.NbJourLouer))
          Else
            _rdata.ListeLigneRapport.Sort(Function(x, y) y.NbJourLouer.CompareTo(x.NbJourLouer))
          End If
        End If
      End If
    End If

  End Sub
#End Region
#End Region

#Region "TARIFICATION"
#Region "Toutes tarifications"
  ''' <summary>
  ''' Loads the item by id through the service rather than from ListAllItem. It then fetches the
  ''' record for the item's group and reads the requested rate from its TarifBaseItem. A group
  ''' outside the four handled cases leaves myRes at the Decimal default of 0. Example: a MaterielTP
  ''' item asked for Jour with TarifA returns that record's Tarif_1J_A.
  ''' </summary>
  Private Function GetTarifForFrequenceAndType(_idItem As Integer, _frequenceTarification As FrequenceTarificationEnum, _typeTarif As TypeTarifEnum) As Decimal
    Dim myRes As Decimal
    'ITem
    Dim tmpItem = m_svcItem.GetItemById(_idItem)
    ' IdItemGroup is compared with ItemGroupTypeEnum values, the same numbering the group
    ' restriction compares with IdItemGroupType.
    Select Case tmpItem.IdItemGroup
      Case ItemGroupTypeEnum.MaterielTP ' MatériauxTP
        Dim tmpMatTP = m_svcItemMatTP.GetMaterielTPByIdItem(tmpItem.IdItem)
        myRes = GetTarifForFrequenceAndTypeMatTP(tmpMatTP, _frequenceTarification, _typeTarif)
      Case ItemGroupTypeEnum.Generic 'générique
        Dim tmpGenericItem = m_svcGenericItem.GetGenericItemByIdItem(tmpItem.IdItem)
        myRes = GetTarifForFrequenceAndTypeGenericItem(tmpGenericItem, _frequenceTarification, _typeTarif)
      Case ItemGroupTypeEnum.BienImmobilier ' bien immobilier
        Dim tmpBienImmo = m_svcBienImmobilier.GetBienImmobilierByIdItem(tmpItem.IdItem)
        myRes = GetTarifForFrequenceAndTypeBienImmo(tmpBienImmo, _frequenceTarification, _typeTarif)
      Case ItemGroupTypeEnum.Personne 'Personne
        Dim tmppers = m_svcPersonne.GetPersonneByIdItem(tmpItem.IdItem)
        myRes = GetTarifForFrequenceAndTypePersonne(tmppers, _frequenceTarification, _typeTarif)
    End Select
    Return myRes

  End Function

  ''' <summary>
  ''' Picks one TarifBaseItem field by frequency, then by tariff letter. A frequency outside the
  ''' listed cases returns 0. A type other than A, B or C leaves myRes at its default of 0.
  ''' </summary>
  Private Function GetTarifForFrequenceAndTypeMatTP(tmpMatTP As MaterielTP, _frequenceTarification As FrequenceTarificationEnum, _typeTarif As TypeTarifEnum) As Decimal
    Dim myRes As Decimal
    Select Case _frequenceTarification
      Case FrequenceTarificationEnum.Demi_Heure
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpMatTP.TarifBaseItem.Tarif_DemiH_A
          Case TypeTarifEnum.TarifB
            myRes = tmpMatTP.TarifBaseItem.Tarif_DemiH_B
          Case TypeTarifEnum.TarifC
            myRes = tmpMatTP.TarifBaseItem.Tarif_DemiH_C
        End Select
      Case FrequenceTarificationEnum.Heure
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpMatTP.TarifBaseItem.Tarif_1H_A
          Case TypeTarifEnum.TarifB
            myRes = tmpMatTP.TarifBaseItem.Tarif_1H_B
          Case TypeTarifEnum.TarifC
            myRes = tmpMatTP.TarifBaseItem.Tarif_1H_C
        End Select
      Case FrequenceTarificationEnum.Demi_Journee
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpMatTP.TarifBaseItem.Tarif_DemiJ_A
          Case TypeTarifEnum.TarifB
            myRes = tmpMatTP.TarifBaseItem.Tarif_DemiJ_B
          Case TypeTarifEnum.TarifC
            myRes = tmpMatTP.TarifBaseItem.Tarif_DemiJ_C
        End Select
      Case FrequenceTarificationEnum.Jour
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpMatTP.TarifBaseItem.Tarif_1J_A
          Case TypeTarifEnum.TarifB
            myRes = tmpMatTP.TarifBaseItem.Tarif_1J_B
          Case TypeTarifEnum.TarifC
            myRes = tmpMatTP.TarifBaseItem.Tarif_1J_C
        End Select
      Case FrequenceTarificationEnum.Trois_Jour
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpMatTP.TarifBaseItem.Tarif_3J_A
          Case TypeTarifEnum.TarifB
            myRes = tmpMatTP.TarifBaseItem.Tarif_3J_B
          Case TypeTarifEnum.TarifC
            myRes = tmpMatTP.TarifBaseItem.Tarif_3J_C
        End Select
      Case FrequenceTarificationEnum.Cinq_Jour
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpMatTP.TarifBaseItem.Tarif_5J_A
          Case TypeTarifEnum.TarifB
            myRes = tmpMatTP.TarifBaseItem.Tarif_5J_B
          Case TypeTarifEnum.TarifC
            myRes = tmpMatTP.TarifBaseItem.Tarif_5J_C
        End Select
      Case FrequenceTarificationEnum.Semaine
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpMatTP.TarifBaseItem.Tarif_Semaine_A
          Case TypeTarifEnum.TarifB
            myRes = tmpMatTP.TarifBaseItem.Tarif_Semaine_B
          Case TypeTarifEnum.TarifC
            myRes = tmpMatTP.TarifBaseItem.Tarif_Semaine_C
        End Select
      Case FrequenceTarificationEnum.Mois
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpMatTP.TarifBaseItem.Tarif_Mois_A
          Case TypeTarifEnum.TarifB
            myRes = tmpMatTP.TarifBaseItem.Tarif_Mois_B
          Case TypeTarifEnum.TarifC
            myRes = tmpMatTP.TarifBaseItem.Tarif_Mois_C
        End Select
      Case FrequenceTarificationEnum.Trimestre
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpMatTP.TarifBaseItem.Tarif_Trimestre_A
          Case TypeTarifEnum.TarifB
            myRes = tmpMatTP.TarifBaseItem.Tarif_Trimestre_B
          Case TypeTarifEnum.TarifC
            myRes = tmpMatTP.TarifBaseItem.Tarif_Trimestre_C
        End Select
      Case FrequenceTarificationEnum.Annee
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpMatTP.TarifBaseItem.Tarif_Annee_A
          Case TypeTarifEnum.TarifB
            myRes = tmpMatTP.TarifBaseItem.Tarif_Annee_B
          Case TypeTarifEnum.TarifC
            myRes = tmpMatTP.TarifBaseItem.Tarif_Annee_C
        End Select
      Case Else
        myRes = 0
    End Select
    Return myRes
  End Function

  ''' <summary>
  ''' Same frequency and letter mapping as the MaterielTP version, reading the real-estate record's
  ''' TarifBaseItem. Unlisted cases give 0.
  ''' </summary>
  Private Function GetTarifForFrequenceAndTypeBienImmo(tmpBienImmo As BienImmobilier, _frequenceTarification As FrequenceTarificationEnum, _typeTarif As TypeTarifEnum) As Decimal
    Dim myRes As Decimal
    Select Case _frequenceTarification
      Case FrequenceTarificationEnum.Demi_Heure
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpBienImmo.TarifBaseItem.Tarif_DemiH_A
          Case TypeTarifEnum.TarifB
            myRes = tmpBienImmo.TarifBaseItem.Tarif_DemiH_B
          Case TypeTarifEnum.TarifC
            myRes = tmpBienImmo.TarifBaseItem.Tarif_DemiH_C
        End Select
      Case FrequenceTarificationEnum.Heure
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpBienImmo.TarifBaseItem.Tarif_1H_A
          Case TypeTarifEnum.TarifB
            myRes = tmpBienImmo.TarifBaseItem.Tarif_1H_B
          Case TypeTarifEnum.TarifC
            myRes = tmpBienImmo.TarifBaseItem.Tarif_1H_C
        End Select
      Case FrequenceTarificationEnum.Demi_Journee
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpBienImmo.TarifBaseItem.Tarif_DemiJ_A
          Case TypeTarifEnum.TarifB
            myRes = tmpBienImmo.TarifBaseItem.Tarif_DemiJ_B
          Case TypeTarifEnum.TarifC
            myRes = tmpBienImmo.TarifBaseItem.Tarif_DemiJ_C
        End Select
      Case FrequenceTarificationEnum.Jour
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpBienImmo.TarifBaseItem.Tarif_1J_A
          Case TypeTarifEnum.TarifB
            myRes = tmpBienImmo.TarifBaseItem.Tarif_1J_B
          Case TypeTarifEnum.TarifC
            myRes = tmpBienImmo.TarifBaseItem.Tarif_1J_C
        End Select
      Case FrequenceTarificationEnum.Trois_Jour
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpBienImmo.TarifBaseItem.Tarif_3J_A
          Case TypeTarifEnum.TarifB
            myRes = tmpBienImmo.TarifBaseItem.Tarif_3J_B
          Case TypeTarifEnum.TarifC
            myRes = tmpBienImmo.TarifBaseItem.Tarif_3J_C
        End Select
      Case FrequenceTarificationEnum.Cinq_Jour
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpBienImmo.TarifBaseItem.Tarif_5J_A
          Case TypeTarifEnum.TarifB
            myRes = tmpBienImmo.TarifBaseItem.Tarif_5J_B
          Case TypeTarifEnum.TarifC
            myRes = tmpBienImmo.TarifBaseItem.Tarif_5J_C
        End Select
      Case FrequenceTarificationEnum.Semaine
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpBienImmo.TarifBaseItem.Tarif_Semaine_A
          Case TypeTarifEnum.TarifB
            myRes = tmpBienImmo.TarifBaseItem.Tarif_Semaine_B
          Case TypeTarifEnum.TarifC
            myRes = tmpBienImmo.TarifBaseItem.Tarif_Semaine_C
        End Select
      Case FrequenceTarificationEnum.Mois
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpBienImmo.TarifBaseItem.Tarif_Mois_A
          Case TypeTarifEnum.TarifB
            myRes = tmpBienImmo.TarifBaseItem.Tarif_Mois_B
          Case TypeTarifEnum.TarifC
            myRes = tmpBienImmo.TarifBaseItem.Tarif_Mois_C
        End Select
      Case FrequenceTarificationEnum.Trimestre
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpBienImmo.TarifBaseItem.Tarif_Trimestre_A
          Case TypeTarifEnum.TarifB
            myRes = tmpBienImmo.TarifBaseItem.Tarif_Trimestre_B
          Case TypeTarifEnum.TarifC
            myRes = tmpBienImmo.TarifBaseItem.Tarif_Trimestre_C
        End Select
      Case FrequenceTarificationEnum.Annee
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpBienImmo.TarifBaseItem.Tarif_Annee_A
          Case TypeTarifEnum.TarifB
            myRes = tmpBienImmo.TarifBaseItem.Tarif_Annee_B
          Case TypeTarifEnum.TarifC
            myRes = tmpBienImmo.TarifBaseItem.Tarif_Annee_C
        End Select
      Case Else
        myRes = 0
    End Select
    Return myRes
  End Function

  ''' <summary>
  ''' Same mapping again, reading the generic item's TarifBaseItem. For example, Semaine with TarifB
  ''' returns Tarif_Semaine_B.
  ''' </summary>
  Private Function GetTarifForFrequenceAndTypeGenericItem(tmpGenericItem As GenericItem, _frequenceTarification As FrequenceTarificationEnum, _typeTarif As TypeTarifEnum) As Decimal
    Dim myRes As Decimal
    Select Case _frequenceTarification
      Case FrequenceTarificationEnum.Demi_Heure
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpGenericItem.TarifBaseItem.Tarif_DemiH_A
          Case TypeTarifEnum.TarifB
            myRes = tmpGenericItem.TarifBaseItem.Tarif_DemiH_B
          Case TypeTarifEnum.TarifC
            myRes = tmpGenericItem.TarifBaseItem.Tarif_DemiH_C
        End Select
      Case FrequenceTarificationEnum.Heure
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpGenericItem.TarifBaseItem.Tarif_1H_A
          Case TypeTarifEnum.TarifB
            myRes = tmpGenericItem.TarifBaseItem.Tarif_1H_B
          Case TypeTarifEnum.TarifC
            myRes = tmpGenericItem.TarifBaseItem.Tarif_1H_C
        End Select
      Case FrequenceTarificationEnum.Demi_Journee
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpGenericItem.TarifBaseItem.Tarif_DemiJ_A
          Case TypeTarifEnum.TarifB
            myRes = tmpGenericItem.TarifBaseItem.Tarif_DemiJ_B
          Case TypeTarifEnum.TarifC
            myRes = tmpGenericItem.TarifBaseItem.Tarif_DemiJ_C
        End Select
      Case FrequenceTarificationEnum.Jour
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpGenericItem.TarifBaseItem.Tarif_1J_A
          Case TypeTarifEnum.TarifB
            myRes = tmpGenericItem.TarifBaseItem.Tarif_1J_B
          Case TypeTarifEnum.TarifC
            myRes = tmpGenericItem.TarifBaseItem.Tarif_1J_C
        End Select
      Case FrequenceTarificationEnum.Trois_Jour
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpGenericItem.TarifBaseItem.Tarif_3J_A
          Case TypeTarifEnum.TarifB
            myRes = tmpGenericItem.TarifBaseItem.Tarif_3J_B
          Case TypeTarifEnum.TarifC
            myRes = tmpGenericItem.TarifBaseItem.Tarif_3J_C
        End Select
      Case FrequenceTarificationEnum.Cinq_Jour
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpGenericItem.TarifBaseItem.Tarif_5J_A
          Case TypeTarifEnum.TarifB
            myRes = tmpGenericItem.TarifBaseItem.Tarif_5J_B
          Case TypeTarifEnum.TarifC
            myRes = tmpGenericItem.TarifBaseItem.Tarif_5J_C
        End Select
      Case FrequenceTarificationEnum.Semaine
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpGenericItem.TarifBaseItem.Tarif_Semaine_A
          Case TypeTarifEnum.TarifB
            myRes = tmpGenericItem.TarifBaseItem.Tarif_Semaine_B
          Case TypeTarifEnum.TarifC
            myRes = tmpGenericItem.TarifBaseItem.Tarif_Semaine_C
        End Select
      Case FrequenceTarificationEnum.Mois
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpGenericItem.TarifBaseItem.Tarif_Mois_A
          Case TypeTarifEnum.TarifB
            myRes = tmpGenericItem.TarifBaseItem.Tarif_Mois_B
          Case TypeTarifEnum.TarifC
            myRes = tmpGenericItem.TarifBaseItem.Tarif_Mois_C
        End Select
      Case FrequenceTarificationEnum.Trimestre
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpGenericItem.TarifBaseItem.Tarif_Trimestre_A
          Case TypeTarifEnum.TarifB
            myRes = tmpGenericItem.TarifBaseItem.Tarif_Trimestre_B
          Case TypeTarifEnum.TarifC
            myRes = tmpGenericItem.TarifBaseItem.Tarif_Trimestre_C
        End Select
      Case FrequenceTarificationEnum.Annee
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpGenericItem.TarifBaseItem.Tarif_Annee_A
          Case TypeTarifEnum.TarifB
            myRes = tmpGenericItem.TarifBaseItem.Tarif_Annee_B
          Case TypeTarifEnum.TarifC
            myRes = tmpGenericItem.TarifBaseItem.Tarif_Annee_C
        End Select
      Case Else
        myRes = 0
    End Select
    Return myRes
  End Function

  ''' <summary>
  ''' Same mapping for a person's TarifBaseItem. Unknown frequencies or types give 0.
  ''' </summary>
  Private Function GetTarifForFrequenceAndTypePersonne(tmpPers As Personne, _frequenceTarification As FrequenceTarificationEnum, _typeTarif As TypeTarifEnum) As Decimal
    Dim myRes As Decimal
    Select Case _frequenceTarification
      Case FrequenceTarificationEnum.Demi_Heure
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpPers.TarifBaseItem.Tarif_DemiH_A
          Case TypeTarifEnum.TarifB
            myRes = tmpPers.TarifBaseItem.Tarif_DemiH_B
          Case TypeTarifEnum.TarifC
            myRes = tmpPers.TarifBaseItem.Tarif_DemiH_C
        End Select
      Case FrequenceTarificationEnum.Heure
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpPers.TarifBaseItem.Tarif_1H_A
          Case TypeTarifEnum.TarifB
            myRes = tmpPers.TarifBaseItem.Tarif_1H_B
          Case TypeTarifEnum.TarifC
            myRes = tmpPers.TarifBaseItem.Tarif_1H_C
        End Select
      Case FrequenceTarificationEnum.Demi_Journee
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpPers.TarifBaseItem.Tarif_DemiJ_A
          Case TypeTarifEnum.TarifB
            myRes = tmpPers.TarifBaseItem.Tarif_DemiJ_B
          Case TypeTarifEnum.TarifC
            myRes = tmpPers.TarifBaseItem.Tarif_DemiJ_C
        End Select
      Case FrequenceTarificationEnum.Jour
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpPers.TarifBaseItem.Tarif_1J_A
          Case TypeTarifEnum.TarifB
            myRes = tmpPers.TarifBaseItem.Tarif_1J_B
          Case TypeTarifEnum.TarifC
            myRes = tmpPers.TarifBaseItem.Tarif_1J_C
        End Select
      Case FrequenceTarificationEnum.Trois_Jour
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpPers.TarifBaseItem.Tarif_3J_A
          Case TypeTarifEnum.TarifB
            myRes = tmpPers.TarifBaseItem.Tarif_3J_B
          Case TypeTarifEnum.TarifC
            myRes = tmpPers.TarifBaseItem.Tarif_3J_C
        End Select
      Case FrequenceTarificationEnum.Cinq_Jour
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpPers.TarifBaseItem.Tarif_5J_A
          Case TypeTarifEnum.TarifB
            myRes = tmpPers.TarifBaseItem.Tarif_5J_B
          Case TypeTarifEnum.TarifC
            myRes = tmpPers.TarifBaseItem.Tarif_5J_C
        End Select
      Case FrequenceTarificationEnum.Semaine
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpPers.TarifBaseItem.Tarif_Semaine_A
          Case TypeTarifEnum.TarifB
            myRes = tmpPers.TarifBaseItem.Tarif_Semaine_B
          Case TypeTarifEnum.TarifC
            myRes = tmpPers.TarifBaseItem.Tarif_Semaine_C
        End Select
      Case FrequenceTarificationEnum.Mois
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpPers.TarifBaseItem.Tarif_Mois_A
          Case TypeTarifEnum.TarifB
            myRes = tmpPers.TarifBaseItem.Tarif_Mois_B
          Case TypeTarifEnum.TarifC
            myRes = tmpPers.TarifBaseItem.Tarif_Mois_C
        End Select
      Case FrequenceTarificationEnum.Trimestre
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpPers.TarifBaseItem.Tarif_Trimestre_A
          Case TypeTarifEnum.TarifB
            myRes = tmpPers.TarifBaseItem.Tarif_Trimestre_B
          Case TypeTarifEnum.TarifC
            myRes = tmpPers.TarifBaseItem.Tarif_Trimestre_C
        End Select
      Case FrequenceTarificationEnum.Annee
        Select Case _typeTarif
          Case TypeTarifEnum.TarifA
            myRes = tmpPers.TarifBaseItem.Tarif_Annee_A
          Case TypeTarifEnum.TarifB
            myRes = tmpPers.TarifBaseItem.Tarif_Annee_B
          Case TypeTarifEnum.TarifC
            myRes = tmpPers.TarifBaseItem.Tarif_Annee_C
        End Select
      Case Else
        myRes = 0
    End Select
    Return myRes
  End Function
#End Region
#End Region


End Class
