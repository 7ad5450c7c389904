' Renders a monthly planning as bitmaps. Each worksite (Chantier) gets one calendar, and
' optionally a second one placed to its right, each with a month title, a row of weekday letters
' and one row of day cells per item. Initialise_ImgCalendrier computes the layout into each
' Chantier's ParamCal1 and ParamCal2 and allocates the bitmaps, once the pens, fonts and string
' formats exist. Drawing a blank calendar records every cell's rectangle and date in
' CoordonneeList. The search step then queues the cells covered by a location of their item in
' lstCoordonneeTmp, and event bars and overlap markers are painted from that queue onto the same
' bitmaps. The two calendar bitmaps are finally stacked into m_ImageCalendrierVierge, while
' selected cells are drawn on a separate overlay bitmap.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports galrarix.soltetia.CoreStd

Public Class CtrlImgPlanningMensuel
    Inherits CtrlImgPlanningAbstract
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub
#Region "Dessine bitmap calendrier mensuel"
    ''' <summary>
    ''' Overrides the base drawing entry point with an empty body, so calling it draws nothing.
    ''' </summary>
    Public Overrides Sub DessinePlanning()
    End Sub

#Region "DessinePlanning"
    ''' <summary>
    ''' Builds the shared string formats, pens, brushes and fonts. The drawing methods below read
    ''' the fonts and m_FormatTextMiddleAndCenter / m_FormatTextMiddle from here, so this must run
    ''' before any of them or they would pass Nothing to DrawString.
    ''' </summary>
    Private Sub Initialise_PenBrushFont()
        ' NoClip lets text overflow its layout rectangle instead of being cut at its edges.
        m_FormatTextCenter = New StringFormat(StringFormatFlags.NoClip)
        m_FormatTextLeft = New StringFormat(StringFormatFlags.NoClip)
        m_FormatTextRight = New StringFormat(StringFormatFlags.NoClip)
        m_FormatTextTop = New StringFormat(StringFormatFlags.NoClip)
        m_FormatTextMiddle = New StringFormat(StringFormatFlags.NoClip)
        m_FormatTextBottom = New StringFormat(StringFormatFlags.NoClip)
        m_FormatTextMiddleAndCenter = New StringFormat(StringFormatFlags.NoClip)
        m_FormatTextVerticalAndMiddle = New StringFormat(StringFormatFlags.NoClip)

        m_FormatTextCenter.Alignment = StringAlignment.Center
        m_FormatTextLeft.Alignment = StringAlignment.Near
        m_FormatTextRight.Alignment = StringAlignment.Far
        m_FormatTextTop.LineAlignment = StringAlignment.Near
        m_FormatTextMiddle.LineAlignment = StringAlignment.Center
        m_FormatTextBottom.LineAlignment = StringAlignment.Far
        m_FormatTextMiddleAndCenter.Alignment = StringAlignment.Center
        m_FormatTextMiddleAndCenter.LineAlignment = StringAlignment.Center
        m_FormatTextVerticalAndMiddle.Alignment = StringAlignment.Center
        m_FormatTextVerticalAndMiddle.LineAlignment = StringAlignment.Center
        ' Assigning FormatFlags replaces the NoClip flag given at construction, so this format is
        ' vertical and clips to its rectangle.
        m_FormatTextVerticalAndMiddle.FormatFlags = StringFormatFlags.DirectionVertical

        m_PenForJourNormal = New Pen(Color.DarkRed, 1)
        m_PenForJourWeekEnd = New Pen(Color.DarkSlateBlue, 1)
        m_PenForNomMois = New Pen(Color.Red, 1)
        m_PenForNomItem = New Pen(Color.Red, 1)
        m_PenForJourCaseDeTravail = New Pen(Color.RoyalBlue, 1)
        m_PenForBarreEvent = New Pen(Color.Green, 1)
        m_PenForLocationSelected = New Pen(Color.Tomato, 1)
        m_PenForCaseSelected = New Pen(Color.Red, 1)

        m_BrushForJourNormalInBarreTitre = New SolidBrush(Color.DarkGreen)
        m_BrushForRemplissageJourNormalInBarreTitre = New SolidBrush(Color.Beige)
        m_BrushForRemplissageJourWeekendInBarreTitre = New SolidBrush(Color.Khaki)
        m_BrushForJourWeekendInBarreTitre = New SolidBrush(Color.DarkOliveGreen)
        m_BrushForNomMois = New SolidBrush(Color.White)
        m_BrushForRemplissageNomMois = New SolidBrush(Color.DarkSlateGray)
        m_BrushForNomItem = New SolidBrush(Color.DarkSlateGray)
        m_BrushForRemplissageNomItem = New SolidBrush(Color.LightSkyBlue)
        m_BrushForJourCaseTravail = New SolidBrush(Color.LightPink)
        m_BrushForRemplissageBarreEvent = New SolidBrush(Color.Bisque)
        m_BrushForTexteBarreEvent = New SolidBrush(Color.Black)
        m_BrushForRemplissageLocationSelected = New SolidBrush(Color.Blue)
        m_BrushForTexteLocationSelected = New SolidBrush(Color.DarkTurquoise)
        m_BrushForCaseSelected = New SolidBrush(Color.Yellow)
        m_BrushForRemplissageJourNormalInCaseTravail = New SolidBrush(Color.FloralWhite)
        m_BrushForRemplissageJourWeekendInCaseTravail = New SolidBrush(Color.Khaki)
        ' Alpha 40 out of 255 makes the blue selection fill translucent, so the cell beneath stays
        ' visible.
        m_BrushForRemplissageCaseSelected = New SolidBrush(Color.FromArgb(40, 0, 0, 255))
        m_BrushForRemplissageCodeChantier = New SolidBrush(Color.Silver)
        
        m_FontForLettreJourNormal = New Font("Courier New", 8, FontStyle.Regular, GraphicsUnit.Point)
        ' Bold Or Bold Or Regular (value 0) is just Bold, so weekend letters are bold Courier New
        ' 8 pt.
        m_FontForLettreJourWeekEnd = New Font("Courier New", 8, FontStyle.Bold Or FontStyle.Bold Or FontStyle.Regular, GraphicsUnit.Point)


        m_FontForNomMois = New Font("Verdana", 10, FontStyle.Bold Or FontStyle.Regular, GraphicsUnit.Point)
        m_FontForNomItem = New Font("Verdana", 7, FontStyle.Bold Or FontStyle.Regular, GraphicsUnit.Point)
        ' Strikeout combined with Regular (0) is plain strikeout; it is used for items whose
        ' EtatLocation is False.
        m_FontForNomItemHorsLoc = New Font("Verdana", 7, FontStyle.Strikeout Or FontStyle.Regular, GraphicsUnit.Point)
        m_FontForJourCaseTravail = New Font("Courier New", 6, FontStyle.Regular, GraphicsUnit.Point)
        m_FontForBarreEvent = New Font("Verdana", 8, FontStyle.Regular Or FontStyle.Regular, GraphicsUnit.Point)
        m_FontForLocationSelected = New Font("Verdana", 8, FontStyle.Regular Or FontStyle.Regular, GraphicsUnit.Point)


    End Sub
    ''' <summary>
    ''' Sets the fixed layout sizes in pixels, computes each calendar's geometry, then allocates
    ''' four bitmaps of one size: the overall image, one per calendar, and the selection overlay.
    ''' DetermineHauteurImgCalendrier must run first because it fills HauteurTotalChantier, which
    ''' the per-worksite layout uses to stack worksites. The bitmaps need m_LargeurImgCalendrier,
    ''' which that layout step sets.
    ''' </summary>
    Private Sub Initialise_ImgCalendrier()
        m_MargeX = 10
        m_MargeY = 10
        m_HauteurLigneNomMois = 25
        m_LargeurCaseJour = 20
        m_HauteurLigneJourSemaine = 18.0F
        m_EspaceEntreCalendrier = 10
        m_EspaceEntreChantier = 30

        DetermineHauteurImgCalendrier()
        Initialise_ImgParamDeChaqueChantier()
        ' All four bitmaps share one size, so AssembleAllImageCalVierge can draw them at (0,0) and
        ' cell coordinates match between the calendar images and the selection overlay.
        m_ImageCalendrierVierge = New Bitmap(m_LargeurImgCalendrier, m_HauteurImgCalendrier, PixelFormat.Format32bppArgb)
        m_ImageCalendrierViergeCal1 = New Bitmap(m_LargeurImgCalendrier, m_HauteurImgCalendrier, PixelFormat.Format32bppArgb)
        m_ImageCalendrierViergeCal2 = New Bitmap(m_LargeurImgCalendrier, m_HauteurImgCalendrier, PixelFormat.Format32bppArgb)
        m_ImageSelectionElement = New Bitmap(m_LargeurImgCalendrier, m_HauteurImgCalendrier, PixelFormat.Format32bppArgb)
        Me.SplitContainer1.SplitterDistance = Me.Width + 30
    End Sub
    ''' <summary>
    ''' Lays out each worksite's two calendars. Calendar 1 holds the item-name column plus one
    ''' column per day; calendar 2 has no name column and starts m_EspaceEntreCalendrier to the
    ''' right of calendar 1's end. Worksites are stacked down the image through YTmp. NbJourDansMois
    ''' must already be set on both ParamCal objects, and ItemList on ParamCal1.
    ''' </summary>
    Private Sub Initialise_ImgParamDeChaqueChantier()
        ' The border allowance stays at 0, so it adds nothing to any width or height below.
        Dim LigneBordure As Integer = 0
        Dim YTmp As Integer = 0

        For Each UnChantier As Chantier In m_ListChantier

            'Initialisation des paramétre du Calendrier 1
            UnChantier.ParamCal1.MargeX = m_MargeX
            UnChantier.ParamCal1.MargeY = m_MargeY + YTmp
            UnChantier.ParamCal1.LargeurCaseItem = 250
            UnChantier.ParamCal1.HauteurLigneNomMois = m_HauteurLigneNomMois
            UnChantier.ParamCal1.HauteurLignejourSemaine = m_HauteurLigneJourSemaine
            UnChantier.ParamCal1.LargeurCaseJour = m_LargeurCaseJour
            UnChantier.ParamCal1.HauteurLigne = m_HauteurLigneItem
            ' With MargeX 10, an item column of 250, a day width of 20 and a 31-day month: 10 +
            ' 250 + 20 * 31 = 880.
            UnChantier.ParamCal1.XFinCalendrier = UnChantier.ParamCal1.MargeX + UnChantier.ParamCal1.LargeurCaseItem + UnChantier.ParamCal1.LargeurCaseJour * UnChantier.ParamCal1.NbJourDansMois
            UnChantier.ParamCal1.YFinCalendrier = UnChantier.ParamCal1.MargeY + UnChantier.ParamCal1.HauteurLigneNomMois + UnChantier.ParamCal1.HauteurLignejourSemaine + UnChantier.ParamCal1.ItemList.Count * UnChantier.ParamCal1.HauteurLigne
            UnChantier.ParamCal1.LargeurImgCalendrier = CInt(UnChantier.ParamCal1.XFinCalendrier) + LigneBordure
            UnChantier.ParamCal1.HauteurImgCalendrier = CInt(UnChantier.ParamCal1.YFinCalendrier) + LigneBordure
            ' The title band spans the day columns alone: 880 - 250 - 10 - 0 = 620, which is 31 *
            ' 20.
            UnChantier.ParamCal1.LargeurLigneNomMois = UnChantier.ParamCal1.LargeurImgCalendrier - UnChantier.ParamCal1.LargeurCaseItem - UnChantier.ParamCal1.MargeX - LigneBordure
            m_CurrentParamCal1 = UnChantier.ParamCal1

            'Initialisation des paramétre du Calendrier 2
            UnChantier.ParamCal2.MargeY = m_MargeY + YTmp
            UnChantier.ParamCal2.LargeurCaseItem = 0
            ' Calendar 2 starts after calendar 1 plus the 10-pixel gap, e.g. 880 + 10 = 890.
            UnChantier.ParamCal2.MargeX = UnChantier.ParamCal1.XFinCalendrier + m_EspaceEntreCalendrier
            UnChantier.ParamCal2.HauteurLigneNomMois = m_HauteurLigneNomMois
            UnChantier.ParamCal2.HauteurLignejourSemaine = m_HauteurLigneJourSemaine
            UnChantier.ParamCal2.LargeurCaseJour = m_LargeurCaseJour
            UnChantier.ParamCal2.HauteurLigne = m_HauteurLigneItem
            UnChantier.ParamCal2.XFinCalendrier = UnChantier.ParamCal2.MargeX + UnChantier.ParamCal2.LargeurCaseItem + UnChantier.ParamCal2.LargeurCaseJour * UnChantier.ParamCal2.NbJourDansMois
            UnChantier.ParamCal2.YFinCalendrier = UnChantier.ParamCal1.YFinCalendrier
            ' For a 31-day second month: XFin = 890 + 620 = 1510, and width = 1510 - 890 + 10 =
            ' 630. This value is a width, not an end coordinate, and it feeds the total image
            ' width below.
            UnChantier.ParamCal2.LargeurImgCalendrier = CInt(UnChantier.ParamCal2.XFinCalendrier - UnChantier.ParamCal2.MargeX + m_EspaceEntreCalendrier) + LigneBordure
            UnChantier.ParamCal2.HauteurImgCalendrier = CInt(UnChantier.ParamCal2.YFinCalendrier) + LigneBordure
            ' Subtracts calendar 1's MargeX: 630 - 0 - 10 = 620, again the width of the day
            ' columns.
            UnChantier.ParamCal2.LargeurLigneNomMois = UnChantier.ParamCal2.LargeurImgCalendrier - 2 * LigneBordure - UnChantier.ParamCal1.MargeX

            ' With a single planning, calendar 2 contributes zero size, so the image width below
            ' reduces to calendar 1's width plus 20.
            If m_NbPlanningAAfficher <> 2 Then
                UnChantier.ParamCal2.LargeurImgCalendrier = 0
                UnChantier.ParamCal2.HauteurImgCalendrier = 0
            End If
            m_CurrentParamCal2 = UnChantier.ParamCal2

            ' The next worksite starts below this one by its total height plus
            ' m_EspaceEntreChantier; HauteurTotalChantier comes from
            ' DetermineHauteurImgCalendrier.
            YTmp = YTmp + UnChantier.ParamCal1.HauteurTotalChantier + m_EspaceEntreChantier
            ' Recomputed on every pass, so the final value comes from the last worksite: e.g. 880
            ' + 630 + 20 = 1530 with two plannings, or 900 with one.
            m_LargeurImgCalendrier = UnChantier.ParamCal1.LargeurImgCalendrier + UnChantier.ParamCal2.LargeurImgCalendrier + 20
        Next
    End Sub
    ''' <summary>
    ''' Sums the image height over all worksites: for each one, two vertical margins, the title row,
    ''' the weekday row and the spacing, plus one row per attached item. For example, 2 worksites
    ''' with 5 items in total and a row height h give 40 + 50 + 36 + 60 + 5h = 186 + 5h.
    ''' </summary>
    Protected Sub DetermineHauteurImgCalendrier()

        Dim nbCHan As Integer = ListChantier.Count

        Dim HauteurLigneNomMois As Integer = m_HauteurLigneNomMois * nbCHan
        Dim HauteurLigneLettreJourSemaine As Integer = m_HauteurLigneJourSemaine * nbCHan
        Dim HauteurLigneLigneMargeSupEtInf As Integer = m_MargeY * nbCHan * 2
        Dim HauteurLigneItems As Integer = 0
        For Each UnChantier As Chantier In m_ListChantier
            ' A worksite whose LstItemRattacher is Nothing adds no item rows and keeps whatever
            ' HauteurTotalChantier it already had.
            If Not UnChantier.LstItemRattacher Is Nothing Then
                HauteurLigneItems = HauteurLigneItems + m_HauteurLigneItem * UnChantier.LstItemRattacher.Count
                ' Per-worksite height without margins or spacing, e.g. 4 items give 4h + 25 + 18;
                ' it is used to offset the next worksite.
                UnChantier.ParamCal1.HauteurTotalChantier = m_HauteurLigneItem * UnChantier.LstItemRattacher.Count + m_HauteurLigneNomMois + m_HauteurLigneJourSemaine
                UnChantier.ParamCal2.HauteurTotalChantier = m_HauteurLigneItem * UnChantier.LstItemRattacher.Count + m_HauteurLigneNomMois + m_HauteurLigneJourSemaine
            End If
        Next
        m_HauteurImgCalendrier = HauteurLigneLigneMargeSupEtInf + HauteurLigneNomMois + HauteurLigneLettreJourSemaine + HauteurLigneItems + (nbCHan * m_EspaceEntreChantier)
    End Sub
    ''' <summary>
    ''' Appends one hit-testing record for a drawn cell to the calendar's CoordonneeList, which must
    ''' already exist. Header and name cells are given the date 1900-01-01, which keeps them out of
    ''' the location search. NumLigneDoublon starts at 0 and is raised once per matching location.
    ''' </summary>
    Private Sub RenseigneListeCoordoneeCalendrier(ByVal _objParamCal As ParametrageCalendrier, ByVal _IdItem As Integer, ByVal _idCase As Integer, ByVal _xDebutCase As Single, ByVal _yDebutCase As Single, ByVal _xFinCase As Single, ByVal _yFinCase As Single, ByVal _dateCase As DateTime, ByVal _caseSelectionnable As Boolean, ByVal _caseEstNomItem As Boolean, ByVal _caseEstCodeChantier As Boolean)
        Dim Coordone As New CoordonneeCalendrier
        Coordone.IdCalendrier = _objParamCal.IdCalendrier
        Coordone.IdItem = _IdItem
        Coordone.IdChantier = _objParamCal.IdChantier
        Coordone.IdCase = _idCase
        Coordone.XDebutCase = _xDebutCase
        Coordone.XFinCase = _xFinCase
        Coordone.YDebutCase = _yDebutCase
        Coordone.YFinCase = _yFinCase
        Coordone.DateCase = _dateCase
        Coordone.CaseSelectionnable = _caseSelectionnable
        Coordone.CaseEstNomItem = _caseEstNomItem
        Coordone.CaseEstCodeChantier = _caseEstCodeChantier
        Coordone.NumLigneDoublon = 0
        _objParamCal.CoordonneeList.Add(Coordone)
    End Sub
#End Region

#Region "Calendrier Vierge"

    ''' <summary>
    ''' Draws the blank calendar 1 of every worksite onto the shared m_ImageCalendrierViergeCal1
    ''' bitmap; each worksite lands at its own MargeY.
    ''' </summary>
    Private Sub DessineImgCalendrierVierge1()
        For Each UnChantier As Chantier In ListChantier
            Dim objParamCal As ParametrageCalendrier = UnChantier.ParamCal1
            DessineImgCalendrierVierge(objParamCal)
        Next
    End Sub
    ''' <summary>
    ''' Same for calendar 2, but skipped unless two plannings are shown, which leaves
    ''' m_ImageCalendrierViergeCal2 untouched.
    ''' </summary>
    Private Sub DessineImgCalendrierVierge2()
        If m_NbPlanningAAfficher = 2 Then
            For Each UnChantier As Chantier In ListChantier
                Dim objParamCal As ParametrageCalendrier = UnChantier.ParamCal2
                DessineImgCalendrierVierge(objParamCal)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Draws one blank calendar onto the bitmap chosen by IdCalendrier (1 selects calendar 1, any
    ''' other value calendar 2). It rebuilds CoordonneeList in draw order: title cell, code cell,
    ''' then for each item its name cell followed by its day cells from day 1 to the last. The event
    ''' steps later rely on this row-by-row, day-by-day order.
    ''' </summary>
    Private Sub DessineImgCalendrierVierge(ByVal _objParamCal As ParametrageCalendrier)
        Dim g As Graphics
        If _objParamCal.IdCalendrier = 1 Then
            g = Graphics.FromImage(m_ImageCalendrierViergeCal1)
        Else
            g = Graphics.FromImage(m_ImageCalendrierViergeCal2)
        End If
        g.SmoothingMode = SmoothingMode.HighQuality
        g.TextRenderingHint = TextRenderingHint.ClearTypeGridFit
        g.CompositingQuality = CompositingQuality.HighQuality
        Dim XLc As Single = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
        Dim Lc As Single = _objParamCal.LargeurLigneNomMois
        Dim YLc As Single = _objParamCal.MargeY
        Dim Hc As Single = _objParamCal.HauteurLigneNomMois
        Dim XLj As Single = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
        Dim Lj As Single = _objParamCal.LargeurCaseJour
        Dim YLj As Single = _objParamCal.MargeY + _objParamCal.HauteurLigneNomMois
        Dim Hj As Single = _objParamCal.HauteurLignejourSemaine
        Dim XLCodeChantier As Single = _objParamCal.MargeX
        Dim LCodeChantier As Single = _objParamCal.LargeurCaseItem
        Dim YLCodeChantier As Single = _objParamCal.MargeY + _objParamCal.HauteurLigneNomMois
        Dim HCodeChantier As Single = _objParamCal.HauteurLignejourSemaine
        Dim XLItem As Single = _objParamCal.MargeX
        Dim LItem As Single = _objParamCal.LargeurCaseItem
        Dim YLItem As Single = _objParamCal.MargeY + _objParamCal.HauteurLigneNomMois + _objParamCal.HauteurLignejourSemaine
        Dim HItem As Single = _objParamCal.HauteurLigne
        Dim _xCase As Single = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
        Dim _LargeurCase As Single = _objParamCal.LargeurCaseJour
        Dim _yCase As Single = YLItem
        Dim _HauteurCase As Single = _objParamCal.HauteurLigne
        Dim NumLigne As Short = 0
        Dim NumColonne As Short = 0
        Dim objPersoDateTools As New PersoDateTools
        Dim PeriodeDuMois As Date
        Initialise_Date(_objParamCal)

        Dim XFinc As Single
        Dim YFinC As Single


        '' PREMIER PARTIE DESSIN CALENDRIER
        'dessine case de tete
        If Not _objParamCal.CoordonneeList Is Nothing Then _objParamCal.CoordonneeList.Clear()
        ' Implicit String-to-Date conversion, so the day/month order follows the current culture.
        PeriodeDuMois = "01/" & _objParamCal.MoisCourant & "/" & _objParamCal.AnneeCourante

        DessineNomMois(g, _objParamCal, XLc, YLc, Lc, Hc)

        XFinc = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
        YFinC = _objParamCal.MargeY + _objParamCal.HauteurLigneNomMois
        ' Title cell record: column 0, not selectable, not a name cell, dated 1900-01-01.
        RenseigneListeCoordoneeCalendrier(_objParamCal, 0, NumColonne, XLc, YLc, XFinc, YFinC, New Date(1900, 1, 1), False, False, False)

        DessineRectangleAvantJourSemaine(g, _objParamCal, XLCodeChantier, YLCodeChantier, LCodeChantier, HCodeChantier)
        ' Code cell record, flagged by its last argument as the code cell.
        RenseigneListeCoordoneeCalendrier(_objParamCal, 0, NumColonne, XLCodeChantier, YLCodeChantier, XLCodeChantier + LCodeChantier, YLCodeChantier + HCodeChantier, New Date(1900, 1, 1), False, False, True)

        'DessineLigneLettreJourSemaine
        DessineLigneLettreJourSemaine(g, _objParamCal, XLj, YLj, Lj, Hj)

        ' NumLigne counts items from 1, so row n ends at the header bottom plus n row heights,
        ' e.g. row 2 ends at MargeY + 25 + 18 + 2h.
        For Each UnItem As Item In _objParamCal.ItemList
            NumLigne = NumLigne + 1

            NumColonne = 0
            XFinc = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
            YFinC = _objParamCal.MargeY + _objParamCal.HauteurLigneNomMois + _objParamCal.HauteurLignejourSemaine + (NumLigne * _objParamCal.HauteurLigne)

            ' Name cell record: the item's id, column 0, CaseEstNomItem True, not selectable.
            RenseigneListeCoordoneeCalendrier(_objParamCal, UnItem.IdItem, 0, XLItem, YLItem, XFinc, YFinC, New Date(1900, 1, 1), False, True, False)
            DessineNomItem(UnItem, g, _objParamCal, XLItem, YLItem, LItem, HItem)


            'deuxieme partie du dessin du calendrier
            Dim NumJour As Short = 0
            Dim DateCase As Date
            ' Day columns are 1-based; column k spans from MargeX + LargeurCaseItem + (k-1) *
            ' LargeurCaseJour to one day width further. With the values above, day 3 runs from 300
            ' to 320.
            For NumJour = 1 To _objParamCal.NbJourDansMois
                NumColonne = NumJour
                DateCase = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, NumJour)
                XFinc = _objParamCal.MargeX + _objParamCal.LargeurCaseItem + (NumColonne * _objParamCal.LargeurCaseJour)
                YFinC = _objParamCal.MargeY + _objParamCal.HauteurLigneNomMois + _objParamCal.HauteurLignejourSemaine + (_objParamCal.HauteurLigne * NumLigne)
                ' Only day cells are marked selectable and carry a real date; the location search
                ' keys on that date.
                RenseigneListeCoordoneeCalendrier(_objParamCal, UnItem.IdItem, NumColonne, _xCase, _yCase, XFinc, YFinC, DateCase, True, False, False)
                DessineCaseDeTravail(NumJour, g, _objParamCal, _xCase, _yCase, _LargeurCase, _HauteurCase)
                _xCase = _xCase + _objParamCal.LargeurCaseJour
            Next
            ' Moves to the next item row and resets X to the first day column.
            YLItem = YLItem + _objParamCal.HauteurLigne
            _yCase = YLItem
            _xCase = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
        Next
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Paints one day cell: an outline, then a fill chosen by the working-day settings, then the
    ''' day number centred in dark khaki. Pens and brushes are created and disposed for each cell.
    ''' </summary>
    Private Sub DessineCaseDeTravail(ByVal NumJour As Short, ByVal _g As Graphics, ByVal _objParamCal As ParametrageCalendrier, ByVal _xDebutCase As Single, ByVal _yDebutCase As Single, ByVal _largeurCase As Single, ByVal _hauteurCase As Single)
        Dim _date As Date
        _date = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, (NumJour))
        ' Rectangle takes Integer arguments, so the Single position and size are rounded here.
        Dim RectangleCase As New Rectangle(_xDebutCase, _yDebutCase, _largeurCase, _hauteurCase)
        Dim BrushRemplissageJourNormal As New SolidBrush(Color.Beige)
        Dim BrushRemplissageJourWeekend As New SolidBrush(Color.Khaki)
        Dim BrushRemplissageJourWeekendSelect As New SolidBrush(Color.DarkKhaki)
        Dim PenForJourCaseDeTravail = New Pen(Color.RoyalBlue, 1)
        _g.DrawRectangle(PenForJourCaseDeTravail, RectangleCase)
        ' Saturday is shaded along with Sunday and holidays only when both weekend days are
        ' non-working. If either is a working day, only Sundays and holidays are shaded, so with
        ' SamediEstJourOuvrer True a Saturday gets the normal beige fill.
        If m_AppContext.SamediEstJourOuvrer = False And m_AppContext.DimancheEstJourOuvrer = False Then
            If IsSamediDimancheOuJourFerie(_date) Then
                _g.FillRectangle(BrushRemplissageJourWeekend, RectangleCase)
            Else
                _g.FillRectangle(BrushRemplissageJourNormal, RectangleCase)
            End If

        Else
            If IsDimancheOuJourFerie(_date) Then
                _g.FillRectangle(BrushRemplissageJourWeekend, RectangleCase)
            Else
                _g.FillRectangle(BrushRemplissageJourNormal, RectangleCase)
            End If
        End If
        _g.DrawString(NumJour.ToString, m_FontForJourCaseTravail, BrushRemplissageJourWeekendSelect, RectangleCase, m_FormatTextMiddleAndCenter)
        BrushRemplissageJourNormal.Dispose()
        BrushRemplissageJourWeekend.Dispose()
        BrushRemplissageJourWeekendSelect.Dispose()
        PenForJourCaseDeTravail.Dispose()
  
    End Sub
    ''' <summary>
    ''' Draws the row of two-letter weekday names above the day columns, one cell per day, moving X
    ''' by LargeurCaseJour each time. Shading follows the same Saturday/Sunday rule as
    ''' DessineCaseDeTravail; non-working days get the bold font, a khaki fill and a blue outline.
    ''' </summary>
    Private Sub DessineLigneLettreJourSemaine(ByVal _g As Graphics, ByVal _objParamCal As ParametrageCalendrier, ByVal _xDebutCase As Single, ByVal _yDebutCase As Single, ByVal _largeurCase As Single, ByVal _hauteurCase As Single)


        Dim NumColonne As Short = 0
        Dim DateCase As Date
        Dim objPersoDateTools As New PersoDateTools
        Dim PenJourWeekEnd As New Pen(Color.DarkSlateBlue, 1)
        Dim PenJourEnd As New Pen(Color.DarkRed, 1)
        Dim BrushRemplissageJourWeekEnd As SolidBrush = New SolidBrush(Color.Khaki)
        Dim BrushRemplissageJourEnd As SolidBrush = New SolidBrush(Color.Beige)
        Dim BrushForJourWeekendInBarreTitre As New SolidBrush(Color.DarkOliveGreen)
        Dim BrushForJourNormalInBarreTitre As New SolidBrush(Color.DarkGreen)

        For index As Integer = 1 To _objParamCal.NbJourDansMois
            Dim RectangleCaseLettreJour As New Rectangle(_xDebutCase, _yDebutCase, _largeurCase, _hauteurCase)
            NumColonne = NumColonne + 1
            ' NumColonne moves in step with index, giving the day of the month from 1 to
            ' NbJourDansMois.
            DateCase = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, NumColonne)
            If m_AppContext.SamediEstJourOuvrer = False And m_AppContext.DimancheEstJourOuvrer = False Then
                If IsSamediDimancheOuJourFerie(DateCase) Then
                    _g.DrawRectangle(PenJourWeekEnd, RectangleCaseLettreJour)
                    _g.FillRectangle(BrushRemplissageJourWeekEnd, RectangleCaseLettreJour)
                    _g.DrawString(objPersoDateTools.GetNomJourSemaine2Lettre(DateCase.DayOfWeek), m_FontForLettreJourWeekEnd, BrushForJourWeekendInBarreTitre, RectangleCaseLettreJour, m_FormatTextMiddleAndCenter)
                Else
                    _g.DrawRectangle(PenJourEnd, RectangleCaseLettreJour)
                    _g.FillRectangle(BrushRemplissageJourEnd, RectangleCaseLettreJour)
                    _g.DrawString(objPersoDateTools.GetNomJourSemaine2Lettre(DateCase.DayOfWeek), m_FontForLettreJourNormal, BrushForJourNormalInBarreTitre, RectangleCaseLettreJour, m_FormatTextMiddleAndCenter)
                End If

            Else
                If IsDimancheOuJourFerie(DateCase) Then
                    _g.DrawRectangle(PenJourWeekEnd, RectangleCaseLettreJour)
                    _g.FillRectangle(BrushRemplissageJourWeekEnd, RectangleCaseLettreJour)
                    _g.DrawString(objPersoDateTools.GetNomJourSemaine2Lettre(DateCase.DayOfWeek), m_FontForLettreJourWeekEnd, BrushForJourWeekendInBarreTitre, RectangleCaseLettreJour, m_FormatTextMiddleAndCenter)
                Else
                    _g.DrawRectangle(PenJourEnd, RectangleCaseLettreJour)
                    _g.FillRectangle(BrushRemplissageJourEnd, RectangleCaseLettreJour)
                    _g.DrawString(objPersoDateTools.GetNomJourSemaine2Lettre(DateCase.DayOfWeek), m_FontForLettreJourNormal, BrushForJourNormalInBarreTitre, RectangleCaseLettreJour, m_FormatTextMiddleAndCenter)
                End If

            End If

            _xDebutCase = _xDebutCase + _objParamCal.LargeurCaseJour
        Next
    End Sub
    ''' <summary>
    ''' Draws the box left of the weekday row holding the worksite's CodeAffaire, on calendar 1
    ''' only, since calendar 2 has a zero-width item column. The worksite is looked up by IdChantier
    ''' and must be present in m_ListChantier.
    ''' </summary>
    Private Sub DessineRectangleAvantJourSemaine(ByVal _g As Graphics, ByVal _objParamCal As ParametrageCalendrier, ByVal _xDebutCase As Single, ByVal _yDebutCase As Single, ByVal _largeurCase As Single, ByVal _hauteurCase As Single)
        _g.SmoothingMode = SmoothingMode.HighQuality
        _g.TextRenderingHint = TextRenderingHint.ClearTypeGridFit
        _g.CompositingQuality = CompositingQuality.HighQuality

        Dim PenCodeChantier As New Pen(Color.Red, 1)
        Dim BrushRemplissageCodeChantier As SolidBrush = New SolidBrush(Color.Silver)
        Dim BrushForNomMois As New SolidBrush(Color.DarkSlateGray)

        If _objParamCal.IdCalendrier = 1 Then
            Dim RectangleCodeChantier As Rectangle = New Rectangle(_xDebutCase, _yDebutCase, _largeurCase, _hauteurCase)
            _g.DrawRectangle(PenCodeChantier, RectangleCodeChantier)
            _g.FillRectangle(BrushRemplissageCodeChantier, RectangleCodeChantier)
            _g.DrawString(m_ListChantier.GetById(_objParamCal.IdChantier).CodeAffaire, m_FontForNomMois, BrushForNomMois, RectangleCodeChantier, m_FormatTextMiddleAndCenter)
        End If
    End Sub
    ''' <summary>
    ''' Draws the title band above the day columns with the month name and year, in white on light
    ''' salmon, with a sunken 3D border drawn over the fill.
    ''' </summary>
    Private Sub DessineNomMois(ByVal _g As Graphics, ByVal _objParamCal As ParametrageCalendrier, ByVal _xDebutCase As Single, ByVal _yDebutCase As Single, ByVal _largeurCase As Single, ByVal _hauteurCase As Single)
        _g.SmoothingMode = SmoothingMode.HighQuality
        _g.TextRenderingHint = TextRenderingHint.ClearTypeGridFit
        _g.CompositingQuality = CompositingQuality.HighQuality

        Dim RectangleNomMois As New Rectangle(_xDebutCase, _yDebutCase, _largeurCase, _hauteurCase)
        Dim PenNomMois As New Pen(Color.Red, 1)
        Dim BrushRemplissageNomMois As New SolidBrush(Color.LightSalmon)
        Dim BrushForNomMois As New SolidBrush(Color.White)

        _g.DrawRectangle(PenNomMois, RectangleNomMois)
        _g.FillRectangle(BrushRemplissageNomMois, RectangleNomMois)
        ControlPaint.DrawBorder3D(_g, RectangleNomMois, Border3DStyle.SunkenInner)
        _g.DrawString(_objParamCal.NomMoisCourant & " " & _objParamCal.AnneeCourante, m_FontForNomMois, BrushForNomMois, RectangleNomMois, m_FormatTextMiddleAndCenter)
    End Sub
    ''' <summary>
    ''' Draws an item's name in the left column of calendar 1 only. Names longer than 45 characters
    ''' are cut to their first 44 plus "...", so a 50-character name shows 47 characters, while a
    ''' name of exactly 45 shows whole. Items whose EtatLocation is False use the strikeout font.
    ''' </summary>
    Private Sub DessineNomItem(ByVal _it As Item, ByVal _g As Graphics, ByVal _objParamCal As ParametrageCalendrier, ByVal _xDebutCase As Single, ByVal _yDebutCase As Single, ByVal _largeurCase As Single, ByVal _hauteurCase As Single)
        If _objParamCal.IdCalendrier = 1 Then
            Dim RectangleNomItem As Rectangle = New Rectangle(_xDebutCase, _yDebutCase, _largeurCase, _hauteurCase)
            Dim BrushForNomItem As New SolidBrush(Color.DarkSlateGray)
            Dim PenForNomItem As New Pen(Color.Red, 1)
            Dim BrushRemplissageNomItem As New SolidBrush(Color.LightSkyBlue)

            _g.DrawRectangle(PenForNomItem, RectangleNomItem)
            _g.FillRectangle(BrushRemplissageNomItem, RectangleNomItem)
            If _it.Libelle.Length > 45 Then
                If _it.EtatLocation Then
                    _g.DrawString(_it.Libelle.Substring(0, 44) & "...", m_FontForNomItem, BrushForNomItem, RectangleNomItem, m_FormatTextMiddle)
                Else
                    _g.DrawString(_it.Libelle.Substring(0, 44) & "...", m_FontForNomItemHorsLoc, BrushForNomItem, RectangleNomItem, m_FormatTextMiddle)
                End If

            Else
                If _it.EtatLocation Then
                    _g.DrawString(_it.Libelle, m_FontForNomItem, BrushForNomItem, RectangleNomItem, m_FormatTextMiddle)
                Else
                    _g.DrawString(_it.Libelle, m_FontForNomItemHorsLoc, BrushForNomItem, RectangleNomItem, m_FormatTextMiddle)
                End If

            End If
        End If
    End Sub
#End Region

#Region "Chercher case Temp and regroupe case utilisée and"
    ''' <summary>
    ''' Starts a fresh lstCoordonneeTmp for each calendar 1 before searching, since
    ''' ConfigureCaseCoordonneeTemp appends to it and earlier results would otherwise remain.
    ''' </summary>
    Private Sub ChercheCaseUtiliseeCalendrier1()
        For Each UnChantier As Chantier In ListChantier
            UnChantier.ParamCal1.lstCoordonneeTmp = New CoordonneeCalendrierList
            ChercheCaseUtilisee(UnChantier.ParamCal1)
        Next
    End Sub
    ''' <summary>
    ''' Same for calendar 2; unlike the drawing steps, it runs whatever the value of
    ''' m_NbPlanningAAfficher.
    ''' </summary>
    Private Sub ChercheCaseUtiliseeCalendrier2()
        For Each UnChantier As Chantier In ListChantier
            UnChantier.ParamCal2.lstCoordonneeTmp = New CoordonneeCalendrierList
            ChercheCaseUtilisee(UnChantier.ParamCal2)
        Next
    End Sub
    ''' <summary>
    ''' Finds each day cell covered by a location. The cell date must lie between DateDebut and
    ''' DateFin inclusive, comparing dates only and ignoring times, and the cell's item must appear
    ''' in the location's LstItemLouer. A cell covered by several locations is passed once per
    ''' location, in CoordonneeList order.
    ''' </summary>
    Private Sub ChercheCaseUtilisee(ByVal _objParamCal As ParametrageCalendrier)
        If Not _objParamCal.CoordonneeList Is Nothing Then
            For Each Coordon As CoordonneeCalendrier In _objParamCal.CoordonneeList
                ' Title, code and name cells carry 1900-01-01 and fail this test, so only day
                ' cells are examined.
                If Coordon.DateCase.Date > New Date(2000, 1, 1) Then
                    If Not _objParamCal.LocationList Is Nothing AndAlso _objParamCal.LocationList.Count > 0 Then
                        For Each Loc As Location In _objParamCal.LocationList
                            If (Coordon.DateCase.Date >= Loc.DateDebut.Date) Then
                                If Coordon.DateCase.Date <= Loc.DateFin.Date Then
                                    If Not Loc.LstItemLouer Is Nothing AndAlso Loc.LstItemLouer.Count > 0 Then
                                        For Each UnItem As Item In Loc.LstItemLouer
                                            If UnItem.IdItem = Coordon.IdItem Then
                                                ConfigureCaseCoordonneeTemp(_objParamCal, Coordon, Loc, UnItem)
                                                ' Stops at the first matching item in this location,
                                                ' so an item listed twice counts once.
                                                Exit For
                                            End If
                                        Next
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Classifies a covered cell as the start, middle or end of its location's bar within the shown
    ''' month. It copies the location's id, colour and label onto the cell, raises NumLigneDoublon
    ''' and queues the cell in lstCoordonneeTmp. Month edges act as bar ends: a location from the
    ''' 28th to the 3rd of the next month starts on the 28th and ends on the 31st, then starts again
    ''' on the 1st and ends on the 3rd in the next month.
    ''' </summary>
    Private Sub ConfigureCaseCoordonneeTemp(ByVal _objParamCal As ParametrageCalendrier, ByVal cor As CoordonneeCalendrier, ByVal Loc As Location, ByVal it As Item)
        If cor.DateCase.Date = Loc.DateDebut.Date Or cor.DateCase.Date = _objParamCal.PremierJourDuMois.Date Then
            ' The bar is a single cell when the location lasts one day, starts on the month's last
            ' day, or ends on the month's first day (the cell then being the 1st).
            If Loc.DateDebut.Date = Loc.DateFin.Date Or Loc.DateDebut.Date = _objParamCal.DernierJourDuMois.Date Or Loc.DateFin.Date = _objParamCal.PremierJourDuMois.Date Then
                cor.PremierJourLoc = True
                cor.DernierJourLoc = True
            Else
                cor.PremierJourLoc = True
                cor.DernierJourLoc = False
            End If

            cor.IdEvenementCase = Loc.IdEvenement

            cor.CouleurFondBarreEvent = Loc.CouleurFond
            cor.NumLigneDoublon = cor.NumLigneDoublon + 1
            cor.LibelleBarreEvent = Loc.Libelle
        ElseIf cor.DateCase.Date = Loc.DateFin.Date Or cor.DateCase.Date = _objParamCal.DernierJourDuMois.Date Then
            cor.PremierJourLoc = False
            cor.DernierJourLoc = True

            cor.IdEvenementCase = Loc.IdEvenement

            cor.CouleurFondBarreEvent = Loc.CouleurFond
            cor.LibelleBarreEvent = Loc.Libelle
            cor.NumLigneDoublon = cor.NumLigneDoublon + 1
        Else
            cor.PremierJourLoc = False
            cor.DernierJourLoc = False

            cor.IdEvenementCase = Loc.IdEvenement

            cor.CouleurFondBarreEvent = Loc.CouleurFond
            cor.LibelleBarreEvent = Loc.Libelle
            cor.NumLigneDoublon = cor.NumLigneDoublon + 1
        End If
        _objParamCal.lstCoordonneeTmp.Add(cor)
    End Sub
    ''' <summary>
    ''' Draws the event bars of calendar 1 for every worksite.
    ''' </summary>
    Private Sub RegroupeCaseUtiliseeCalendrier1()
        For Each UnChantier As Chantier In ListChantier
            RegroupeCaseUtiliseeAndDessineBarreEvent(UnChantier.ParamCal1)
        Next
    End Sub
    Private Sub RegroupeCaseUtiliseeCalendrier2()
        If m_NbPlanningAAfficher = 2 Then
            For Each UnChantier As Chantier In ListChantier
                RegroupeCaseUtiliseeAndDessineBarreEvent(UnChantier.ParamCal2)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Walks lstCoordonneeTmp in order, remembering the top-left of the latest start cell and
    ''' drawing a bar when an end cell arrives, inset by 5 pixels on each side. With 20-pixel cells,
    ''' a location covering cells from X 260 to 340 gives a bar from 265 to 335, 70 wide and
    ''' HauteurLigne - 10 high. Middle cells are skipped, and the pairing depends on the row-by-row,
    ''' day-by-day order from DessineImgCalendrierVierge.
    ''' </summary>
    Private Sub RegroupeCaseUtiliseeAndDessineBarreEvent(ByVal _objParamCal As ParametrageCalendrier)
        Dim XDebutLoc As Single = 0
        Dim XFinLoc As Single = 0
        Dim YDebutLoc As Single = 0
        Dim YFinLoc As Single = 0
        If Not _objParamCal.lstCoordonneeTmp Is Nothing AndAlso _objParamCal.lstCoordonneeTmp.Count > 0 Then
            For Each Cor As CoordonneeCalendrier In _objParamCal.lstCoordonneeTmp
                If Cor.PremierJourLoc = True And Cor.DernierJourLoc = False Then
                    XDebutLoc = Cor.XDebutCase + 5
                    YDebutLoc = Cor.YDebutCase + 5
                ElseIf Cor.PremierJourLoc = True And Cor.DernierJourLoc = True Then
                    XDebutLoc = Cor.XDebutCase + 5
                    YDebutLoc = Cor.YDebutCase + 5
                    XFinLoc = Cor.XFinCase - 5
                    YFinLoc = Cor.YFinCase - 5
                    ' A single-day location gives a bar of LargeurCaseJour - 10 by HauteurLigne -
                    ' 10, e.g. 10 pixels wide.
                    DessineBarreEvent(_objParamCal, Cor.CouleurFondBarreEvent, Cor.LibelleBarreEvent, XDebutLoc, YDebutLoc, XFinLoc - XDebutLoc, YFinLoc - YDebutLoc)
                ElseIf Cor.PremierJourLoc = False And Cor.DernierJourLoc = True Then
                    XFinLoc = Cor.XFinCase - 5
                    YFinLoc = Cor.YFinCase - 5
                    ' Uses the start remembered from the last start cell; width and height are
                    ' passed as differences.
                    DessineBarreEvent(_objParamCal, Cor.CouleurFondBarreEvent, Cor.LibelleBarreEvent, XDebutLoc, YDebutLoc, XFinLoc - XDebutLoc, YFinLoc - YDebutLoc)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Paints one event bar on its calendar's bitmap; the last two parameters receive the width and
    ''' height. Single values passed in are rounded to Integer. The colour string must hold a signed
    ''' 32-bit ARGB number that CInt can parse, otherwise CInt throws.
    ''' </summary>
    Private Sub DessineBarreEvent(ByVal _objParamCal As ParametrageCalendrier, ByVal _couleurBarre As String, ByVal _LibelleBarre As String, ByVal _XDebutLoc As Integer, ByVal _YDebutLoc As Integer, ByVal _XFinLoc As Integer, ByVal _YFinLoc As Integer)
        Dim Brushloc As New SolidBrush(Color.FromArgb(CInt(_couleurBarre)))
        Dim RectLOc As New Rectangle(_XDebutLoc, _YDebutLoc, _XFinLoc, _YFinLoc)
        Dim g As Graphics
        If _objParamCal.IdCalendrier = 1 Then
            g = Graphics.FromImage(m_ImageCalendrierViergeCal1)
        Else
            g = Graphics.FromImage(m_ImageCalendrierViergeCal2)
        End If

        Dim PenForBarreEvent As New Pen(Color.Green, 1)
        Dim BrushForTexteBarreEvent As New SolidBrush(Color.Black)
        g.DrawRectangle(PenForBarreEvent, RectLOc)
        g.FillRectangle(Brushloc, RectLOc)
        ' No StringFormat is given, so the label starts at the bar's top-left and wraps within it.
        g.DrawString(_LibelleBarre, m_FontForBarreEvent, BrushForTexteBarreEvent, RectLOc)
        Brushloc.Dispose()
        PenForBarreEvent.Dispose()
        BrushForTexteBarreEvent.Dispose()
        g.Dispose()
    End Sub
    ''' <summary>
    ''' Marks cells with overlapping locations on calendar 1 of every worksite.
    ''' </summary>
    Private Sub DessineCaseEvtMultipleCalendrier1()
        For Each UnChantier As Chantier In ListChantier
            DessineCaseEvtMultiple(UnChantier.ParamCal1)
        Next
    End Sub
    Private Sub DessineCaseEvtMultipleCalendrier2()
        If m_NbPlanningAAfficher = 2 Then
            For Each UnChantier As Chantier In ListChantier
                DessineCaseEvtMultiple(UnChantier.ParamCal2)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Writes a red "||" in the right half of each cell that matched more than one location
    ''' (NumLigneDoublon above 1). With 20-pixel cells, the text box starts 8 pixels into the cell
    ''' and 2 below its top, and is 12 wide.
    ''' </summary>
    Private Sub DessineCaseEvtMultiple(ByVal _objParamCal As ParametrageCalendrier)
        If Not _objParamCal.lstCoordonneeTmp Is Nothing AndAlso _objParamCal.lstCoordonneeTmp.Count > 0 Then
            Dim g As Graphics
            If _objParamCal.IdCalendrier = 1 Then
                g = Graphics.FromImage(m_ImageCalendrierViergeCal1)
            Else
                g = Graphics.FromImage(m_ImageCalendrierViergeCal2)
            End If
            g.SmoothingMode = SmoothingMode.HighQuality
            g.TextRenderingHint = TextRenderingHint.ClearTypeGridFit
            g.CompositingQuality = CompositingQuality.HighQuality
            Dim brushSelect As New SolidBrush(Color.Pink)
            For Each Cor As CoordonneeCalendrier In _objParamCal.lstCoordonneeTmp
                If Cor.NumLigneDoublon > 1 Then
                    Dim RectangleNumJour As Rectangle = New Rectangle(Cor.XDebutCase + _objParamCal.LargeurCaseJour / 2 - 2, Cor.YDebutCase + 2, _objParamCal.LargeurCaseJour / 2 + 2, _objParamCal.HauteurLigne)
                    g.DrawString("||", m_FontForNomItem, Brushes.Red, RectangleNumJour)
                End If
            Next
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Stacks calendar 2 over calendar 1 at the origin. Each bitmap is full size with its content
    ''' drawn at its own offsets and starts fully transparent, so the empty areas of calendar 2
    ''' leave calendar 1 visible.
    ''' </summary>
    Private Sub AssembleAllImageCalVierge()
        Dim g As Graphics
        g = Graphics.FromImage(m_ImageCalendrierVierge)
        g.DrawImage(m_ImageCalendrierViergeCal1, 0, 0)
        g.DrawImage(m_ImageCalendrierViergeCal2, 0, 0)
        g.Dispose()
    End Sub
    ''' <summary>
    ''' Draws the selection marks for one calendar on m_ImageSelectionElement, apart from the
    ''' calendar images. Only day cells (CaseSelectionnable) are marked, with a red one-cell outline
    ''' and a translucent blue fill inset by 2 at the top-left, e.g. from X+2 to X+20 on a 20-pixel
    ''' cell. Earlier marks are not erased here.
    ''' </summary>
    Protected Overrides Sub DessineCasesSelectionnees(ByVal _objParamCal As ParametrageCalendrier)
        Dim g As Graphics
        g = Graphics.FromImage(m_ImageSelectionElement)
        If Not _objParamCal.ListCaseSelected Is Nothing AndAlso _objParamCal.ListCaseSelected.Count > 0 Then
            For Each UnCoordone As CoordonneeCalendrier In _objParamCal.ListCaseSelected
                If Not UnCoordone Is Nothing Then
                    If UnCoordone.CaseSelectionnable Then
                        g.DrawRectangle(m_PenForCaseSelected, New Rectangle(UnCoordone.XDebutCase, UnCoordone.YDebutCase, _objParamCal.LargeurCaseJour, _objParamCal.HauteurLigne))
                        g.FillRectangle(m_BrushForRemplissageCaseSelected, New Rectangle(UnCoordone.XDebutCase + 2, UnCoordone.YDebutCase + 2, _objParamCal.LargeurCaseJour - 2, _objParamCal.HauteurLigne - 2))
                    End If
                End If
            Next
        End If
        g.Dispose()
        ' Invalidate makes the picture box repaint, so the new marks appear.
        PictureBoxCal1Vierge.Invalidate()
    End Sub
  
#End Region

End Class
