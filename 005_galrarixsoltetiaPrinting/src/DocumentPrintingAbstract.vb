Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

''' <summary>
''' Base of the PDF contract printers: the PDF document and its tools, the fonts, the page being
''' drawn, the blocks of a page, and the layout cursor InfosDernierRectangleDessiner (the last
''' rectangle drawn, from which the next block is placed).
''' The rental quantities and the master-contract amounts are those ServiceStd's
''' ContratLocation2018Helper computes for the 2018 contracts; CalculContratHelper opens them to
''' the printers.
''' </summary>
Public MustInherit Class DocumentPrintingAbstract

    ''' <summary>
    ''' One PdfTools serves the whole printer: EnregistreEtAfficheContrat saves and opens the
    ''' document through it, and renderers such as BlocCoordonneeRenderer receive it to draw their
    ''' outlines with its default pen.
    ''' </summary>
    Protected m_pdfTools As New PdfTools
    ''' <summary>
    ''' Must hold a document before AddPage or EnregistreEtAfficheContrat is called, since both use
    ''' it directly; AddPage inserts its pages into this document.
    ''' </summary>
    Protected m_DocumentPdf As PdfDocument
    Protected m_nombrePageDocument As Integer
    Protected m_numPageCourante As Integer
    Protected m_ParamPageCourante As ParamPageContratLoc

    ''' <summary>
    ''' Fonts handed to the block renderers; BlocCoordonneeRenderer, for instance, draws the name
    ''' with the bold font and the client title with the bold italic underlined one.
    ''' </summary>
    Protected m_Font As Font
    Protected m_FontBold As Font
    Protected m_FontBoldUnderline As Font
    Protected m_FontBoldItalicUnderline As Font
    Protected m_FontRestrictionPro As Font

    ''' <summary>
    ''' Page heights kept by the subclasses while they lay out blocks; nothing in this base class
    ''' reads them.
    ''' </summary>
    Protected m_HauteurPage As Single
    Protected m_HauteurPageRestante As Single
    ''' <summary>
    ''' The only height here with a starting value, 10, which stays in force unless a subclass
    ''' assigns another.
    ''' </summary>
    Protected m_hauteurLigneMiniBlocGrille As Single = 10
    Protected m_NbJourLocationForTarificationBienImmo As Decimal
    Protected m_LIgneVideAvantArrhesAccompte As Boolean

    ''' <summary>
    ''' The lines written as contract lines (LigneContrat) once the contract is printed.
    ''' </summary>
    Protected m_LstLigneGrilleForBdd As New List(Of LigneGrille)
    ''' <summary>
    ''' Created once per printer instance through ServiceFactory, when the printer object is built,
    ''' before any subclass constructor code runs.
    ''' </summary>
    Protected m_svcFact2018 As IServiceFacture2018 = ServiceFactory.CreateServiceFacture2018()

    ''' <summary>
    ''' A RectangleF starts empty at (0,0), so until a first block is recorded here, the next block
    ''' is placed from the page origin.
    ''' </summary>
    Protected InfosDernierRectangleDessiner As RectangleF

    ''' <summary>
    ''' Pages added where a grid goes on past the bottom of its page, and the graphics of the last
    ''' page added.
    ''' </summary>
    Protected nbPageSupplementaire As Integer
    ''' <summary>
    ''' Each AddPage call replaces this value, so drawing through it always reaches the page added
    ''' most recently.
    ''' </summary>
    Protected gxPageDouble As XGraphics

    ''' <summary>
    ''' One field per block kind of a page; the company and client contact blocks share the
    ''' BlocCoordonnee type, as do the two signature blocks, and are told apart only by which field
    ''' holds them.
    ''' </summary>
    Protected m_BlocLogo As BlocLogo
    Protected m_BlocInfosSociete As BlocCoordonnee
    Protected m_BlocDateCreation As BlocDateCreation
    Protected m_BlocTitre As BlocTitre
    Protected m_BlocInfosClient As BlocCoordonnee
    Protected m_BlocInfosLoc As BlocInfosLocation
    Protected m_BlocGrilleItemLouer As BlocGrilleItemLouer
    Protected m_BlocGrilleOneCol As BlocGrilleOneCol
    Protected m_BlocAccessoireLouer As BlocAccessoireLouer
    Protected m_BlocGrilleLivraison As BlocGrilleLivraison
    Protected m_BlocGrilleComplement As BlocGrilleComplement
    Protected m_BlocRemarque As BlocRemarque
    Protected m_BlocSignatureClient As BlocSignature
    Protected m_BlocSignatureSociete As BlocSignature
    Protected m_BlocObservation As BlocObservation
    Protected m_BlocConditionGeneral As BlocConditionGeneral

    ''' <summary>
    ''' ReadOnly, so every Calcul and Genere call of this printer goes through the same helper
    ''' instance created with the printer.
    ''' </summary>
    Private ReadOnly m_CalculContrat As New CalculContratHelper

#Region "Pages"

    ''' <summary>
    ''' Inserts a new A4 portrait page at position _numPage of the document (so after page
    ''' _numPage, counted from 1) and makes gxPageDouble draw on it.
    ''' </summary>
    Protected Sub AddPage(ByVal _Mastercontrat As MasterContratLocation, ByVal _options As OptionsPrinting, ByVal _numPage As Integer)
        ' The page is given A4 portrait settings before it is inserted, so it enters the document
        ' already sized.
        Dim page As New PdfPage
        page.Size = PageSize.A4
        page.Orientation = PageOrientation.Portrait
        ' Math.Min keeps the index within the page list: with 3 pages and _numPage 5 the page goes
        ' in at index 3, after the last page; with _numPage 1 it goes in at index 1, right after
        ' the first page.
        m_DocumentPdf.Pages.Insert(Math.Min(_numPage, m_DocumentPdf.PageCount), page)
        ' Graphics are opened on the new page itself, so blocks drawn next through gxPageDouble
        ' land on it and not on the page being laid out before.
        gxPageDouble = XGraphics.FromPdfPage(page)
    End Sub

    ''' <summary>
    ''' Asks where to save the contract, saves it there and opens it. Nothing is saved when the
    ''' dialog is cancelled.
    ''' </summary>
    Protected Sub EnregistreEtAfficheContrat()
        ' An empty path is what EnregistreDocumentPdf gives back when no file was chosen, and the
        ' check below relies on that.
        Dim chemin As String = m_pdfTools.EnregistreDocumentPdf(m_DocumentPdf)
        If chemin <> String.Empty Then
            m_pdfTools.AfficheDocumentPdf(chemin)
        End If
    End Sub

    ''' <summary>
    ''' Adds one LigneGrille with default values; nothing is copied from the lines already in the
    ''' list, so each call grows it by one blank entry.
    ''' </summary>
    Protected Sub AjouteLigneVide(ByVal _lst As List(Of LigneGrille))
        _lst.Add(New LigneGrille)
    End Sub

    ''' <summary>
    ''' The label followed by the billing unit of the rental tariff, e.g. "Qté" gives
    ''' "Qté (Facturation à la journée)". Without a rental tariff the label stays as it is.
    ''' </summary>
    Protected Function AddLibelleUniteTemps(ByVal _contrat As ContratLocation, ByVal _libelle As String) As String
        ' Returning early here keeps the dereference of TarificationLoc below from running when a
        ' contract has no rental tariff.
        If _contrat.TarificationLoc Is Nothing Then
            Return _libelle
        End If
        ' FrequenceTarifBase is cast to FrequenceTarificationEnum, so its stored number must be
        ' one of that enum's values for GetLibelle to give the unit text placed in brackets.
        Return _libelle & " (" & FrequenceTarificationEnumTools.GetLibelle(CType(_contrat.TarificationLoc.FrequenceTarifBase, FrequenceTarificationEnum)) & ")"
    End Function

#End Region

#Region "Quantités et montants du contrat"

    ''' <summary>
    ''' Every Calc function of this region passes its contract, options and item unchanged to the
    ''' helper, so the printers and ServiceStd's 2018 helper compute the same quantities.
    ''' </summary>
    Protected Function CalculQtyDemiHeure(ByVal _contrat As ContratLocation, ByVal _options As OptionsPrinting, ByVal _it As Item) As Decimal
        Return m_CalculContrat.QtyDemiHeure(_contrat, _options, _it)
    End Function

    Protected Function CalculQtyHeure(ByVal _contrat As ContratLocation, ByVal _options As OptionsPrinting, ByVal _it As Item) As Decimal
        Return m_CalculContrat.QtyHeure(_contrat, _options, _it)
    End Function

    Protected Function CalculQtyDemiJour(ByVal _contrat As ContratLocation, ByVal _options As OptionsPrinting, ByVal _it As Item) As Decimal
        Return m_CalculContrat.QtyDemiJour(_contrat, _options, _it)
    End Function

    Protected Function CalculQtyJours(ByVal _contrat As ContratLocation, ByVal _options As OptionsPrinting, ByVal _it As Item) As Decimal
        Return m_CalculContrat.QtyJours(_contrat, _options, _it)
    End Function

    Protected Function CalculQty2Jour(ByVal _contrat As ContratLocation, ByVal _options As OptionsPrinting, ByVal _it As Item) As Decimal
        Return m_CalculContrat.Qty2Jour(_contrat, _options, _it)
    End Function

    Protected Function CalculQty3Jour(ByVal _contrat As ContratLocation, ByVal _options As OptionsPrinting, ByVal _it As Item) As Decimal
        Return m_CalculContrat.Qty3Jour(_contrat, _options, _it)
    End Function

    Protected Function CalculQty4Jour(ByVal _contrat As ContratLocation, ByVal _options As OptionsPrinting, ByVal _it As Item) As Decimal
        Return m_CalculContrat.Qty4Jour(_contrat, _options, _it)
    End Function

    Protected Function CalculQty5Jour(ByVal _contrat As ContratLocation, ByVal _options As OptionsPrinting, ByVal _it As Item) As Decimal
        Return m_CalculContrat.Qty5Jour(_contrat, _options, _it)
    End Function

    Protected Function CalculQtyWeekendFacturable(ByVal _contrat As ContratLocation, ByVal _options As OptionsPrinting, ByVal _it As Item) As Decimal
        Return m_CalculContrat.QtyWeekendFacturable(_contrat, _options, _it)
    End Function

    Protected Function CalculQtySemaine(ByVal _contrat As ContratLocation, ByVal _options As OptionsPrinting, ByVal _it As Item) As Decimal
        Return m_CalculContrat.QtySemaine(_contrat, _options, _it)
    End Function

    Protected Function CalculQtyMois(ByVal _contrat As ContratLocation, ByVal _options As OptionsPrinting, ByVal _it As Item) As Decimal
        Return m_CalculContrat.QtyMois(_contrat, _options, _it)
    End Function

    Protected Function CalculQtyTrimestre(ByVal _contrat As ContratLocation, ByVal _options As OptionsPrinting, ByVal _it As Item) As Decimal
        Return m_CalculContrat.QtyTrimestre(_contrat, _options, _it)
    End Function

    Protected Function CalculQtyAnnee(ByVal _contrat As ContratLocation, ByVal _options As OptionsPrinting, ByVal _it As Item) As Decimal
        Return m_CalculContrat.QtyAnnee(_contrat, _options, _it)
    End Function

    ''' <summary>
    ''' Same forwarding as the quantity functions above; the day count depends on the item as well
    ''' as the contract and the options.
    ''' </summary>
    Protected Function CalculNombreJourLocation(ByVal _contrat As ContratLocation, ByVal _options As OptionsPrinting, ByVal _it As Item) As Decimal
        Return m_CalculContrat.NombreJourLocation(_contrat, _options, _it)
    End Function

    ''' <summary>
    ''' Each Genere sums the positive amounts of the contracts into the master contract and
    ''' returns the total.
    ''' </summary>
    Protected Function GenereCautionMasterContrat(ByVal _Mastercontrat As MasterContratLocation) As Decimal
        ' The master contract goes to the helper as it is; the sum over its contracts is computed
        ' there.
        Return m_CalculContrat.Caution(_Mastercontrat)
    End Function

    Protected Function GenereDepotGarantieMasterContrat(ByVal _Mastercontrat As MasterContratLocation) As Decimal
        Return m_CalculContrat.DepotGarantie(_Mastercontrat)
    End Function

    Protected Function GenereAhrresMasterContrat(ByVal _Mastercontrat As MasterContratLocation) As Decimal
        Return m_CalculContrat.Ahrres(_Mastercontrat)
    End Function

    Protected Function GenereAcompteMasterContrat(ByVal _Mastercontrat As MasterContratLocation) As Decimal
        Return m_CalculContrat.Acompte(_Mastercontrat)
    End Function

    ''' <summary>
    ''' Derives from ContratLocation2018Helper so that its public methods can call that class's
    ''' members by name and open them to the enclosing printer.
    ''' </summary>
    Private Class CalculContratHelper
        Inherits ContratLocation2018Helper

        ''' <summary>
        ''' Inside this nested class, VB looks up CalculQtyDemiHeure in the class and its base
        ''' before the enclosing type, so the call reaches the member inherited from
        ''' ContratLocation2018Helper and not the printer's function of the same name.
        ''' </summary>
        Public Function QtyDemiHeure(ByVal c As ContratLocation, ByVal o As OptionsPrinting, ByVal it As Item) As Decimal
            Return CalculQtyDemiHeure(c, o, it)
        End Function
        Public Function QtyHeure(ByVal c As ContratLocation, ByVal o As OptionsPrinting, ByVal it As Item) As Decimal
            Return CalculQtyHeure(c, o, it)
        End Function
        Public Function QtyDemiJour(ByVal c As ContratLocation, ByVal o As OptionsPrinting, ByVal it As Item) As Decimal
            Return CalculQtyDemiJour(c, o, it)
        End Function
        Public Function QtyJours(ByVal c As ContratLocation, ByVal o As OptionsPrinting, ByVal it As Item) As Decimal
            Return CalculQtyJours(c, o, it)
        End Function
        Public Function Qty2Jour(ByVal c As ContratLocation, ByVal o As OptionsPrinting, ByVal it As Item) As Decimal
            Return CalculQty2Jour(c, o, it)
        End Function
        Public Function Qty3Jour(ByVal c As ContratLocation, ByVal o As OptionsPrinting, ByVal it As Item) As Decimal
            Return CalculQty3Jour(c, o, it)
        End Function
        Public Function Qty4Jour(ByVal c As ContratLocation, ByVal o As OptionsPrinting, ByVal it As Item) As Decimal
            Return CalculQty4Jour(c, o, it)
        End Function
        Public Function Qty5Jour(ByVal c As ContratLocation, ByVal o As OptionsPrinting, ByVal it As Item) As Decimal
            Return CalculQty5Jour(c, o, it)
        End Function
        Public Function QtyWeekendFacturable(ByVal c As ContratLocation, ByVal o As OptionsPrinting, ByVal it As Item) As Decimal
            Return CalculQtyWeekendFacturable(c, o, it)
        End Function
        Public Function QtySemaine(ByVal c As ContratLocation, ByVal o As OptionsPrinting, ByVal it As Item) As Decimal
            Return CalculQtySemaine(c, o, it)
        End Function
        Public Function QtyMois(ByVal c As ContratLocation, ByVal o As OptionsPrinting, ByVal it As Item) As Decimal
            Return CalculQtyMois(c, o, it)
        End Function
        Public Function QtyTrimestre(ByVal c As ContratLocation, ByVal o As OptionsPrinting, ByVal it As Item) As Decimal
            Return CalculQtyTrimestre(c, o, it)
        End Function
        Public Function QtyAnnee(ByVal c As ContratLocation, ByVal o As OptionsPrinting, ByVal it As Item) As Decimal
            Return CalculQtyAnnee(c, o, it)
        End Function
        ''' <summary>
        ''' As with the quantities, the name resolves to the inherited member, so this returns the
        ''' base helper's day count for the item.
        ''' </summary>
        Public Function NombreJourLocation(ByVal c As ContratLocation, ByVal o As OptionsPrinting, ByVal it As Item) As Decimal
            Return CalculNombreJourLocation(c, o, it)
        End Function
        ''' <summary>
        ''' The master-contract sums resolve in the same way: GenereCautionMasterContrat here is the
        ''' inherited member, not the printer function that calls this method.
        ''' </summary>
        Public Function Caution(ByVal mc As MasterContratLocation) As Decimal
            Return GenereCautionMasterContrat(mc)
        End Function
        Public Function DepotGarantie(ByVal mc As MasterContratLocation) As Decimal
            Return GenereDepotGarantieMasterContrat(mc)
        End Function
        Public Function Ahrres(ByVal mc As MasterContratLocation) As Decimal
            Return GenereAhrresMasterContrat(mc)
        End Function
        ''' <summary>
        ''' Last of the forwarders; a new amount opened to the printers needs both a method here and
        ''' a Genere function in the enclosing class.
        ''' </summary>
        Public Function Acompte(ByVal mc As MasterContratLocation) As Decimal
            Return GenereAcompteMasterContrat(mc)
        End Function
    End Class

#End Region

End Class
