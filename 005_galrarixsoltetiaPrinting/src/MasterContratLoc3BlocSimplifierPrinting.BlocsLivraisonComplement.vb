' Builds part of the printed PDF for a rental master contract: it reads the LLD first and
' following rent from an item's record, and builds and draws the remark, accessory, delivery-grid
' and complement-grid blocs. Each Create method gets a bloc from a Construit or constuit helper,
' sets its rectangle from page1's width and the bottom of InfosDernierRectangleDessiner, then
' passes it to a renderer with the shared fonts and m_pdfTools. The delivery grid zeroes and then
' fills each contract's TotalHTBlocLivr, adds its lines to m_LstLigneGrilleForBdd and stores them
' on the master contract. The complement grid reads HT and TVA totals already on the master
' contract rather than computing them, and it may add a page through AddPage when its lines
' overflow.
Imports System.Drawing
Imports System.Text
Imports galrarix.soltetia.CoreStd

Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class MasterContratLoc3BlocSimplifierPrinting
    Inherits DocumentPrintingAbstract
#Region "Fonctions de recherche de tarif LLD dans la fiche item"
    ''' <summary>
    ''' Chooses a service by IdItemGroup, loads the typed record by IdItem and lets the overload for
    ''' that record type read TarifBaseItem.LLD_1erLoyer. A group that no Case matches, or a lookup
    ''' that returns Nothing, leaves returnDecimal at its default, so the caller gets 0 and no
    ''' exception. A new service is taken from ServiceFactory on every call.
    ''' </summary>
    Protected Function GetTarifLLD_1erLoyer_InFicheItem(_Item As CoreStd.Item, _contrat As ContratLocation) As Decimal
        Dim returnDecimal As Decimal
        Select Case _Item.IdItemGroup
            Case ItemGroupTypeEnum.Generic
                Dim servGenericItem As ServiceStd.IServiceGenericItem = ServiceStd.ServiceFactory.CreateServiceGenericItem
                Dim currentItem As CoreStd.GenericItem = servGenericItem.GetGenericItemByIdItem(_Item.IdItem)
                If Not currentItem Is Nothing Then
                    returnDecimal = GetTarifInFicheItem_LLD1erLoyer(currentItem, _contrat)
                End If
            Case ItemGroupTypeEnum.MaterielTP
                Dim serviceItemTP As ServiceStd.IServiceMaterielTP = ServiceStd.ServiceFactory.CreateServiceMaterielTP
                Dim currentItem As CoreStd.MaterielTP = serviceItemTP.GetMaterielTPByIdItem(_Item.IdItem)
                If Not currentItem Is Nothing Then
                    returnDecimal = GetTarifInFicheItem_LLD1erLoyer(currentItem, _contrat)
                End If
            Case ItemGroupTypeEnum.Item2018
                Dim servItem2018 As ServiceStd.IItem2018Service = ServiceStd.ServiceFactory.CreateServiceItem2018
                Dim currentItem As CoreStd.Item2018 = servItem2018.GetItem2018ByIdItem(_Item.IdItem)
                If Not currentItem Is Nothing Then
                    returnDecimal = GetTarifInFicheItem_LLD1erLoyer(currentItem, _contrat)
                End If
            Case ItemGroupTypeEnum.BienImmobilier
                Dim serviceLieux As ServiceStd.IServiceBienImmobilier = ServiceStd.ServiceFactory.CreateServiceBienImmobilier
                Dim bienImmo As CoreStd.BienImmobilier = serviceLieux.GetBienImmobilierByIdItem(_Item.IdItem)
                If Not bienImmo Is Nothing Then
                    returnDecimal = GetTarifInFicheItem_LLD1erLoyer(bienImmo, _contrat)
                End If
        End Select
        Return returnDecimal
    End Function

    ''' <summary>
    ''' Uses the same dispatch as GetTarifLLD_1erLoyer_InFicheItem but reads LLD_LoyerSuivant, so a
    ''' new item group has to be added to both Select blocks.
    ''' </summary>
    Protected Function GetTarifLLD_LoyerSuivant_InFicheItem(_Item As CoreStd.Item, _contrat As ContratLocation) As Decimal
        Dim returnDecimal As Decimal
        Select Case _Item.IdItemGroup
            Case ItemGroupTypeEnum.Generic
                Dim servGenericItem As ServiceStd.IServiceGenericItem = ServiceStd.ServiceFactory.CreateServiceGenericItem
                Dim currentItem As CoreStd.GenericItem = servGenericItem.GetGenericItemByIdItem(_Item.IdItem)
                If Not currentItem Is Nothing Then
                    returnDecimal = GetTarifInFicheItem_LLDLoyerSuivant(currentItem, _contrat)
                End If
            Case ItemGroupTypeEnum.MaterielTP
                Dim serviceItemTP As ServiceStd.IServiceMaterielTP = ServiceStd.ServiceFactory.CreateServiceMaterielTP
                Dim currentItem As CoreStd.MaterielTP = serviceItemTP.GetMaterielTPByIdItem(_Item.IdItem)
                If Not currentItem Is Nothing Then
                    returnDecimal = GetTarifInFicheItem_LLDLoyerSuivant(currentItem, _contrat)
                End If
            Case ItemGroupTypeEnum.Item2018
                Dim servItem2018 As ServiceStd.IItem2018Service = ServiceStd.ServiceFactory.CreateServiceItem2018
                Dim currentItem As CoreStd.Item2018 = servItem2018.GetItem2018ByIdItem(_Item.IdItem)
                If Not currentItem Is Nothing Then
                    returnDecimal = GetTarifInFicheItem_LLDLoyerSuivant(currentItem, _contrat)
                End If
            Case ItemGroupTypeEnum.BienImmobilier
                Dim serviceLieux As ServiceStd.IServiceBienImmobilier = ServiceStd.ServiceFactory.CreateServiceBienImmobilier
                Dim bienImmo As CoreStd.BienImmobilier = serviceLieux.GetBienImmobilierByIdItem(_Item.IdItem)
                If Not bienImmo Is Nothing Then
                    returnDecimal = GetTarifInFicheItem_LLDLoyerSuivant(bienImmo, _contrat)
                End If
        End Select
        Return returnDecimal
    End Function

    ''' <summary>
    ''' The static type of the loaded record picks this overload at compile time. It returns
    ''' LLD_1erLoyer, or the Decimal default 0 when the record is Nothing because no Return is
    ''' reached; _contrat is not read.
    ''' </summary>
    Private Function GetTarifInFicheItem_LLD1erLoyer(_Item As CoreStd.GenericItem, _contrat As ContratLocation) As Decimal
        Dim tarifLLD As Decimal
        If Not _Item Is Nothing Then
            tarifLLD = _Item.TarifBaseItem.LLD_1erLoyer
            Return tarifLLD
        End If
    End Function
    ''' <summary>
    ''' Returns LLD_LoyerSuivant for a GenericItem, or 0 by default when the item is Nothing.
    ''' </summary>
    Private Function GetTarifInFicheItem_LLDLoyerSuivant(_Item As CoreStd.GenericItem, _contrat As ContratLocation) As Decimal
        Dim tarifLLD As Decimal
        If Not _Item Is Nothing Then
            tarifLLD = _Item.TarifBaseItem.LLD_LoyerSuivant

            Return tarifLLD
        End If

    End Function

    Private Function GetTarifInFicheItem_LLD1erLoyer(_Item As CoreStd.MaterielTP, _contrat As ContratLocation) As Decimal
        Dim tarifLLD As Decimal
        If Not _Item Is Nothing Then
            tarifLLD = _Item.TarifBaseItem.LLD_1erLoyer

            Return tarifLLD
        End If

        ' Return Nothing on a Decimal gives 0, the same result the other overloads get by reaching
        ' End Function.
        Return Nothing
    End Function
    Private Function GetTarifInFicheItem_LLDLoyerSuivant(_Item As CoreStd.MaterielTP, _contrat As ContratLocation) As Decimal
        Dim tarifLLD As Decimal
        If Not _Item Is Nothing Then
            tarifLLD = _Item.TarifBaseItem.LLD_LoyerSuivant

            Return tarifLLD
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' The Item2018 overloads follow the same pattern: the tariff value when the record exists,
    ''' otherwise 0.
    ''' </summary>
    Private Function GetTarifInFicheItem_LLD1erLoyer(_Item As CoreStd.Item2018, _contrat As ContratLocation) As Decimal
        Dim tarifLLD As Decimal
        If Not _Item Is Nothing Then
            tarifLLD = _Item.TarifBaseItem.LLD_1erLoyer

            Return tarifLLD
        End If


    End Function
    Private Function GetTarifInFicheItem_LLDLoyerSuivant(_Item As CoreStd.Item2018, _contrat As ContratLocation) As Decimal
        Dim tarifLLD As Decimal
        If Not _Item Is Nothing Then
            tarifLLD = _Item.TarifBaseItem.LLD_LoyerSuivant

            Return tarifLLD
        End If


    End Function

    ''' <summary>
    ''' BienImmobilier overload; it reads the same TarifBaseItem properties as the other item types.
    ''' </summary>
    Private Function GetTarifInFicheItem_LLD1erLoyer(_Item As CoreStd.BienImmobilier, _contrat As ContratLocation) As Decimal
        Dim tarifLLD As Decimal
        If Not _Item Is Nothing Then
            tarifLLD = _Item.TarifBaseItem.LLD_1erLoyer

            Return tarifLLD
        End If


    End Function
    Private Function GetTarifInFicheItem_LLDLoyerSuivant(_Item As CoreStd.BienImmobilier, _contrat As ContratLocation) As Decimal
        Dim tarifLLD As Decimal
        If Not _Item Is Nothing Then
            tarifLLD = _Item.TarifBaseItem.LLD_LoyerSuivant

            Return tarifLLD
        End If


    End Function
#End Region
#Region "Bloc Remarque"
    ''' <summary>
    ''' Places the remark bloc 20 units below the last drawn rectangle and 20 units in from each
    ''' page edge (width page1.Width - 40), with a starting height of 30, keeps it in m_BlocRemarque
    ''' and returns the rectangle that the renderer gives back.
    ''' </summary>
    Protected Function CreateBlocRemarque(_g As XGraphics, _MasterContrat As MasterContratLocation, _options As OptionsPrinting) As System.Drawing.RectangleF
        m_BlocRemarque = ConstruitBlocRemarque(_MasterContrat, _options)
        Dim areaRemarque As New Rectangle(20, CInt(InfosDernierRectangleDessiner.Y + InfosDernierRectangleDessiner.Height + 20), CInt(page1.Width) - 40, 30)

        m_BlocRemarque.Rectangle = areaRemarque
        Dim renderBlocRemarque As New BlocRemarqueRenderer(m_BlocRemarque, m_Font, m_pdfTools)
        Return renderBlocRemarque.Render(_g, True)
    End Function
    ''' <summary>
    ''' Sets only the title and the free text from _options.RemarqueLibre; nothing from the master
    ''' contract goes into the remark.
    ''' </summary>
    Private Function ConstruitBlocRemarque(_MasterContrat As MasterContratLocation, _options As OptionsPrinting) As BlocRemarque
        Dim newBlocRemarque As New BlocRemarque
        Dim sbRemarque As New StringBuilder
        Dim dicoRemarque As New Dictionary(Of Integer, Integer)
        newBlocRemarque.TitreInterne = "Remarque : "
        newBlocRemarque.TexteContenu = _options.RemarqueLibre

        Return newBlocRemarque
    End Function
    ''' <summary>
    ''' Unlike the remark and grid blocs, the accessory bloc has no 20-unit gap under the last drawn
    ''' rectangle.
    ''' </summary>
    Private Function CreateBlocAccessoireLouer(_g As XGraphics, _MasterContrat As MasterContratLocation) As System.Drawing.RectangleF
        m_BlocAccessoireLouer = ConstruitBlocAccessoireLouer(_MasterContrat)
        Dim areaAccessoireLouer As New Rectangle(20, CInt(InfosDernierRectangleDessiner.Y + InfosDernierRectangleDessiner.Height), CInt(page1.Width) - 40, 30)

        m_BlocAccessoireLouer.Rectangle = areaAccessoireLouer
        Dim renderBlocAccessoire As New BlocAccessoireLouerRenderer(m_BlocAccessoireLouer, m_Font, m_pdfTools)
        Return renderBlocAccessoire.Render(_g, True)
    End Function
    ''' <summary>
    ''' Counts each accessory id across all contracts of the master, so an accessory rented on two
    ''' contracts shows once with its total. Example: contract A has ids 5 and 7 and contract B has
    ''' id 5, which gives {5:2, 7:1} and the text "2 &lt;libelle of 5&gt;, 1 &lt;libelle of 7&gt;"
    ''' in the dictionary's enumeration order.
    ''' </summary>
    Private Function ConstruitBlocAccessoireLouer(_MasterContrat As MasterContratLocation) As BlocAccessoireLouer
        Dim newBlocAccessoire As New BlocAccessoireLouer
        Dim sbAccessoire As New StringBuilder
        Dim dicoAccessoire As New Dictionary(Of Integer, Integer)
        newBlocAccessoire.TitreInterne = "Accessoires fournis : "
        ' With no contracts the title is still set and TexteContenu ends up as an empty string.
        If Not _MasterContrat.lstContratLoc Is Nothing AndAlso _MasterContrat.lstContratLoc.Count > 0 Then
            'Pour eviter les doublons on balaye tous les contrats et on ajoute
            For Each _contrat In _MasterContrat.lstContratLoc
                If Not _contrat.ListAccessoireLouer Is Nothing AndAlso _contrat.ListAccessoireLouer.Count > 0 Then
                    For Each currentaccessoire In _contrat.ListAccessoireLouer
                        If dicoAccessoire.ContainsKey(currentaccessoire.idAcccessoire) Then
                            dicoAccessoire(currentaccessoire.idAcccessoire) += 1
                        Else
                            dicoAccessoire.Add(currentaccessoire.idAcccessoire, 1)
                        End If
                    Next
                End If

            Next
            ' iCount is one more than the number of entries already written. Ids missing from the
            ' catalogue are skipped and don't advance it, so no stray separator appears.
            Dim iCount As Integer = 1
            Dim servAccessoire As ServiceStd.IServiceAccessoire = ServiceStd.ServiceFactory.CreateServiceAccessoire
            ' The whole accessory catalogue is loaded once and searched by id for each counted
            ' accessory. If it is Nothing or empty, no text is produced even when counts exist.
            Dim listAcces As AccessoireList = servAccessoire.GetAccessoireList
            If Not listAcces Is Nothing AndAlso listAcces.Count > 0 Then
                Dim currentAcc As Accessoire = Nothing

                For Each accessoire In dicoAccessoire
                    currentAcc = listAcces.GetByIdAccessoire(accessoire.Key)
                    ' The separator goes before every entry after the first, based on the entries
                    ' already written.
                    If Not currentAcc Is Nothing Then
                        If iCount > 1 Then
                            sbAccessoire.Append(", ")
                        End If
                        sbAccessoire.Append(accessoire.Value & " " & currentAcc.Libelle)
                        iCount += 1
                    End If
                Next
            End If


        End If
        newBlocAccessoire.TexteContenu = sbAccessoire.ToString

        Return newBlocAccessoire
    End Function
#End Region
#Region "Bloc Pdf"
#Region "Grille Livraison"
    ''' <summary>
    ''' Gives the renderer the space left on the page: page1.Height minus the last rectangle's
    ''' bottom minus 20. Example: height 842 and a bottom of 600 leave 222. The bloc starts with
    ''' zero height and the returned rectangle is the drawn area.
    ''' </summary>
    Protected Function CreateBlocGrilleLivraison(_g As XGraphics, _Mastercontrat As CoreStd.MasterContratLocation) As System.Drawing.RectangleF
        m_BlocGrilleLivraison = constuitBlocGrilleLivraison(_Mastercontrat)
        Dim areaGrilleLivraison As New Rectangle(20, CInt(InfosDernierRectangleDessiner.Y + InfosDernierRectangleDessiner.Height + 20), CInt(page1.Width) - 40, 0)

        m_BlocGrilleLivraison.Rectangle = areaGrilleLivraison
        Dim renderBlocGrilleLivraison As New BlocGrilleLivraisonRenderer(m_BlocGrilleLivraison, m_Font, m_FontBold, m_Font, CInt(page1.Height) - CInt(InfosDernierRectangleDessiner.Y + InfosDernierRectangleDessiner.Height + 20), False, m_pdfTools, 15, True, False)
        Return renderBlocGrilleLivraison.Render(_g, True)
    End Function
    ''' <summary>
    ''' Construit le bloc Grille livraison : pour chaque contrat avec livraison, crée une ligne de livraison
    ''' </summary>
    Private Function constuitBlocGrilleLivraison(_Mastercontrat As CoreStd.MasterContratLocation) As BlocGrilleLivraison
        ' Order matters. The empty structure first sets widths and titles and resets TotalGeneral
        ' to 0, and only then does line creation overwrite TitreCol10 and add to TotalGeneral.
        Dim newBlocGrilleLivraison As New BlocGrilleLivraison
        DefinitStructureTableauLivraisonVierge(newBlocGrilleLivraison)
        CheckInfosBeforeCreateLigneBlocLivraison(_Mastercontrat, newBlocGrilleLivraison)
        Return newBlocGrilleLivraison
    End Function
    ''' <summary>
    ''' Columns 4 to 8 are given zero width, and column 3 takes what is left. Example: a page width
    ''' of 595 gives LargeurTableau 555, and the fixed columns take 50+50+40+30+40+40 = 250, which
    ''' leaves 305 for the address column.
    ''' </summary>
    Private Sub DefinitStructureTableauLivraisonVierge(b As BlocGrilleLivraison)
        b.HauteurEnteteTableau = 30
        b.HauteurPiedTableau = 0
        b.HauteurTitreBloc = 20
        b.HauteurTotalTableau = 0
        b.LargeurTableau = CInt(page1.Width) - 40
        b.TailleCol1 = 50
        b.TailleCol2 = 50
        b.TailleCol4 = 0
        b.TailleCol5 = 0
        b.TailleCol6 = 0
        b.TailleCol7 = 0
        b.TailleCol8 = 0
        b.TailleCol9 = 40
        b.TailleCol10 = 30
        b.TailleCol11 = 40
        b.TailleCol12 = 40
        b.TailleCaseTotal = 0

        b.TitreCol1 = "Aller"
        b.TitreCol2 = "Retour"
        b.TitreCol3 = "Adresse Livraison"
        b.TitreCol4 = ""
        b.TitreCol5 = ""
        b.TitreCol6 = ""
        b.TitreCol7 = ""
        b.TitreCol8 = ""
        b.TitreCol9 = "Nb éléments livrés"
        b.TitreCol10 = "Qty"
        b.TitreCol11 = "Prix Unit. HT"
        b.TitreCol12 = "Montant HT"
        b.TitreBloc = "Livraison"
        b.TitreLigneTotal = ""
        b.TotalGeneral = 0
        ' This has to come after every other width is set, or column 3 would be sized from stale
        ' values.
        b.TailleCol3 = b.LargeurTableau - b.TailleCol1 - b.TailleCol2 - b.TailleCol4 - b.TailleCol5 - b.TailleCol6 - b.TailleCol7 - b.TailleCol8 - b.TailleCol9 - b.TailleCol10 - b.TailleCol11 - b.TailleCol12
    End Sub
    ''' <summary>
    ''' A line is made only for a contract with a Livraison whose IdEvenement &gt; 0 and a non-empty
    ''' ListItemALivrer. When lstContratLoc is Nothing or empty, neither the bloc's LigneGrilleList
    ''' nor the master's lstLigneBlocLivr is assigned.
    ''' </summary>
    Private Sub CheckInfosBeforeCreateLigneBlocLivraison(_MasterContrat As CoreStd.MasterContratLocation, b As BlocGrilleLivraison)
        If Not _MasterContrat.lstContratLoc Is Nothing AndAlso _MasterContrat.lstContratLoc.Count > 0 Then
            Dim lstligneGlille As New List(Of LigneGrille)
            For Each _contrat In _MasterContrat.lstContratLoc
                If Not _contrat Is Nothing Then
                    If Not _contrat.Livraison Is Nothing AndAlso _contrat.Livraison.IdEvenement > 0 Then
                        If Not _contrat.ListItemALivrer Is Nothing AndAlso _contrat.ListItemALivrer.Count > 0 Then
                            ' Zeroed here because CreateLigneBlocLivraison only adds to this
                            ' total, so building the bloc again does not count a contract twice.
                            _contrat.TotalHTBlocLivr = 0
                            CreateLigneBlocLivraison(_contrat, b, lstligneGlille)
                        End If

                    End If
                End If
            Next
            ' The same LigneGrille objects go to m_LstLigneGrilleForBdd, the bloc and the master
            ' contract. This code only appends to m_LstLigneGrilleForBdd and never clears it.
            If Not lstligneGlille Is Nothing AndAlso lstligneGlille.Count > 0 Then
                For Each currentLigneGrille In lstligneGlille
                    m_LstLigneGrilleForBdd.Add(currentLigneGrille)
                Next
            End If
            b.LigneGrilleList = lstligneGlille
            _MasterContrat.lstLigneBlocLivr = lstligneGlille
        End If
    End Sub

    ''' <summary>
    ''' Compares address, postal code and city, joined with no separator, for each contract that can
    ''' be delivered against the first such contract. It returns True when there are none, and
    ''' lstContratLoc is enumerated without a Nothing check, so it must be set.
    ''' </summary>
    Private Function ChekIfMemeAdresseLivraisonForAllItem(_MasterContrat As CoreStd.MasterContratLocation) As Boolean
        Dim premiereAdrLiv As String = ""
        Dim iCount As Integer = 1
        Dim isMemeAdrLiv As Boolean = True
        For Each _contrat In _MasterContrat.lstContratLoc
            Dim currentAdrLiv As String = ""
            If Not _contrat Is Nothing Then
                If Not _contrat.Livraison Is Nothing AndAlso _contrat.Livraison.IdEvenement > 0 Then
                    If Not _contrat.ListItemALivrer Is Nothing AndAlso _contrat.ListItemALivrer.Count > 0 Then
                        If iCount = 1 Then
                            premiereAdrLiv = _contrat.Livraison.AdresseLivraison & _contrat.Livraison.CPLivraison & _contrat.Livraison.VilleLivraison
                        End If
                        currentAdrLiv = _contrat.Livraison.AdresseLivraison & _contrat.Livraison.CPLivraison & _contrat.Livraison.VilleLivraison
                        If premiereAdrLiv <> currentAdrLiv Then
                            isMemeAdrLiv = False
                        End If
                        iCount += 1
                    End If
                End If
            End If
        Next
        Return isMemeAdrLiv
    End Function
    ''' <summary>
    ''' Construit une ligne de la grille de livraison pour un contrat à livrer
    ''' </summary>
    Private Sub CreateLigneBlocLivraison(_contrat As ContratLocation, b As BlocGrilleLivraison, _lstLigneGrille As List(Of LigneGrille))
        Dim curLigneGrille As New LigneGrille
        Dim nombreTrajet As Integer = 0
        Dim montantBase As Decimal = 0
        Dim strDescription As String = ""
        Dim qty As Integer = 0
        If _contrat.ListItemALivrer.Count > 0 Then
            For Each item In _contrat.ListItemALivrer
                ' qty adds up the rented quantities in DicoQtyItemLouer for the items to deliver,
                ' and items missing from the dictionary add nothing. Example: items with
                ' quantities 3 and 2 give qty 5.
                If _contrat.DicoQtyItemLouer.ContainsKey(item.IdItem) Then
                    qty += _contrat.DicoQtyItemLouer(item.IdItem)
                End If
            Next
        End If
        Dim qtyItemALivrer As Integer = 1

        ' With a valid tarification, the forfait mode multiplies by 1 per trip and the other mode
        ' multiplies by qty. Both rename column 10 to "Nb Trajet" on the shared bloc.
        If Not _contrat.TarificationLivr Is Nothing AndAlso _contrat.TarificationLivr.IdTarification > 0 Then
            If _contrat.TarificationLivr.Forfait_Livr = True Then
                nombreTrajet = _contrat.TarificationLivr.NbTrajetLivr
                qtyItemALivrer = 1
                b.TitreCol10 = "Nb Trajet"
                strDescription = "Tarification : Forfait par trajet"
            Else
                nombreTrajet = _contrat.TarificationLivr.NbTrajetLivr
                qtyItemALivrer = qty
                b.TitreCol10 = "Nb Trajet"

                strDescription = "Tarification : nb élément x nb trajet"
            End If
            ' Zero trips count as one so the amount is not wiped out, but column 10 and Libelle
            ' still show the raw NbTrajetLivr.
            If nombreTrajet = 0 Then nombreTrajet = 1
            ' The base is either the fixed total or TarifBaseHT + PrixKM × Distance. Example: 50 +
            ' 1.2 × 30 = 86.
            If _contrat.TarificationLivr.TypeTotal = EnumTypeTotalTarification.TotalFixe Then
                montantBase = _contrat.TarificationLivr.TotalFixeHT
            Else
                montantBase = _contrat.TarificationLivr.TarifBaseHT + (_contrat.TarificationLivr.PrixKM * _contrat.TarificationLivr.Distance)
            End If

            curLigneGrille.TypeLigneGrille = BlocItemType.Livraison



            ' A start at exactly midnight prints as a date only; any other time prints the full
            ' date and time.
            If _contrat.Livraison.DateDebut.Hour = 0 AndAlso _contrat.Livraison.DateDebut.Minute = 0 AndAlso _contrat.Livraison.DateDebut.Second = 0 Then
                curLigneGrille.ValeurCol1 = _contrat.Livraison.DateDebut.ToShortDateString
            Else
                curLigneGrille.ValeurCol1 = _contrat.Livraison.DateDebut.ToString

            End If
            ' End times are rounded up for display: hh:59:00 gets one minute added and any time
            ' ending in :59 seconds gets one second added. Example: 17:59:00 and 17:59:59 both
            ' show as 18:00:00, and 23:59:59 shows as the next day at 00:00:00.
            If _contrat.Livraison.DateFin.Hour = 0 AndAlso _contrat.Livraison.DateFin.Minute = 0 AndAlso _contrat.Livraison.DateFin.Second = 0 Then

                curLigneGrille.ValeurCol2 = _contrat.Livraison.DateFin.ToShortDateString
            Else
                If _contrat.Livraison.DateFin.Minute = 59 And _contrat.Livraison.DateFin.Second = 0 Then
                    curLigneGrille.ValeurCol2 = _contrat.Livraison.DateFin.AddMinutes(1).ToString
                Else
                    If _contrat.Livraison.DateFin.Second = 59 Then
                        curLigneGrille.ValeurCol2 = _contrat.Livraison.DateFin.AddSeconds(1).ToString
                    Else
                        curLigneGrille.ValeurCol2 = _contrat.Livraison.DateFin.ToString
                    End If

                End If
            End If

            curLigneGrille.ValeurCol3 = "Livraison élément(s) location  n° " & _contrat.Location.IdEvenement & System.Environment.NewLine & strDescription
            curLigneGrille.ValeurCol9 = qty.ToString
            curLigneGrille.ValeurCol10 = _contrat.TarificationLivr.NbTrajetLivr.ToString
            curLigneGrille.ValeurCol11 = String.Format("{0:0.00}", montantBase)
            ' Line amount = nombreTrajet × montantBase × qtyItemALivrer. Example: 2 trips, base 86
            ' and qty 5 per element give 860.00, and the forfait mode gives 2 × 86 × 1 = 172.00.
            ' The "0.00" format uses the current culture's decimal separator.
            curLigneGrille.ValeurCol12 = String.Format("{0:0.00}", (nombreTrajet * montantBase * qtyItemALivrer))
            curLigneGrille.TotalLigne = String.Format("{0:0.00}", (nombreTrajet * montantBase * qtyItemALivrer))

            curLigneGrille.Libelle = "Livraison location  n° " & _contrat.Location.IdEvenement & System.Environment.NewLine & "Elément livré : " & qty.ToString & " | Nb Trajet : " & _contrat.TarificationLivr.NbTrajetLivr.ToString _
                & System.Environment.NewLine & strDescription

            curLigneGrille.MontantUnitaire = montantBase
            curLigneGrille.NombreElement = qtyItemALivrer
            curLigneGrille.Duree = 1
            ' Trips × quantity here, with MontantBaseForLigneContrat as the base, so their product
            ' equals the amount in column 12.
            curLigneGrille.QtyForLigneContrat = CDec(nombreTrajet * qtyItemALivrer)
            curLigneGrille.MontantBaseForLigneContrat = montantBase
            curLigneGrille.TauxTvaLigne = _contrat.TarificationLivr.TauxTVA
            curLigneGrille.PourcentageReduction = _contrat.TarificationLivr.PourcentageReduction
            curLigneGrille.IdItem = 0
            curLigneGrille.IdEvt = _contrat.Livraison.IdEvenement
            curLigneGrille.IdFactEntete = 0
            curLigneGrille.IdMasterEvt = _contrat.Location.IdMasterLocation


            _lstLigneGrille.Add(curLigneGrille)
            ' The same product goes into the bloc's TotalGeneral and the contract's
            ' TotalHTBlocLivr, so both stay equal to the sum of the contract lines.
            b.TotalGeneral += CDec(nombreTrajet * montantBase * qtyItemALivrer)
            _contrat.TotalHTBlocLivr += (nombreTrajet * montantBase * qtyItemALivrer)
        Else
            curLigneGrille.ValeurCol1 = _contrat.Livraison.DateDebut.ToString
            curLigneGrille.ValeurCol2 = _contrat.Livraison.DateFin.ToString
            curLigneGrille.ValeurCol3 = ConstruitInfosAdresseLivraison(_contrat)
            _lstLigneGrille.Add(curLigneGrille)
            b.TotalGeneral += 0
            _contrat.TotalHTBlocLivr += 0
        End If

    End Sub
    ''' <summary>
    ''' Address, postal code and city are each followed by a space, then ContactLivraison is
    ''' appended as it is. Without a Livraison with IdEvenement &gt; 0 the result is an empty
    ''' string.
    ''' </summary>
    Protected Function ConstruitInfosAdresseLivraison(_contrat As ContratLocation) As String
        Dim sbInfosLivraison As New StringBuilder
        If Not _contrat.Livraison Is Nothing AndAlso _contrat.Livraison.IdEvenement > 0 Then
            sbInfosLivraison.Append(_contrat.Livraison.AdresseLivraison & " " & _contrat.Livraison.CPLivraison & " " & _contrat.Livraison.VilleLivraison & " ")
            If Not _contrat.ContactLivraison Is Nothing Then
                sbInfosLivraison.Append(_contrat.ContactLivraison)
            End If
        End If
        Return sbInfosLivraison.ToString
    End Function

#End Region
#Region "Bloc Complémentaire"
    ''' <summary>
    ''' The first Render(_g, False) pass checks how much fits. If EnregistrementDejaEcrit equals the
    ''' line count, everything fits: the counter is reset to 0 and a final Render(_g, True) is
    ''' returned. Otherwise the part that fits is drawn, the layout restarts at Y 10, a page is
    ''' added and the rest is drawn there. This method adds at most one page.
    ''' </summary>
    Protected Function CreateBlocGrilleComplement(_g As XGraphics, _MasterContrat As CoreStd.MasterContratLocation, _options As CoreStd.OptionsPrinting) As System.Drawing.RectangleF
        m_BlocGrilleComplement = constuitBlocGrilleComplement(_MasterContrat, _options)
        'Dernier recatangle des blocs estimation signature acompte et venant des differents contrats
        Dim areaGrilleComplement As New Rectangle(20, CInt(InfosDernierRectangleDessiner.Y + InfosDernierRectangleDessiner.Height + 20), CInt(page1.Width) - 40, 0)

        m_BlocGrilleComplement.Rectangle = areaGrilleComplement
        Dim renderBlocGrilleComplement As New BlocGrilleComplementRenderer(m_BlocGrilleComplement, m_Font, m_FontBold, m_Font, m_HauteurPageRestante, False, m_pdfTools, 10, True, False)
        Dim rectangleReturned As System.Drawing.RectangleF = renderBlocGrilleComplement.Render(_g, False)
        If m_BlocGrilleComplement.EnregistrementDejaEcrit = m_BlocGrilleComplement.LigneGrilleList.Count Then
            m_BlocGrilleComplement.EnregistrementDejaEcrit = 0
            Return renderBlocGrilleComplement.Render(_g, True)
        End If
        renderBlocGrilleComplement.Render(_g, True)

        InfosDernierRectangleDessiner.Y = 10
        InfosDernierRectangleDessiner.Height = 20

        ' Space left on the new page: page1.Height - (10 + 20 + 20), which is page1.Height - 50.
        m_HauteurPageRestante = CInt(page1.Height) - CInt(InfosDernierRectangleDessiner.Y + InfosDernierRectangleDessiner.Height + 20)

        'Dernier recatangle des blocs estimation signature acompte et venant des differents contrats
        areaGrilleComplement = New Rectangle(20, CInt(InfosDernierRectangleDessiner.Y + InfosDernierRectangleDessiner.Height + 20), CInt(page1.Width) - 40, 0)

        m_BlocGrilleComplement.Rectangle = areaGrilleComplement

        renderBlocGrilleComplement = New BlocGrilleComplementRenderer(m_BlocGrilleComplement, m_Font, m_FontBold, m_Font, m_HauteurPageRestante, True, m_pdfTools, 10, True, False)
        AddPage(_MasterContrat, _options, m_numPageCourante + 1)
        ' _g is passed ByVal, so this only redirects drawing inside this method, and the caller's
        ' XGraphics is unchanged.
        _g = gxPageDouble
        Return renderBlocGrilleComplement.Render(_g, True)
    End Function
    ''' <summary>
    ''' Construit le bloc grille  comprenant les lignes des item complémentaire acompte arrhes et prestaitons
    ''' </summary>
    Private Function constuitBlocGrilleComplement(_MasterContrat As CoreStd.MasterContratLocation, _options As CoreStd.OptionsPrinting) As BlocGrilleComplement
        Dim newBlocGrilleComplement As New BlocGrilleComplement
        'Definiton du tableau  pour le bloc compementaire
        DefinitStructureTableauComplementVierge(newBlocGrilleComplement)
        ' The lines are built before the totals and also stored on the master contract as
        ' lstLigneBlocComplement.
        newBlocGrilleComplement.LigneGrilleList = ConstruitLigneBlocComplement(_MasterContrat, newBlocGrilleComplement, _options)
        _MasterContrat.lstLigneBlocComplement = newBlocGrilleComplement.LigneGrilleList

        newBlocGrilleComplement.Devise = DeviseEnumTools.GetLibelleCourtSymbole(_MasterContrat.AppContext.Devise)

        ' Sums the rent, delivery and complement HT amounts that are already on the master
        ' contract. TotalGeneral adds the three TVA amounts, then takes off arrhes and acompte
        ' when they are positive. Example: HT 1000, TVA 200 and arrhes 100 give 1100.
        newBlocGrilleComplement.TotalHT = _MasterContrat.TotalHTBlocLoc + _MasterContrat.TotalHTBlocLivr + _MasterContrat.ToTalHTBlocComplement
        newBlocGrilleComplement.TotalTva = _MasterContrat.TotalTvaLoc + _MasterContrat.TotalTvaLivr + _MasterContrat.TotalTvaComplement
        newBlocGrilleComplement.TotalGeneral = (_MasterContrat.TotalHTBlocLoc + _MasterContrat.TotalHTBlocLivr + _MasterContrat.ToTalHTBlocComplement + _MasterContrat.TotalTvaLoc + _MasterContrat.TotalTvaLivr + _MasterContrat.TotalTvaComplement)

        'on enlève l'arrhes ou l'acompte
        If _MasterContrat.Arrhes > 0 Then
            newBlocGrilleComplement.TotalGeneral -= _MasterContrat.Arrhes
        End If
        If _MasterContrat.Acompte > 0 Then
            newBlocGrilleComplement.TotalGeneral -= _MasterContrat.Acompte
        End If

        'rajout de l'arrhes ou de l'acompte
        ConstruitLigneUniqueArrhes(_MasterContrat, newBlocGrilleComplement)
        ' The arrhes and acompte lines are built only after the totals above have been set.
        ConstruitLigneUniqueAcompte(_MasterContrat, newBlocGrilleComplement)
        Return newBlocGrilleComplement
    End Function
    ''' <summary>
    ''' Column 1 (Designation) takes the remaining width. Example: with a width of 555, 555 -
    ''' (30+40+40+40) = 405. This grid has a 20-unit footer and a 90-wide total cell, where the
    ''' delivery grid has a 0 footer.
    ''' </summary>
    Private Sub DefinitStructureTableauComplementVierge(b As BlocGrilleComplement)
        b.HauteurEnteteTableau = 20
        b.HauteurPiedTableau = 20
        b.HauteurTitreBloc = 20
        b.HauteurTotalTableau = 0
        b.LargeurTableau = CInt(page1.Width) - 40
        b.TailleCol2 = 0
        b.TailleCol3 = 0
        b.TailleCol4 = 0
        b.TailleCol5 = 0
        b.TailleCol6 = 0
        b.TailleCol7 = 0
        b.TailleCol8 = 0
        b.TailleCol9 = 30
        b.TailleCol10 = 40
        b.TailleCol11 = 40
        b.TailleCol12 = 40
        b.TailleCaseTotal = 90
        b.TitreCol1 = "Designation"
        b.TitreCol2 = ""
        b.TitreCol3 = ""
        b.TitreCol4 = ""
        b.TitreCol5 = ""
        b.TitreCol6 = ""
        b.TitreCol7 = ""
        b.TitreCol8 = ""
        b.TitreCol9 = "Qty"
        b.TitreCol10 = "Prix Unitaire"
        b.TitreCol11 = "% Réduction"
        b.TitreCol12 = "Montant HT"
        b.TitreBloc = "Complément"

        b.TotalGeneral = 0
        b.TailleCol1 = b.LargeurTableau - b.TailleCol2 - b.TailleCol3 - b.TailleCol4 - b.TailleCol5 - b.TailleCol6 - b.TailleCol7 - b.TailleCol8 - b.TailleCol9 - b.TailleCol10 - b.TailleCol11 - b.TailleCol12

    End Sub
#End Region
#End Region
End Class
