' Renders a one-day planning image for the chantiers in m_ListChantier, with a title row, an hour
' row and one row of quarter-hour cells per item. Each chantier gets two grids side by side,
' ParamCal1 and ParamCal2, and the chantiers are stacked top to bottom. Layout comes first:
' DetermineHauteurImgCalendrier sets the heights, Initialise_ImgParamDeChaqueChantier fills each
' grid's geometry, and only then are the two bitmaps allocated. DessineImgCalendrierVierge draws a
' grid into m_ImageCalendrierVierge and records every drawn area in its CoordonneeList. The
' location code reads that list, marks each cell as first, middle or last of a location, and draws
' one bar per run of cells. Pens, brushes, fonts and string formats are shared fields set by
' Initialise_PenBrushFont, and they must exist before any drawing call.
Partial Public Class CtrlImgPlanningJournalierChantier

#Region "Constructeur"

    ''' <summary>
    ''' Only builds the designer controls; the Initialise_ methods are not called here, so fonts,
    ''' pens and bitmaps stay unset until they run.
    ''' </summary>
    Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub

#End Region

#Region "Primary - initialisation & dessin"


    Public Overrides Sub DessinePlanning()

    End Sub
    ''' <summary>
    ''' Creates every StringFormat, Pen, Brush and Font that the drawing helpers read from fields;
    ''' this must run before DessineImgCalendrierVierge or any bar drawing, which use these fields
    ''' directly.
    ''' </summary>
    Private Sub Initialise_PenBrushFont()

        ' NoClip lets text run past its layout rectangle instead of being cut at the edge; each
        ' alignment combination gets its own instance because one StringFormat holds a single
        ' horizontal and a single vertical alignment.
        m_FormatTextCenter = New System.Drawing.StringFormat(StringFormatFlags.NoClip)
        m_FormatTextLeft = New System.Drawing.StringFormat(StringFormatFlags.NoClip)
        m_FormatTextRight = New System.Drawing.StringFormat(StringFormatFlags.NoClip)
        m_FormatTextTop = New System.Drawing.StringFormat(StringFormatFlags.NoClip)
        m_FormatTextMiddle = New System.Drawing.StringFormat(StringFormatFlags.NoClip)
        m_FormatTextBottom = New System.Drawing.StringFormat(StringFormatFlags.NoClip)
        m_FormatTextMiddleAndCenter = New System.Drawing.StringFormat(StringFormatFlags.NoClip)
        m_FormatTextVerticalAndMiddle = New System.Drawing.StringFormat(StringFormatFlags.NoClip)

        ' Alignment is horizontal: Near is left and Far is right in left-to-right text.
        m_FormatTextCenter.Alignment = StringAlignment.Center
        m_FormatTextLeft.Alignment = StringAlignment.Near
        m_FormatTextRight.Alignment = StringAlignment.Far

        ' LineAlignment is vertical: Near is top, Center is middle and Far is bottom.
        m_FormatTextTop.LineAlignment = StringAlignment.Near
        m_FormatTextMiddle.LineAlignment = StringAlignment.Center
        m_FormatTextBottom.LineAlignment = StringAlignment.Far

        m_FormatTextMiddleAndCenter.Alignment = StringAlignment.Center
        m_FormatTextMiddleAndCenter.LineAlignment = StringAlignment.Center

        m_FormatTextVerticalAndMiddle.Alignment = StringAlignment.Center
        m_FormatTextVerticalAndMiddle.LineAlignment = StringAlignment.Center
        ' Assigning FormatFlags replaces the whole flag set, so this format keeps
        ' DirectionVertical but loses the NoClip flag given by its constructor.
        m_FormatTextVerticalAndMiddle.FormatFlags = StringFormatFlags.DirectionVertical

        m_PenForJourNormal = New Pen(Color.DarkRed, 1)
        m_PenForJourWeekEnd = New Pen(Color.DarkSlateBlue, 1)
        m_PenForNomMois = New Pen(Color.Red, 1)
        m_PenForNomItem = New Pen(Color.Red, 1)
        m_PenForJourCaseDeTravail = New Pen(Color.RoyalBlue, 1)
        m_PenForBarreEvent = New Pen(Color.Green, 1)
        ' The selection and outline pens are 3 px wide; all the others are 1 px.
        m_PenForLocationSelected = New Pen(Color.DeepPink, 3)
        m_PenForCaseSelected = New Pen(Color.Red, 1)
        m_PenForContourPlanning = New Pen(Color.Red, 3)

        m_BrushForJourNormalInBarreTitre = New SolidBrush(Color.DarkGreen)
        m_BrushForRemplissageJourNormalInBarreTitre = New SolidBrush(Color.Beige)
        m_BrushForRemplissageJourWeekendInBarreTitre = New SolidBrush(Color.Khaki)
        m_BrushForJourWeekendInBarreTitre = New SolidBrush(Color.DarkOliveGreen)
        m_BrushForNomMois = New SolidBrush(Color.White)
        m_BrushForRemplissageNomMois = New SolidBrush(Color.LightSalmon)
        m_BrushForNomItem = New SolidBrush(Color.White)
        m_BrushForRemplissageNomItem = New SolidBrush(Color.LightSkyBlue)
        m_BrushForJourCaseTravail = New SolidBrush(Color.LightPink)
        m_BrushForRemplissageBarreEvent = New SolidBrush(Color.Bisque)
        m_BrushForTexteBarreEvent = New SolidBrush(Color.DarkTurquoise)
        m_BrushForRemplissageLocationSelected = New SolidBrush(Color.SlateGray)
        m_BrushForTexteLocationSelected = New SolidBrush(Color.White)
        m_BrushForCaseSelected = New SolidBrush(Color.Yellow)
        m_BrushForRemplissageJourNormalInCaseTravail = New SolidBrush(Color.FloralWhite)
        m_BrushForRemplissageJourWeekendInCaseTravail = New SolidBrush(Color.Khaki)
        ' The only brush with partial alpha, so a selection fill drawn with it leaves the cell
        ' underneath visible.
        m_BrushForRemplissageCaseSelected = New SolidBrush(Color.FromArgb(&H28, &H0, &H0, &HFF))
        ' Built from m_CouleurFondPlanning as it is at this moment; that field must be set before
        ' this call, and later changes to it do not reach this brush.
        m_BrushCouleurFondPlanning = New SolidBrush(m_CouleurFondPlanning)

        ' Sizes are in points, so the pixel height of text depends on the resolution of the
        ' Graphics it is drawn on.
        m_FontForLettreJourNormal = New Font("Courier New", 8, FontStyle.Regular, GraphicsUnit.Point)
        m_FontForLettreHeure = New Font("Verdana", 8, FontStyle.Regular, GraphicsUnit.Point)
        m_FontForLettreQuartHeure = New Font("Verdana", 10, FontStyle.Regular, GraphicsUnit.Point)
        m_FontForLettreJourWeekEnd = New Font("Courier New", 8, FontStyle.Bold, GraphicsUnit.Point)
        m_FontForNomMois = New Font("Verdana", 10, FontStyle.Bold, GraphicsUnit.Point)
        m_FontForNomItem = New Font("Verdana", 8, FontStyle.Regular, GraphicsUnit.Point)
        ' The smallest font, used for the minute labels inside each quarter cell.
        m_FontForJourCaseTravail = New Font("Courier New", 6, FontStyle.Regular, GraphicsUnit.Point)
        m_FontForBarreEvent = New Font("Verdana", 8, FontStyle.Regular, GraphicsUnit.Point)
        m_FontForLocationSelected = New Font("Verdana", 8, FontStyle.Regular, GraphicsUnit.Point)
        ' Struck-through font used by DessineNomItem for items whose EtatLocation is False.
        m_FontForNomItemHorsLoc = New Font("Verdana", 7, FontStyle.Strikeout, GraphicsUnit.Point)

    End Sub
    ''' <summary>
    ''' Sets the fixed pixel layout constants, sizes every chantier's grids and then allocates the
    ''' bitmaps; each step reads values set by the one before it.
    ''' </summary>
    Private Sub Initialise_ImgCalendrier()

        m_MargeX = 10
        m_MargeY = 10
        m_HauteurLigneNomJour = 25
        m_LargeurCaseHeure = 20
        m_HauteurLigneHeureJour = 50
        m_EspaceEntreCalendrier = 10
        m_EspaceEntreChantier = 50

        ' Runs first because it fills ParamCal1.HauteurTotalChantier, which
        ' Initialise_ImgParamDeChaqueChantier reads to place the next chantier below the current
        ' one.
        DetermineHauteurImgCalendrier()

        Initialise_ImgParamDeChaqueChantier()
        ' Created only after the loop has set m_LargeurImgCalendrier; both bitmaps share one size,
        ' so a cell has the same coordinates in the base image and in the selection overlay.
        m_ImageCalendrierVierge = New System.Drawing.Bitmap(m_LargeurImgCalendrier, m_HauteurImgCalendrier, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        m_ImageSelectionElement = New System.Drawing.Bitmap(m_LargeurImgCalendrier, m_HauteurImgCalendrier, System.Drawing.Imaging.PixelFormat.Format32bppArgb)

        SplitContainer1.SplitterDistance = Me.Width + 30

    End Sub
    ''' <summary>
    ''' For each chantier, fills the geometry of two grids: ParamCal1 has the item-name column on
    ''' the left, and ParamCal2 starts to its right with no item column, sharing the same rows and
    ''' bottom edge. lMargeY2 accumulates the vertical offset so the chantiers stack top to bottom.
    ''' </summary>
    Private Sub Initialise_ImgParamDeChaqueChantier()

        ' lMargeY1 stays 0 throughout, so the additions that use it leave widths and heights
        ' unchanged.
        Dim lMargeY1 As Integer = 0
        Dim lMargeY2 As Integer = 0

        For Each ch As galrarix.soltetia.CoreStd.Chantier In m_ListChantier
            ' Without a configured start and end, the grid runs from 05:00 to 22:00; the
            ' 1900-01-01 date part only matters to the DateDiff below.
            If m_AppContext.HeureDebutJournee.HasValue = True Then
                ch.ParamCal1.PremiereHeureCalendrier = m_AppContext.HeureDebutJournee.Value
            Else
                ch.ParamCal1.PremiereHeureCalendrier = New Date(1900, 1, 1, 5, 0, 0)
            End If
            If m_AppContext.HeureFinJournee.HasValue = True Then
                ch.ParamCal1.DerniereHeureCalendrier = m_AppContext.HeureFinJournee.Value
            Else
                ch.ParamCal1.DerniereHeureCalendrier = New Date(1900, 1, 1, 22, 0, 0)
            End If
            ' Whole hours between the first and last hour; with the 05:00 to 22:00 defaults this
            ' gives 17.
            ch.ParamCal1.NbHeureDansJour = CShort(DateDiff(DateInterval.Hour, ch.ParamCal1.PremiereHeureCalendrier, ch.ParamCal1.DerniereHeureCalendrier))
            ' Quarter-hour cells; the factor 4 in the width formulas below and the four-step
            ' minute loops in the drawing code both depend on this value.
            ch.ParamCal1.AmplitudeMinuteCase = 15
            ch.ParamCal1.MargeX = m_MargeX
            ' Offsetting by lMargeY2 puts this chantier below every chantier handled before it.
            ch.ParamCal1.MargeY = m_MargeY + lMargeY2
            ch.ParamCal1.LargeurCaseItem = 250
            ch.ParamCal1.HauteurLigneNomJour = m_HauteurLigneNomJour
            ch.ParamCal1.HauteurLigneHeureJour = m_HauteurLigneHeureJour
            ch.ParamCal1.LargeurCaseHeure = m_LargeurCaseHeure

            ch.ParamCal1.HauteurLigne = m_HauteurLigneItem

            ' Right edge of the grid is the margin, then the item column, then four cells per
            ' hour; with the defaults this is 10 + 250 + 20 × 17 × 4 = 1620.
            ch.ParamCal1.XFinCalendrier = ch.ParamCal1.MargeX + ch.ParamCal1.LargeurCaseItem + (ch.ParamCal1.LargeurCaseHeure * ch.ParamCal1.NbHeureDansJour * 4)
            ' Bottom edge is the top margin, the day-name row, the hour row, then one row per
            ' ItemList entry; with MargeY 10 and three items this is 10 + 25 + 50 + 3 ×
            ' HauteurLigne.
            ch.ParamCal1.YFinCalendrier = ch.ParamCal1.MargeY + ch.ParamCal1.HauteurLigneNomJour + ch.ParamCal1.HauteurLigneHeureJour + (ch.ParamCal1.ItemList.Count * ch.ParamCal1.HauteurLigne)
            ch.ParamCal1.LargeurImgCalendrier = CInt(ch.ParamCal1.XFinCalendrier) + lMargeY1
            ch.ParamCal1.HauteurImgCalendrier = CInt(ch.ParamCal1.YFinCalendrier) + lMargeY1

            ' The day-name band covers everything right of the item column, e.g. 1620 − 250 − 10 =
            ' 1360 with the defaults.
            ch.ParamCal1.LargeurLigneNomJour = ch.ParamCal1.LargeurImgCalendrier - ch.ParamCal1.LargeurCaseItem - ch.ParamCal1.MargeX - lMargeY1

            ' After the loop, this field and m_CurrentParamCal2 point at the last chantier's
            ' parameters.
            m_CurrentParamCal1 = ch.ParamCal1

            If m_AppContext.HeureDebutJournee.HasValue = True Then
                ch.ParamCal2.PremiereHeureCalendrier = m_AppContext.HeureDebutJournee.Value
            Else
                ch.ParamCal2.PremiereHeureCalendrier = New Date(1900, 1, 1, 5, 0, 0)
            End If
            If m_AppContext.HeureFinJournee.HasValue = True Then
                ch.ParamCal2.DerniereHeureCalendrier = m_AppContext.HeureFinJournee.Value
            Else
                ch.ParamCal2.DerniereHeureCalendrier = New Date(1900, 1, 1, 22, 0, 0)
            End If
            ch.ParamCal2.NbHeureDansJour = CShort(DateDiff(DateInterval.Hour, ch.ParamCal2.PremiereHeureCalendrier, ch.ParamCal2.DerniereHeureCalendrier))
            ch.ParamCal2.AmplitudeMinuteCase = 15
            ch.ParamCal2.MargeY = m_MargeY + lMargeY2
            ch.ParamCal2.LargeurCaseItem = 0
            ' ParamCal2 starts just right of ParamCal1's end, separated by EspaceEntreCalendrier;
            ' its LargeurCaseItem of 0 means its cells begin right at MargeX.
            ch.ParamCal2.MargeX = ch.ParamCal1.XFinCalendrier + Me.EspaceEntreCalendrier

            ch.ParamCal2.HauteurLigneNomJour = m_HauteurLigneNomJour
            ch.ParamCal2.HauteurLigneHeureJour = m_HauteurLigneHeureJour
            ch.ParamCal2.LargeurCaseHeure = m_LargeurCaseHeure

            ch.ParamCal2.HauteurLigne = m_HauteurLigneItem
            ' Same quarter-cell count as ParamCal1, so with the defaults the second grid's cells
            ' span 20 × 17 × 4 = 1360 px.
            ch.ParamCal2.XFinCalendrier = ch.ParamCal2.MargeX + ch.ParamCal2.LargeurCaseItem + (ch.ParamCal2.LargeurCaseHeure * ch.ParamCal2.NbHeureDansJour * 4)
            ' Shares ParamCal1's bottom edge so both grids have the same rows.
            ch.ParamCal2.YFinCalendrier = ch.ParamCal1.YFinCalendrier

            ' Width of the second grid alone, measured from its own MargeX, plus one spacing.
            ch.ParamCal2.LargeurImgCalendrier = CInt(ch.ParamCal2.XFinCalendrier - ch.ParamCal2.MargeX + Me.EspaceEntreCalendrier)
            ch.ParamCal2.HauteurImgCalendrier = CInt(ch.ParamCal2.YFinCalendrier) + lMargeY1
            ' Adds one LargeurCaseHeure to the band, which covers the extra hour label that
            ' DessineLigneHeureJour draws after its last column.
            ch.ParamCal2.LargeurLigneNomJour = ch.ParamCal2.LargeurImgCalendrier + m_LargeurCaseHeure
            m_CurrentParamCal2 = ch.ParamCal2

            ' The next chantier's top margin moves down by this chantier's total height plus
            ' EspaceEntreChantier.
            lMargeY2 = lMargeY2 + ch.ParamCal1.HauteurTotalChantier + EspaceEntreChantier
            ' This is overwritten on each pass, so the image width comes from the last chantier in
            ' the list; the 20 adds a right margin.
            m_LargeurImgCalendrier = ch.ParamCal1.LargeurImgCalendrier + ch.ParamCal2.LargeurImgCalendrier + 20
        Next

    End Sub
    ' ================================= Dessine Image Calendrier vierge =============================== 

    Protected Sub DetermineHauteurImgCalendrier()
        ' Image height sums, for each chantier, a top margin, the day-name row, the hour row, its
        ' item rows and EspaceEntreChantier. Example: two chantiers with 3 and 5 items give 2×10 +
        ' 2×25 + 2×50 + 8 × m_HauteurLigneItem + 2×50 = 270 + 8 × m_HauteurLigneItem.
        Dim nbChantier As Integer = Me.ListChantier.Count
        Dim lHauteurNoJourParChantier As Integer = Me.m_HauteurLigneNomJour * nbChantier
        Dim lHauteurHeureJourParChantier As Integer = CInt(Me.m_HauteurLigneHeureJour * nbChantier)
        Dim lHauteurMargeYParChantier As Integer = Me.m_MargeY * nbChantier
        Dim lHauteurParItem As Integer = 0
        For Each ch As galrarix.soltetia.CoreStd.Chantier In m_ListChantier
            ' Item rows are counted from LstItemRattacher; a chantier that has Nothing there adds
            ' no item rows and keeps whatever HauteurTotalChantier it already had.
            If ch.LstItemRattacher IsNot Nothing Then
                lHauteurParItem = lHauteurParItem + (Me.m_HauteurLigneItem * ch.LstItemRattacher.Count)
                ' HauteurTotalChantier leaves out the margin and the spacing;
                ' Initialise_ImgParamDeChaqueChantier adds the spacing itself when stacking.
                ch.ParamCal1.HauteurTotalChantier = CInt((Me.m_HauteurLigneItem * ch.LstItemRattacher.Count) + Me.m_HauteurLigneNomJour + Me.m_HauteurLigneHeureJour)
                ch.ParamCal2.HauteurTotalChantier = CInt((Me.m_HauteurLigneItem * ch.LstItemRattacher.Count) + Me.m_HauteurLigneNomJour + Me.m_HauteurLigneHeureJour)
            End If
        Next
        m_HauteurImgCalendrier = lHauteurMargeYParChantier + lHauteurNoJourParChantier + lHauteurHeureJourParChantier + lHauteurParItem + (nbChantier * Me.m_EspaceEntreChantier)

    End Sub

    ' ================================= Renseigne LISTE DES COORDONNEES DU CALENDRIER =============================== 

    Private Sub RenseigneListeCoordoneeCalendrier(ByVal _objParamCal As galrarix.soltetia.CoreStd.ParametrageCalendrier,
                                                  ByVal _IdItem As Integer,
                                                  ByVal _idCase As Integer,
                                                  ByVal _xDebutCase As Single,
                                                  ByVal _yDebutCase As Single,
                                                  ByVal _xFinCase As Single,
                                                  ByVal _yFinCase As Single,
                                                  ByVal _dateCase As Date,
                                                  ByVal _caseSelectionnable As Boolean,
                                                  ByVal _caseEstNomItem As Boolean,
                                                  ByVal _caseEstCodeChantier As Boolean)
        ' Builds one CoordonneeCalendrier holding a drawn area's start and end corners, its date
        ' and its flags, and appends it to the grid's CoordonneeList, which the location search
        ' and the selection drawing later read.
        Dim lElemCoor As New galrarix.soltetia.CoreStd.CoordonneeCalendrier

        lElemCoor.IdCalendrier = _objParamCal.IdCalendrier
        lElemCoor.IdItem = _IdItem
        lElemCoor.IdChantier = _objParamCal.IdChantier
        lElemCoor.IdCase = CShort(_idCase)
        lElemCoor.XDebutCase = _xDebutCase
        lElemCoor.XFinCase = _xFinCase
        lElemCoor.YDebutCase = _yDebutCase
        lElemCoor.YFinCase = _yFinCase
        lElemCoor.DateCase = _dateCase

        lElemCoor.DateCase.ToLocalTime()

        lElemCoor.CaseSelectionnable = _caseSelectionnable
        lElemCoor.CaseEstNomItem = _caseEstNomItem
        ' Every new record starts with NumLigneDoublon at 0.
        lElemCoor.NumLigneDoublon = 0

        _objParamCal.CoordonneeList.Add(lElemCoor)

    End Sub
    ''' <summary>
    ''' Draws one grid onto the shared m_ImageCalendrierVierge and rebuilds its CoordonneeList in
    ''' drawing order: the header, the chantier code cell, then each item's name cell followed by
    ''' its quarter cells from left to right. The bar-grouping code depends on this row-by-row,
    ''' left-to-right order to meet a location's first cell before its last.
    ''' </summary>
    Private Sub DessineImgCalendrierVierge(ByVal _objParamCal As galrarix.soltetia.CoreStd.ParametrageCalendrier)

        Dim g As Graphics
        g = Graphics.FromImage(m_ImageCalendrierVierge)
        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality

        ' The header and hour rows start right of the item column; the item rows start below both
        ' header rows.
        Dim lxDebutNoJour As Single = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
        Dim llargeurNoJour As Single = _objParamCal.LargeurLigneNomJour
        Dim lyDebutNoJour As Single = _objParamCal.MargeY
        Dim lHauteurNoJour As Single = _objParamCal.HauteurLigneNomJour

        Dim lxDebutHeureJour As Single = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
        Dim llargeurHeureJour As Single = _objParamCal.LargeurCaseHeure
        Dim lyDebutHeureJour As Single = _objParamCal.MargeY + _objParamCal.HauteurLigneNomJour
        Dim lHauteurHeureJour As Single = _objParamCal.HauteurLigneHeureJour

        _objParamCal.HauteurLignejourSemaine = 20

        Dim lxDebutRectangleAvantHeureJour As Single = _objParamCal.MargeX
        Dim llargeurRectangleAvantHeureJour As Single = _objParamCal.LargeurCaseItem
        Dim lyDebutRectangleAvantHeureJour As Single = _objParamCal.MargeY + _objParamCal.HauteurLigneNomJour
        Dim lHauteurRectangleAvantHeureJour As Single = _objParamCal.HauteurLigneHeureJour

        Dim lxDebutItem As Single = _objParamCal.MargeX
        Dim lLargeurItem As Single = _objParamCal.LargeurCaseItem
        Dim lyDebutItem As Single = _objParamCal.MargeY + _objParamCal.HauteurLigneNomJour + _objParamCal.HauteurLigneHeureJour
        Dim lHauteurItem As Single = _objParamCal.HauteurLigne

        Dim lxDebutCalendrier As Single = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
        Dim lLargeurCalendrier As Single = _objParamCal.LargeurCaseHeure
        Dim lyDebutCalendrier As Single = lyDebutItem
        Dim lHauteurCalendrier As Single = _objParamCal.HauteurLigne

        Dim lxFinCase As Single
        Dim lyFinCase As Single
        Dim lxFinItem As Single
        Dim lyFinItem As Single
        Dim lMargeX As Single
        Dim lMargeY As Single

        Dim lNumLigne As Short = 0
        Dim lIdCase As Short
        Dim lDateTool As New galrarix.soltetia.CoreStd.PersoDateTools
        Dim lDateCase As Date
        Dim lHeureDeTraitement As Integer

        ' initialise_date must set AnneeCourante, MoisCourant and JourCourant before the header
        ' and the cell dates are built from them.
        initialise_date(_objParamCal)
        ' Cleared so that redrawing does not append a second copy of every cell.
        _objParamCal.CoordonneeList.Clear()

        'Dessine la ligne du nom du jour
        DessineNomJour(g, _objParamCal, lxDebutNoJour, lyDebutNoJour, llargeurNoJour, lHauteurNoJour)
        lMargeX = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
        lMargeY = _objParamCal.MargeY + _objParamCal.HauteurLigneNomJour
        ' The header and chantier-code areas are recorded with a 1900-01-01 date and as not
        ' selectable, so the date filter in ChercheCaseUtilisee and the check in
        ' DessineCasesSelectionnees both skip them.
        RenseigneListeCoordoneeCalendrier(_objParamCal, 0, lIdCase, lxDebutNoJour, lyDebutNoJour, lMargeX, lMargeY, New Date(1900, 1, 1), False, False, False)

        'Dessine ligne chantier
        DessineRectangleAvantHeureJour(g, _objParamCal, lxDebutRectangleAvantHeureJour, lyDebutRectangleAvantHeureJour, llargeurRectangleAvantHeureJour, lHauteurRectangleAvantHeureJour)
        RenseigneListeCoordoneeCalendrier(_objParamCal, 0, lIdCase, lxDebutRectangleAvantHeureJour, lyDebutRectangleAvantHeureJour, lxDebutRectangleAvantHeureJour + llargeurRectangleAvantHeureJour, lyDebutRectangleAvantHeureJour + lHauteurRectangleAvantHeureJour, New Date(1900, 1, 1), False, False, True)

        ' Dessin des heures de jour
        DessineLigneHeureJour(g, _objParamCal, lxDebutHeureJour, lyDebutHeureJour, llargeurHeureJour, lHauteurHeureJour)

        ' ItemList order decides row order: the nth item takes row n.
        For Each itm As galrarix.soltetia.CoreStd.Item In _objParamCal.ItemList
            lNumLigne = CShort(lNumLigne + 1)
            lIdCase = 0
            ' The hour counter restarts for each item row, so every row begins at the first
            ' calendar hour.
            lHeureDeTraitement = _objParamCal.PremiereHeureCalendrier.Hour
            lxFinItem = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
            ' Bottom of the current row: row n ends n row heights below the top of the item area.
            lyFinItem = _objParamCal.MargeY + _objParamCal.HauteurLigneNomJour + _objParamCal.HauteurLigneHeureJour + (lNumLigne * _objParamCal.HauteurLigne)
            ' The name cell spans the item column for this row and is flagged CaseEstNomItem and
            ' not selectable.
            RenseigneListeCoordoneeCalendrier(_objParamCal, itm.IdItem, lIdCase, lxDebutItem, lyDebutItem, lxFinItem, lyFinItem, New Date(1900, 1, 1), False, True, False)

            ' Dessin du nom des items
            DessineNomItem(itm, g, _objParamCal, lxDebutItem, lyDebutItem, lLargeurItem, lHauteurItem)
            ' Dessin des cases de travail pour chaque heure parcourue
            lIdCase = 0
            ' Pour chaque heure de la jounée
            For intHeure As Short = 1 To _objParamCal.NbHeureDansJour
                ' On arrete de dessiner lorsque on arrivera à la dernière
                If lHeureDeTraitement = 24 Then
                    lHeureDeTraitement = 1
                End If
                ' Pour chque quart d'heure de chaque heure du jour
                For intMinute As Integer = 0 To 3

                    lIdCase = CShort(lIdCase + 1)
                    ' The cell date is the current day at this hour and quarter, e.g. hour 5 with
                    ' intMinute 2 gives 05:30.
                    lDateCase = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, _objParamCal.JourCourant, lHeureDeTraitement, intMinute * 15, 0)
                    ' Right edge of cell number lIdCase: with MargeX 10, an item column of 250 and
                    ' a width of 20, cell 1 spans 260 to 280 and cell 2 ends at 300.
                    lxFinCase = _objParamCal.MargeX + _objParamCal.LargeurCaseItem + (lIdCase * _objParamCal.LargeurCaseHeure)
                    lyFinCase = _objParamCal.MargeY + _objParamCal.HauteurLigneNomJour + _objParamCal.HauteurLigneHeureJour + (_objParamCal.HauteurLigne * lNumLigne)
                    ' Only these quarter cells are recorded as selectable and carry a real date.
                    RenseigneListeCoordoneeCalendrier(_objParamCal, itm.IdItem, lIdCase, lxDebutCalendrier, lyDebutCalendrier, lxFinCase, lyFinCase, lDateCase, True, False, False)

                    DessineCaseDeTravail(lDateCase, g, _objParamCal, lxDebutCalendrier, lyDebutCalendrier, lLargeurCalendrier, lHauteurCalendrier)
                    ' Each quarter cell is LargeurCaseHeure wide, so one hour spans four of them.
                    lxDebutCalendrier = lxDebutCalendrier + _objParamCal.LargeurCaseHeure

                Next

                'Heure par Heure commence à 24h, 1, 2, 3, 4,...23
                lHeureDeTraitement = lHeureDeTraitement + 1
            Next

            lyDebutItem = lyDebutItem + _objParamCal.HauteurLigne
            lyDebutCalendrier = lyDebutItem
            ' Moves to the next row and returns to the first column.
            lxDebutCalendrier = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
        Next
        g.Dispose()


    End Sub
    ' ================================= Dessine cases de travail =============================== 

    Private Sub DessineCaseDeTravail(ByVal _dateCase As Date,
                                     ByVal _g As Graphics,
                                     ByVal _objParamCal As galrarix.soltetia.CoreStd.ParametrageCalendrier,
                                     ByVal _xDebutCase As Single,
                                     ByVal _yDebutCase As Single,
                                     ByVal _largeurCase As Single,
                                     ByVal _hauteurCase As Single)

        ' CInt rounds the Single coordinates to whole pixels, using banker's rounding on .5.
        Dim lRectangle As Rectangle = New Rectangle(CInt(_xDebutCase), CInt(_yDebutCase), CInt(_largeurCase), CInt(_hauteurCase))
        'Dessine le rectangle
        _g.FillRectangle(Me.BrushForRemplissageJourNormalInCaseTravail, lRectangle)
        _g.DrawRectangle(Me.PenForJourCaseDeTravail, lRectangle)

        'Dessine le libellé
        Dim lHeure As Date = _dateCase
        Dim libelleHeure As String = lHeure.Minute.ToString
        ' The label is only the minute part (0, 15, 30 or 45), centred in the cell.
        _g.DrawString(libelleHeure, m_FontForJourCaseTravail, Me.BrushForJourCaseTravail, lRectangle, m_FormatTextMiddleAndCenter)

    End Sub
    ' ================================= Dessine ligne des heures de jour =============================== 

    Private Sub DessineLigneHeureJour(ByVal _g As Graphics,
                                      ByVal _objParamCal As galrarix.soltetia.CoreStd.ParametrageCalendrier,
                                      ByVal _xDebutCase As Single,
                                      ByVal _yDebutCase As Single,
                                      ByVal _largeurCase As Single,
                                      ByVal _hauteurCase As Single)

        ' Draws the hour row: a band across LargeurLigneNomJour, a label ending in "h" and a long
        ' tick at each full hour, a number and a shorter tick at each quarter, then one more label
        ' for the hour after the last column. _xDebutCase is ByVal, so moving it here does not
        ' move the caller's position.
        Dim lHeureDeTraitement As Integer
        Dim lDateTool As New galrarix.soltetia.CoreStd.PersoDateTools
        Dim lDateCase As New Date
        Dim lIdCase As Short = 0

        lHeureDeTraitement = _objParamCal.PremiereHeureCalendrier.Hour

        _g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        _g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        _g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality

        'Dessine le rectangle commun avec la ligne "Nom de la planche"
        Dim lRectangleLigneNumMois As Rectangle = New Rectangle(CInt(_xDebutCase), CInt(_yDebutCase), CInt(_objParamCal.LargeurLigneNomJour), CInt(_hauteurCase))
        ' The band uses LargeurLigneNomJour, not _largeurCase, so it runs the full width of the
        ' grid.
        _g.DrawRectangle(m_PenForNomMois, lRectangleLigneNumMois)
        _g.FillRectangle(Brushes.PaleTurquoise, lRectangleLigneNumMois)

        Dim lRectangle As Rectangle
        ' Pour chaque heure de la jounée
        For intHeure As Integer = 1 To _objParamCal.NbHeureDansJour
            ' On arrete de dessiner lorsque on arrivera à la dernière
            If lHeureDeTraitement = 24 Then
                lHeureDeTraitement = 1
            End If
            ' Pour chque quart d'heure de chaque heure du jour
            For intMinute As Integer = 0 To 3

                lIdCase = CShort(lIdCase + 1)
                lDateCase = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, _objParamCal.JourCourant, lHeureDeTraitement, _objParamCal.AmplitudeMinuteCase * intMinute, 0)
                ' With a point position, the centring format centres the label on the cell's left
                ' x, which is the grid line.
                If intMinute = 0 Then

                    ' Si c'est une heure similée (ex: 5h, 6h, 10h, ...)
                    _g.DrawString(lHeureDeTraitement.ToString & "h", m_FontForLettreHeure, Brushes.Maroon, _xDebutCase, _yDebutCase + 10, m_FormatTextMiddleAndCenter)
                    ' Full-hour ticks start 25 px below the row top and quarter ticks start at 45,
                    ' so the hour lines are longer.
                    _g.DrawLine(Pens.AliceBlue, _xDebutCase, _yDebutCase + 25, _xDebutCase, _yDebutCase + _hauteurCase)
                Else

                    ' Si c'est une heure de quart (ex: 5h15, 6h30, 10h45, ...)
                    _g.DrawString((_objParamCal.AmplitudeMinuteCase * intMinute).ToString, m_FontForLettreQuartHeure, Brushes.Olive, _xDebutCase, _yDebutCase + 30, m_FormatTextMiddleAndCenter)
                    _g.DrawLine(Pens.AliceBlue, _xDebutCase, _yDebutCase + 45, _xDebutCase, _yDebutCase + _hauteurCase)
                End If

                ' On se deplace de 1 case 
                _xDebutCase = _xDebutCase + _objParamCal.LargeurCaseHeure

            Next

            'Heure par Heure commence à 24h, 1, 2, 3, 4,...23
            lHeureDeTraitement = lHeureDeTraitement + 1
        Next

        'Derniére heure
        '10/01/2014 : Ajout de cette portion de code parceque la derniere heure n'etait pas dessinée

        lRectangle = New Rectangle(CInt(_xDebutCase), CInt(_yDebutCase), CInt(_largeurCase), CInt(_hauteurCase))
        ' After the loop, _xDebutCase sits one column past the last quarter and lHeureDeTraitement
        ' is the hour after the last one; with 05:00 to 22:00 this labels 22h at 1360 px right of
        ' the row start.
        _g.FillRectangle(Me.m_BrushCouleurFondPlanning, lRectangle)
        _g.DrawString(lHeureDeTraitement.ToString & "h", m_FontForLettreHeure, Brushes.Maroon, _xDebutCase, _yDebutCase + 10, Me.m_FormatTextMiddleAndCenter)
        _g.DrawLine(Pens.AliceBlue, _xDebutCase, _yDebutCase + 25, _xDebutCase, _yDebutCase + _hauteurCase)

    End Sub
    ' ================================= Dessine rectangle avant chaque heure de jour =============================== 

    Private Sub DessineRectangleAvantHeureJour(ByVal _g As Graphics,
                                               ByVal _objParamCal As galrarix.soltetia.CoreStd.ParametrageCalendrier,
                                               ByVal _xDebutCase As Single,
                                               ByVal _yDebutCase As Single,
                                               ByVal _largeurCase As Single,
                                               ByVal _hauteurCase As Single)

        Dim lRectangle As Rectangle
        _g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        _g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        _g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality

        ' Only the grid whose IdCalendrier is 1 gets the chantier's CodeAffaire in the box left of
        ' the hour row; the code is looked up in m_ListChantier by IdChantier.
        If _objParamCal.IdCalendrier = 1 Then
            lRectangle = New Rectangle(CInt(_xDebutCase), CInt(_yDebutCase), CInt(_largeurCase), CInt(_hauteurCase))
            _g.FillRectangle(Brushes.PaleTurquoise, lRectangle)
            _g.DrawString(Me.m_ListChantier.GetById(_objParamCal.IdChantier).CodeAffaire, m_FontForNomMois, Me.m_BrushForNomMois, lRectangle, Me.m_FormatTextMiddleAndCenter)
        End If

    End Sub
    ' ================================= Dessine rectangle de la ligne numéro mois et année =============================== 

    Private Sub DessineNomJour(ByVal _g As Graphics,
                               ByVal _objParamCal As galrarix.soltetia.CoreStd.ParametrageCalendrier,
                               ByVal _xDebutCase As Single,
                               ByVal _yDebutCase As Single,
                               ByVal _largeurCase As Single,
                               ByVal _hauteurCase As Single)

        Dim lRectangle As Rectangle
        _g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        _g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        _g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality

        lRectangle = New Rectangle(CInt(_xDebutCase), CInt(_yDebutCase), CInt(_largeurCase), CInt(_hauteurCase))

        _g.DrawRectangle(Me.m_PenForNomMois, lRectangle)
        _g.FillRectangle(Me.m_BrushForRemplissageNomMois, lRectangle)

        ' ToLongDateString formats with the current thread culture, so the header text follows the
        ' user's regional settings.
        Dim lDateJour As Date = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, _objParamCal.JourCourant)
        Dim lLibelle As String = lDateJour.ToLongDateString

        _g.DrawString(lLibelle, Me.m_FontForNomMois, Me.m_BrushForNomMois, lRectangle, Me.m_FormatTextMiddleAndCenter)


    End Sub
    ' ================================= Dessine nom des items =============================== 

    Private Sub DessineNomItem(ByVal _it As galrarix.soltetia.CoreStd.Item,
                               ByVal _g As Graphics,
                               ByVal _objParamCal As galrarix.soltetia.CoreStd.ParametrageCalendrier,
                               ByVal _xDebutCase As Single,
                               ByVal _yDebutCase As Single,
                               ByVal _largeurCase As Single,
                               ByVal _hauteurCase As Single)
        ' Item names are drawn only on the grid whose IdCalendrier is 1; the other grid has no
        ' name column.
        If _objParamCal.IdCalendrier = 1 Then

            Dim lRectangle As Rectangle = New Rectangle(CInt(_xDebutCase), CInt(_yDebutCase), CInt(_largeurCase), CInt(_hauteurCase))
            _g.DrawRectangle(Me.m_PenForNomItem, lRectangle)
            _g.FillRectangle(Me.m_BrushForRemplissageNomItem, lRectangle)
            ' Names longer than 45 characters are cut to 44 characters plus "...": a 50-character
            ' name shows as 47 characters, while a 45-character name is drawn whole.
            If _it.Libelle.Length > 45 Then
                ' When EtatLocation is False, the smaller struck-through font is used.
                If _it.EtatLocation = True Then
                    _g.DrawString(_it.Libelle.Substring(0, 44) & "...", Me.m_FontForNomItem, Me.m_BrushForNomItem, lRectangle, Me.m_FormatTextMiddle)
                Else
                    _g.DrawString(_it.Libelle.Substring(0, 44) & "...", Me.m_FontForNomItemHorsLoc, Me.m_BrushForNomItem, lRectangle, Me.m_FormatTextMiddle)
                End If
            Else
                If _it.EtatLocation = True Then
                    _g.DrawString(_it.Libelle, Me.m_FontForNomItem, Me.m_BrushForNomItem, lRectangle, Me.m_FormatTextMiddle)
                Else
                    _g.DrawString(_it.Libelle, Me.m_FontForNomItemHorsLoc, Me.m_BrushForNomItem, lRectangle, Me.m_FormatTextMiddle)
                End If
            End If

        End If

    End Sub
    ' ================================= Cherche les evenements dans l'image du calendrier =============================== 

    Private Sub ChercheCaseUtiliseeCalendrier1()
        ' Gives each chantier's first grid an empty temporary list before the search, so results
        ' from an earlier search do not accumulate.
        For Each ch As galrarix.soltetia.CoreStd.Chantier In Me.ListChantier
            ch.ParamCal1.lstCoordonneeTmp = New galrarix.soltetia.CoreStd.CoordonneeCalendrierList
            ChercheCaseUtilisee(ch.ParamCal1)
        Next

    End Sub
    ' ================================= Cherche les evenements dans l'image de planning =============================== 

    Private Sub ChercheCaseUtiliseeCalendrier2()
        ' Same as for the first grid, applied to each chantier's ParamCal2.
        For Each ch As galrarix.soltetia.CoreStd.Chantier In Me.ListChantier
            ch.ParamCal2.lstCoordonneeTmp = New galrarix.soltetia.CoreStd.CoordonneeCalendrierList
            ChercheCaseUtilisee(ch.ParamCal2)
        Next

    End Sub
    ' ================================= Cherche les evenements dans le tableau de coordonnées du calendrier et rempli le tableau temporaire des coordonnées =============================== 

    Private Sub ChercheCaseUtilisee(ByVal _objParamCal As galrarix.soltetia.CoreStd.ParametrageCalendrier)
        ' Scans the grid's recorded cells. Each dated cell that overlaps a location renting that
        ' cell's item goes to ConfigureCaseCoordonneeTemp, which appends it to lstCoordonneeTmp.
        ' lstCoordonneeTmp must already exist; the ChercheCaseUtiliseeCalendrier callers create
        ' it.
        Dim lcoordonnee As galrarix.soltetia.CoreStd.CoordonneeCalendrier

        If _objParamCal.CoordonneeList IsNot Nothing Then

            For Each lcoordonnee In _objParamCal.CoordonneeList
                'On cherche dans une date postérieur au 1 Janv 2000
                If lcoordonnee.DateCase.Date > New Date(2000, 1, 1) Then
                    'Si la liste des locations est renseignée
                    If _objParamCal.LocationList IsNot Nothing Then
                        If _objParamCal.LocationList.Count > 0 Then
                            'Pour chaque location sur le chantier
                            For Each loc As galrarix.soltetia.CoreStd.Location In _objParamCal.LocationList
                                'Si la date de la case correspond à la plage de location
                                ' The cell holding DateDebut ends after it, so it is kept as the
                                ' first cell.
                                If lcoordonnee.DateCase.AddMinutes(_objParamCal.AmplitudeMinuteCase) > loc.DateDebut Then
                                    ' The end test is inclusive: a location from 08:10 to 09:00
                                    ' takes the 08:00 cell, which ends at 08:15, after 08:10, and
                                    ' also the 09:00 cell, since 09:00 <= 09:00.
                                    If lcoordonnee.DateCase <= loc.DateFin Then
                                        'Si la liste des items louer par la location est renseignée
                                        If loc.LstItemLouer IsNot Nothing Then
                                            'Si cette liste n'est pas vide
                                            If loc.LstItemLouer.Count > 0 Then
                                                For Each itm As galrarix.soltetia.CoreStd.Item In loc.LstItemLouer
                                                    If itm.IdItem = lcoordonnee.IdItem Then
                                                        ConfigureCaseCoordonneeTemp(_objParamCal, lcoordonnee, loc, itm)
                                                        ' Stops after the first matching rented item, so one
                                                        ' location passes a cell at most once; a cell that
                                                        ' overlaps two locations is passed once for each.
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                        End If

                                    End If
                                End If
                            Next

                        End If
                    End If
                End If


            Next

        End If
    End Sub
    ' ================================= Configure les liens entre les cases du tableau temporaire des coordonnées des cases =============================== 

    Private Sub ConfigureCaseCoordonneeTemp(ByVal _objParamCal As galrarix.soltetia.CoreStd.ParametrageCalendrier,
                                            ByVal cor As galrarix.soltetia.CoreStd.CoordonneeCalendrier,
                                            ByVal Loc As galrarix.soltetia.CoreStd.Location,
                                            ByVal it As galrarix.soltetia.CoreStd.Item)
        'is it the first case of a location
        If (cor.DateCase <= Loc.DateDebut AndAlso cor.DateCase.AddMinutes(_objParamCal.AmplitudeMinuteCase) > Loc.DateDebut) OrElse
           (cor.DateCase.Hour = _objParamCal.PremiereHeureCalendrier.Hour AndAlso cor.DateCase.Minute = 0) Then
            'if the event is less than 15 min
            If DateDiff(DateInterval.Minute, Loc.DateDebut, Loc.DateFin) <= _objParamCal.AmplitudeMinuteCase Then
                ' A location lasting no more than one cell, e.g. 08:00 to 08:15 with 15-minute
                ' cells, has the same cell open and close its bar.
                cor.PremierJourLoc = True
                cor.DernierJourLoc = True
            Else
                ' The first-cell test also fires on the first quarter of PremiereHeureCalendrier,
                ' so a location that began before the visible range still opens its bar at the
                ' left edge, e.g. the 05:00 cell for a location starting at 03:00.
                cor.PremierJourLoc = True
                cor.DernierJourLoc = False
            End If

            ' All three branches copy the same event, item, colour, label and agency fields; only
            ' the two flags differ.
            cor.IdEvenementCase = Loc.IdEvenement
            cor.IdItem = it.IdItem
            cor.IdChantier = _objParamCal.IdChantier
            cor.CouleurFondBarreEvent = Loc.CouleurFond
            cor.LibelleBarreEvent = Loc.Libelle

            cor.IdAgenceDebut = Loc.IdAgenceDepart
            cor.IdAgenceFin = Loc.IdAgenceRetour
            ' Jumps past the other branches to the shared append; when a cell matches both tests,
            ' the first-cell test wins.
            GoTo label
        End If


        'is it the last case of a location
        If (cor.DateCase < Loc.DateFin AndAlso Loc.DateFin <= cor.DateCase.AddMinutes(_objParamCal.AmplitudeMinuteCase)) OrElse
           (cor.DateCase.AddHours(1).Hour = _objParamCal.DerniereHeureCalendrier.Hour AndAlso cor.DateCase.AddMinutes(_objParamCal.AmplitudeMinuteCase).Minute = 0) Then
            ' Last-cell test: the cell contains DateFin, or it is the final quarter before
            ' DerniereHeureCalendrier. With 22:00, the 21:45 cell matches because 22:45 has hour
            ' 22 and 22:00 has minute 0.
            cor.PremierJourLoc = False
            cor.DernierJourLoc = True

            cor.IdEvenementCase = Loc.IdEvenement
            cor.IdItem = it.IdItem
            cor.IdChantier = _objParamCal.IdChantier
            cor.CouleurFondBarreEvent = Loc.CouleurFond
            cor.LibelleBarreEvent = Loc.Libelle

            cor.IdAgenceDebut = Loc.IdAgenceDepart
            cor.IdAgenceFin = Loc.IdAgenceRetour
            GoTo label
        End If

        ' Neither test matched, so this is a middle cell, which only extends the bar.
        cor.PremierJourLoc = False
        cor.DernierJourLoc = False

        cor.IdEvenementCase = Loc.IdEvenement
        cor.IdItem = it.IdItem
        cor.IdChantier = _objParamCal.IdChantier
        cor.CouleurFondBarreEvent = Loc.CouleurFond
        cor.LibelleBarreEvent = Loc.Libelle

        cor.IdAgenceDebut = Loc.IdAgenceDepart
        cor.IdAgenceFin = Loc.IdAgenceRetour
label:
        ' Every path ends here, so each call appends its cell exactly once.
        _objParamCal.lstCoordonneeTmp.Add(cor)
    End Sub
    ' ================================= Dessine les barres d'evenement dans l'image du calendrier =============================== 

    Private Sub RegroupeCaseUtiliseeAndDessineBarreEvent(ByVal _objParamCal As galrarix.soltetia.CoreStd.ParametrageCalendrier)

        'Regroupe les case ou une location occupe plusieurs case et dessine la barre événementielle de la location prise en compte

        Dim lXDebutBarre As Single = 0
        ' Walks lstCoordonneeTmp in order, keeping the start corner of the latest opening cell and
        ' drawing a bar when a closing cell arrives; a cell that is both first and last draws its
        ' own one-cell bar. Bars come out right only if each location's first cell comes before
        ' its last in the list, as ChercheCaseUtilisee produces from the row-ordered
        ' CoordonneeList.
        Dim lYDebutBarre As Single = 0
        Dim lXFinBarre As Single = 0
        Dim lYFinBarre As Single = 0
        Dim lNbdoublon As Integer = 0

        If _objParamCal.lstCoordonneeTmp IsNot Nothing Then
            If _objParamCal.lstCoordonneeTmp.Count > 0 Then
                For Each cor As galrarix.soltetia.CoreStd.CoordonneeCalendrier In _objParamCal.lstCoordonneeTmp

                    ' First cell of a multi-cell location: it only stores the start corner, and
                    ' the bar is drawn when its closing cell comes.
                    If cor.PremierJourLoc = True And cor.DernierJourLoc = False Then
                        lNbdoublon = 1
                        ' The 5 px inset on each side keeps the bar inside the cell borders.
                        lXDebutBarre = cor.XDebutCase + 5
                        lYDebutBarre = cor.YDebutCase + 5
                        GoTo label
                    End If

                    If cor.PremierJourLoc = True And cor.DernierJourLoc = True Then
                        lXDebutBarre = cor.XDebutCase + 5
                        lYDebutBarre = cor.YDebutCase + 5
                        lXFinBarre = cor.XFinCase - 5
                        lYFinBarre = cor.YFinCase - 5

                        ' Agency colours are looked up once per drawn bar and stored on the
                        ' closing cell.
                        cor.CouleurAgenceDebut = m_ListAllAgence.GetCouleurAgence(cor.IdAgenceDebut)
                        cor.CouleurAgenceFin = m_ListAllAgence.GetCouleurAgence(cor.IdAgenceFin)

                        ' Width and height are passed, not end points: a bar from a cell at x 260
                        ' to one ending at 340 gives x 265 and width 335 − 265 = 70, with height
                        ' HauteurLigne − 10.
                        DessineBarreEvent(_objParamCal, cor.CouleurFondBarreEvent, cor.LibelleBarreEvent, CInt(lXDebutBarre), CInt(lYDebutBarre), CInt(lXFinBarre - lXDebutBarre), CInt(lYFinBarre - lYDebutBarre), cor.CouleurAgenceDebut, cor.CouleurAgenceFin)
                        lNbdoublon = 0
                        GoTo label

                    End If

                    ' Closing cell: draws from the stored start to this cell's end; if no opening
                    ' cell came before it, the start is whatever the previous bar left, or 0.
                    If cor.PremierJourLoc = False And cor.DernierJourLoc = True Then
                        lNbdoublon = lNbdoublon + 1
                        lXFinBarre = cor.XFinCase - 5
                        lYFinBarre = cor.YFinCase - 5

                        cor.CouleurAgenceDebut = m_ListAllAgence.GetCouleurAgence(cor.IdAgenceDebut)
                        cor.CouleurAgenceFin = m_ListAllAgence.GetCouleurAgence(cor.IdAgenceFin)

                        DessineBarreEvent(_objParamCal, cor.CouleurFondBarreEvent, cor.LibelleBarreEvent, CInt(lXDebutBarre), CInt(lYDebutBarre), CInt(lXFinBarre - lXDebutBarre), CInt(lYFinBarre - lYDebutBarre), cor.CouleurAgenceDebut, cor.CouleurAgenceFin)

                        lNbdoublon = 0
                        GoTo label
                    End If

                    ' Middle cells only add to the count and leave the stored start unchanged.
                    lNbdoublon = lNbdoublon + 1
label:
                Next
            End If

        End If

    End Sub

    ''' <summary>
    ''' Builds bars by another route than the search-then-group path. For each item row and each
    ''' location renting that item, it scans CoordonneeList directly, marks the matching cells and
    ''' appends them to a fresh lstCoordonneeTmp. After each location, it draws the bars by walking
    ''' that list. Unlike ChercheCaseUtilisee, the date filter is half-open and keeps only cells
    ''' whose start lies in [DateDebut, DateFin).
    ''' </summary>
    Private Sub AjouteBarreLocationSurCalendrier(ByVal _objParamCal As galrarix.soltetia.CoreStd.ParametrageCalendrier)
        Dim g As Graphics
        g = Graphics.FromImage(m_ImageCalendrierVierge)

        Dim lXDebutBarre As Single = 0
        Dim lYDebutBarre As Single = 0
        Dim lXFinBarre As Single = 0
        Dim lYFinBarre As Single = 0
        Dim lNbdoublon As Integer = 0

        ' Replaced on every call, so cells from earlier calls are not walked again.
        _objParamCal.lstCoordonneeTmp = New galrarix.soltetia.CoreStd.CoordonneeCalendrierList

        If _objParamCal.ItemList IsNot Nothing Then
            If _objParamCal.ItemList.Count > 0 Then
                For Each it As galrarix.soltetia.CoreStd.Item In _objParamCal.ItemList

                    If _objParamCal.LocationList IsNot Nothing Then
                        If _objParamCal.LocationList.Count > 0 Then

                            'Pour chaque location sur le chantier
                            For Each loc As galrarix.soltetia.CoreStd.Location In _objParamCal.LocationList
                                If loc.LstItemLouer IsNot Nothing Then
                                    'Si cette liste n'est pas vide
                                    If loc.LstItemLouer.Count > 0 Then

                                        For Each itm As galrarix.soltetia.CoreStd.Item In loc.LstItemLouer

                                            If itm.IdItem = it.IdItem Then
                                                For Each cor As galrarix.soltetia.CoreStd.CoordonneeCalendrier In _objParamCal.CoordonneeList

                                                    'Si la date de la case correspond à la plage de location
                                                    If cor.DateCase >= loc.DateDebut AndAlso cor.DateCase < loc.DateFin Then
                                                        ' Keeps only cells of the current item's row, since
                                                        ' CoordonneeList holds every row of the grid.
                                                        If cor.IdItem = it.IdItem Then
                                                            'is it the first case of a location
                                                            If (cor.DateCase <= loc.DateDebut AndAlso cor.DateCase.AddMinutes(_objParamCal.AmplitudeMinuteCase) > loc.DateDebut) OrElse
                                                               (cor.DateCase.Hour = _objParamCal.PremiereHeureCalendrier.Hour AndAlso cor.DateCase.Minute = 0) Then
                                                                'if the event is less than 15 min
                                                                If DateDiff(DateInterval.Minute, loc.DateDebut, loc.DateFin) <= _objParamCal.AmplitudeMinuteCase Then
                                                                    ' The first, last and middle rules are the same as
                                                                    ' in ConfigureCaseCoordonneeTemp, written as one
                                                                    ' If/ElseIf chain so the first-cell test takes
                                                                    ' priority.
                                                                    cor.PremierJourLoc = True
                                                                    cor.DernierJourLoc = True
                                                                Else
                                                                    cor.PremierJourLoc = True
                                                                    cor.DernierJourLoc = False
                                                                End If
                                                            ElseIf (cor.DateCase < loc.DateFin AndAlso loc.DateFin <= cor.DateCase.AddMinutes(_objParamCal.AmplitudeMinuteCase)) OrElse
                                                                   (cor.DateCase.AddHours(1).Hour = _objParamCal.DerniereHeureCalendrier.Hour AndAlso cor.DateCase.AddMinutes(_objParamCal.AmplitudeMinuteCase).Minute = 0) Then
                                                                'is it the last case of a location
                                                                cor.PremierJourLoc = False
                                                                ' Continuing the example, 08:45 closes the bar
                                                                ' because 08:45 < 09:00 <= 09:00.
                                                                cor.DernierJourLoc = True
                                                            Else
                                                                cor.PremierJourLoc = False
                                                                cor.DernierJourLoc = False
                                                            End If

                                                            cor.IdEvenementCase = loc.IdEvenement
                                                            cor.IdItem = itm.IdItem
                                                            cor.CouleurFondBarreEvent = loc.CouleurFond
                                                            cor.LibelleBarreEvent = loc.Libelle

                                                            cor.IdAgenceDebut = loc.IdAgenceDepart
                                                            cor.IdAgenceFin = loc.IdAgenceRetour

                                                            _objParamCal.lstCoordonneeTmp.Add(cor)
                                                        End If
                                                    End If

                                                Next
                                            End If
                                        Next
                                    End If
                                End If


                                ' Walks lstCoordonneeTmp as filled so far and draws bars with the
                                ' same opening and closing logic as
                                ' RegroupeCaseUtiliseeAndDessineBarreEvent.
                                For Each cor As galrarix.soltetia.CoreStd.CoordonneeCalendrier In _objParamCal.lstCoordonneeTmp

                                    If cor.PremierJourLoc = True And cor.DernierJourLoc = False Then
                                        lNbdoublon = 1
                                        lXDebutBarre = cor.XDebutCase + 5
                                        lYDebutBarre = cor.YDebutCase + 5
                                        GoTo label
                                    End If

                                    If cor.PremierJourLoc = True And cor.DernierJourLoc = True Then
                                        lNbdoublon = 1
                                        lXDebutBarre = cor.XDebutCase + 5
                                        lYDebutBarre = cor.YDebutCase + 5
                                        lXFinBarre = cor.XFinCase - 5
                                        lYFinBarre = cor.YFinCase - 5

                                        cor.CouleurAgenceDebut = m_ListAllAgence.GetCouleurAgence(cor.IdAgenceDebut)
                                        cor.CouleurAgenceFin = m_ListAllAgence.GetCouleurAgence(cor.IdAgenceFin)

                                        ' DessineBarreEvent opens its own Graphics on the base
                                        ' image, so the g created above is not what draws the bar.
                                        DessineBarreEvent(_objParamCal, cor.CouleurFondBarreEvent, cor.LibelleBarreEvent, CInt(lXDebutBarre), CInt(lYDebutBarre), CInt(lXFinBarre - lXDebutBarre), CInt(lYFinBarre - lYDebutBarre), cor.CouleurAgenceDebut, cor.CouleurAgenceFin)
                                        lNbdoublon = 0
                                        GoTo label
                                    End If

                                    If cor.PremierJourLoc = False And cor.DernierJourLoc = True Then
                                        lNbdoublon = lNbdoublon + 1
                                        lXFinBarre = cor.XFinCase - 5
                                        lYFinBarre = cor.YFinCase - 5

                                        cor.CouleurAgenceDebut = m_ListAllAgence.GetCouleurAgence(cor.IdAgenceDebut)
                                        cor.CouleurAgenceFin = m_ListAllAgence.GetCouleurAgence(cor.IdAgenceFin)

                                        DessineBarreEvent(_objParamCal, cor.CouleurFondBarreEvent, cor.LibelleBarreEvent, CInt(lXDebutBarre), CInt(lYDebutBarre), CInt(lXFinBarre - lXDebutBarre), CInt(lYFinBarre - lYDebutBarre), cor.CouleurAgenceDebut, cor.CouleurAgenceFin)
                                        lNbdoublon = 0
                                        GoTo label
                                    End If

                                    lNbdoublon = lNbdoublon + 1
label:
                                Next

                            Next
                        End If
                    End If

                Next
            End If
        End If

        g.Dispose()
    End Sub
    Private Sub DessineBarreEvent(ByVal _objParamCal As galrarix.soltetia.CoreStd.ParametrageCalendrier,
                                  ByVal _couleurBarre As String,
                                  ByVal _LibelleBarre As String,
                                  ByVal _XDebutLoc As Integer,
                                  ByVal _YDebutLoc As Integer,
                                  ByVal _XFinLoc As Integer,
                                  ByVal _YFinLoc As Integer,
                                  ByVal _couleurAgenceDebut As String,
                                  ByVal _couleurAgenceFin As String)

        ' Colour strings are converted with CInt and read as a 32-bit ARGB value, so they must
        ' hold a number CInt accepts, such as a Color.ToArgb result; other text makes CInt throw.
        Dim lCouleur As New SolidBrush(Color.FromArgb(CInt(_couleurBarre)))
        ' _XFinLoc and _YFinLoc are used as width and height, which matches what the callers pass.
        Dim lDimension As New Drawing.Rectangle(_XDebutLoc, _YDebutLoc, _XFinLoc, _YFinLoc)

        Dim g As Graphics
        ' Opens a Graphics on the base image for each bar and disposes it at the end, so callers
        ' need no Graphics of their own.
        g = Graphics.FromImage(m_ImageCalendrierVierge)
        'Dessine la barre
        Dim lPenAgenceDebut As New Pen(Color.FromArgb(CInt(_couleurAgenceDebut)), 4)
        Dim lPenAgenceFin As New Pen(Color.FromArgb(CInt(_couleurAgenceFin)), 4)

        g.DrawRectangle(PenForBarreEvent, lDimension)
        g.FillRectangle(lCouleur, lDimension)
        ' 4 px vertical lines on the left and right edges show the departure and return agency
        ' colours.
        g.DrawLine(lPenAgenceDebut, _XDebutLoc, _YDebutLoc, _XDebutLoc, _YDebutLoc + _YFinLoc)
        g.DrawLine(lPenAgenceFin, _XDebutLoc + _XFinLoc, _YDebutLoc, _XDebutLoc + _XFinLoc, _YDebutLoc + _YFinLoc)
        ' A layout rectangle with no format: the text wraps inside the bar and is clipped at its
        ' edges.
        g.DrawString(_LibelleBarre, Me.m_FontForBarreEvent, Me.m_BrushForTexteBarreEvent, lDimension)

        ' The brush and pens made in this call are disposed here; the shared PenForBarreEvent,
        ' font and text brush are left alone.
        lCouleur.Dispose()
        lPenAgenceDebut.Dispose()
        lPenAgenceFin.Dispose()
        g.Dispose()


    End Sub

    ' ================================= Dessine les cases selectionnées dans l'image pour modif d'elmt =============================== 

    Protected Overrides Sub DessineCasesSelectionnees(ByVal _objParamCal As galrarix.soltetia.CoreStd.ParametrageCalendrier)
        ' Marks selected cells on the separate m_ImageSelectionElement overlay and leaves the base
        ' calendar image untouched. Only selectable records, the quarter cells, are drawn, sized
        ' from LargeurCaseHeure and HauteurLigne rather than from the stored end coordinates.
        Dim g As Graphics
        g = Graphics.FromImage(m_ImageSelectionElement)

        If _objParamCal.ListCaseSelected IsNot Nothing AndAlso _objParamCal.ListCaseSelected.Count > 0 Then
            For Each cs As galrarix.soltetia.CoreStd.CoordonneeCalendrier In _objParamCal.ListCaseSelected
                If cs IsNot Nothing AndAlso cs.CaseSelectionnable = True Then

                    g.DrawRectangle(Me.m_PenForCaseSelected, New Rectangle(CInt(cs.XDebutCase), CInt(cs.YDebutCase), CInt(_objParamCal.LargeurCaseHeure), CInt(_objParamCal.HauteurLigne)))
                    ' The fill moves 2 px right and down but shrinks by only 2, so it reaches the
                    ' border's right and bottom lines: a cell at x 260 with width 20 is outlined
                    ' at 260 and 280 and filled from 262 up to 280.
                    g.FillRectangle(Me.m_BrushForRemplissageCaseSelected, New Rectangle(CInt(cs.XDebutCase + 2), CInt(cs.YDebutCase + 2), CInt(_objParamCal.LargeurCaseHeure - 2), CInt(_objParamCal.HauteurLigne - 2)))
                End If
            Next
        End If

        g.Dispose()
        ' Invalidate only queues a repaint of PictureBoxCal1Vierge; the new marks appear when that
        ' control next paints.
        PictureBoxCal1Vierge.Invalidate()

    End Sub

#End Region

End Class
