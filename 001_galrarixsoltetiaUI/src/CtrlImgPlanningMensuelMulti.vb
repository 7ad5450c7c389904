' Renders a multi-site monthly rental planning as one bitmap: for each chantier, one or two
' side-by-side month calendars with a row per item and a coloured bar for each location that rents
' that item. DessinePlanning drives the whole sequence behind a progress window. It loads the
' data, sizes the layout, and draws blank grids that also register a CoordonneeCalendrier per
' cell. It then matches those cells to locations in ConfigureCaseCoordonneeTemp, draws bars from
' the matched cells and overlays the two calendar bitmaps. Each chantier's ParamCal1 and ParamCal2
' carry its geometry, cell list, location list and matched cells between these steps, and calendar
' 1 is processed before calendar 2 because the second copies the row numbers fixed by the first.
' Selection highlighting is drawn on a separate overlay bitmap from the same cell coordinates.
Imports galrarix.soltetia.CoreStd
Imports System.Drawing.Drawing2D
Imports galrarix.soltetia.UiLib.GestMessage
Imports galrarix.soltetia.UiLibForm

''' <summary>
''' Concrete multi-chantier planning control. It implements the drawing entry point and the two
''' selection overlays declared by CtrlImgPlanningAbstract, and it reads and writes the m_ state
''' fields (lists, bitmaps, sizes, pens) that the base class holds.
''' </summary>
Public Class CtrlImgPlanningMensuelMulti
    Inherits CtrlImgPlanningAbstract


    Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Full redraw. The order of steps matters: the sizes depend on the duplicate-line counts, the
    ''' cell list must exist before locations are matched, and calendar 1 must be matched before
    ''' calendar 2. The progress bar advances from 1 to 10 as each stage finishes.
    ''' </summary>
    Public Overrides Sub DessinePlanning()

        ' Stays True for the whole redraw and is only lowered at the very end, after
        ' OnImagePlanningLoaded has been raised.
        BlockEvent_WhileDessinePlanningEnCours = True


        ' If the selection start is not after this threshold, nothing is drawn, no progress window
        ' is shown and OnImagePlanningLoaded is not raised; only the flag is toggled.
        If m_CalendarSelectionStart > New DateTime(2000, 1, 1) Then


            ' The maximum of 10 matches the ten progress steps set below; only the close button is
            ' offered and the detail label is hidden.
            Dim ctrlProgress As New CtrlProgressBarSimple
            ctrlProgress.ProgressBar1.Value = 0
            ctrlProgress.ProgressBar1.Maximum = 10
            ctrlProgress.TitreProgressBar = "Chargement planning, merci de patienter..."
            ctrlProgress.Label1.Text = ""
            ctrlProgress.Label1.Visible = False
            ctrlProgress.AfficheUniquementBoutonFermer = True

            Dim _frm As New FrmContainer(ctrlProgress)
            _frm.FormBorderStyle = FormBorderStyle.FixedDialog
            ' The division yields a Double that is converted to Integer, so the window's top-left
            ' corner, not its centre, lands at the middle of the working area.
            _frm.Location = New Point(My.Computer.Screen.WorkingArea.Width / 2, My.Computer.Screen.WorkingArea.Height / 2)
            _frm.Show()
            CType(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 1

            ' Chantiers are loaded with the current chantier and agency restrictions; holidays and
            ' agencies are needed later for weekend shading and bar colours.
            InitialiseInterface()
            ChargeChantier(m_RestrictionAffichageIdChantier, m_RestrictionAffichageIdAgence)
            ChargeJourFerie()
            ChargeAgence()

            CType(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2

            ' Results of a previous drawing are dropped. m_ListChantierAvecItem is cleared in
            ' place rather than set to Nothing because its Count is read further down.
            m_ListAllLienEvtItemCal1 = Nothing
            m_ListAllLienEvtItemCal2 = Nothing
            m_ListAllItem = Nothing
            m_ListAllLienItemChantier = Nothing
            m_ListChantierAvecItem.Clear()


            ' With no chantier loaded, the drawing steps are skipped, but the window is still
            ' disposed and the mobile panel and loaded event still run.
            If Not m_ListChantier Is Nothing Then
                If m_ListChantier.Count > 0 Then

                    For Each chantierFromDb As Chantier In m_ListChantier

                        ' Both parameter sets are created together, and only when the first is
                        ' missing; they are tied to the chantier id with calendar ids 1 and 2,
                        ' which the drawing code uses to pick the target bitmap.
                        If chantierFromDb.ParamCal1 Is Nothing Then
                            chantierFromDb.ParamCal1 = New ParametrageCalendrier
                            chantierFromDb.ParamCal1.IdCalendrier = 1
                            chantierFromDb.ParamCal1.IdChantier = chantierFromDb.IdChantier
                            chantierFromDb.ParamCal2 = New ParametrageCalendrier
                            chantierFromDb.ParamCal2.IdCalendrier = 2
                            chantierFromDb.ParamCal2.IdChantier = chantierFromDb.IdChantier
                        End If


                        ' Dates are initialised before the chantier's items are loaded, so item
                        ' loading runs against the current month.
                        initialise_date(chantierFromDb)
                        ChargeItemDuChantier(chantierFromDb)

                    Next

                    CType(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 3

                    ' Locations for the second calendar are only loaded when two plannings are
                    ' shown; with a single planning, ParamCal2 keeps whatever location list it
                    ' already had.
                    ChargeAllLocationInPeriodeCal1()
                    If m_NbPlanningAAfficher = 2 Then ChargeAllLocationInPeriodeCal2()

                    CType(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4

                    ' If item loading left no chantier with items, every chantier is drawn
                    ' instead. After this assignment both fields refer to the same list object.
                    If m_ListChantierAvecItem.Count = 0 Then
                        m_ListChantierAvecItem = m_ListChantier
                    End If

                    ' Per-chantier locations are loaded only for the chantiers that will actually
                    ' be drawn.
                    For Each chAvecItem As Chantier In m_ListChantierAvecItem
                        ChargeLocationDuChantier(chAvecItem)
                    Next


                    CType(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 5

                    ' Layout is suspended while the bitmaps are built and resumed only after the
                    ' progress window is hidden.
                    Me.SuspendLayout()

                    CType(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6

                    ' The shared StringFormats, pens and fonts must exist before any Dessine
                    ' method runs, because they are read directly from fields.
                    Initialise_PenBrushFont()

                    ' The duplicate searches run before Initialise_ImgCalendrier, whose height
                    ' calculation reads each chantier's ParamCal1.NbLigneSuppCauseDoublonLoc.
                    For Each chAvecItem As Chantier In m_ListChantierAvecItem
                        ChercheDoublonLocItemInSameDayCal1(chAvecItem)
                        If m_NbPlanningAAfficher = 2 Then ChercheDoublonLocItemInSameDayCal2(chAvecItem)
                        If m_NbPlanningAAfficher = 2 Then EgaliseDoublonCa1AndCal2(chAvecItem)
                    Next

                    ' Computes all sizes and allocates the bitmaps; the blank grids drawn next
                    ' need both.
                    Initialise_ImgCalendrier()

                    CType(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 7

                    ' Besides drawing, these calls rebuild each parameter set's CoordonneeList,
                    ' the cell list that ChercheCaseUtilisee then matches against locations. The
                    ' second call does nothing with a single planning.
                    DessineImgCalendrierVierge1()
                    DessineImgCalendrierVierge2()

                    CType(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8

                    ' Calendar 1 is matched first because matching calendar 2 copies
                    ' Loc.NumLigneDoublonInCal1, which only the calendar 1 pass sets; the
                    ' alignment step sits between the two passes.
                    ChercheCaseUtiliseeCalendrier1()
                    If m_NbPlanningAAfficher = 2 Then AligneBarreLocationDoublonItem()
                    If m_NbPlanningAAfficher = 2 Then ChercheCaseUtiliseeCalendrier2()

                    ' The two regroupings run one after the other, one per calendar. Each one draws
                    ' on its own bitmap, but both draw text with the shared m_FontForBarreEvent, and
                    ' a GDI+ object must not be used from two threads at once.
                    RegroupeCaseUtiliseeCalendrier1()
                    RegroupeCaseUtiliseeCalendrier2()

                    CType(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 9

                    ' Both calendar bitmaps are laid over the composite before it is assigned to
                    ' the picture box.
                    AssembleAllImageCalVierge()
                    PictureBoxCal1Vierge.Image = m_ImageCalendrierVierge

                    ' The progress window is hidden before layout resumes and is disposed only
                    ' after the whole If block.
                    _frm.Hide()

                    Me.ResumeLayout()

                    CType(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10

                    EffaceImgSelection()
                End If
            End If

            ' Reached whether or not any chantier was drawn, so the window is always released once
            ' it has been created.
            _frm.Dispose()

            InitialisePanneauMobile()
            MyBase.OnImagePlanningLoaded()
        End If
        ' Reached on both branches of the threshold test.
        BlockEvent_WhileDessinePlanningEnCours = False

    End Sub

    ''' <summary>
    ''' Creates the shared text formats, pens, brushes and fonts read by the drawing methods. A new
    ''' set is created on each redraw.
    ''' </summary>
    Private Sub Initialise_PenBrushFont()

        ' NoClip lets text run past its layout rectangle instead of being cut at its edge.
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
        ' Assigning FormatFlags replaces the NoClip flag given to the constructor, so this
        ' vertical format does clip.
        m_FormatTextVerticalAndMiddle.FormatFlags = StringFormatFlags.DirectionVertical

        m_PenForJourNormal = New Pen(Color.DarkRed, 1)
        m_PenForJourWeekEnd = New Pen(Color.DarkSlateBlue, 1)
        m_PenForNomMois = New Pen(Color.Red, 1)
        m_PenForNomItem = New Pen(Color.Red, 1)
        m_PenForJourCaseDeTravail = New Pen(Color.RoyalBlue, 1)
        m_PenForBarreEvent = New Pen(Color.Green, 1)
        ' The 3-pixel width makes the outline of a selected location stand out against the 1-pixel
        ' grid lines.
        m_PenForLocationSelected = New Pen(Color.DeepPink, 3)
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

        m_BrushForRemplissageLocationSelected = New SolidBrush(Color.SlateGray)
        m_BrushForTexteLocationSelected = New SolidBrush(Color.White)

        m_BrushForCaseSelected = New SolidBrush(Color.Yellow)

        m_BrushForRemplissageJourNormalInCaseTravail = New SolidBrush(Color.FloralWhite)
        ' An alpha of 100 out of 255 gives roughly 39 percent opacity, so the grid behind stays
        ' visible through the weekend tint.
        m_BrushForRemplissageJourWeekendInCaseTravail = New SolidBrush(Color.FromArgb(100, 135, 206, 235))

        ' An alpha of 40 gives roughly 16 percent opacity; DessineCasesSelectionnees paints this
        ' over selected cells on the overlay bitmap.
        m_BrushForRemplissageCaseSelected = New SolidBrush(Color.FromArgb(40, 0, 0, 255))

        m_BrushForRemplissageCodeChantier = New SolidBrush(Color.Silver)


        ' Sizes are in points, so their pixel height follows the display's DPI.
        m_FontForLettreJourNormal = New Font("Courier New", 8, FontStyle.Regular, GraphicsUnit.Point)
        m_FontForLettreJourWeekEnd = New Font("Courier New", 8, FontStyle.Bold, GraphicsUnit.Point)
        m_FontForNomMois = New Font("Verdana", 10, FontStyle.Bold, GraphicsUnit.Point)
        m_FontForNomItem = New Font("Verdana", 7, FontStyle.Bold, GraphicsUnit.Point)
        m_FontForQtyItem = New Font("Verdana", 6, FontStyle.Bold, GraphicsUnit.Point)
        m_FontForNomItemHorsLoc = New Font("Verdana", 7, FontStyle.Strikeout, GraphicsUnit.Point)
        m_FontForJourCaseTravail = New Font("Courier New", 6, FontStyle.Regular, GraphicsUnit.Point)
        m_FontForBarreEvent = New Font("Verdana", 8, FontStyle.Regular, GraphicsUnit.Point)
        m_FontForLocationSelected = New Font("Verdana", 8, FontStyle.Regular, GraphicsUnit.Point)

    End Sub

    'Variable de calcul generaux concernant le dessin
    Private Sub Initialise_ImgCalendrier()

        ' The extra day width is wider for a single month because fewer days must fill the same
        ' view. It is the base width of a day cell when the day is not split into periods.
        Dim LargeurSupplementaire As Integer = 20

        If m_AppContext.NbMoisAAfficher = 1 Then
            LargeurSupplementaire = 40
        Else
            LargeurSupplementaire = 25
        End If

        m_NbPeriodeInJour = m_AppContext.NbPeriodeInJour

        m_MargeX = 10
        m_MargeY = 10
        m_HauteurLigneNomMois = 25
        ' For example, with one month and NbPeriodeInJour = 2, the day cell is 40 + 1 * 10 = 50
        ' pixels wide, and 42 sets each period to 25 pixels.
        m_LargeurCaseJour = LargeurSupplementaire + (NbPeriodeInJour - 1) * 10
        ' The day width is split evenly into periods; each period is one selectable cell in
        ' RenseigneListeCoordoneeCalendrier.
        m_LargeurPeriodeDecompositionJour = m_LargeurCaseJour / m_NbPeriodeInJour
        m_HauteurLigneJourSemaine = 28
        m_EspaceEntreCalendrier = 10
        m_EspaceEntreChantier = 30

        ' The heights are set before the per-chantier parameters because
        ' Initialise_ImgParamDeChaqueChantier reads HauteurTotalChantier to stack chantiers
        ' vertically and to set YFinCalendrier.
        DetermineHauteurImgCalendrier()

        Initialise_ImgParamDeChaqueChantier()

        ' The composite is 100 pixels taller than the two per-calendar bitmaps. All of them use
        ' 32bpp ARGB, so unpainted areas stay transparent when the calendars are overlaid.
        m_ImageCalendrierVierge = New Bitmap(m_LargeurImgCalendrier, m_HauteurImgCalendrier + 100, System.Drawing.Imaging.PixelFormat.Format32bppArgb)

        m_ImageCalendrierViergeCal1 = New Bitmap(m_LargeurImgCalendrier, m_HauteurImgCalendrier, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        m_ImageCalendrierViergeCal2 = New Bitmap(m_LargeurImgCalendrier, m_HauteurImgCalendrier, System.Drawing.Imaging.PixelFormat.Format32bppArgb)

        m_ImageSelectionElement = New Bitmap(m_LargeurImgCalendrier, m_HauteurImgCalendrier, System.Drawing.Imaging.PixelFormat.Format32bppArgb)

        SplitContainer1.SplitterDistance = Width + 30

    End Sub

    ' Variables redéfinissable par chantier concernant les dimensions du calendrier à l'instant T
    Private Sub Initialise_ImgParamDeChaqueChantier()

        ' LargeurMax stays 0, so every + LargeurMax and - LargeurMax below has no effect on the
        ' results.
        Dim LargeurMax As Integer = 0
        Dim HauteurChantierMobileCourant As Integer = 0

        ' Chantiers are stacked top to bottom: each one starts HauteurTotalChantier +
        ' m_EspaceEntreChantier below the previous one.
        For Each cha As Chantier In m_ListChantierAvecItem

            cha.ParamCal1.MargeX = m_MargeX
            cha.ParamCal1.MargeY = m_MargeY + HauteurChantierMobileCourant
            cha.ParamCal1.LargeurCaseItem = 250
            cha.ParamCal1.HauteurLigneNomMois = m_HauteurLigneNomMois
            cha.ParamCal1.HauteurLignejourSemaine = m_HauteurLigneJourSemaine
            cha.ParamCal1.LargeurCaseJour = m_LargeurCaseJour
            cha.ParamCal1.LargeurPeriodeInJour = m_LargeurPeriodeDecompositionJour
            cha.ParamCal1.HauteurLigne = m_HauteurLigneItem
            ' For example, with 31 days at 50 pixels, calendar 1 ends at X = 10 + 250 + 1550 =
            ' 1810.
            cha.ParamCal1.XFinCalendrier = cha.ParamCal1.MargeX + cha.ParamCal1.LargeurCaseItem + (cha.ParamCal1.LargeurCaseJour * cha.ParamCal1.NbJourDansMois)
            cha.ParamCal1.YFinCalendrier = cha.ParamCal1.MargeY + cha.ParamCal1.HauteurTotalChantier
            ' Because LargeurMax is 0, the image width equals XFinCalendrier, which is 1810 in the
            ' example above.
            cha.ParamCal1.LargeurImgCalendrier = CInt(cha.ParamCal1.XFinCalendrier) + LargeurMax
            cha.ParamCal1.HauteurImgCalendrier = CInt(cha.ParamCal1.YFinCalendrier) + LargeurMax
            ' The month banner spans the day columns only: 1810 - 250 - 10 = 1550 in the example.
            cha.ParamCal1.LargeurLigneNomMois = cha.ParamCal1.LargeurImgCalendrier - cha.ParamCal1.LargeurCaseItem - cha.ParamCal1.MargeX - LargeurMax

            ' Overwritten on every pass, so after the loop it holds the last chantier's
            ' parameters.
            m_CurrentParamCal1 = cha.ParamCal1

            ' Calendar 2 shares the row's Y and has no item-name column; its rows line up with
            ' calendar 1's item names.
            cha.ParamCal2.MargeY = m_MargeY + HauteurChantierMobileCourant
            cha.ParamCal2.LargeurCaseItem = 0
            ' Calendar 2 starts 10 pixels to the right of calendar 1's end: 1820 in the example,
            ' and with 31 days it ends at 3370.
            cha.ParamCal2.MargeX = cha.ParamCal1.XFinCalendrier + m_EspaceEntreCalendrier
            cha.ParamCal2.HauteurLigneNomMois = m_HauteurLigneNomMois
            cha.ParamCal2.HauteurLignejourSemaine = m_HauteurLigneJourSemaine
            cha.ParamCal2.LargeurCaseJour = m_LargeurCaseJour
            cha.ParamCal2.LargeurPeriodeInJour = m_LargeurPeriodeDecompositionJour
            cha.ParamCal2.HauteurLigne = m_HauteurLigneItem
            cha.ParamCal2.XFinCalendrier = cha.ParamCal2.MargeX + cha.ParamCal2.LargeurCaseItem + (cha.ParamCal2.LargeurCaseJour * cha.ParamCal2.NbJourDansMois)
            cha.ParamCal2.YFinCalendrier = cha.ParamCal1.YFinCalendrier
            ' In the example, 3370 - 1820 + 10 gives 1560 pixels.
            cha.ParamCal2.LargeurImgCalendrier = CInt(cha.ParamCal2.XFinCalendrier - cha.ParamCal2.MargeX + m_EspaceEntreCalendrier) + LargeurMax
            cha.ParamCal2.HauteurImgCalendrier = CInt(cha.ParamCal2.YFinCalendrier) + LargeurMax
            cha.ParamCal2.LargeurLigneNomMois = cha.ParamCal2.LargeurImgCalendrier - (LargeurMax * 2) - cha.ParamCal1.MargeX

            ' With a single planning, calendar 2 takes no width, so the total image width below
            ' only counts calendar 1.
            If m_NbPlanningAAfficher <> 2 Then
                cha.ParamCal2.LargeurImgCalendrier = 0
                cha.ParamCal2.HauteurImgCalendrier = 0
            End If

            m_CurrentParamCal2 = cha.ParamCal2

            ' The running offset grows by this chantier's height plus the 30-pixel gap, and the
            ' next chantier's MargeY adds it.
            HauteurChantierMobileCourant += cha.ParamCal1.HauteurTotalChantier + m_EspaceEntreChantier
            ' Reassigned on each pass, so the final value comes from the last chantier: 1810 +
            ' 1560 + 20 = 3390 with two plannings, and 1810 + 0 + 20 = 1830 with one.
            m_LargeurImgCalendrier = cha.ParamCal1.LargeurImgCalendrier + cha.ParamCal2.LargeurImgCalendrier + 20

        Next


    End Sub

    ''' <summary>
    ''' Computes each chantier's block height and the total bitmap height from the item counts, the
    ''' extra duplicate lines and the fixed header heights.
    ''' </summary>
    Protected Sub DetermineHauteurImgCalendrier()

        Dim NbChantier As Integer = m_ListChantierAvecItem.Count
        Dim HauteurEntete As Integer = m_HauteurLigneNomMois * NbChantier
        Dim HauteurEntete2 As Integer = CInt(m_HauteurLigneJourSemaine * NbChantier)
        ' Each chantier contributes a top and a bottom margin, 2 * 10 = 20 pixels.
        Dim MargeY As Integer = m_MargeY * NbChantier * 2
        Dim NbItemInChantier As Integer
        Dim NbLigneSupp As Integer = 0
        Dim TotalNbLigneSupp As Integer = 0
        Dim HauteurTotaleItem As Integer = 0
        Dim DoublonCal1 As Integer = 0

        For Each cha As Chantier In m_ListChantierAvecItem

            If Not cha.LstItemRattacher Is Nothing Then

                NbItemInChantier = cha.LstItemRattacher.Count

                HauteurTotaleItem += m_HauteurLigneItem * NbItemInChantier

                ' This is a pixel height despite the name: one item row height for each extra
                ' duplicate line.
                NbLigneSupp = m_HauteurLigneItem * cha.ParamCal1.NbLigneSuppCauseDoublonLoc
                TotalNbLigneSupp += NbLigneSupp

                DoublonCal1 = 0

                ' For example, with 3 items, 1 extra line and rows of 30 pixels, the block is 90 +
                ' 25 + 28 + 30 = 173 pixels. Both calendars get the same height so their rows line
                ' up.
                cha.ParamCal1.HauteurTotalChantier = (m_HauteurLigneItem * cha.LstItemRattacher.Count) + m_HauteurLigneNomMois + m_HauteurLigneJourSemaine + NbLigneSupp - DoublonCal1
                cha.ParamCal2.HauteurTotalChantier = (m_HauteurLigneItem * cha.LstItemRattacher.Count) + m_HauteurLigneNomMois + m_HauteurLigneJourSemaine + NbLigneSupp - DoublonCal1

            End If

        Next

        ' For one such chantier, the total is 20 + 25 + 28 + 90 + 30 + 30 = 223 pixels. Chantiers
        ' with no item list add only header, margin and gap height.
        m_HauteurImgCalendrier = MargeY + HauteurEntete + HauteurEntete2 + HauteurTotaleItem + (NbChantier * m_EspaceEntreChantier) + TotalNbLigneSupp - DoublonCal1

        ' With no chantier, every term is 0, and 500 keeps the bitmaps constructible.
        If m_HauteurImgCalendrier = 0 Then m_HauteurImgCalendrier = 500

    End Sub


    ''' <summary>
    ''' Records the screen rectangle and date of one grid cell in the parameter set's
    ''' CoordonneeList, which later drives location matching, bar placement and selection hit tests.
    ''' </summary>
    Private Sub RenseigneListeCoordoneeCalendrier(ByVal _objParamCal As ParametrageCalendrier,
                                                  ByVal _IdItem As Integer,
                                                  ByVal _idCase As Integer,
                                                  ByVal _xDebutCase As Single,
                                                  ByVal _yDebutCase As Single,
                                                  ByVal _xFinCase As Single,
                                                  ByVal _yFinCase As Single,
                                                  ByVal _dateCase As Date,
                                                  ByVal _caseSelectionnable As Boolean,
                                                  ByVal _caseEstNomItem As Boolean,
                                                  ByVal _caseEstCodeChantier As Boolean,
                                                  ByVal _numLigneDoublonLoc As Integer)

        ' Only selectable item day cells are split into one entry per period. Headers, item-name
        ' cells and the chantier code cell get a single entry spanning the rectangle they were
        ' given.
        If _IdItem > 0 And Not _caseEstCodeChantier And Not _caseEstNomItem And _caseSelectionnable = True Then

            For i = 1 To m_NbPeriodeInJour

                Dim CoordCalendrier As New CoordonneeCalendrier

                CoordCalendrier.IdCalendrier = _objParamCal.IdCalendrier
                CoordCalendrier.IdItem = _IdItem
                CoordCalendrier.IdChantier = _objParamCal.IdChantier
                CoordCalendrier.IdCase = _idCase
                CoordCalendrier.IdPeriodeInJour = i
                ' Each period's X range is derived from the start and the period width, so the
                ' passed _xFinCase is not used here. For example, with 25-pixel periods, a day
                ' starting at 260 gives 260 to 285 and 285 to 310.
                CoordCalendrier.XDebutCase = _xDebutCase + (m_LargeurPeriodeDecompositionJour * (i - 1))
                CoordCalendrier.XFinCase = _xDebutCase + (m_LargeurPeriodeDecompositionJour * i)
                CoordCalendrier.YDebutCase = _yDebutCase
                CoordCalendrier.YFinCase = _yFinCase
                ' Each period starts 24 / N hours after the previous one: with N = 2, the entries
                ' are dated midnight and noon of the day.
                CoordCalendrier.DateCase = _dateCase.AddHours(24 / m_NbPeriodeInJour * (i - 1))
                CoordCalendrier.CaseSelectionnable = _caseSelectionnable
                CoordCalendrier.CaseEstNomItem = _caseEstNomItem
                CoordCalendrier.CaseEstCodeChantier = _caseEstCodeChantier
                CoordCalendrier.NumLigneDoublon = _numLigneDoublonLoc

                _objParamCal.CoordonneeList.Add(CoordCalendrier)

            Next

        Else

            ' Non-split entries keep the caller's date. Header and name cells receive an early
            ' placeholder date before the cutoff tested in ChercheCaseUtilisee, so they never
            ' match a location.
            Dim CoordCalendrier As New CoordonneeCalendrier

            CoordCalendrier.IdCalendrier = _objParamCal.IdCalendrier
            CoordCalendrier.IdItem = _IdItem
            CoordCalendrier.IdChantier = _objParamCal.IdChantier
            CoordCalendrier.IdCase = _idCase
            CoordCalendrier.XDebutCase = _xDebutCase
            CoordCalendrier.XFinCase = _xFinCase
            CoordCalendrier.YDebutCase = _yDebutCase
            CoordCalendrier.YFinCase = _yFinCase
            CoordCalendrier.DateCase = _dateCase
            CoordCalendrier.CaseSelectionnable = _caseSelectionnable
            CoordCalendrier.CaseEstNomItem = _caseEstNomItem
            CoordCalendrier.CaseEstCodeChantier = _caseEstCodeChantier
            CoordCalendrier.NumLigneDoublon = _numLigneDoublonLoc

            _objParamCal.CoordonneeList.Add(CoordCalendrier)

        End If


    End Sub


    ''' <summary>
    ''' Only chantiers flagged EstActif get a grid, and therefore coordinate entries, for calendar
    ''' 1.
    ''' </summary>
    Private Sub DessineImgCalendrierVierge1()

        For Each objCha As Chantier In m_ListChantierAvecItem

            If objCha.EstActif Then
                DessineImgCalendrierVierge(objCha.ParamCal1)
            End If

        Next

    End Sub

    ''' <summary>
    ''' With a single planning, calendar 2's bitmap is left blank.
    ''' </summary>
    Private Sub DessineImgCalendrierVierge2()

        If m_NbPlanningAAfficher = 2 Then

            For Each objCha As Chantier In m_ListChantierAvecItem

                If objCha.EstActif Then
                    DessineImgCalendrierVierge(objCha.ParamCal2)
                End If

            Next
        End If

    End Sub

    ''' <summary>
    ''' Draws one chantier's empty month grid onto its calendar's bitmap and, in the same pass,
    ''' rebuilds the cell list. The order of entries it adds (headers, then for each item and
    ''' duplicate line the name cell followed by the days) is the order the bar-drawing code relies
    ''' on.
    ''' </summary>
    Private Sub DessineImgCalendrierVierge(ByVal _objParamCal As ParametrageCalendrier)
        Dim _g As Graphics

        ' IdCalendrier selects the target bitmap; any id other than 1 draws on calendar 2's
        ' bitmap.
        If _objParamCal.IdCalendrier = 1 Then
            _g = Graphics.FromImage(m_ImageCalendrierViergeCal1)
        Else
            _g = Graphics.FromImage(m_ImageCalendrierViergeCal2)
        End If

        _g.SmoothingMode = SmoothingMode.HighQuality
        _g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        _g.CompositingQuality = CompositingQuality.HighQuality


        Dim XDebutCaseNomMois As Single = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
        Dim LargeurCaseNomMois As Single = _objParamCal.LargeurLigneNomMois
        Dim YDebutCaseNomMois As Single = _objParamCal.MargeY
        Dim HauteurCaseNomMois As Single = _objParamCal.HauteurLigneNomMois
        Dim XDebutCaseNomJour As Single = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
        Dim LargeurCaseNomjour As Single = _objParamCal.LargeurCaseJour
        Dim YDebutCaseNomJour As Single = _objParamCal.MargeY + _objParamCal.HauteurLigneNomMois
        Dim HauteurCaseNomJour As Single = _objParamCal.HauteurLignejourSemaine
        Dim XDebutCase As Single = _objParamCal.MargeX
        Dim LargeurCase As Single = _objParamCal.LargeurCaseItem
        Dim LargeurPeriodeInJour As Single = _objParamCal.LargeurPeriodeInJour
        Dim YDebutCase As Single = _objParamCal.MargeY
        Dim HauteurCase As Single = _objParamCal.HauteurLigneNomMois
        Dim HauteurCaseSemaine As Single = _objParamCal.HauteurLignejourSemaine
        Dim XDebutCaseJourSemaine As Single = _objParamCal.MargeX
        Dim LargeurCaseJourSemaine As Single = _objParamCal.LargeurCaseItem
        Dim YDebutCaseJourSemaine As Single = _objParamCal.MargeY + _objParamCal.HauteurLigneNomMois
        Dim HauteurCaseJourSemaine As Single = _objParamCal.HauteurLignejourSemaine
        Dim XDebutCaseItem As Single = _objParamCal.MargeX
        Dim LargeurCaseItem As Single = _objParamCal.LargeurCaseItem
        Dim YDebutCaseItem As Single = _objParamCal.MargeY + _objParamCal.HauteurLigneNomMois + _objParamCal.HauteurLignejourSemaine
        Dim HauteurCaseItem As Single = _objParamCal.HauteurLigne
        Dim XDebutCaseDeTravail As Single = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
        Dim LargeurCaseDeTravail As Single = _objParamCal.LargeurCaseJour
        Dim YDebutCaseDeTravail As Single = YDebutCaseItem
        Dim HauteurCaseDeTravail As Single = _objParamCal.HauteurLigne
        Dim XFinCaseColone As Single
        Dim YFinCaseColone As Single
        Dim JourCourant As Short
        Dim numLigneDoublonLoc As Short = 0
        Dim DateTraite As Date

        Dim GstDateTools As New PersoDateTools

        initialise_date(_objParamCal)

        ' Cleared so that a redraw does not append a second set of cells to the previous one.
        If Not _objParamCal.CoordonneeList Is Nothing Then _objParamCal.CoordonneeList.Clear()

        Dim date1 As Date = "01/" & _objParamCal.MoisCourant & "/" & _objParamCal.AnneeCourante

        DessineNomMois(_g, _objParamCal, XDebutCaseNomMois, YDebutCaseNomMois, LargeurCaseNomMois, HauteurCaseNomMois)

        XFinCaseColone = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
        YFinCaseColone = _objParamCal.MargeY + _objParamCal.HauteurLigneNomMois
        ' Header entries are registered for hit testing only; they are not selectable and carry
        ' item id 0.
        RenseigneListeCoordoneeCalendrier(_objParamCal, 0, Nothing, XDebutCaseNomMois, YDebutCaseNomMois, XFinCaseColone, YFinCaseColone, #1/1/1900#, False, False, False, 1)

        DessineRectangleAvantJourSemaine(_g, _objParamCal, XDebutCaseJourSemaine, YDebutCaseJourSemaine, LargeurCaseJourSemaine, HauteurCaseJourSemaine)
        ' The chantier code box is registered for both calendars, but it is only painted for
        ' calendar 1.
        RenseigneListeCoordoneeCalendrier(_objParamCal, 0, Nothing, XDebutCaseJourSemaine, YDebutCaseJourSemaine, XDebutCaseJourSemaine + LargeurCaseJourSemaine, YDebutCaseJourSemaine + HauteurCaseJourSemaine, #1/1/1900#, False, False, True, 1)

        DessineLigneLettreJourSemaine(_g, _objParamCal, XDebutCaseNomJour, YDebutCaseNomJour, LargeurCaseNomjour, HauteurCaseNomJour)


        Dim YDebutCaseItemDoublon As Single
        Dim HauteurCaseItemDoublon As Single

        ' Rows follow ItemList order; an item with duplicate locations takes several consecutive
        ' rows.
        For Each ite As Item In _objParamCal.ItemList

            Dim NbDoublonInLigne As Integer = 1

            ' The LINQ Single cannot fail here: ContainsKey has just proved that exactly one entry
            ' exists for this key.
            If _objParamCal.DictionnaryDoublonItemInSameDay.ContainsKey(ite.IdItem) Then
                NbDoublonInLigne = (From item In _objParamCal.DictionnaryDoublonItemInSameDay
                                    Where item.Key = ite.IdItem
                                    Select item.Value).Single
            End If

            ' k is the line within the current item, and numLigneDoublonLoc is the running row
            ' index across all items of the chantier.
            For k = 1 To NbDoublonInLigne

                JourCourant = 0
                ' Counts rows from 1, so YFinCaseColone is the bottom of the current row: with
                ' MargeY 10 and 30-pixel rows, row 1 ends at 10 + 25 + 28 + 30 = 93.
                numLigneDoublonLoc += 1
                XFinCaseColone = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
                YFinCaseColone = _objParamCal.MargeY + _objParamCal.HauteurLigneNomMois + _objParamCal.HauteurLignejourSemaine + (numLigneDoublonLoc * _objParamCal.HauteurLigne)
                RenseigneListeCoordoneeCalendrier(_objParamCal, ite.IdItem, Nothing, XDebutCaseItem, YDebutCaseItem, XFinCaseColone, YFinCaseColone, #1/1/1900#, False, True, False, k)

                ' An item with several lines gets one name box spanning them all. For example, 3
                ' lines of 30 pixels give a 90-pixel box that starts at the first line and is
                ' drawn only once k reaches 3.
                If NbDoublonInLigne = 1 Then
                    DessineNomItem(ite, _g, _objParamCal, XDebutCaseItem, YDebutCaseItem, LargeurCaseItem, HauteurCaseItem)
                Else
                    If k = 1 Then
                        YDebutCaseItemDoublon = YDebutCaseItem
                        HauteurCaseItemDoublon = 0
                    End If

                    HauteurCaseItemDoublon += HauteurCaseItem

                    If k = NbDoublonInLigne Then
                        DessineNomItem(ite, _g, _objParamCal, XDebutCaseItem, YDebutCaseItemDoublon, LargeurCaseItem, HauteurCaseItemDoublon)
                    End If
                End If

                JourCourant = 0
                ' Days are drawn left to right, and XDebutCaseDeTravail advances by one day width
                ' per day.
                For JourCouran1 = 1 To _objParamCal.NbJourDansMois

                    JourCourant = JourCouran1

                    ''Calcul de la date du jour courant
                    DateTraite = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, JourCourant)

                    ' Day 1 ends at 10 + 250 + 1 * 50 = 310, with its left edge at 260.
                    XFinCaseColone = _objParamCal.MargeX + _objParamCal.LargeurCaseItem + (JourCourant * _objParamCal.LargeurCaseJour)
                    YFinCaseColone = _objParamCal.MargeY + _objParamCal.HauteurLigneNomMois + _objParamCal.HauteurLignejourSemaine + (_objParamCal.HauteurLigne * numLigneDoublonLoc)
                    ' The day number is passed as _idCase, and k tags each cell with its duplicate
                    ' line so that location matching can keep a location on one line.
                    RenseigneListeCoordoneeCalendrier(_objParamCal, ite.IdItem, JourCourant, XDebutCaseDeTravail, YDebutCaseDeTravail, XFinCaseColone, YFinCaseColone, DateTraite, True, False, False, k)

                    ' Passing the line count and k lets the cell draw separator lines between an
                    ' item's duplicate lines.
                    DessineCaseDeTravail(JourCouran1, _g, _objParamCal, XDebutCaseDeTravail, YDebutCaseDeTravail, LargeurCaseDeTravail, HauteurCaseDeTravail, NbDoublonInLigne, k)

                    XDebutCaseDeTravail += _objParamCal.LargeurCaseJour
                Next

                ' The next line starts one row lower, back at the first day column.
                YDebutCaseItem += _objParamCal.HauteurLigne
                YDebutCaseDeTravail = YDebutCaseItem
                XDebutCaseDeTravail = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
            Next
        Next

        ' The Graphics is released here, but the bitmap stays shared with the later bar-drawing
        ' steps.
        _g.Dispose()

    End Sub

    ''' <summary>
    ''' Paints one day cell, split into NbPeriodeInJour framed periods, each shaded as working day
    ''' or weekend/holiday and labelled with the day number. Pens and brushes are local and disposed
    ''' at the end.
    ''' </summary>
    Private Sub DessineCaseDeTravail(ByVal NumJour As Short, ByVal _g As Graphics, ByVal _objParamCal As ParametrageCalendrier, ByVal _xDebutCase As Single, ByVal _yDebutCase As Single,
                                     ByVal _largeurCase As Single, ByVal _hauteurCase As Single, Optional ByVal _nbLignePourItem As Integer = 1, Optional ByVal _NumLigneDoublon As Integer = 1)
        Dim dt As New DateTime(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, NumJour)
        Dim Cadre As Rectangle
        Dim SolidBrushDuJourOuvre As New SolidBrush(Color.MintCream)
        Dim SolidBrushDuWeekEnd As New SolidBrush(Color.OldLace)
        Dim SolidBrushTexte As New SolidBrush(Color.Gray)
        Dim PenDuCadreNormalSansDoublon As New Pen(Color.RoyalBlue, 1)
        Dim PenDuTraitHorizontalDoublon As New Pen(Color.DarkKhaki, 1)
        Dim PenDuTraitVertDoublon As New Pen(Color.Turquoise, 2)
        PenDuTraitVertDoublon.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Dim PenDuTraitVertBasDoublon As New Pen(Color.DarkKhaki, 3)

        For i = 0 To NbPeriodeInJour - 1

            ' Rectangle takes Integers, so the Single positions are converted: with 25-pixel
            ' periods, period 1 of a cell at 260 spans 285 to 310.
            Cadre = New Rectangle(_xDebutCase + m_LargeurPeriodeDecompositionJour * i, _yDebutCase, m_LargeurPeriodeDecompositionJour, _hauteurCase)
            _g.DrawRectangle(PenDuCadreNormalSansDoublon, Cadre)

            ' From the second line of a duplicated item onwards, a dashed turquoise line is drawn
            ' over a khaki one along the top edge to mark where the line begins.
            If _nbLignePourItem > 1 AndAlso _NumLigneDoublon > 1 Then
                _g.DrawLine(PenDuTraitHorizontalDoublon, New Point(_xDebutCase + m_LargeurPeriodeDecompositionJour * i, _yDebutCase), New Point(CInt(_xDebutCase + m_LargeurPeriodeDecompositionJour * i) + m_LargeurPeriodeDecompositionJour, _yDebutCase))
                _g.DrawLine(PenDuTraitVertDoublon, New Point(_xDebutCase + m_LargeurPeriodeDecompositionJour * i, _yDebutCase), New Point(CInt(_xDebutCase + m_LargeurPeriodeDecompositionJour * i) + m_LargeurPeriodeDecompositionJour, _yDebutCase))
            End If

            ' When neither weekend day is worked, Saturdays, Sundays and holidays are shaded via
            ' IsSamediDimancheOuJourFerie; in every other configuration the test switches to
            ' IsDimancheOuJourFerie.
            If m_AppContext.SamediEstJourOuvrer = False And m_AppContext.DimancheEstJourOuvrer = False Then

                If IsSamediDimancheOuJourFerie(dt) Then

                    _g.FillRectangle(SolidBrushDuWeekEnd, Cadre)

                Else

                    _g.FillRectangle(SolidBrushDuJourOuvre, Cadre)

                End If

            Else

                If IsDimancheOuJourFerie(dt) Then

                    _g.FillRectangle(SolidBrushDuWeekEnd, Cadre)

                Else

                    _g.FillRectangle(SolidBrushDuJourOuvre, Cadre)

                End If

            End If

            ' The number is drawn in every period, so a split day shows it once per period.
            _g.DrawString(NumJour.ToString, m_FontForJourCaseTravail, SolidBrushTexte, Cadre, m_FormatTextMiddleAndCenter)

            ' A thick line closes only the last line of an item; for a single-line item that is
            ' every cell.
            If _nbLignePourItem = _NumLigneDoublon Then
                _g.DrawLine(PenDuTraitVertBasDoublon, New Point(_xDebutCase + m_LargeurPeriodeDecompositionJour * i, _yDebutCase + _hauteurCase), New Point(CInt(_xDebutCase + m_LargeurPeriodeDecompositionJour * i) + m_LargeurPeriodeDecompositionJour, _yDebutCase + _hauteurCase))
            End If
        Next

        SolidBrushDuJourOuvre.Dispose()
        SolidBrushDuWeekEnd.Dispose()
        SolidBrushTexte.Dispose()
        PenDuCadreNormalSansDoublon.Dispose()
        PenDuTraitHorizontalDoublon.Dispose()
        PenDuTraitVertDoublon.Dispose()
        PenDuTraitVertBasDoublon.Dispose()

    End Sub

    ''' <summary>
    ''' Draws the weekday header: one full-day-width cell per day of the month, with two-letter day
    ''' names and the same weekend rule as the day cells.
    ''' </summary>
    Private Sub DessineLigneLettreJourSemaine(ByVal _g As Graphics, ByVal _objParamCal As ParametrageCalendrier, ByVal _xDebutCase As Single, ByVal _yDebutCase As Single,
                                     ByVal _largeurCase As Single, ByVal _hauteurCase As Single)
        Dim JourTraite As Short = 0
        Dim DateTraite As Date
        Dim Cadre As Rectangle
        Dim GstDateTools As New PersoDateTools
        Dim PenWeekEnd As New Pen(Color.DarkSlateBlue, 1)
        Dim penNormal As New Pen(Color.DarkRed, 1)
        Dim SolidBrushWeekEnd As New SolidBrush(Color.Khaki)
        Dim SolidBrushNormal As New SolidBrush(Color.Beige)
        Dim SolidBrushLettreWeekEnd As New SolidBrush(Color.DarkOliveGreen)
        Dim SolidBrushLettreNormal As New SolidBrush(Color.DarkGreen)


        For i = 1 To _objParamCal.NbJourDansMois


            ' The header cell is one day wide, not one period wide.
            Cadre = New Rectangle(_xDebutCase, _yDebutCase, _largeurCase, _hauteurCase)

            JourTraite += 1
            DateTraite = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, JourTraite)

            If m_AppContext.SamediEstJourOuvrer = False And m_AppContext.DimancheEstJourOuvrer = False Then

                If IsSamediDimancheOuJourFerie(DateTraite) Then

                    _g.DrawRectangle(PenWeekEnd, Cadre)
                    _g.FillRectangle(SolidBrushWeekEnd, Cadre)
                    _g.DrawString(GstDateTools.GetNomJourSemaine2Lettre(DateTraite.DayOfWeek), m_FontForLettreJourWeekEnd, SolidBrushLettreWeekEnd, Cadre, m_FormatTextMiddleAndCenter)

                Else

                    _g.DrawRectangle(penNormal, Cadre)
                    _g.FillRectangle(SolidBrushNormal, Cadre)
                    _g.DrawString(GstDateTools.GetNomJourSemaine2Lettre(DateTraite.DayOfWeek), m_FontForLettreJourNormal, SolidBrushLettreNormal, Cadre, m_FormatTextMiddleAndCenter)

                End If

            Else

                If IsDimancheOuJourFerie(DateTraite) Then

                    _g.DrawRectangle(PenWeekEnd, Cadre)
                    _g.FillRectangle(SolidBrushWeekEnd, Cadre)
                    _g.DrawString(GstDateTools.GetNomJourSemaine2Lettre(DateTraite.DayOfWeek), m_FontForLettreJourWeekEnd, SolidBrushLettreWeekEnd, Cadre, m_FormatTextMiddleAndCenter)

                Else

                    _g.DrawRectangle(penNormal, Cadre)
                    _g.FillRectangle(SolidBrushNormal, Cadre)
                    _g.DrawString(GstDateTools.GetNomJourSemaine2Lettre(DateTraite.DayOfWeek), m_FontForLettreJourNormal, SolidBrushLettreNormal, Cadre, m_FormatTextMiddleAndCenter)

                End If

            End If

            _xDebutCase += _objParamCal.LargeurCaseJour
        Next
        PenWeekEnd.Dispose()
        penNormal.Dispose()
        SolidBrushWeekEnd.Dispose()
        SolidBrushNormal.Dispose()
        SolidBrushLettreWeekEnd.Dispose()
        SolidBrushLettreNormal.Dispose()

    End Sub


    ''' <summary>
    ''' Draws the box left of the weekday header, rounded on top, with an agency colour mark and the
    ''' chantier's CodeAffaire. It is only drawn for calendar 1, which is the only calendar with an
    ''' item column.
    ''' </summary>
    Private Sub DessineRectangleAvantJourSemaine(ByVal _g As Graphics, ByVal _objParamCal As ParametrageCalendrier, ByVal _xDebutCase As Single, ByVal _yDebutCase As Single,
                                     ByVal _largeurCase As Single, ByVal _hauteurCase As Single)
        Dim Cadre As Rectangle
        _g.SmoothingMode = SmoothingMode.HighQuality
        _g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        _g.CompositingQuality = CompositingQuality.HighQuality
        Dim SolidBrushNormal As New SolidBrush(Color.Silver)
        Dim SolidBrushLettreNormal As New SolidBrush(Color.DarkSlateGray)

        ' Calendar 2 has LargeurCaseItem 0, so it has no box to draw.
        If _objParamCal.IdCalendrier = 1 Then

            Cadre = New Rectangle(_xDebutCase, _yDebutCase, _largeurCase, _hauteurCase)


            Dim border_radius = 10

            Dim gp As New System.Drawing.Drawing2D.GraphicsPath
            ' Only the two top corners are rounded. The closed path forms the top band, and the
            ' two rectangles below fill in the right strip and the body starting one pixel above
            ' the arc's lower edge.
            gp.AddArc(Cadre.Left, Cadre.Top, border_radius * 2, border_radius * 2, 180, 90)
            gp.AddArc(Cadre.Right - border_radius * 2, Cadre.Top, border_radius * 2, border_radius * 2, 270, 90)

            gp.CloseAllFigures()

            _g.FillPath(SolidBrushNormal, gp)

            Dim cadreRectangle As New Rectangle(_xDebutCase + _largeurCase - border_radius, _yDebutCase, border_radius, _hauteurCase)
            _g.FillRectangle(SolidBrushNormal, cadreRectangle)

            Dim cadre3 As New Rectangle(_xDebutCase, _yDebutCase + border_radius - 1, _largeurCase, _hauteurCase - border_radius + 1)

            _g.FillRectangle(SolidBrushNormal, cadre3)

            dessineCouleurAgence(_g, _objParamCal, _xDebutCase, _yDebutCase, _largeurCase, _hauteurCase, Cadre)
            ' The code is looked up by chantier id in m_ListChantier and centred over the whole
            ' box.
            _g.DrawString(m_ListChantier.GetById(_objParamCal.IdChantier).CodeAffaire, m_FontForNomMois, SolidBrushLettreNormal, Cadre, m_FormatTextMiddleAndCenter)
            gp.Dispose()
        End If
        SolidBrushNormal.Dispose()
        SolidBrushLettreNormal.Dispose()


    End Sub

    ''' <summary>
    ''' Paints the chantier's agency colour as a mark in the box's top-left corner. It does nothing
    ''' when a list is missing, the chantier or agency is not found, an id is not positive or the
    ''' colour is empty.
    ''' </summary>
    Private Sub dessineCouleurAgence(ByVal _g As Graphics, ByVal _objParamCal As ParametrageCalendrier, ByVal _xDebutCase As Single, ByVal _yDebutCase As Single,
                                     ByVal _largeurCase As Single, ByVal _hauteurCase As Single, ByVal rectAvantJourSemaine As Rectangle)
        Dim Cadre As Rectangle
        Dim pen As Pen
        Dim SolidBrushColor As SolidBrush

        If Not m_ListChantier Is Nothing AndAlso Not m_ListAllAgence Is Nothing AndAlso _objParamCal.IdChantier > 0 Then

            Dim _chan As Chantier = m_ListChantier.GetById(_objParamCal.IdChantier)

            If Not _chan Is Nothing Then
                If _chan.IdAgence > 0 Then

                    Dim Ag As Agence = m_ListAllAgence.GetById(_chan.IdAgence)

                    If Not Ag Is Nothing AndAlso Not Ag.CouleurAgence Is Nothing AndAlso Ag.CouleurAgence <> "" Then

                        ' CouleurAgence is a String converted implicitly to the Integer ARGB
                        ' value, so it must hold a decimal integer; other text throws
                        ' InvalidCastException.
                        pen = New Pen(Color.FromArgb(Ag.CouleurAgence), 1)
                        SolidBrushColor = New SolidBrush(Color.FromArgb(Ag.CouleurAgence))

                        Cadre = New Rectangle(_xDebutCase, _yDebutCase, _largeurCase, _hauteurCase)

                        Dim border_radius = 10
                        Dim gp As New System.Drawing.Drawing2D.GraphicsPath
                        ' A single closed quarter arc gives the segment between the arc and its
                        ' chord in the box's rounded top-left corner.
                        gp.AddArc(rectAvantJourSemaine.Left, rectAvantJourSemaine.Top, border_radius * 2, border_radius * 2, 180, 90)
                        gp.CloseAllFigures()

                        _g.DrawPath(pen, gp)
                        _g.FillPath(SolidBrushColor, gp)
                        pen.Dispose()
                        SolidBrushColor.Dispose()
                        gp.Dispose()

                    End If

                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Draws the month banner, rounded on top like the chantier box, with the month name and year
    ''' centred in white.
    ''' </summary>
    Private Sub DessineNomMois(ByVal _g As Graphics, ByVal _objParamCal As ParametrageCalendrier, ByVal _xDebutCase As Single, ByVal _yDebutCase As Single,
                                     ByVal _largeurCase As Single, ByVal _hauteurCase As Single)
        _g.SmoothingMode = SmoothingMode.HighQuality
        _g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        _g.CompositingQuality = CompositingQuality.HighQuality
        Dim Cadre As Rectangle

        Cadre = New Rectangle(_xDebutCase, _yDebutCase, _largeurCase, _hauteurCase)
        Dim SolidBrushNormal As New SolidBrush(Color.DarkSlateGray)
        Dim SolidBrushLettreNormal As New SolidBrush(Color.White)

        Dim border_radius = 10


        Dim gp As New System.Drawing.Drawing2D.GraphicsPath
        gp.AddArc(Cadre.Left, Cadre.Top, border_radius * 2, border_radius * 2, 180, 90)
        gp.AddArc(Cadre.Right - border_radius * 2, Cadre.Top, border_radius * 2, border_radius * 2, 270, 90)

        gp.CloseAllFigures()

        _g.FillPath(SolidBrushNormal, gp)


        ' The body rectangle starts one pixel above the arc's lower edge so that no seam shows
        ' between the rounded top and the rest of the banner.
        Dim cadre3 As New Rectangle(_xDebutCase, _yDebutCase + border_radius - 1, _largeurCase, _hauteurCase - border_radius + 1)
        _g.FillRectangle(SolidBrushNormal, cadre3)


        ' The label is built from the parameter set's NomMoisCourant and AnneeCourante.
        _g.DrawString(_objParamCal.NomMoisCourant & " " & _objParamCal.AnneeCourante, m_FontForNomMois, SolidBrushLettreNormal, Cadre, m_FormatTextMiddleAndCenter)
        SolidBrushNormal.Dispose()
        SolidBrushLettreNormal.Dispose()
        gp.Dispose()

    End Sub


    ''' <summary>
    ''' Draws an item's name box and, in an ellipse at its lower right, the stock quantity. It is
    ''' only drawn for calendar 1, whose item column is 250 pixels wide.
    ''' </summary>
    Private Sub DessineNomItem(ByVal _it As Item, ByVal _g As Graphics, ByVal _objParamCal As ParametrageCalendrier, ByVal _xDebutCase As Single, ByVal _yDebutCase As Single,
                                     ByVal _largeurCase As Single, ByVal _hauteurCase As Single)

        If _objParamCal.IdCalendrier = 1 Then

            Dim Cadre As Rectangle
            Dim CadrePotentiel As Rectangle
            Dim SolidBrushLettreNormal As New SolidBrush(Color.DarkRed)
            Dim penNormal As New Pen(Color.Red, 1)
            Dim SolidBrushNormal As New SolidBrush(Color.WhiteSmoke)
            Dim SolidBrushLettreNormal2 As New SolidBrush(Color.DarkRed)
            Dim penNormal2 As New Pen(Color.Black, 1)
            Dim SolidBrushNormal2 As New SolidBrush(Color.White)


            Cadre = New Rectangle(_xDebutCase, _yDebutCase, _largeurCase, _hauteurCase)
            ' The quantity ellipse is 30 by 20 pixels, inset 40 pixels from the right edge and 23
            ' from the bottom, so it stays in the lower-right corner of tall duplicate boxes too.
            CadrePotentiel = New Rectangle(_xDebutCase + _largeurCase - 40, _yDebutCase + _hauteurCase - 23, 30, 20)

            _g.DrawRectangle(penNormal, Cadre)
            _g.FillRectangle(SolidBrushNormal, Cadre)

            _g.DrawEllipse(penNormal2, CadrePotentiel)
            _g.FillEllipse(SolidBrushNormal2, CadrePotentiel)

            ' Names longer than 45 characters are cut to 44 characters plus an ellipsis. The "#0"
            ' format prints the quantity with no decimals and at least one digit.
            If _it.Libelle.Length > 45 Then
                ' Items whose EtatLocation is False are written in the strikeout font.
                If _it.EtatLocation Then
                    _g.DrawString(_it.Libelle.Substring(0, 44) & "...", m_FontForNomItem, SolidBrushLettreNormal, Cadre, m_FormatTextMiddle)
                    _g.DrawString(_it.StockQty.ToString("#0"), m_FontForQtyItem, SolidBrushLettreNormal2, CadrePotentiel, m_FormatTextMiddleAndCenter)
                Else
                    _g.DrawString(_it.Libelle.Substring(0, 44) & "...", m_FontForNomItemHorsLoc, SolidBrushLettreNormal2, Cadre, m_FormatTextMiddle)
                    _g.DrawString(_it.StockQty.ToString("#0"), m_FontForQtyItem, SolidBrushLettreNormal2, CadrePotentiel, m_FormatTextMiddleAndCenter)
                End If
            Else
                If _it.EtatLocation Then
                    _g.DrawString(_it.Libelle, m_FontForNomItem, SolidBrushLettreNormal, Cadre, m_FormatTextMiddle)
                    _g.DrawString(_it.StockQty.ToString("#0"), m_FontForQtyItem, SolidBrushLettreNormal2, CadrePotentiel, m_FormatTextMiddleAndCenter)
                Else
                    _g.DrawString(_it.Libelle, m_FontForNomItemHorsLoc, SolidBrushLettreNormal, Cadre, m_FormatTextMiddle)
                    _g.DrawString(_it.StockQty.ToString("#0"), m_FontForQtyItem, SolidBrushLettreNormal2, CadrePotentiel, m_FormatTextMiddleAndCenter)
                End If

            End If
            SolidBrushLettreNormal.Dispose()
            penNormal.Dispose()
            SolidBrushNormal.Dispose()
            SolidBrushLettreNormal2.Dispose()
            penNormal2.Dispose()
            SolidBrushNormal2.Dispose()

        End If

    End Sub


    ''' <summary>
    ''' Matching is only run for parameter sets that have locations, and each of them gets a fresh
    ''' result list first.
    ''' </summary>
    Private Sub ChercheCaseUtiliseeCalendrier1()

        For Each objCha As Chantier In m_ListChantierAvecItem

            If Not objCha.ParamCal1.LocationList Is Nothing AndAlso objCha.ParamCal1.LocationList.Count > 0 Then

                objCha.ParamCal1.lstCoordonneeTmp = New CoordonneeCalendrierList()
                ChercheCaseUtilisee(objCha.ParamCal1)

            End If

        Next

    End Sub

    Private Sub ChercheCaseUtiliseeCalendrier2()

        For Each objCha As Chantier In m_ListChantierAvecItem

            If Not objCha.ParamCal2.LocationList Is Nothing AndAlso objCha.ParamCal2.LocationList.Count > 0 Then

                objCha.ParamCal2.lstCoordonneeTmp = New CoordonneeCalendrierList()
                ChercheCaseUtilisee(objCha.ParamCal2)

            End If

        Next

    End Sub

    ''' <summary>
    ''' Pairs each dated cell with each location that covers its day and rents the cell's item, and
    ''' hands the pair to ConfigureCaseCoordonneeTemp, which sets the cell's flags and records it.
    ''' </summary>
    Private Sub ChercheCaseUtilisee(ByVal _objParamCal As ParametrageCalendrier)

        If Not _objParamCal.CoordonneeList Is Nothing Then

            For Each cor As CoordonneeCalendrier In _objParamCal.CoordonneeList

                ' Excludes header and item-name entries, which carry the early placeholder date.
                If cor.DateCase.Date > #1/1/2000# Then

                    If Not _objParamCal.LocationList Is Nothing Then
                        If _objParamCal.LocationList.Count > 0 Then

                            For Each ev As Location In _objParamCal.LocationList

                                ' Days only are compared here; hours within the day are resolved
                                ' in ConfigureCaseCoordonneeTemp.
                                If cor.DateCase.Date >= ev.DateDebut.Date Then
                                    If cor.DateCase.Date <= ev.DateFin.Date Then

                                        If Not ev.LstItemLouer Is Nothing Then
                                            If ev.LstItemLouer.Count > 0 Then

                                                For Each it As Item In ev.LstItemLouer

                                                    If it.IdItem = cor.IdItem Then

                                                        ConfigureCaseCoordonneeTemp(_objParamCal, cor, ev, it)

                                                        ' Leaves only the item loop. The next location is
                                                        ' still checked for the same cell, and
                                                        ' ConfigureCaseCoordonneeTemp handles the cell
                                                        ' already being taken.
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


    ''' <summary>
    ''' Decides whether a cell belongs to a location and whether it is the first, last or a middle
    ''' cell of its bar, then copies the location's display data onto the cell and adds it to
    ''' lstCoordonneeTmp. It also assigns the location's duplicate line; when the cell is already
    ''' taken, it moves the location down a line instead.
    ''' </summary>
    Private Sub ConfigureCaseCoordonneeTemp(ByVal _objParamCal As ParametrageCalendrier, ByVal cor As CoordonneeCalendrier, ByVal Loc As Location, ByVal it As Item)
        Dim Test As Boolean

        ' The first branch handles a free cell. A cell that already holds a location goes to the
        ' Else branch at the end.
        If cor.NbLocInCase < 1 Then

            Test = True

            ' For an item with duplicate lines, the location must stay on a single line, and the
            ' tests below reject cells on other lines.
            If _objParamCal.DictionnaryDoublonItemInSameDay.ContainsKey(it.IdItem) Then

                ' A location whose last cell has already been placed on a line takes no further
                ' cells.
                If _objParamCal.LstEvtDejaInLigneDoublon.GetPresenceDoublonInList(it.IdItem, Loc.IdEvenement) Then

                    Test = False

                Else

                    ' The cell is kept only when the location's line is not below the cell's, and,
                    ' if the lines differ, the cell is not a later cell in the month the location
                    ' starts. Once the start cell has fixed the line, later cells of that month
                    ' must use the same line.
                    If Not (Loc.NumLigneDoublon <= cor.NumLigneDoublon AndAlso
                        Not (Loc.NumLigneDoublon <> cor.NumLigneDoublon AndAlso
                        cor.DateCase > Loc.DateDebut AndAlso
                        cor.DateCase.AddHours(24 / NbPeriodeInJour).AddSeconds(-1) > Loc.DateDebut AndAlso
                             cor.DateCase.Month = Loc.DateDebut.Month)) Then

                        Test = False

                    End If

                End If

                ' Calendar 2 cells on a different line are also rejected when the location started
                ' in the previous month, the month shown in calendar 1.
                If _objParamCal.IdCalendrier = 2 AndAlso
                                    Loc.NumLigneDoublon <> cor.NumLigneDoublon AndAlso
                                    cor.DateCase > Loc.DateDebut AndAlso
                                    cor.DateCase.AddHours(24 / NbPeriodeInJour).AddSeconds(-1) > Loc.DateDebut AndAlso
                                    cor.DateCase.AddMonths(-1).Month = Loc.DateDebut.Month Then

                    Test = False

                End If

            End If

            If Test Then

                Dim DateFinAvecHeureModif As Date = Loc.DateFin
                Dim DateDebutAvecHeureModif As Date = Loc.DateDebut
                Dim NbPeriodeInJour2 As Integer = 24 / NbPeriodeInJour

                ' A midnight end counts as the whole day. For example, an end at midnight becomes
                ' 23:59:59 of that same day, while an end at 18:00 becomes 17:59:59.
                If Loc.DateFin.Hour = 0 And
                                Loc.DateFin.Minute = 0 And
                                Loc.DateFin.Second = 0 Then

                    DateFinAvecHeureModif = DateFinAvecHeureModif.AddDays(1)
                    DateFinAvecHeureModif = DateFinAvecHeureModif.AddSeconds(-1)

                Else

                    DateFinAvecHeureModif = DateFinAvecHeureModif.AddSeconds(-1)

                End If

                ' A location that started before the month is treated as starting at midnight of
                ' the first day shown.
                If cor.DateCase.Date = _objParamCal.PremierJourDuMois.Date AndAlso Loc.DateDebut < cor.DateCase Then
                    DateDebutAvecHeureModif = _objParamCal.PremierJourDuMois.Date
                End If

                ' AndAlso binds tighter than OrElse: this is the start cell either when it covers
                ' the start instant (cell start up to cell start + 24 / N hours - 1 second), or
                ' when it is the first period of the month's first day.
                If cor.DateCase <= Loc.DateDebut AndAlso cor.DateCase.AddHours(24 / NbPeriodeInJour).AddSeconds(-1) >= Loc.DateDebut OrElse
                            cor.DateCase.Date = _objParamCal.PremierJourDuMois.Date AndAlso cor.IdPeriodeInJour = 1 Then
                    'dateDebut <- la case correspond a la date de debut
                    'dateDebut correspond a une partie de la case qui est bien avant le debut (la case fait 2 heures de long par exemple, 
                    'la date de debut est a 12h45 et la date de début réel de la case est 12h00)
                    'dateDebut correspond a la premier case de la partie affiché (le planning affiche 31 jours, et le premier jour affiché à la 3eme semaine d'octobre par exemple)

                    'la case en question est bien sur la premiere journée, et son heure de debut est supérieure à la date de debut de la loc. 
                    ' alors que la date de début de la loc etait sur le premier jour. On considere que cette case est la case de debut de loc

                    Dim NbHeure As Long = (DateDiff(DateInterval.Minute, DateDebutAvecHeureModif, DateFinAvecHeureModif, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) / 60)

                    ' NbHeure is rounded on conversion to Long. For example, with N = 2, a
                    ' location from 08:00 to 11:00 ends at 10:59:59, giving 179 minutes, about
                    ' 2.98 and so 3 hours; 8 + 3 <= 0 + 12, so the location fits in one cell. From
                    ' 08:00 to 18:00 gives 10, and 18 > 12, so this is a start cell only.
                    If DateDebutAvecHeureModif.Hour + NbHeure <= (cor.DateCase.Hour + (24 / NbPeriodeInJour)) OrElse
                        (cor.DateCase.Date = _objParamCal.DernierJourDuMois.Date AndAlso
                         cor.IdPeriodeInJour = NbPeriodeInJour) Then

                        'si la date de fin est inférieur à un interval de la peride, c'est une location sur une demi-journée (ou sur la durée de la période)

                        cor.PremierJourLoc = True
                        cor.DernierJourLoc = True

                    Else

                        cor.PremierJourLoc = True
                        cor.DernierJourLoc = False
                    End If

                    ' NbLocInCase marks the cell as taken, so a second location reaching it goes
                    ' through the Else branch below.
                    cor.NbLocInCase += 1
                    cor.IdEvenementCase = Loc.IdEvenement
                    cor.CouleurFondBarreEvent = Loc.CouleurFond
                    cor.LibelleBarreEvent = Loc.Libelle
                    cor.PopupInfo = Loc.PopupInfo
                    cor.IdAgenceDebut = Loc.IdAgenceDepart
                    cor.IdAgenceFin = Loc.IdAgenceRetour
                    _objParamCal.lstCoordonneeTmp.Add(cor)

                    ' For duplicated items, a location that ends in this cell is recorded as
                    ' finished on its line, and its start cell fixes its line; calendar 1 also
                    ' keeps that line for calendar 2 to copy.
                    If _objParamCal.DictionnaryDoublonItemInSameDay.ContainsKey(it.IdItem) Then

                        If cor.DernierJourLoc Then
                            _objParamCal.LstEvtDejaInLigneDoublon.Add(New EvtDejaInLigneDoublon(it.IdItem, Loc.IdEvenement))
                        End If

                        If cor.PremierJourLoc Then

                            Loc.NumLigneDoublon = cor.NumLigneDoublon

                            If _objParamCal.IdCalendrier = 1 Then Loc.NumLigneDoublonInCal1 = Loc.NumLigneDoublon

                        End If

                    End If

                    ' Each cell is assigned to at most one bar role per call.
                    Exit Sub


                ElseIf System.DateTime.Compare(cor.DateCase, DateFinAvecHeureModif) <= 0 AndAlso
                    System.DateTime.Compare(cor.DateCase.AddHours(24 / NbPeriodeInJour).AddSeconds(-1), DateFinAvecHeureModif) >= 0 OrElse
                    (cor.DateCase.Date = _objParamCal.DernierJourDuMois.Date) AndAlso
                    cor.IdPeriodeInJour = NbPeriodeInJour Then

                    'la case en question est bien sur la derniere journée, et son heure de debut est inférieure à la date de fin de la loc. 
                    ' alors que la date de fin de la loc etait sur le dernier jour. On considere que cette case est la case de fin de loc

                    cor.PremierJourLoc = False
                    cor.DernierJourLoc = True
                    cor.IdEvenementCase = Loc.IdEvenement
                    cor.CouleurFondBarreEvent = Loc.CouleurFond
                    cor.LibelleBarreEvent = Loc.Libelle
                    cor.PopupInfo = Loc.PopupInfo
                    cor.IdAgenceDebut = Loc.IdAgenceDepart
                    cor.IdAgenceFin = Loc.IdAgenceRetour
                    cor.NbLocInCase += 1

                    ' End cell: this covers the adjusted end, or the month's last period when the
                    ' location runs past the month. The location's line is set here directly; the
                    ' start-flag block below is not entered because PremierJourLoc is False.
                    Loc.NumLigneDoublon = cor.NumLigneDoublon
                    If _objParamCal.IdCalendrier = 1 Then Loc.NumLigneDoublonInCal1 = Loc.NumLigneDoublon
                    _objParamCal.lstCoordonneeTmp.Add(cor)

                    If _objParamCal.DictionnaryDoublonItemInSameDay.ContainsKey(it.IdItem) Then

                        If cor.DernierJourLoc Then
                            _objParamCal.LstEvtDejaInLigneDoublon.Add(New EvtDejaInLigneDoublon(it.IdItem, Loc.IdEvenement))
                        End If

                        If cor.PremierJourLoc Then

                            Loc.NumLigneDoublon = cor.NumLigneDoublon

                            If _objParamCal.IdCalendrier = 1 Then Loc.NumLigneDoublonInCal1 = Loc.NumLigneDoublon

                        End If

                    End If

                    Exit Sub

                ElseIf Not (cor.DateCase.Date = DateFinAvecHeureModif.Date AndAlso cor.DateCase > DateFinAvecHeureModif) AndAlso
                    Not (cor.DateCase.Date = DateDebutAvecHeureModif.Date AndAlso cor.DateCase < DateDebutAvecHeureModif) Then

                    ' Middle cell: any cell in range that is neither after the adjusted end on the
                    ' end day nor before the start on the start day.
                    cor.PremierJourLoc = False
                    cor.DernierJourLoc = False
                    cor.IdEvenementCase = Loc.IdEvenement
                    cor.CouleurFondBarreEvent = Loc.CouleurFond
                    cor.LibelleBarreEvent = Loc.Libelle
                    cor.PopupInfo = Loc.PopupInfo
                    cor.IdAgenceDebut = Loc.IdAgenceDepart
                    cor.IdAgenceFin = Loc.IdAgenceRetour
                    cor.NbLocInCase += 1

                    Loc.NumLigneDoublon = cor.NumLigneDoublon
                    If _objParamCal.IdCalendrier = 1 Then Loc.NumLigneDoublonInCal1 = Loc.NumLigneDoublon
                    _objParamCal.lstCoordonneeTmp.Add(cor)

                    Exit Sub

                End If

            End If

        Else

            ' Occupied cell. In calendar 1, if this would have been the location's start cell, the
            ' location is moved one line below the cell's line.
            If _objParamCal.IdCalendrier = 1 Then

                If System.DateTime.Compare(cor.DateCase, Loc.DateDebut) <= 0 AndAlso
                     System.DateTime.Compare(cor.DateCase.AddHours(24 / NbPeriodeInJour).AddSeconds(-1), Loc.DateDebut) >= 0 OrElse
                     cor.DateCase.Date = _objParamCal.PremierJourDuMois.Date AndAlso cor.IdPeriodeInJour = 1 Then

                    If m_NbPlanningAAfficher = 2 Then

                        ' With two plannings, the move is skipped when calendar 1 has already
                        ' placed the location on a line above this cell's line; with one planning,
                        ' it always happens.
                        If Loc.NumLigneDoublonInCal1 = 0 OrElse Loc.NumLigneDoublonInCal1 >= cor.NumLigneDoublon Then

                            Loc.NumLigneDoublon = cor.NumLigneDoublon + 1
                            Loc.NumLigneDoublonInCal1 = cor.NumLigneDoublon + 1

                        End If

                    Else

                        Loc.NumLigneDoublon = cor.NumLigneDoublon + 1
                        Loc.NumLigneDoublonInCal1 = cor.NumLigneDoublon + 1

                    End If

                End If

            End If

            ' Calendar 2 never chooses its own line for a collision; it reuses calendar 1's.
            If _objParamCal.IdCalendrier = 2 Then Loc.NumLigneDoublon = Loc.NumLigneDoublonInCal1

        End If

    End Sub


    ''' <summary>
    ''' Draws the bars of every chantier onto calendar 1's bitmap.
    ''' </summary>
    Private Sub RegroupeCaseUtiliseeCalendrier1()

        For Each objCha As Chantier In m_ListChantierAvecItem

            RegroupeCaseUtiliseeAndDessineBarreEvent(objCha.ParamCal1)

        Next

    End Sub

    Private Sub RegroupeCaseUtiliseeCalendrier2()

        If m_NbPlanningAAfficher = 2 Then

            For Each objCha As Chantier In m_ListChantierAvecItem

                RegroupeCaseUtiliseeAndDessineBarreEvent(objCha.ParamCal2)

            Next
        End If

    End Sub

    ''' <summary>
    ''' Turns matched cells into bars. It walks lstCoordonneeTmp in insertion order, which follows
    ''' the grid order (row, then day, then period), so a bar's start cell is reached before its end
    ''' cell on the same row. Middle cells are skipped.
    ''' </summary>
    Private Sub RegroupeCaseUtiliseeAndDessineBarreEvent(ByVal _objParamCal As ParametrageCalendrier)

        Dim XDebutLoc As Single = 0
        Dim XFinLoc As Single = 0
        Dim YDebutLoc As Single = 0

        If Not _objParamCal.lstCoordonneeTmp Is Nothing AndAlso _objParamCal.lstCoordonneeTmp.Count > 0 Then

            For Each cor2 As CoordonneeCalendrier In _objParamCal.lstCoordonneeTmp

                ' A start-only cell just records where the bar begins; the matching end cell draws
                ' it.
                If cor2.PremierJourLoc And Not cor2.DernierJourLoc Then

                    XDebutLoc = cor2.XDebutCase + 1
                    YDebutLoc = cor2.YDebutCase + 5

                ElseIf cor2.PremierJourLoc And cor2.DernierJourLoc Then

                    ' A cell that is both start and end draws a one-cell bar at once, inset 1
                    ' pixel horizontally and 5 pixels from the top.
                    XDebutLoc = cor2.XDebutCase + 1
                    YDebutLoc = cor2.YDebutCase + 5
                    XFinLoc = cor2.XFinCase - 1

                    cor2.CouleurAgenceDebut = m_ListAllAgence.GetCouleurAgence(cor2.IdAgenceDebut)
                    cor2.CouleurAgenceFin = m_ListAllAgence.GetCouleurAgence(cor2.IdAgenceFin)

                    ' A missing or empty agency colour falls back to agency 1's colour.
                    If cor2.CouleurAgenceDebut Is Nothing OrElse cor2.CouleurAgenceDebut = "" Then cor2.CouleurAgenceDebut = m_ListAllAgence.GetCouleurAgence(1)
                    If cor2.CouleurAgenceFin Is Nothing OrElse cor2.CouleurAgenceFin = "" Then cor2.CouleurAgenceFin = m_ListAllAgence.GetCouleurAgence(1)

                    DessineBarreEvent(_objParamCal, cor2.CouleurFondBarreEvent, cor2.LibelleBarreEvent, XDebutLoc, YDebutLoc, XFinLoc - XDebutLoc, m_HauteurLigneItem - 10, cor2.CouleurAgenceDebut, cor2.CouleurAgenceFin)

                ElseIf Not cor2.PremierJourLoc And cor2.DernierJourLoc Then
                    ' An end cell draws from the last recorded start to its own right edge minus 1
                    ' pixel. The height m_HauteurLigneItem - 10, combined with the 5-pixel top
                    ' inset, leaves 5 pixels free at the top and bottom of the row.
                    XFinLoc = cor2.XFinCase - 1

                    cor2.CouleurAgenceDebut = m_ListAllAgence.GetCouleurAgence(cor2.IdAgenceDebut)
                    cor2.CouleurAgenceFin = m_ListAllAgence.GetCouleurAgence(cor2.IdAgenceFin)

                    If cor2.CouleurAgenceDebut Is Nothing OrElse cor2.CouleurAgenceDebut = "" Then cor2.CouleurAgenceDebut = m_ListAllAgence.GetCouleurAgence(1)
                    If cor2.CouleurAgenceFin Is Nothing OrElse cor2.CouleurAgenceFin = "" Then cor2.CouleurAgenceFin = m_ListAllAgence.GetCouleurAgence(1)

                    DessineBarreEvent(_objParamCal, cor2.CouleurFondBarreEvent, cor2.LibelleBarreEvent, XDebutLoc, YDebutLoc, XFinLoc - XDebutLoc, m_HauteurLigneItem - 10, cor2.CouleurAgenceDebut, cor2.CouleurAgenceFin)
                End If

            Next

        End If

    End Sub

    ''' <summary>
    ''' Draws one rounded location bar with agency marks at both ends and its label. Despite their
    ''' names, _XFinLoc and _YFinLoc receive the width and height, and the Single values from the
    ''' caller are converted to Integer.
    ''' </summary>
    Private Sub DessineBarreEvent(ByVal _objParamCal As ParametrageCalendrier, ByVal _couleurBarre As String, ByVal _LibelleBarre As String, ByVal _XDebutLoc As Integer, ByVal _YDebutLoc As Integer, ByVal _XFinLoc As Integer, ByVal _YFinLoc As Integer,
                                  ByVal _couleurAgenceDebut As String, ByVal _couleurAgenceFin As String)

        Dim SolidBrushCouleurDeLaBarre = New SolidBrush(Color.FromArgb(_couleurBarre))
        ' The color strings go through the same implicit String-to-Integer conversion as the
        ' agency colours, so they must be decimal ARGB integers.
        Dim cadreBarreEvent As New Rectangle(_XDebutLoc, _YDebutLoc, _XFinLoc, _YFinLoc)
        Dim g As Graphics

        If _objParamCal.IdCalendrier = 1 Then
            g = Graphics.FromImage(m_ImageCalendrierViergeCal1)
        Else
            g = Graphics.FromImage(m_ImageCalendrierViergeCal2)
        End If

        g.SmoothingMode = SmoothingMode.HighQuality
        Dim SolidBrushTexteBarre As SolidBrush
        Dim PenduCadre As New Pen(Color.DarkOliveGreen, 2)
        Dim PenDebutDeLoc As New Pen(Color.FromArgb(_couleurAgenceDebut), 2)
        Dim PenFinDeLoc As New Pen(Color.FromArgb(_couleurAgenceFin), 2)

        Dim border_radius = 10
        Dim gp As New System.Drawing.Drawing2D.GraphicsPath
        ' Four 10-pixel-radius corner arcs are joined by CloseAllFigures into a rounded rectangle.
        gp.AddArc(cadreBarreEvent.Left, cadreBarreEvent.Top, border_radius * 2, border_radius * 2, 180, 90)
        gp.AddArc(cadreBarreEvent.Right - border_radius * 2, cadreBarreEvent.Top, border_radius * 2, border_radius * 2, 270, 90)
        gp.AddArc(cadreBarreEvent.Right - border_radius * 2, cadreBarreEvent.Bottom - border_radius * 2, border_radius * 2, border_radius * 2, 0, 90)
        gp.AddArc(cadreBarreEvent.Left, cadreBarreEvent.Bottom - border_radius * 2, border_radius * 2, border_radius * 2, 90, 90)

        gp.CloseAllFigures()

        ' The fill is drawn after the outline, so it covers the inner half of the 2-pixel border.
        g.DrawPath(PenduCadre, gp)
        g.FillPath(SolidBrushCouleurDeLaBarre, gp)

        Dim margeDX As Integer = 3
        Dim margeHY As Integer = 10

        'debut agence
        g.DrawLine(PenDebutDeLoc, New Point(_XDebutLoc + margeDX, _YDebutLoc + margeHY), New Point(_XDebutLoc + margeDX, _YDebutLoc + _YFinLoc - margeHY))

        'fin agence
        g.DrawLine(PenFinDeLoc, New Point(_XDebutLoc + _XFinLoc - margeDX, _YDebutLoc + margeHY), New Point(_XDebutLoc + _XFinLoc - margeDX, _YDebutLoc + _YFinLoc - margeHY))

        ' The text is white when at least two of R, G and B are 50 or less, and black otherwise.
        ' For example, (0, 0, 128) gets white and (255, 165, 0) gets black. The >= 0 tests always
        ' hold for byte values.
        If SolidBrushCouleurDeLaBarre.Color.R >= 0 AndAlso SolidBrushCouleurDeLaBarre.Color.R <= 50 AndAlso SolidBrushCouleurDeLaBarre.Color.G >= 0 AndAlso
            SolidBrushCouleurDeLaBarre.Color.G <= 50 OrElse SolidBrushCouleurDeLaBarre.Color.R >= 0 AndAlso SolidBrushCouleurDeLaBarre.Color.R <= 50 AndAlso
            SolidBrushCouleurDeLaBarre.Color.B >= 0 AndAlso SolidBrushCouleurDeLaBarre.Color.B <= 50 OrElse SolidBrushCouleurDeLaBarre.Color.G >= 0 AndAlso
            SolidBrushCouleurDeLaBarre.Color.G <= 50 AndAlso SolidBrushCouleurDeLaBarre.Color.B >= 0 AndAlso SolidBrushCouleurDeLaBarre.Color.B <= 50 Then

            SolidBrushTexteBarre = New SolidBrush(Color.White)

        Else

            SolidBrushTexteBarre = New SolidBrush(Color.Black)

        End If

        ' The label starts 10 pixels in from the bar's left edge and 5 pixels below its top.
        Dim RectangleNomEvent As New Rectangle(_XDebutLoc + 10, _YDebutLoc + 5, _XFinLoc - 10, _YFinLoc)

        g.DrawString(_LibelleBarre, m_FontForBarreEvent, SolidBrushTexteBarre, RectangleNomEvent)

        SolidBrushCouleurDeLaBarre.Dispose()
        SolidBrushTexteBarre.Dispose()
        PenduCadre.Dispose()
        PenDebutDeLoc.Dispose()
        PenFinDeLoc.Dispose()
        gp.Dispose()
        g.Dispose()

    End Sub


    ''' <summary>
    ''' Marks the duplicate-line cells of every chantier on calendar 1's bitmap.
    ''' </summary>
    Private Sub DessineCaseEvtMultipleCalendrier1()

        For Each objCha As Chantier In m_ListChantierAvecItem

            DessineCaseEvtMultiple(objCha.ParamCal1)

        Next

    End Sub

    Private Sub DessineCaseEvtMultipleCalendrier2()

        If m_NbPlanningAAfficher = 2 Then

            For Each objCha As Chantier In m_ListChantierAvecItem

                DessineCaseEvtMultiple(objCha.ParamCal2)

            Next
        End If

    End Sub

    ''' <summary>
    ''' Writes a red "||" in each matched cell that lies on a duplicate line above 1.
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
            g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
            g.CompositingQuality = CompositingQuality.HighQuality

            Dim SolidBrushCouleurDeLaBarre = New SolidBrush(Color.Pink)

            For Each cor3 As CoordonneeCalendrier In _objParamCal.lstCoordonneeTmp

                If cor3.NumLigneDoublon > 1 Then

                    ' The marker sits in the right half of the day cell, starting 2 pixels left of
                    ' the middle.
                    Dim RectangleNomEvent As New Rectangle(cor3.XDebutCase + (_objParamCal.LargeurCaseJour / 2) - 2, cor3.YDebutCase + 2, _objParamCal.LargeurCaseJour / 2 + 2, _objParamCal.HauteurLigne)

                    g.DrawString("||", m_FontForNomItem, Drawing.Brushes.Red, RectangleNomEvent)

                End If

            Next

        End If

    End Sub

    ''' <summary>
    ''' The two calendar bitmaps are the same size and are both drawn at the origin. They line up
    ''' side by side because calendar 2's content was already drawn at its own X offset, and its
    ''' transparent areas let calendar 1 show through.
    ''' </summary>
    Private Sub AssembleAllImageCalVierge()

        Dim g As Graphics = Graphics.FromImage(m_ImageCalendrierVierge)

        g.DrawImage(m_ImageCalendrierViergeCal1, 0, 0)
        g.DrawImage(m_ImageCalendrierViergeCal2, 0, 0)
        g.Dispose()

    End Sub

    ''' <summary>
    ''' Highlights selected cells on the separate selection overlay, leaving the calendar bitmaps
    ''' untouched.
    ''' </summary>
    Protected Overrides Sub DessineCasesSelectionnees(ByVal _objParamCal As ParametrageCalendrier)
        Dim g As Graphics = Graphics.FromImage(m_ImageSelectionElement)

        If Not _objParamCal.ListCaseSelected Is Nothing AndAlso _objParamCal.ListCaseSelected.Count > 0 Then

            For Each cs As CoordonneeCalendrier In _objParamCal.ListCaseSelected

                If Not cs Is Nothing Then
                    If cs.CaseSelectionnable Then
                        ' Only selectable cells are drawn, each one period wide and one row high.
                        ' The tinted fill is inset by 2 pixels inside the red outline.
                        g.DrawRectangle(m_PenForCaseSelected, New Rectangle(cs.XDebutCase, cs.YDebutCase, _objParamCal.LargeurPeriodeInJour, _objParamCal.HauteurLigne))
                        g.FillRectangle(m_BrushForRemplissageCaseSelected, New Rectangle(cs.XDebutCase + 2, cs.YDebutCase + 2, _objParamCal.LargeurPeriodeInJour - 2, _objParamCal.HauteurLigne - 2))
                    End If
                End If
            Next

        End If
        g.Dispose()
        ' Invalidate requests a repaint so that the picture box shows the updated overlay.
        PictureBoxCal1Vierge.Invalidate()
    End Sub


    ''' <summary>
    ''' Redraws the selected location's bar using the same start and end rules as the bar drawing.
    ''' The first period of the month's first day counts as a start and the last period of its last
    ''' day as an end, so bars that cross a month edge are still drawn.
    ''' </summary>
    Protected Overrides Sub SelectionneBarreLocation(ByVal _objParamCal As ParametrageCalendrier)
        ToolTipBarreEvt.Hide(PictureBoxCal1Vierge)

        If Not _objParamCal.LstCaseDeLaLocSelected Is Nothing Then

            Dim XDebutEvent As Single = 0
            Dim XFinEvent As Single = 0
            Dim YDebutEvent As Single = 0
            Dim YFinEvent As Single = 0
            Dim IndexCasePrem As Integer = 0

            If Not _objParamCal.LstCaseDeLaLocSelected Is Nothing Then

                For Each cor As CoordonneeCalendrier In _objParamCal.LstCaseDeLaLocSelected

                    ' A start-only cell just records the bar's top-left corner for the end cell
                    ' that follows.
                    If ((cor.PremierJourLoc OrElse
                        (cor.DateCase.Date = _objParamCal.PremierJourDuMois.Date And
                            cor.IdPeriodeInJour = 1)) And Not cor.DernierJourLoc) Then

                        IndexCasePrem = 1
                        XDebutEvent = cor.XDebutCase + 1
                        YDebutEvent = cor.YDebutCase + 5

                    ElseIf ((cor.PremierJourLoc Or
                        (cor.DateCase.Date = _objParamCal.PremierJourDuMois.Date And
                            cor.IdPeriodeInJour = 1)) And
                        (cor.DernierJourLoc OrElse
                        (cor.DateCase.Date = _objParamCal.DernierJourDuMois.Date And
                            cor.IdPeriodeInJour = m_NbPeriodeInJour))) Then

                        ' A one-cell location is drawn immediately, with its height taken from the
                        ' cell inset by 5 pixels at the top and bottom, and becomes the selected
                        ' event.
                        IndexCasePrem = 1
                        XDebutEvent = cor.XDebutCase + 1
                        YDebutEvent = cor.YDebutCase + 5
                        XFinEvent = cor.XFinCase - 1
                        YFinEvent = cor.YFinCase - 5
                        m_IdEventSelected = cor.IdEvenementCase

                        DessineLocationSelectionnee(_objParamCal, cor.LibelleBarreEvent, XDebutEvent, YDebutEvent, XFinEvent - XDebutEvent, YFinEvent - YDebutEvent)

                        IndexCasePrem = 0

                    ElseIf Not cor.PremierJourLoc And
                        (cor.DernierJourLoc OrElse
                        (cor.DateCase.Date = _objParamCal.DernierJourDuMois.Date And
                            cor.IdPeriodeInJour = m_NbPeriodeInJour)) Then

                        ' The end cell completes the bar from the recorded start and sets
                        ' m_IdEventSelected to this cell's event.
                        IndexCasePrem += 1
                        XFinEvent = cor.XFinCase - 1
                        YFinEvent = cor.YFinCase - 5
                        m_IdEventSelected = cor.IdEvenementCase

                        DessineLocationSelectionnee(_objParamCal, cor.LibelleBarreEvent, XDebutEvent, YDebutEvent, XFinEvent - XDebutEvent, YFinEvent - YDebutEvent)

                        IndexCasePrem = 0

                    Else

                        ' Middle cells only increase the cell count from the start cell.
                        IndexCasePrem += 1


                    End If

                Next
            End If

        End If

    End Sub


End Class
