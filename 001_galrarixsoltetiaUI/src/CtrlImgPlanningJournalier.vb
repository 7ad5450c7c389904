' Builds the daily planning picture: for each chantier, one or two grids sit side by side, each
' made of 15-minute cells for a single day with one row per item, and each rental (Location) is
' drawn as a coloured bar. DessinePlanning runs the whole sequence. It loads the data, sizes the
' layout, and paints a blank grid into m_ImageCalendrierVierge while recording each cell's bounds
' and date in the calendar's CoordonneeList. It then matches those cells against the locations and
' paints the bars on the same bitmap. The two calendars are searched in parallel into
' lstCoordonneeTmp, and the bars are painted afterwards on the calling thread. Selected cells are
' painted on the separate m_ImageSelectionElement overlay.
Imports galrarix.soltetia.CoreStd
Imports System.Text
Imports System.Windows.Forms
Imports galrarix.soltetia.UiLibForm

''' <summary>
''' Daily variant of CtrlImgPlanningAbstract that overrides DessinePlanning and
''' DessineCasesSelectionnees; the pens, fonts, layout sizes and both bitmaps used here are
''' recreated on every DessinePlanning call.
''' </summary>
Public Class CtrlImgPlanningJournalier
    Inherits CtrlImgPlanningAbstract

#Region "Fields"


#End Region
    Sub New()

        ' Cet appel est nécessaire au concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub

#Region "Public methods"
    ''' <summary>
    ''' Procedure principale de dessin du planning
    ''' </summary>
    Public Overrides Sub DessinePlanning()

        ' Set for the whole redraw and cleared only after OnImagePlanningLoaded has run, so
        ' anything checking it still sees a redraw in progress during that notification.
        BlockEvent_WhileDessinePlanningEnCours = True

        Dim _sw As New Stopwatch
        Dim sb As New StringBuilder
        ' A selection start on or before 1 January 2000, such as an unset Date (1 January of year
        ' 1), skips the whole redraw, including InitialisePanneauMobile and OnImagePlanningLoaded.
        If m_CalendarSelectionStart > New Date(2000, 1, 1) Then
            ' The progress dialog counts ten steps; each stage below sets the next value, and the
            ' final value 10 is set only after the dialog has been hidden.
            Dim _prgBar As New CtrlProgressBarSimple
            _prgBar.ProgressBar1.Value = 0
            _prgBar.ProgressBar1.Maximum = 10
            _prgBar.TitreProgressBar = "Chargement planning, merci de patienter..."
            _prgBar.Label1.Text = ""
            _prgBar.Label1.Visible = False
            _prgBar.AfficheUniquementBoutonFermer = True
            Dim _frm As New FrmContainer(_prgBar)
            _frm.FormBorderStyle = FormBorderStyle.FixedDialog
            ' Location is the dialog's top-left corner, so the dialog starts at the middle of the
            ' working area rather than being centred on it.
            _frm.Location = New Point(My.Computer.Screen.WorkingArea.Width / 2, My.Computer.Screen.WorkingArea.Height / 2)
            _frm.Show()
            'Chargement complet de la liste interne des différentes DM
            DirectCast(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 1
            ' Everything after this depends on m_ListChantier; when it is Nothing or empty, the
            ' method goes straight to disposing the dialog.
            ChargeChantier(m_RestrictionAffichageIdChantier, m_RestrictionAffichageIdAgence)
            If m_ListChantier IsNot Nothing AndAlso m_ListChantier.Count > 0 Then
                'Permet d'initialiser la barre d'action temporelle pour la location et l'extension
                For Each _chantier As galrarix.soltetia.CoreStd.Chantier In m_ListChantier
                    ' A chantier without settings gets both calendars at once: number 1 (item
                    ' column plus hour cells) and number 2 (hour cells only). The code below reads
                    ' ParamCal2 wherever ParamCal1 exists, so the two must be created together.
                    If _chantier.ParamCal1 Is Nothing Then
                        _chantier.ParamCal1 = New galrarix.soltetia.CoreStd.ParametrageCalendrier
                        _chantier.ParamCal1.IdCalendrier = 1
                        _chantier.ParamCal1.IdChantier = _chantier.IdChantier
                        _chantier.ParamCal2 = New galrarix.soltetia.CoreStd.ParametrageCalendrier
                        _chantier.ParamCal2.IdCalendrier = 2
                        _chantier.ParamCal2.IdChantier = _chantier.IdChantier
                    End If
                Next
                'Permet d'initialiser l'ensemble des variables de gestion de l'affichage/impression
                InitialiseInterface()
                'Permet de charger entièrement les dates de début et fin de chaque journée, celle ci peut varier en fonction
                'de la journée
                ChargeJourFerie()
                'Permet de charger toutes les agences utilisées par la DM
                ChargeAgence()
                DirectCast(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2
                'Permet d'affecter les premier et dernier jour du calendrier journalier
                For Each _chantier As galrarix.soltetia.CoreStd.Chantier In m_ListChantier
                    initialise_date(_chantier)
                Next
                'Rempli la liste de toutes les locations sur la période du calendrier
                ChargeAllLocationInPeriodeCal1()
                'S'il y a deux planning à afficher, on va charger toutes les locations à partir de la date de retour
                'de location de la période de fin du second planning
                If m_NbPlanningAAfficher = 2 Then
                    ' The second calendar's locations are loaded only when two plannings are
                    ' shown, while calendar 2's blank grid is still painted below in either case.
                    ChargeAllLocationInPeriodeCal2()
                End If

                'On supprime toutes les items afin qu'ils soient rechargés uniquement avec les items louer et ajouter
                'au planning
                m_ListAllItem = Nothing
                'Libération de mémoire de la liste de lien entre item et chantier
                m_ListAllLienItemChantier = Nothing
                'On vide la liste des chantiers avec item afin qu'elle soit rechargée avec uniquement les chantiers ayant
                'une location
                m_ListChantierAvecItem.Clear()
                DirectCast(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 3
                'Chargement de la liste des item du chantier en cours, en fonction des locations trouvée
                For Each _chantier As Chantier In m_ListChantier
                    ChargeItemDuChantier(_chantier)
                Next

                'Si aucun item, c'est qu'il n'y a pas encore de location, alors on recopie la liste de tous les chantiers
                'dans la liste des chantier avec item
                If m_ListChantierAvecItem.Count = 0 Then
                    ' With no chantier holding an item, the same list object as m_ListChantier is
                    ' used, so locations are still loaded for every chantier.
                    m_ListChantierAvecItem = m_ListChantier
                End If
                DirectCast(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4
                'Chargement des locations sur la période pour chaque chantier
                For Each _chantier As Chantier In m_ListChantierAvecItem
                    ChargeLocationDuChantier(_chantier)
                Next
                DirectCast(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 5
                ' Layout stays suspended while the calendars are sized and painted, and is resumed
                ' only after the dialog is hidden.
                Me.SuspendLayout()
                DirectCast(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6
                ' Pens, fonts and string formats must exist before any painting below.
                ' Initialise_ImgCalendrier must also run before DessineImgCalendrierVierge,
                ' because it creates the bitmap that method draws into.
                Initialise_PenBrushFont()
                Initialise_ImgCalendrier()
                DirectCast(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 7
                'Dessine une vue vierge du calendrier
                For Each _chantier As galrarix.soltetia.CoreStd.Chantier In ListChantier
                    ' Painting each blank grid also rebuilds that calendar's CoordonneeList, which
                    ' the cell search below reads.
                    DessineImgCalendrierVierge(_chantier.ParamCal1)
                    DessineImgCalendrierVierge(_chantier.ParamCal2)
                Next
                DirectCast(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
                ' The two searches run at the same time, and each writes only to the
                ' ParametrageCalendrier objects of its own calendar number. Parallel.Invoke
                ' returns only when both have finished, so the bars drawn next see complete
                ' lstCoordonneeTmp lists.
                Parallel.Invoke(New Action(AddressOf ChercheCaseUtiliseeCalendrier1),
                                New Action(AddressOf ChercheCaseUtiliseeCalendrier2))
                ' Bars are painted one calendar after another on this thread, all into the single
                ' shared bitmap m_ImageCalendrierVierge.
                For Each _chantier As galrarix.soltetia.CoreStd.Chantier In ListChantier
                    RegroupeCaseUtiliseeAndDessineBarreEvent(_chantier.ParamCal1)
                    RegroupeCaseUtiliseeAndDessineBarreEvent(_chantier.ParamCal2)
                Next
                DirectCast(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 9
                'Première ImageBox est donc toujours affectée à la 1ere image Vierge !!!
                PictureBoxCal1Vierge.Image = m_ImageCalendrierVierge
                _frm.Hide()
                Me.ResumeLayout()
                DirectCast(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
                EffaceImgSelection()
            End If
            ' Disposed whether or not any chantier was loaded, which also closes the dialog in the
            ' branch where it was never hidden.
            _frm.Dispose()

            ' Runs for every redraw that passed the date check, even when no chantier was found.
            InitialisePanneauMobile()
            MyBase.OnImagePlanningLoaded()
        End If


        BlockEvent_WhileDessinePlanningEnCours = False
    End Sub

#End Region

#Region "Private methods"
    ''' <summary>
    ''' Procédure permettant d'instancier les différents outils graphique tels que les pinceaux, crayon, police de caractère
    ''' </summary>
    Private Sub Initialise_PenBrushFont()
        ' Every format starts with NoClip so text may overflow its layout rectangle; the presets
        ' differ only in horizontal (Alignment) or vertical (LineAlignment) placement.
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
        ' Assigning FormatFlags replaces NoClip with DirectionVertical for this format, so its
        ' text runs vertically and is clipped to the layout rectangle.
        m_FormatTextVerticalAndMiddle.FormatFlags = StringFormatFlags.DirectionVertical

        m_PenForJourNormal = New Pen(Color.DarkRed, 1)
        m_PenForJourWeekEnd = New Pen(Color.DarkSlateBlue, 1)
        m_PenForNomMois = New Pen(Color.Red, 1)
        m_PenForNomItem = New Pen(Color.Red, 1)
        m_PenForJourCaseDeTravail = New Pen(Color.RoyalBlue, 1)
        m_PenForBarreEvent = New Pen(Color.Green, 1)
        m_PenForLocationSelected = New Pen(Color.DeepPink, 3)
        m_PenForCaseSelected = New Pen(Color.Red, 1)
        m_PenForContourPlanning = New Pen(Color.Red, 3)
        m_BrushForJourNormalInBarreTitre = New SolidBrush(Color.DarkGreen)
        m_BrushForRemplissageJourNormalInBarreTitre = New SolidBrush(Color.Beige)
        m_BrushForRemplissageJourWeekendInBarreTitre = New SolidBrush(Color.Khaki)
        m_BrushForJourWeekendInBarreTitre = New SolidBrush(Color.DarkOliveGreen)
        m_BrushForNomMois = New SolidBrush(Color.White)
        m_BrushForRemplissageNomMois = New SolidBrush(Color.LightSalmon)
        m_BrushForNomItem = New SolidBrush(Color.DarkSlateGray)
        m_BrushForRemplissageNomItem = New SolidBrush(Color.LightSkyBlue)
        m_BrushForJourCaseTravail = New SolidBrush(Color.LightPink)
        m_BrushForRemplissageBarreEvent = New SolidBrush(Color.Bisque)
        m_BrushForTexteBarreEvent = New SolidBrush(Color.Black)
        m_BrushForRemplissageLocationSelected = New SolidBrush(Color.SlateGray)
        m_BrushForTexteLocationSelected = New SolidBrush(Color.White)
        m_BrushForCaseSelected = New SolidBrush(Color.Yellow)
        m_BrushForRemplissageJourNormalInCaseTravail = New SolidBrush(Color.FloralWhite)
        m_BrushForRemplissageJourWeekendInCaseTravail = New SolidBrush(Color.Khaki)
        ' An alpha of 40 out of 255 makes the selection fill a faint blue that leaves the cell
        ' underneath visible.
        m_BrushForRemplissageCaseSelected = New SolidBrush(Color.FromArgb(40, 0, 0, 255))
        ' Reads m_CouleurFondPlanning at call time, so a background colour change shows from the
        ' next redraw.
        m_BrushCouleurFondPlanning = New SolidBrush(m_CouleurFondPlanning)

        ' Sizes are in points; the 6-point Courier font is the one that labels the minutes inside
        ' each 20-pixel-wide work cell.
        m_FontForLettreJourNormal = New Font("Courier New", 8, FontStyle.Regular, GraphicsUnit.Point)
        m_FontForLettreHeure = New Font("Verdana", 8, FontStyle.Regular, GraphicsUnit.Point)
        m_FontForLettreQuartHeure = New Font("Verdana", 10, FontStyle.Regular, GraphicsUnit.Point)
        m_FontForLettreJourWeekEnd = New Font("Courier New", 8, FontStyle.Bold, GraphicsUnit.Point)
        m_FontForNomMois = New Font("Verdana", 10, FontStyle.Bold, GraphicsUnit.Point)
        m_FontForNomItem = New Font("Verdana", 7, FontStyle.Bold, GraphicsUnit.Point)
        m_FontForJourCaseTravail = New Font("Courier New", 6, FontStyle.Regular, GraphicsUnit.Point)
        m_FontForBarreEvent = New Font("Verdana", 8, FontStyle.Regular, GraphicsUnit.Point)
        m_FontForLocationSelected = New Font("Verdana", 8, FontStyle.Regular, GraphicsUnit.Point)
        m_FontForNomItemHorsLoc = New Font("Verdana", 7, FontStyle.Strikeout, GraphicsUnit.Point)
    End Sub

    ''' <summary>
    ''' Sets the fixed pixel layout, then computes the total height and each chantier's calendar
    ''' geometry. The bitmaps are allocated only after that, because their size comes from those
    ''' results.
    ''' </summary>
    Private Sub Initialise_ImgCalendrier()
        m_MargeX = 10
        m_MargeY = 10
        m_HauteurLigneNomJour = 25
        m_LargeurCaseHeure = 20
        m_HauteurLigneHeureJour = 50
        m_EspaceEntreCalendrier = 10
        m_EspaceEntreChantier = 50

        DetermineHauteurImgCalendrier()
        Initialise_ImgParamDeChaqueChantier()

        ' Both bitmaps have one size, so a coordinate stored in CoordonneeList addresses the same
        ' pixel in the grid and in the overlay; in a new ARGB bitmap, every pixel not painted
        ' stays transparent.
        m_ImageCalendrierVierge = New System.Drawing.Bitmap(m_LargeurImgCalendrier, m_HauteurImgCalendrier, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        m_ImageSelectionElement = New System.Drawing.Bitmap(m_LargeurImgCalendrier, m_HauteurImgCalendrier, System.Drawing.Imaging.PixelFormat.Format32bppArgb)

        ' Places the splitter 30 pixels beyond the control's own width.
        SplitContainer1.SplitterDistance = Me.Width + 30
    End Sub

    ''' <summary>
    ''' Lays out every chantier as a horizontal band. Calendar 1 is on the left, calendar 2 is
    ''' placed right of it, and each band is stacked below the previous one.
    ''' DetermineHauteurImgCalendrier must have set HauteurTotalChantier first, because that value
    ''' moves _PositionProchainY.
    ''' </summary>
    Private Sub Initialise_ImgParamDeChaqueChantier()
        Dim _margetDuBas As Integer = 0
        Dim _PositionProchainY As Integer = 0
        For Each _chantier As Chantier In m_ListChantier
            ' Without a configured start of day, the grid starts at 05:00; the grid itself only
            ' reads the Hour of this value, so the 1900 date is never drawn.
            If m_AppContext.HeureDebutJournee IsNot Nothing Then
                _chantier.ParamCal1.PremiereHeureCalendrier = m_AppContext.HeureDebutJournee.Value
            Else
                _chantier.ParamCal1.PremiereHeureCalendrier = New Date(1900, 1, 1, 5, 0, 0)
            End If

            If m_AppContext.HeureFinJournee IsNot Nothing Then
                _chantier.ParamCal1.DerniereHeureCalendrier = m_AppContext.HeureFinJournee.Value
            Else
                _chantier.ParamCal1.DerniereHeureCalendrier = New Date(1900, 1, 1, 22, 0, 0)
            End If

            ' Whole hours from start to end: the default 05:00 to 22:00 gives 17.
            _chantier.ParamCal1.NbHeureDansJour = DateDiff(DateInterval.Hour, _chantier.ParamCal1.PremiereHeureCalendrier, _chantier.ParamCal1.DerniereHeureCalendrier)
            ' Four 15-minute cells per hour; the factor 4 in the width formulas below assumes this
            ' split.
            _chantier.ParamCal1.AmplitudeMinuteCase = 15
            _chantier.ParamCal1.MargeX = m_MargeX
            ' Each band starts below the previous ones: with two chantiers, the second gets MargeY
            ' = 10 + H1 + EspaceEntreChantier, where H1 is the first chantier's
            ' HauteurTotalChantier.
            _chantier.ParamCal1.MargeY = m_MargeY + _PositionProchainY
            _chantier.ParamCal1.LargeurCaseItem = 250
            _chantier.ParamCal1.HauteurLigneNomJour = m_HauteurLigneNomJour
            _chantier.ParamCal1.HauteurLigneHeureJour = m_HauteurLigneHeureJour
            _chantier.ParamCal1.LargeurCaseHeure = m_LargeurCaseHeure
            _chantier.ParamCal1.HauteurLigne = m_HauteurLigneItem
            ' With the defaults, 10 + 250 + 20 × 17 × 4 = 1620 pixels, which is the right edge of
            ' the last hour cell.
            _chantier.ParamCal1.XFinCalendrier = _chantier.ParamCal1.MargeX + _chantier.ParamCal1.LargeurCaseItem + _chantier.ParamCal1.LargeurCaseHeure * _chantier.ParamCal1.NbHeureDansJour * 4
            _chantier.ParamCal1.YFinCalendrier = _chantier.ParamCal1.MargeY + _chantier.ParamCal1.HauteurLigneNomJour + _chantier.ParamCal1.HauteurLigneHeureJour + _chantier.ParamCal1.ItemList.Count * _chantier.ParamCal1.HauteurLigne
            ' _margetDuBas is 0, so the image size equals the grid's end coordinates.
            _chantier.ParamCal1.LargeurImgCalendrier = CInt(_chantier.ParamCal1.XFinCalendrier) + _margetDuBas
            _chantier.ParamCal1.HauteurImgCalendrier = CInt(_chantier.ParamCal1.YFinCalendrier) + _margetDuBas
            ' Width of the date header, from the end of the item column to the image's right edge:
            ' 1620 − 250 − 10 = 1360 with the defaults.
            _chantier.ParamCal1.LargeurLigneNomJour = _chantier.ParamCal1.LargeurImgCalendrier - _chantier.ParamCal1.LargeurCaseItem - _chantier.ParamCal1.MargeX - _margetDuBas
            ' Once the loop ends, this refers to the last chantier's settings.
            m_CurrentParamCal1 = _chantier.ParamCal1


            If m_AppContext.HeureDebutJournee IsNot Nothing Then
                _chantier.ParamCal2.PremiereHeureCalendrier = m_AppContext.HeureDebutJournee.Value
            Else
                _chantier.ParamCal2.PremiereHeureCalendrier = New Date(1900, 1, 1, 5, 0, 0)
            End If

            If m_AppContext.HeureFinJournee IsNot Nothing Then
                _chantier.ParamCal2.DerniereHeureCalendrier = m_AppContext.HeureFinJournee.Value
            Else
                _chantier.ParamCal2.DerniereHeureCalendrier = New Date(1900, 1, 1, 22, 0, 0)
            End If

            _chantier.ParamCal2.NbHeureDansJour = DateDiff(DateInterval.Hour, _chantier.ParamCal2.PremiereHeureCalendrier, _chantier.ParamCal2.DerniereHeureCalendrier)
            _chantier.ParamCal2.AmplitudeMinuteCase = 15
            _chantier.ParamCal2.MargeY = m_MargeY + _PositionProchainY
            ' Calendar 2 has no item column and starts EspaceEntreCalendrier pixels right of
            ' calendar 1's end.
            _chantier.ParamCal2.LargeurCaseItem = 0
            _chantier.ParamCal2.MargeX = _chantier.ParamCal1.XFinCalendrier + EspaceEntreCalendrier
            _chantier.ParamCal2.HauteurLigneNomJour = m_HauteurLigneNomJour
            _chantier.ParamCal2.HauteurLigneHeureJour = m_HauteurLigneHeureJour
            _chantier.ParamCal2.LargeurCaseHeure = m_LargeurCaseHeure
            _chantier.ParamCal2.HauteurLigne = m_HauteurLigneItem
            ' With the defaults, this is MargeX + 1360, since the item column width is 0.
            _chantier.ParamCal2.XFinCalendrier = _chantier.ParamCal2.MargeX + _chantier.ParamCal2.LargeurCaseItem + _chantier.ParamCal2.LargeurCaseHeure * _chantier.ParamCal2.NbHeureDansJour * 4
            ' Shares calendar 1's bottom edge so the two grids of a chantier line up row for row.
            _chantier.ParamCal2.YFinCalendrier = _chantier.ParamCal1.YFinCalendrier
            ' Only the grid's own width plus the gap, 1360 + EspaceEntreCalendrier with the
            ' defaults; calendar 1's width is instead measured from the image's left edge.
            _chantier.ParamCal2.LargeurImgCalendrier = _chantier.ParamCal2.XFinCalendrier - _chantier.ParamCal2.MargeX + EspaceEntreCalendrier
            _chantier.ParamCal2.HauteurImgCalendrier = CInt(_chantier.ParamCal2.YFinCalendrier) + _margetDuBas
            ' One hour-cell width (20 px) wider than LargeurImgCalendrier, so calendar 2's date
            ' band and hour ruler reach past its last cell.
            _chantier.ParamCal2.LargeurLigneNomJour = _chantier.ParamCal2.LargeurImgCalendrier + m_LargeurCaseHeure
            m_CurrentParamCal2 = _chantier.ParamCal2


            ' HauteurTotalChantier was set by DetermineHauteurImgCalendrier; a chantier whose
            ' LstItemRattacher is Nothing keeps whatever value it already held.
            _PositionProchainY += _chantier.ParamCal1.HauteurTotalChantier + EspaceEntreChantier

            ' Each pass overwrites this value, but every chantier gets the same widths from the
            ' same day hours and constants, so the last value fits all bands.
            m_LargeurImgCalendrier = _chantier.ParamCal1.LargeurImgCalendrier + _chantier.ParamCal2.LargeurImgCalendrier + 20
        Next
    End Sub

    ''' <summary>
    ''' Totals the image height: each chantier contributes one margin, one date row, one hour row
    ''' and one gap between chantiers, plus one row per attached item. For example, with
    ''' m_HauteurLigneItem = h and two chantiers of 3 and 5 items: 2 × (10 + 25 + 50 + 50) + 8h =
    ''' 270 + 8h. It also stores each chantier's band height in both of its calendars.
    ''' </summary>
    Protected Sub DetermineHauteurImgCalendrier()
        Dim _nombreChantier As Integer = ListChantier.Count
        Dim _hauteurTotalNomJour As Integer = m_HauteurLigneNomJour * _nombreChantier
        Dim _hauteurTotalHeure As Integer = m_HauteurLigneHeureJour * _nombreChantier
        Dim _hauteurTotalMarge As Integer = m_MargeY * _nombreChantier
        Dim _hauteurTotalAllItem As Integer = 0
        For Each _chantier As galrarix.soltetia.CoreStd.Chantier In m_ListChantier
            ' A chantier with LstItemRattacher Nothing adds no item rows and leaves its
            ' HauteurTotalChantier unchanged.
            If _chantier.LstItemRattacher IsNot Nothing Then
                _hauteurTotalAllItem = _hauteurTotalAllItem + m_HauteurLigneItem * _chantier.LstItemRattacher.Count
                _chantier.ParamCal1.HauteurTotalChantier = m_HauteurLigneItem * _chantier.LstItemRattacher.Count + m_HauteurLigneNomJour + m_HauteurLigneHeureJour
                _chantier.ParamCal2.HauteurTotalChantier = m_HauteurLigneItem * _chantier.LstItemRattacher.Count + m_HauteurLigneNomJour + m_HauteurLigneHeureJour
            End If
        Next
        m_HauteurImgCalendrier = _hauteurTotalMarge + _hauteurTotalNomJour + _hauteurTotalHeure + _hauteurTotalAllItem + (_nombreChantier * m_EspaceEntreChantier)
    End Sub

    ''' <summary>
    ''' Appends one entry to the calendar's CoordonneeList for a drawn rectangle: its calendar,
    ''' chantier, item and column index, its corners and its date. Header and item-name entries are
    ''' stored with CaseSelectionnable False and a 1900 date, which keeps them out of selection
    ''' drawing and out of the location search.
    ''' </summary>
    Private Sub RenseigneListeCoordoneeCalendrier(ByVal _objParamCal As ParametrageCalendrier, _IdItem As Integer, _idCase As Integer, ByVal _xDebutCase As Single, ByVal _yDebutCase As Single, ByVal _xFinCase As Single, ByVal _yFinCase As Single, _dateCase As Date, _caseSelectionnable As Boolean, _caseEstNomItem As Boolean, _caseEstCodeChantier As Boolean)
        Dim _coordonnee As New CoordonneeCalendrier
        _coordonnee.IdCalendrier = _objParamCal.IdCalendrier
        _coordonnee.IdItem = _IdItem
        _coordonnee.IdChantier = _objParamCal.IdChantier
        _coordonnee.IdCase = _idCase
        _coordonnee.XDebutCase = _xDebutCase
        _coordonnee.XFinCase = _xFinCase
        _coordonnee.YDebutCase = _yDebutCase
        _coordonnee.YFinCase = _yFinCase
        _coordonnee.DateCase = _dateCase
        _coordonnee.DateCase.ToLocalTime()
        _coordonnee.CaseSelectionnable = _caseSelectionnable
        _coordonnee.CaseEstNomItem = _caseEstNomItem
        _coordonnee.NumLigneDoublon = 0
        _objParamCal.CoordonneeList.Add(_coordonnee)
    End Sub

    ''' <summary>
    ''' Permet de créer un calendrier vierge en fonction des paramètres
    ''' </summary>
    ''' <param name="_objParamCal">Paramètre du calendrier</param>
    Private Sub DessineImgCalendrierVierge(ByVal _objParamCal As ParametrageCalendrier)

        ' Paints one calendar's blank grid into the shared m_ImageCalendrierVierge and rebuilds
        ' its CoordonneeList in the same pass, so list entries and painted cells match one to one.
        Dim _g = System.Drawing.Graphics.FromImage(m_ImageCalendrierVierge)

        _g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        _g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        _g.CompositingQuality = Drawing.Drawing2D.CompositingQuality.HighQuality

        '****************************************************************************************
        '********************************* Rectangle Jour de la semaine *************************
        '****************************************************************************************

        Dim CotePremierY = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
        ' Names ending in Y hold horizontal positions and names ending in X hold vertical ones, as
        ' the Rectangle calls below show.
        Dim CotePremierX = _objParamCal.MargeY
        Dim CotePremierWidth = _objParamCal.LargeurLigneNomJour
        Dim CotePremierHeight = _objParamCal.HauteurLigneNomJour
        Dim CoteSecondY = _objParamCal.MargeX
        Dim CoteSecondX = _objParamCal.MargeY + _objParamCal.HauteurLigneNomJour
        Dim CoteSecondWidth = _objParamCal.LargeurCaseItem
        Dim CoteSecondHeight = _objParamCal.HauteurLigneHeureJour

        Dim CoteTroisiemeY = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
        Dim CoteTroisiemeX = _objParamCal.MargeY + _objParamCal.HauteurLigneNomJour
        Dim CoteTroisiemeWidth = _objParamCal.LargeurCaseHeure
        Dim CoteTroisiemeHeight = _objParamCal.HauteurLigneHeureJour
        Dim CoteSeptiemeY = _objParamCal.MargeX
        Dim CoteSeptiemeX = _objParamCal.MargeY + _objParamCal.HauteurLigneNomJour + _objParamCal.HauteurLigneHeureJour
        Dim CoteSeptiemeWidth = _objParamCal.LargeurCaseItem
        Dim CoteSeptiemeHeight = _objParamCal.HauteurLigne
        Dim CoteCinquiemeY = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
        Dim CoteCinquiemeX = CoteSeptiemeX
        Dim CoteCinquiemeWidth = _objParamCal.LargeurCaseHeure
        Dim CoteCinquiemeHeight = _objParamCal.HauteurLigne

        _objParamCal.HauteurLignejourSemaine = 20


        '****************************************************************************************
        '*************************************** Dessin du calendrier ***************************
        '****************************************************************************************
        Dim XDebutCol As Single
        Dim YDebutLig As Single
        Dim XFinCol As Single
        Dim YFinLig As Single
        Dim IdCase As Short = 0


        Dim PartieDatetimeMois As New PersoDateTools
        initialise_date(_objParamCal)

        ' Cleared before refilling so that entries from a previous layout do not remain; the
        ' search passes read this list afterwards.
        _objParamCal.CoordonneeList.Clear()
        DessineNomJour(_g, _objParamCal, CotePremierY, CotePremierX, CotePremierWidth, CotePremierHeight)
        XFinCol = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
        YFinLig = _objParamCal.MargeY + _objParamCal.HauteurLigneNomJour

        'Rempli la liste CoordonneeCalendrier
        Dim IdXCase As Short
        ' IdXCase is still 0 here, so both header entries carry column 0 and item 0.
        RenseigneListeCoordoneeCalendrier(_objParamCal, 0, IdXCase, CotePremierY, CotePremierX, XFinCol, YFinLig, New Date(1900, 1, 1), False, False, False)

        DessineRectangleAvantHeureJour(_g, _objParamCal, CoteSecondY, CoteSecondX, CoteSecondWidth, CoteSecondHeight)
        'Rempli la liste CoordonneeCalendrier
        RenseigneListeCoordoneeCalendrier(_objParamCal, 0, IdXCase, CoteSecondY, CoteSecondX, CoteSecondY + CoteSecondWidth, CoteSecondX + CoteSecondHeight, New Date(1900, 1, 1), False, False, True)


        DessineLigneHeureJour(_g, _objParamCal, CoteTroisiemeY, CoteTroisiemeX, CoteTroisiemeWidth, CoteTroisiemeHeight)


        Dim DateEnregistrementCalendrier As Date
        ' Rows are numbered from 1 in ItemList order; row n's top is MargeY + 25 + 50 + (n − 1) ×
        ' HauteurLigne.
        For Each _PIt As Item In _objParamCal.ItemList
            'Pour chaque nouvel item, on remet à zéro l'IdCase
            IdCase += 1
            IdXCase = 0
            Dim HeureDebutCalendrier As Integer = _objParamCal.PremiereHeureCalendrier.Hour

            XDebutCol = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
            YDebutLig = _objParamCal.MargeY + _objParamCal.HauteurLigneNomJour + _objParamCal.HauteurLigneHeureJour + (IdCase * _objParamCal.HauteurLigne)
            'Rempli la liste CoordonneeCalendrier
            RenseigneListeCoordoneeCalendrier(_objParamCal, _PIt.IdItem, IdXCase, CoteSeptiemeY, CoteSeptiemeX, XDebutCol, YDebutLig, New Date(1900, 1, 1), False, True, False)

            'Dessins des cases d'entête d'item
            DessineNomItem(_PIt, _g, _objParamCal, CoteSeptiemeY, CoteSeptiemeX, CoteSeptiemeWidth, CoteSeptiemeHeight)

            'Dessins des cases de travail
            IdXCase = 0
            ' One pass per hour and four per quarter: 17 hours give 68 work cells per row, so
            ' three items yield 2 + 3 × (1 + 68) = 209 list entries.
            For CptHeure As Short = 1 To _objParamCal.NbHeureDansJour
                ' An hour counter that reaches 24 restarts at 1 before the Date is built, because
                ' the Date constructor accepts hours 0 to 23 only.
                If HeureDebutCalendrier = 24 Then
                    HeureDebutCalendrier = 1
                End If
                For CptQH = 0 To 3
                    'Enregistrement de la date. On incrémente le minutage de 15 minutes
                    IdXCase = IdXCase + 1
                    ' Cell dates combine the calendar's current day with the hour and quarter:
                    ' 05:00, 05:15, 05:30, 05:45, then 06:00.
                    DateEnregistrementCalendrier = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, _objParamCal.JourCourant, HeureDebutCalendrier, (CptQH * 15), 0)

                    ' Right edge of this cell: cell k of a row ends at MargeX + LargeurCaseItem +
                    ' k × 20, so cell 1 of calendar 1 spans 260 to 280 with the defaults.
                    XDebutCol = _objParamCal.MargeX + _objParamCal.LargeurCaseItem + (IdXCase * _objParamCal.LargeurCaseHeure)
                    YDebutLig = _objParamCal.MargeY + _objParamCal.HauteurLigneNomJour + _objParamCal.HauteurLigneHeureJour + (_objParamCal.HauteurLigne * CInt(IdCase))
                    'Rempli la liste CoordonneeCalendrier
                    RenseigneListeCoordoneeCalendrier(_objParamCal, _PIt.IdItem, IdXCase, CoteCinquiemeY, CoteCinquiemeX, XDebutCol, YDebutLig, DateEnregistrementCalendrier, True, False, False)

                    DessineCaseDeTravail(DateEnregistrementCalendrier, _g, _objParamCal, CoteCinquiemeY, CoteCinquiemeX, CoteCinquiemeWidth, CoteCinquiemeHeight)
                    ' The left edge advances by one cell width here, and is reset to the start of
                    ' the grid after each row.
                    CoteCinquiemeY = CoteCinquiemeY + _objParamCal.LargeurCaseHeure
                Next
                HeureDebutCalendrier = HeureDebutCalendrier + 1
            Next
            CoteSeptiemeX = CoteSeptiemeX + _objParamCal.HauteurLigne
            CoteCinquiemeX = CoteSeptiemeX
            CoteCinquiemeY = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
        Next
        _g.Dispose()
    End Sub

    ''' <summary>
    ''' Permet de dessiner une case de travail de taille variable en fonction des paramètres
    ''' </summary>
    ''' <param name="_dateCase">Date correspondant à la case</param>
    ''' <param name="_g">Graphics servant au dessin</param>
    ''' <param name="_objParamCal">Paramètre du calendrier</param>
    ''' <param name="_xDebutCase">abscisse du point de début</param>
    ''' <param name="_yDebutCase">ordonnée du point de début</param>
    ''' <param name="_largeurCase">Largeur de la case</param>
    ''' <param name="_hauteurCase">hauteur de la case</param>
    Private Sub DessineCaseDeTravail(ByVal _dateCase As Date, ByVal _g As Graphics, ByVal _objParamCal As ParametrageCalendrier, ByVal _xDebutCase As Single, ByVal _yDebutCase As Single, ByVal _largeurCase As Single, ByVal _hauteurCase As Single)
        ' Draws one work cell: an outline, a fill, then the cell's minute (0, 15, 30 or 45)
        ' centred in the 6-point font. A new pen and new brushes are created and disposed for
        ' every cell.
        Dim CaseJour As New Rectangle(_xDebutCase, _yDebutCase, _largeurCase, _hauteurCase)
        Dim BroBeige As New SolidBrush(Color.Beige)
        Dim BroJaune As New SolidBrush(Color.Khaki)
        Dim BroJauneJaune As New SolidBrush(Color.DarkKhaki)
        Dim PenForJourCaseDeTravail As New Pen(Color.RoyalBlue, 1)

        _g.DrawRectangle(PenForJourCaseDeTravail, CaseJour)
        _g.FillRectangle(BroBeige, CaseJour)
        _g.DrawString(_dateCase.Minute.ToString, m_FontForJourCaseTravail, BrushForJourCaseTravail, CaseJour, m_FormatTextMiddleAndCenter)
        BroBeige.Dispose()
        BroJaune.Dispose()
        BroJauneJaune.Dispose()
        PenForJourCaseDeTravail.Dispose()

    End Sub

    ''' <summary>
    ''' Paints the hour ruler above the work cells. It draws a light grey band, then a tick and a
    ''' label at each cell's left edge: hours as "5h", and quarters as "15", "30" and "45" lower
    ''' down with shorter ticks. It ends with a closing hour label at the grid's right edge.
    ''' </summary>
    Private Sub DessineLigneHeureJour(ByVal _g As Graphics, ByVal _objParamCal As ParametrageCalendrier, ByVal _xDebutCase As Single, ByVal _yDebutCase As Single, ByVal _largeurCase As Single, ByVal _hauteurCase As Single)
        Dim CaseJour As Rectangle
        Dim IdCase As Short = 0

        Dim PartieDatetimeMois As New PersoDateTools

        Dim HeureDebutCalendrier As Integer = _objParamCal.PremiereHeureCalendrier.Hour
        Dim DateEnregistrementCalendrier As Date


        _g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        _g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        _g.CompositingQuality = Drawing.Drawing2D.CompositingQuality.HighQuality

        ' The band width is LargeurLigneNomJour rather than the cell count, so on calendar 2 it
        ' extends past the last cell.
        Dim RectLongDate As New Rectangle(_xDebutCase, _yDebutCase, _objParamCal.LargeurLigneNomJour, _hauteurCase)
        _g.DrawRectangle(m_PenForNomMois, RectLongDate)
        _g.FillRectangle(Brushes.LightGray, RectLongDate)

        For CptHeure = 1 To _objParamCal.NbHeureDansJour
            If HeureDebutCalendrier = 24 Then
                HeureDebutCalendrier = 1
            End If
            For CptQH = 0 To 3
                'Enregistrement de la date. On incrémente le minutage de 15 (ou 30) minutes en fonction du nombre d'heures
                IdCase += 1
                DateEnregistrementCalendrier = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, _objParamCal.JourCourant, HeureDebutCalendrier, (_objParamCal.AmplitudeMinuteCase * CptQH), 0)
                If CptQH = 0 Then
                    ' Labels are centred on the given point, so each one sits on the tick at its
                    ' cell's left edge; hour ticks start 25 px down and quarter ticks 45 px down.
                    _g.DrawString(HeureDebutCalendrier.ToString & "h", m_FontForLettreHeure, Brushes.Maroon, _xDebutCase, _yDebutCase + 10, m_FormatTextMiddleAndCenter)
                    _g.DrawLine(Pens.AliceBlue, _xDebutCase, _yDebutCase + 25, _xDebutCase, _yDebutCase + _hauteurCase)
                Else
                    _g.DrawString((_objParamCal.AmplitudeMinuteCase * CptQH).ToString, m_FontForLettreQuartHeure, Brushes.Olive, _xDebutCase, _yDebutCase + 30, m_FormatTextMiddleAndCenter)
                    _g.DrawLine(Pens.AliceBlue, _xDebutCase, _yDebutCase + 45, _xDebutCase, _yDebutCase + _hauteurCase)
                End If
                _xDebutCase = _xDebutCase + _objParamCal.LargeurCaseHeure
            Next
            HeureDebutCalendrier = HeureDebutCalendrier + 1
        Next
        ' After the loop, _xDebutCase sits at the grid's right edge. That cell is filled with the
        ' planning background colour and gets the closing label, "22h" for the default 05:00 to
        ' 22:00 day.
        CaseJour = New Rectangle(_xDebutCase, _yDebutCase, _largeurCase, _hauteurCase)
        _g.FillRectangle(m_BrushCouleurFondPlanning, CaseJour)

        _g.DrawString(HeureDebutCalendrier.ToString & "h", m_FontForLettreHeure, Brushes.Maroon, _xDebutCase, _yDebutCase + 10, m_FormatTextMiddleAndCenter)
        _g.DrawLine(Pens.AliceBlue, _xDebutCase, _yDebutCase + 25, _xDebutCase, _yDebutCase + _hauteurCase)

    End Sub


    ''' <summary>
    ''' Only calendar 1 has this box left of the hour ruler; it shows the chantier's CodeAffaire
    ''' and, through AjouteCouleurAgence, the agency colour, while calendar 2 gets nothing here.
    ''' </summary>
    Private Sub DessineRectangleAvantHeureJour(ByVal _g As Graphics, ByVal _objParamCal As ParametrageCalendrier, ByVal _xDebutCase As Single, ByVal _yDebutCase As Single, ByVal _largeurCase As Single, ByVal _hauteurCase As Single)

        _g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        _g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        _g.CompositingQuality = Drawing.Drawing2D.CompositingQuality.HighQuality
        Dim RectAvantJourSemaine As Rectangle
        Dim PenForLigneMoisYJourSemaine As New Pen(Color.Red, 1)
        Dim BroFondJourSemaineMoisY As New SolidBrush(Color.Silver)
        Dim BroFondJourSemaine As New SolidBrush(Color.DarkSlateGray)

        If _objParamCal.IdCalendrier = 1 Then
            RectAvantJourSemaine = New Rectangle(_xDebutCase, _yDebutCase, _largeurCase, _hauteurCase)
            _g.DrawRectangle(PenForLigneMoisYJourSemaine, RectAvantJourSemaine)
            _g.FillRectangle(BroFondJourSemaineMoisY, RectAvantJourSemaine)
            ' GetById must find the chantier, because CodeAffaire is read from its result without
            ' a check.
            _g.DrawString(m_ListChantier.GetById(_objParamCal.IdChantier).CodeAffaire, m_FontForNomMois, BroFondJourSemaine, RectAvantJourSemaine, m_FormatTextMiddleAndCenter)
            AjouteCouleurAgence(_g, _objParamCal, _xDebutCase, _yDebutCase, _largeurCase, _hauteurCase, RectAvantJourSemaine)
        End If
    End Sub

    ''' <summary>
    ''' Each early exit leaves the box without agency colour: when a list, the chantier, its agency
    ''' or the colour string is missing. The colour string is converted with CInt into a packed ARGB
    ''' integer, so it must hold a number, or CInt throws.
    ''' </summary>
    Private Sub AjouteCouleurAgence(ByVal _g As Graphics, _objParamCal As ParametrageCalendrier, ByVal _xDebutCase As Single, ByVal _yDebutCase As Single, ByVal _largeurCase As Single, ByVal _hauteurCase As Single, ByVal rectAvantJourSemaine As Rectangle)
        If m_ListChantier Is Nothing OrElse m_ListAllAgence Is Nothing Then Exit Sub
        If Not _objParamCal.IdChantier > 0 Then Exit Sub
        Dim chantier = m_ListChantier.GetById(_objParamCal.IdChantier)
        If chantier Is Nothing OrElse chantier.IdAgence <= 0 Then Exit Sub
        Dim agence = m_ListAllAgence.GetById(chantier.IdAgence)
        If agence Is Nothing OrElse agence.CouleurAgence Is Nothing OrElse agence.CouleurAgence = "" Then Exit Sub

        Dim couleurAgence As New Pen(Color.FromArgb(CInt(agence.CouleurAgence)), 1)
        Dim couleurAgenceSolid As New SolidBrush(Color.FromArgb(CInt(agence.CouleurAgence)))
        Dim largeurBarreAgence As Integer = 5
        ' A 5-pixel strip on the box's left edge in the agency colour; an outline in the same
        ' colour is then drawn around the whole box.
        Dim rectangleCouleurAgence = New Rectangle(_xDebutCase, _yDebutCase, largeurBarreAgence, _hauteurCase)
        _g.DrawRectangle(couleurAgence, rectAvantJourSemaine)
        _g.FillRectangle(couleurAgenceSolid, rectangleCouleurAgence)
    End Sub

    ''' <summary>
    ''' Writes the calendar's current day as a long date, formatted by the current culture, centred
    ''' in a dark header band with a sunken 3D border.
    ''' </summary>
    Private Sub DessineNomJour(ByVal _g As Graphics, ByVal _objParamCal As ParametrageCalendrier, ByVal _xDebutCase As Single, ByVal _yDebutCase As Single, ByVal _largeurCase As Single, ByVal _hauteurCase As Single)

        _g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        _g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        _g.CompositingQuality = Drawing.Drawing2D.CompositingQuality.HighQuality
        Dim RectLongDate As Rectangle
        Dim PenForLigneMoisYJourSemaine As New Pen(Color.Red, 1)
        Dim BroFondJourSemaineMoisY As New SolidBrush(Color.DarkSlateGray)
        Dim BroFondJourSemaine As New SolidBrush(Color.White)


        RectLongDate = New Rectangle(_xDebutCase, _yDebutCase, _largeurCase, _hauteurCase)
        _g.DrawRectangle(PenForLigneMoisYJourSemaine, RectLongDate)
        _g.FillRectangle(BroFondJourSemaineMoisY, RectLongDate)
        ControlPaint.DrawBorder3D(_g, RectLongDate, Border3DStyle.SunkenInner)

        _g.DrawString(New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, _objParamCal.JourCourant).ToLongDateString, m_FontForNomMois, BroFondJourSemaine, RectLongDate, m_FormatTextMiddleAndCenter)

    End Sub

    ''' <summary>
    ''' Item header cell, drawn on calendar 1 only. Names longer than 45 characters are cut to 44
    ''' and followed by "...", so a 50-character name shows as 47 characters. When EtatLocation is
    ''' False, the name uses the strike-through font. The circle in the bottom-right corner, 25 px
    ''' wide and 5 px in from the edges, shows StockQty.
    ''' </summary>
    Private Sub DessineNomItem(ByVal _it As Item, ByVal _g As Graphics, ByVal _objParamCal As ParametrageCalendrier, ByVal _xDebutCase As Single, ByVal _yDebutCase As Single, ByVal _largeurCase As Single, ByVal _hauteurCase As Single)

        If _objParamCal.IdCalendrier = 1 Then
            Dim RectNomItem As New Rectangle(_xDebutCase, _yDebutCase, _largeurCase, _hauteurCase)
            Dim RectNombreDeLocation As New Rectangle(_xDebutCase + _largeurCase - 30, _yDebutCase + _hauteurCase - 30, 25, 25)
            Dim BroItem As New SolidBrush(Color.DarkRed)
            Dim PenJourLocNonSelectionne As New Pen(Color.Red, 1)
            Dim BroFondNomItem As New SolidBrush(Color.WhiteSmoke)
            Dim BroNombreDeLocation As New SolidBrush(Color.DarkRed)
            Dim PenNombreDeLocation As New Pen(Color.Black, 1)
            Dim BroEllipseNombreDeLocation As New SolidBrush(Color.White)

            _g.DrawRectangle(PenJourLocNonSelectionne, RectNomItem)
            _g.FillRectangle(BroFondNomItem, RectNomItem)
            _g.DrawEllipse(PenNombreDeLocation, RectNombreDeLocation)
            _g.FillEllipse(BroEllipseNombreDeLocation, RectNombreDeLocation)
            If _it.Libelle.Length > 45 Then
                If _it.EtatLocation Then
                    _g.DrawString(_it.Libelle.Substring(0, 44) & "...", m_FontForNomItem, BroItem, RectNomItem, m_FormatTextMiddle)
                    _g.DrawString(_it.StockQty.ToString("#0"), m_FontForNomItem, BroNombreDeLocation, RectNombreDeLocation, m_FormatTextMiddleAndCenter)
                Else
                    _g.DrawString(_it.Libelle.Substring(0, 44) & "...", m_FontForNomItemHorsLoc, BroItem, RectNomItem, m_FormatTextMiddle)
                    _g.DrawString(_it.StockQty.ToString("#0"), m_FontForNomItem, BroNombreDeLocation, RectNombreDeLocation, m_FormatTextMiddleAndCenter)
                End If

            Else
                If _it.EtatLocation Then
                    _g.DrawString(_it.Libelle, m_FontForNomItem, BroItem, RectNomItem, m_FormatTextMiddle)
                    _g.DrawString(_it.StockQty.ToString("#0"), m_FontForNomItem, BroNombreDeLocation, RectNombreDeLocation, m_FormatTextMiddleAndCenter)
                Else
                    _g.DrawString(_it.Libelle, m_FontForNomItemHorsLoc, BroItem, RectNomItem, m_FormatTextMiddle)
                    ' In this branch the quantity is struck through as well, unlike the long-name
                    ' branch above.
                    _g.DrawString(_it.StockQty.ToString("#0"), m_FontForNomItemHorsLoc, BroNombreDeLocation, RectNombreDeLocation, m_FormatTextMiddleAndCenter)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets lstCoordonneeTmp for every chantier's calendar 1 before searching, so each redraw
    ''' starts from an empty result; ChercheCaseUtiliseeCalendrier2 does the same for calendar 2,
    ''' and the two run concurrently.
    ''' </summary>
    Private Sub ChercheCaseUtiliseeCalendrier1()
        For Each _chantier As galrarix.soltetia.CoreStd.Chantier In ListChantier
            _chantier.ParamCal1.lstCoordonneeTmp = New CoordonneeCalendrierList
            ChercheCaseUtilisee(_chantier.ParamCal1)
        Next
    End Sub

    Private Sub ChercheCaseUtiliseeCalendrier2()
        For Each _chantier As galrarix.soltetia.CoreStd.Chantier In ListChantier
            _chantier.ParamCal2.lstCoordonneeTmp = New CoordonneeCalendrierList
            ChercheCaseUtilisee(_chantier.ParamCal2)
        Next
    End Sub

    ''' <summary>
    ''' Faire une liste avec toutes cases utilisées uniquement
    ''' </summary>
    Private Sub ChercheCaseUtilisee(_objParamCal As ParametrageCalendrier)
        ' Compares every registered cell of one calendar with every location: a cell qualifies
        ' when its 15-minute span overlaps the location and its row item is among that location's
        ' rented items.
        If _objParamCal.CoordonneeList Is Nothing Then Exit Sub
        For Each cor As CoordonneeCalendrier In _objParamCal.CoordonneeList
            ' Header and item-name entries carry a 1900 date, so only work cells pass this test.
            If cor.DateCase.Date > New Date(2000, 1, 1) Then
                If (_objParamCal.LocationList IsNot Nothing AndAlso _objParamCal.LocationList.Count > 0) Then
                    For Each Loc As Location In _objParamCal.LocationList
                        ' Overlap test: the cell's end must be after DateDebut, and its start no
                        ' later than DateFin. For a location from 10:05 to 10:40, the 10:00, 10:15
                        ' and 10:30 cells pass and 10:45 does not; a cell starting exactly at
                        ' DateFin also passes.
                        If cor.DateCase.AddMinutes(_objParamCal.AmplitudeMinuteCase) > Loc.DateDebut AndAlso cor.DateCase <= Loc.DateFin Then
                            If Loc.LstItemLouer IsNot Nothing AndAlso Loc.LstItemLouer.Count > 0 Then
                                For Each it As Item In Loc.LstItemLouer
                                    If it.IdItem = cor.IdItem Then
                                        ConfigureCaseCoordonneeTemp(_objParamCal, cor, Loc, it)
                                        ' Leaves only the item loop; the next location is still
                                        ' tested, so a cell that overlaps two locations of its
                                        ' item is added once for each.
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Classifies a matching cell as the first, last, middle or only cell of a bar, copies the
    ''' location's event id, colour, label and agencies into it, and appends it to lstCoordonneeTmp.
    ''' The cell object itself is changed, so the same CoordonneeList entry carries these values
    ''' afterwards.
    ''' </summary>
    Private Sub ConfigureCaseCoordonneeTemp(_objParamCal As ParametrageCalendrier, cor As CoordonneeCalendrier, Loc As Location, it As Item)
        Dim datecorTemp As Date

        ' ChercheCaseUtilisee only passes cells ending after DateDebut, so this test holds only
        ' for the cell containing DateDebut.
        If cor.DateCase <= Loc.DateDebut Then
            datecorTemp = cor.DateCase
            If datecorTemp.AddMinutes(_objParamCal.AmplitudeMinuteCase) > Loc.DateDebut Then
                GoTo dansCase
            End If
        End If
        ' The first cell of a day row also opens a bar, so a location that began on an earlier day
        ' starts at the grid's left edge.
        If (cor.DateCase.Hour = _objParamCal.PremiereHeureCalendrier.Hour AndAlso cor.DateCase.Minute = 0) Then GoTo dansCase

        GoTo dansPasCase

dansCase:

        ' A location no longer than one cell (15 minutes) is marked both first and last; for
        ' example, 10:00 to 10:10 makes the 10:00 cell the whole bar.
        If DateDiff(DateInterval.Minute, Loc.DateDebut, Loc.DateFin) <= _objParamCal.AmplitudeMinuteCase Then
            cor.PremierJourLoc = True
            cor.DernierJourLoc = True
        Else
            cor.PremierJourLoc = True
            cor.DernierJourLoc = False
        End If

        cor.IdEvenementCase = Loc.IdEvenement
        cor.IdItem = it.IdItem
        cor.IdChantier = _objParamCal.IdChantier
        cor.CouleurFondBarreEvent = Loc.CouleurFond
        cor.LibelleBarreEvent = Loc.Libelle
        cor.IdAgenceDebut = Loc.IdAgenceDepart
        cor.IdAgenceFin = Loc.IdAgenceRetour

        GoTo fin

' A cell whose end reaches DateFin closes the bar, which is the 10:30 cell for 10:05 to 10:40. A
' cell starting exactly at DateFin fails this test and goes on to the end-of-day test, otherwise
' to the middle case.
dansPasCase:
        If cor.DateCase < Loc.DateFin Then
            If Loc.DateFin <= cor.DateCase.AddMinutes(_objParamCal.AmplitudeMinuteCase) Then GoTo dernierjour
        End If

        datecorTemp = cor.DateCase.AddHours(1)

        ' The last cell of the day also closes the bar. With a 22:00 day end, the 21:45 cell gives
        ' 22:45 here (hour 22) and ends at 22:00 (minute 0), so a location running past the day is
        ' cut at the right edge.
        If datecorTemp.Hour = _objParamCal.DerniereHeureCalendrier.Hour AndAlso cor.DateCase.AddMinutes(_objParamCal.AmplitudeMinuteCase).Minute = 0 Then
' Also reached by GoTo from the DateFin test above.
dernierjour:
            cor.PremierJourLoc = False
            cor.DernierJourLoc = True
            cor.IdEvenementCase = Loc.IdEvenement
            cor.IdItem = it.IdItem
            cor.IdChantier = _objParamCal.IdChantier
            cor.CouleurFondBarreEvent = Loc.CouleurFond
            cor.LibelleBarreEvent = Loc.Libelle
            cor.IdAgenceDebut = Loc.IdAgenceDepart
            cor.IdAgenceFin = Loc.IdAgenceRetour
            GoTo fin
        End If
        ' Any other matching cell is a middle part of the bar and only receives the location's
        ' data.
        cor.PremierJourLoc = False
        cor.DernierJourLoc = False
        cor.IdEvenementCase = Loc.IdEvenement
        cor.IdItem = it.IdItem
        cor.IdChantier = _objParamCal.IdChantier
        cor.CouleurFondBarreEvent = Loc.CouleurFond
        cor.LibelleBarreEvent = Loc.Libelle
        cor.IdAgenceDebut = Loc.IdAgenceDepart
        cor.IdAgenceFin = Loc.IdAgenceRetour
fin:
        ' Cells are appended in CoordonneeList order (row by row, left to right within a row), and
        ' the grouping pass depends on that order.
        _objParamCal.lstCoordonneeTmp.Add(cor)

    End Sub

    ''' <summary>
    ''' Walks lstCoordonneeTmp in order and turns each run from a first cell to the next last cell
    ''' into one bar. The start corner is the first cell's top-left moved 5 px in, and the end
    ''' corner is the last cell's bottom-right moved 5 px in. For example, cells 260–280, 280–300
    ''' and 300–320 give a bar from x 265 to 315, 50 px wide.
    ''' </summary>
    Private Sub RegroupeCaseUtiliseeAndDessineBarreEvent(_objParamCal As ParametrageCalendrier)
        Dim TailleBarreX As Single = 0
        Dim TailleBarreY As Single = 0
        Dim PositionBarreX As Single = 0
        Dim PositionBarreY As Single = 0
        Dim NbCasesLoc As Integer = 0
        ' Nothing to draw when the search found no cell for this calendar.
        If _objParamCal.lstCoordonneeTmp Is Nothing OrElse _objParamCal.lstCoordonneeTmp.Count <= 0 Then Exit Sub
        For Each cor As CoordonneeCalendrier In _objParamCal.lstCoordonneeTmp
            If cor.PremierJourLoc And Not cor.DernierJourLoc Then
                NbCasesLoc = 1
                PositionBarreX = cor.XDebutCase + 5
                PositionBarreY = cor.YDebutCase + 5
            ElseIf cor.PremierJourLoc And cor.DernierJourLoc Then
                PositionBarreX = cor.XDebutCase + 5
                PositionBarreY = cor.YDebutCase + 5
                TailleBarreX = cor.XFinCase - 5
                TailleBarreY = cor.YFinCase - 5

                ' Agency colours are looked up for each bar, and a missing or empty colour falls
                ' back to agency 1's colour.
                cor.CouleurAgenceDebut = m_ListAllAgence.GetCouleurAgence(cor.IdAgenceDebut)
                cor.CouleurAgenceFin = m_ListAllAgence.GetCouleurAgence(cor.IdAgenceFin)
                If cor.CouleurAgenceDebut Is Nothing OrElse cor.CouleurAgenceDebut = "" Then cor.CouleurAgenceDebut = m_ListAllAgence.GetCouleurAgence(1)
                If cor.CouleurAgenceFin Is Nothing OrElse cor.CouleurAgenceFin = "" Then cor.CouleurAgenceFin = m_ListAllAgence.GetCouleurAgence(1)
                ' DessineBarreEvent takes a width and a height here, which is why the corner
                ' differences are passed.
                DessineBarreEvent(_objParamCal, cor.CouleurFondBarreEvent, cor.LibelleBarreEvent, CInt(PositionBarreX), CInt(PositionBarreY), CInt(TailleBarreX - PositionBarreX), CInt(TailleBarreY - PositionBarreY), cor.CouleurAgenceDebut, cor.CouleurAgenceFin)
                NbCasesLoc = 0
            ElseIf Not cor.PremierJourLoc And cor.DernierJourLoc Then
                NbCasesLoc += 1
                TailleBarreX = cor.XFinCase - 5
                TailleBarreY = cor.YFinCase - 5
                cor.CouleurAgenceDebut = m_ListAllAgence.GetCouleurAgence(cor.IdAgenceDebut)
                cor.CouleurAgenceFin = m_ListAllAgence.GetCouleurAgence(cor.IdAgenceFin)
                If cor.CouleurAgenceDebut Is Nothing OrElse cor.CouleurAgenceDebut = "" Then cor.CouleurAgenceDebut = m_ListAllAgence.GetCouleurAgence(1)
                If cor.CouleurAgenceFin Is Nothing OrElse cor.CouleurAgenceFin = "" Then cor.CouleurAgenceFin = m_ListAllAgence.GetCouleurAgence(1)
                DessineBarreEvent(_objParamCal, cor.CouleurFondBarreEvent, cor.LibelleBarreEvent, CInt(PositionBarreX), CInt(PositionBarreY), CInt(TailleBarreX - PositionBarreX), CInt(TailleBarreY - PositionBarreY), cor.CouleurAgenceDebut, cor.CouleurAgenceFin)
                NbCasesLoc = 0
            Else
                ' Middle cells do not change the bar's corners; the start position stays as set by
                ' the last first cell.
                NbCasesLoc += 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Combines search and drawing for one calendar, item by item and location by location. Unlike
    ''' ChercheCaseUtilisee, it keeps only cells that start within DateDebut inclusive to DateFin
    ''' exclusive and belong to the item's row, and it applies no agency-colour fallback.
    ''' </summary>
    Private Sub AjouteBarreLocationSurCalendrier(_objParamCal As ParametrageCalendrier)
        Dim g = Graphics.FromImage(m_ImageCalendrierVierge)
        Dim TailleBarreX As Single = 0
        Dim TailleBarreY As Single = 0
        Dim PositionBarreX As Single = 0
        Dim PositionBarreY As Single = 0
        Dim NbCasesLoc As Integer = 0

        ' The result list is reset even when the method exits on the next line.
        _objParamCal.lstCoordonneeTmp = New CoordonneeCalendrierList
        If _objParamCal.ItemList Is Nothing OrElse _objParamCal.ItemList.Count <= 0 Then Exit Sub
        For Each it As Item In _objParamCal.ItemList
            If _objParamCal.LocationList Is Nothing OrElse _objParamCal.LocationList.Count <= 0 Then Continue For
            For Each Loc As Location In _objParamCal.LocationList
                If Loc.LstItemLouer IsNot Nothing AndAlso Loc.LstItemLouer.Count > 0 Then
                    For Each itLoc As Item In Loc.LstItemLouer
                        If itLoc.IdItem = it.IdItem Then
                            For Each cor As CoordonneeCalendrier In _objParamCal.CoordonneeList
                                If cor.DateCase >= Loc.DateDebut AndAlso cor.DateCase < Loc.DateFin AndAlso cor.IdItem = it.IdItem Then
                                    Dim datecorTemp As Date
                                    If cor.DateCase <= Loc.DateDebut Then
                                        datecorTemp = cor.DateCase
                                        If datecorTemp.AddMinutes(_objParamCal.AmplitudeMinuteCase) > Loc.DateDebut Then
                                            GoTo dansCase
                                        End If
                                    End If
                                    If (cor.DateCase.Hour = _objParamCal.PremiereHeureCalendrier.Hour AndAlso cor.DateCase.Minute = 0) Then GoTo dansCase

                                    GoTo dansPasCase

dansCase:
                                    If DateDiff(DateInterval.Minute, Loc.DateDebut, Loc.DateFin) <= _objParamCal.AmplitudeMinuteCase Then
                                        cor.PremierJourLoc = True
                                        cor.DernierJourLoc = True
                                    Else
                                        cor.PremierJourLoc = True
                                        cor.DernierJourLoc = False
                                    End If
                                    cor.IdEvenementCase = Loc.IdEvenement
                                    cor.IdItem = itLoc.IdItem
                                    cor.CouleurFondBarreEvent = Loc.CouleurFond
                                    cor.LibelleBarreEvent = Loc.Libelle
                                    cor.IdAgenceDebut = Loc.IdAgenceDepart
                                    cor.IdAgenceFin = Loc.IdAgenceRetour

                                    GoTo fin
dansPasCase:
                                    If cor.DateCase < Loc.DateFin Then
                                        If Loc.DateFin <= cor.DateCase.AddMinutes(_objParamCal.AmplitudeMinuteCase) Then GoTo dernierjour
                                    End If

                                    datecorTemp = cor.DateCase.AddHours(1)
                                    If datecorTemp.Hour = _objParamCal.DerniereHeureCalendrier.Hour AndAlso cor.DateCase.AddMinutes(_objParamCal.AmplitudeMinuteCase).Minute = 0 Then
dernierjour:
                                        cor.PremierJourLoc = False
                                        cor.DernierJourLoc = True
                                        cor.IdEvenementCase = Loc.IdEvenement
                                        cor.IdItem = itLoc.IdItem
                                        cor.CouleurFondBarreEvent = Loc.CouleurFond
                                        cor.LibelleBarreEvent = Loc.Libelle
                                        cor.IdAgenceDebut = Loc.IdAgenceDepart
                                        cor.IdAgenceFin = Loc.IdAgenceRetour
                                        GoTo fin
                                    End If
                                    cor.PremierJourLoc = False
                                    cor.DernierJourLoc = False
                                    cor.IdEvenementCase = Loc.IdEvenement
                                    cor.IdItem = itLoc.IdItem
                                    cor.CouleurFondBarreEvent = Loc.CouleurFond
                                    cor.LibelleBarreEvent = Loc.Libelle
                                    cor.IdAgenceDebut = Loc.IdAgenceDepart
                                    cor.IdAgenceFin = Loc.IdAgenceRetour
fin:
                                    _objParamCal.lstCoordonneeTmp.Add(cor)
                                End If
                            Next
                        End If
                    Next
                End If
                ' This grouping pass runs after each location, over everything collected so far
                ' for the calendar, so bars found for earlier locations are painted again each
                ' time.
                For Each cor As CoordonneeCalendrier In _objParamCal.lstCoordonneeTmp

                    If cor.PremierJourLoc And Not cor.DernierJourLoc Then
                        NbCasesLoc = 1
                        PositionBarreX = cor.XDebutCase + 5
                        PositionBarreY = cor.YDebutCase + 5
                    ElseIf cor.PremierJourLoc And cor.DernierJourLoc Then
                        NbCasesLoc = 1
                        PositionBarreX = cor.XDebutCase + 5
                        PositionBarreY = cor.YDebutCase + 5
                        TailleBarreX = cor.XFinCase - 5
                        TailleBarreY = cor.YFinCase - 5
                        cor.CouleurAgenceDebut = m_ListAllAgence.GetCouleurAgence(cor.IdAgenceDebut)
                        cor.CouleurAgenceFin = m_ListAllAgence.GetCouleurAgence(cor.IdAgenceFin)
                        ' The agency colours go to DessineBarreEvent as returned, with no fallback
                        ' to agency 1.
                        DessineBarreEvent(_objParamCal, cor.CouleurFondBarreEvent, cor.LibelleBarreEvent, CInt(PositionBarreX), CInt(PositionBarreY), CInt(TailleBarreX - PositionBarreX), CInt(TailleBarreY - PositionBarreY), cor.CouleurAgenceDebut, cor.CouleurAgenceFin)
                        NbCasesLoc = 0
                    ElseIf Not cor.PremierJourLoc And cor.DernierJourLoc Then
                        NbCasesLoc += 1
                        TailleBarreX = cor.XFinCase - 5
                        TailleBarreY = cor.YFinCase - 5
                        cor.CouleurAgenceDebut = m_ListAllAgence.GetCouleurAgence(cor.IdAgenceDebut)
                        cor.CouleurAgenceFin = m_ListAllAgence.GetCouleurAgence(cor.IdAgenceFin)
                        DessineBarreEvent(_objParamCal, cor.CouleurFondBarreEvent, cor.LibelleBarreEvent, CInt(PositionBarreX), CInt(PositionBarreY), CInt(TailleBarreX - PositionBarreX), CInt(TailleBarreY - PositionBarreY), cor.CouleurAgenceDebut, cor.CouleurAgenceFin)
                        NbCasesLoc = 0
                    Else
                        NbCasesLoc += 1
                    End If
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Paints one bar into the shared blank-grid bitmap: a fill in the location's colour, a 4-px
    ''' line in the departure agency's colour on the left edge and one in the return agency's colour
    ''' on the right edge, then the label. All three colour strings are converted with CInt into
    ''' packed ARGB integers and must hold numbers.
    ''' </summary>
    Private Sub DessineBarreEvent(ByVal _objParamCal As ParametrageCalendrier, ByVal _couleurBarre As String, ByVal _LibelleBarre As String, ByVal _XDebutLoc As Integer, ByVal _YDebutLoc As Integer, ByVal _XFinLoc As Integer, ByVal _YFinLoc As Integer, ByVal _couleurAgenceDebut As String, ByVal _couleurAgenceFin As String)
        Dim BroLocSelection As New SolidBrush(Color.FromArgb(CInt(_couleurBarre)))
        ' The third and fourth arguments are a width and a height, even though their names suggest
        ' end coordinates.
        Dim LocationDuplicate As New Rectangle(_XDebutLoc, _YDebutLoc, _XFinLoc, _YFinLoc)
        Dim g = System.Drawing.Graphics.FromImage(m_ImageCalendrierVierge)
        Dim couleurAgenceDebut As New Pen(Color.FromArgb(CInt(_couleurAgenceDebut)), 4)
        Dim couleurAgenceFin As New Pen(Color.FromArgb(CInt(_couleurAgenceFin)), 4)
        g.DrawRectangle(PenForBarreEvent, LocationDuplicate)
        g.FillRectangle(BroLocSelection, LocationDuplicate)
        g.DrawLine(couleurAgenceDebut, _XDebutLoc, _YDebutLoc, _XDebutLoc, _YDebutLoc + _YFinLoc)
        g.DrawLine(couleurAgenceFin, _XDebutLoc + _XFinLoc, _YDebutLoc, _XDebutLoc + _XFinLoc, _YDebutLoc + _YFinLoc)
        Dim BroTexte As SolidBrush = m_BrushForTexteBarreEvent
        ' White text when at least two of the fill's red, green and blue channels are 50 or less,
        ' black otherwise: (20, 30, 200) gets white and (200, 60, 40) gets black.
        If (BroLocSelection.Color.R >= 0 AndAlso BroLocSelection.Color.R <= 50 AndAlso BroLocSelection.Color.G >= 0 AndAlso BroLocSelection.Color.G <= 50) OrElse (BroLocSelection.Color.R >= 0 AndAlso BroLocSelection.Color.R <= 50 AndAlso BroLocSelection.Color.B >= 0 AndAlso BroLocSelection.Color.B <= 50) OrElse (BroLocSelection.Color.G >= 0 AndAlso BroLocSelection.Color.G <= 50 AndAlso BroLocSelection.Color.B >= 0 AndAlso BroLocSelection.Color.B <= 50) Then
            BroTexte = New SolidBrush(Color.White)
        Else
            BroTexte = New SolidBrush(Color.Black)
        End If
        ' With no StringFormat passed, the label wraps inside the bar rectangle and is clipped to
        ' it.
        g.DrawString(_LibelleBarre, m_FontForBarreEvent, BroTexte, LocationDuplicate)
        BroLocSelection.Dispose()
        BroTexte.Dispose()
        couleurAgenceDebut.Dispose()
        couleurAgenceFin.Dispose()
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Paints ListCaseSelected onto the m_ImageSelectionElement overlay without clearing it first,
    ''' then invalidates PictureBoxCal1Vierge so it repaints. Only entries flagged selectable (the
    ''' work cells) are drawn; Nothing entries, header entries and item-name entries are skipped.
    ''' </summary>
    Protected Overrides Sub DessineCasesSelectionnees(_objParamCal As ParametrageCalendrier)

        Dim g = System.Drawing.Graphics.FromImage(m_ImageSelectionElement)
        If _objParamCal.ListCaseSelected IsNot Nothing AndAlso _objParamCal.ListCaseSelected.Count > 0 Then
            For Each cor As CoordonneeCalendrier In _objParamCal.ListCaseSelected
                If cor Is Nothing OrElse Not cor.CaseSelectionnable Then Continue For
                ' Each cell is drawn at the calendar's standard size (LargeurCaseHeure ×
                ' HauteurLigne) from its top-left corner; the fill is inset 2 px on the top and
                ' left edges only.
                g.DrawRectangle(m_PenForCaseSelected, New Rectangle(cor.XDebutCase, cor.YDebutCase, _objParamCal.LargeurCaseHeure, _objParamCal.HauteurLigne))
                g.FillRectangle(m_BrushForRemplissageCaseSelected, New Rectangle(cor.XDebutCase + 2, cor.YDebutCase + 2, _objParamCal.LargeurCaseHeure - 2, _objParamCal.HauteurLigne - 2))
            Next
        End If

        g.Dispose()
        PictureBoxCal1Vierge.Invalidate()
    End Sub

#End Region
End Class
