Imports galrarix.soltetia.CoreStd
Imports WS = galrarix.soltetia.ServiceStd
Imports System.Drawing.Printing
Imports galrarix.soltetia.Printing


Partial Public Class CtrlImgPlanningAbstract
    Inherits System.Windows.Forms.UserControl

#Region "InitPrincipal"

#Region "Evenement"

    Protected Overridable Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBoxCal1Vierge.MouseDown


        Dim oCoordonnee As New CoordonneeCalendrier
        If Me.m_FormEstEnCoursUtilisation = False Then
            m_FormEstEnCoursUtilisation = True
        End If
        Cursor.Current = Cursors.Hand


        ' Only a single left click starts a selection. Right clicks are handled on MouseUp.
        If e.Button = Windows.Forms.MouseButtons.Left And e.Clicks = 1 Then
            DefinitCurrentParamCal(e)

            'Sur le simple clic gauche, la case est selectionnée de façon unitaire :
            'recup des infos de la case, MAJ des XY de la 1ère case selectionnée ( = début sélection pour un 'changement de case)
            'selection de la case clickée : MAJ des XY de la 1ère et de la case> couleur grise ( = début de sélection case)
            'mémorisation du 1er jour sélectionné


            'Surcharge de la fonction pour identifier le clic de la case sur le planning, selon l'existence d'1 location
            If e.X <= m_CurrentParamCal1.LargeurImgCalendrier Then
                oCoordonnee = GetInfosCaseSimple(m_CurrentParamCal1, e.X, e.Y)
            ElseIf e.X > m_CurrentParamCal2.LargeurImgCalendrier Then
                oCoordonnee = GetInfosCaseSimple(m_CurrentParamCal2, e.X, e.Y)
            End If
            If oCoordonnee IsNot Nothing Then
                ' Both calendars' selection bounds are cleared before a new selection starts,
                ' because a range can span both calendars.
                EffaceImgSelection()
                m_CurrentParamCal1.XDebutSelection = 0
                m_CurrentParamCal1.YDebutSelection = 0
                m_CurrentParamCal1.XFinSelection = 0
                m_CurrentParamCal1.YFinSelection = 0

                m_CurrentParamCal2.XDebutSelection = 0
                m_CurrentParamCal2.YDebutSelection = 0
                m_CurrentParamCal2.XFinSelection = 0
                m_CurrentParamCal2.YFinSelection = 0

                ' A booking cell selects that booking's cells in both calendars and drops any day
                ' range, so MouseUp takes the booking branch.
                If oCoordonnee.IdEvenementCase > 0 Then
                    m_IdEventSelected = oCoordonnee.IdEvenementCase
                    GetCasesDeLaLocationClicked(m_CurrentParamCal1, oCoordonnee.IdEvenementCase)
                    GetCasesDeLaLocationClicked(m_CurrentParamCal2, oCoordonnee.IdEvenementCase)

                    m_CurrentParamCal1.ListCaseSelected = Nothing
                    m_CurrentParamCal2.ListCaseSelected = Nothing

                Else
                    Me.SplitContainer1.SplitterDistance = Me.Width

                    ' A free cell drops the booking selection and records the drag start in the
                    ' calendar that was hit. MouseUp reads it to close the range.
                    m_CurrentParamCal1.LstCaseDeLaLocSelected = Nothing
                    m_CurrentParamCal2.LstCaseDeLaLocSelected = Nothing
                    m_IdEventSelected = 0
                    If e.X <= m_CurrentParamCal1.LargeurImgCalendrier Then
                        m_CurrentParamCal1.XDebutSelection = e.X
                        m_CurrentParamCal1.YDebutSelection = e.Y

                    ElseIf e.X > m_CurrentParamCal1.LargeurImgCalendrier Then
                        m_CurrentParamCal2.XDebutSelection = e.X
                        m_CurrentParamCal2.YDebutSelection = e.Y
                    End If
                    ' First day of a new booking, paired with m_DernierJourAddNewLoc, which
                    ' MouseUp sets.
                    Me.PremierJourAddNewLoc = oCoordonnee
                End If

            End If
        End If

        If e.Button = Windows.Forms.MouseButtons.Right Then
            If e.Clicks = 1 Then

            End If
        End If

    End Sub

    Protected Overridable Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBoxCal1Vierge.MouseUp

        Dim oCoordonnee As New CoordonneeCalendrier


        If Me.m_FormEstEnCoursUtilisation = False Then
            m_FormEstEnCoursUtilisation = True

        End If
        ' Three states decide the action: a booking's cells are selected, a day range is selected,
        ' or neither, which means a left drag is ending.
        If m_CurrentParamCal1.LstCaseDeLaLocSelected IsNot Nothing Or m_CurrentParamCal2.LstCaseDeLaLocSelected IsNot Nothing Then
            'Montée de la souris après sélection d'une location
            'ouverture du menu d'options
            'donc selection de la case sur laquelle on clique

            If e.Button = Windows.Forms.MouseButtons.Left And e.Clicks = 1 Then
                ContextMenuStrip1.Visible = False

                If (m_CurrentParamCal1.LstCaseDeLaLocSelected IsNot Nothing AndAlso m_CurrentParamCal1.LstCaseDeLaLocSelected.Count > 0) Or (m_CurrentParamCal2.LstCaseDeLaLocSelected IsNot Nothing AndAlso m_CurrentParamCal2.LstCaseDeLaLocSelected.Count > 0) Then
                End If
            ElseIf e.Button = Windows.Forms.MouseButtons.Right And e.Clicks = 1 Then

                'Recherche de la case selectionnée, puis récup des infos
                If e.X <= m_CurrentParamCal1.LargeurImgCalendrier Then
                    oCoordonnee = GetInfosCaseSimple(m_CurrentParamCal1, e.X, e.Y)
                ElseIf e.X > m_CurrentParamCal2.LargeurImgCalendrier Then
                    oCoordonnee = GetInfosCaseSimple(m_CurrentParamCal2, e.X, e.Y)
                End If

                If oCoordonnee IsNot Nothing Then

                    If oCoordonnee.CaseEstNomItem Then
                        ' The clicked item is selected first when it differs from the current one,
                        ' so the menu acts on the item under the cursor.
                        If m_IdNomItemSelectedInImage = 0 OrElse m_IdNomItemSelectedInImage <> oCoordonnee.IdItem Then
                            ' Corrige bug selection ctx menu
                            SelectionneItemSelected(oCoordonnee)
                        End If
                        ContextMenuStrip2.Visible = True
                        ' The item menu is placed just right of and above the pointer, in screen
                        ' coordinates.
                        ContextMenuStrip2.Left = System.Windows.Forms.Control.MousePosition.X + 5
                        ContextMenuStrip2.Top = System.Windows.Forms.Control.MousePosition.Y - 5
                    Else
                        m_IdNomItemSelectedInImage = 0
                        Me.ContextMenuStrip1.Visible = True

                        Me.AjouterToolStripMenu.Enabled = True
                        Me.AjouterLocationToolStripMenu.Enabled = False
                        ' With a booking selected, adding a new booking is disabled and editing or
                        ' deleting is enabled. The linked booking entry follows UseLocationLiee.
                        If m_AppContext.UseLocationLiee Then Me.AjouterLocationLieeToolStripMenuItem.Enabled = True Else Me.AjouterLocationLieeToolStripMenuItem.Enabled = False

                        Me.AjouterAlarmeToolStripMenuItem.Enabled = False
                        Me.ModifierToolStripMenu.Enabled = True
                        Me.ModifierLocationToolStripMenu.Enabled = True
                        Me.SupprimerToolStripMenu.Enabled = True
                        Me.SupprimerLocationToolStripMenu.Enabled = True
                        Me.SupprimerLivraisonToolStripMenu.Enabled = False

                    End If

                Else
                    'Rien à faire, la zone de selection à été effacée au mouseDown, ou ... à voir
                End If
            End If
        ElseIf m_CurrentParamCal1.ListCaseSelected IsNot Nothing Or m_CurrentParamCal2.ListCaseSelected IsNot Nothing Then
            'Une zone de case ( sans event) à été selectionnée
            'MAJ de la fin de selection, et changement de date


            If e.Button = Windows.Forms.MouseButtons.Right And e.Clicks = 1 Then

                'Recherche de la case selectionnée, puis récup des infos
                If e.X <= m_CurrentParamCal1.LargeurImgCalendrier Then
                    oCoordonnee = GetInfosCaseSimple(m_CurrentParamCal1, e.X, e.Y)
                ElseIf e.X > m_CurrentParamCal2.LargeurImgCalendrier Then
                    oCoordonnee = GetInfosCaseSimple(m_CurrentParamCal2, e.X, e.Y)
                End If

                If oCoordonnee IsNot Nothing Then

                    If oCoordonnee.CaseEstNomItem Then
                        If m_IdNomItemSelectedInImage = 0 OrElse m_IdNomItemSelectedInImage <> oCoordonnee.IdItem Then
                            ' Corrige bug selection ctx menu
                            SelectionneItemSelected(oCoordonnee)
                        End If
                        ContextMenuStrip2.Visible = True
                        ContextMenuStrip2.Left = System.Windows.Forms.Control.MousePosition.X + 5
                        ContextMenuStrip2.Top = System.Windows.Forms.Control.MousePosition.Y - 5
                    Else

                        'OnSelectionneur de date = simple 
                        'si selection de la même case (déjà sélectionnée) on veut le menu contextuel 

                        m_IdNomItemSelectedInImage = 0
                        Me.ContextMenuStrip1.Visible = True
                        Me.AjouterToolStripMenu.Enabled = True
                        ' With a day range selected, only adding a booking is enabled, since
                        ' nothing exists yet to edit or delete.
                        Me.AjouterLocationToolStripMenu.Enabled = True
                        Me.AjouterLocationLieeToolStripMenuItem.Enabled = False
                        Me.AjouterAlarmeToolStripMenuItem.Enabled = False
                        Me.ModifierToolStripMenu.Enabled = False
                        Me.ModifierLocationToolStripMenu.Enabled = False
                        Me.SupprimerToolStripMenu.Enabled = False
                        Me.SupprimerLocationToolStripMenu.Enabled = False
                        Me.SupprimerLivraisonToolStripMenu.Enabled = False

                        Me.ContextMenuStrip1.Left = System.Windows.Forms.Control.MousePosition.X + 10
                        Me.ContextMenuStrip1.Top = System.Windows.Forms.Control.MousePosition.Y + 10

                    End If

                Else
                    'Rien à faire, la zone de selection à été effacée au mouseDown, ou ... à voir
                End If
            End If
        Else


            If e.Button = Windows.Forms.MouseButtons.Left And e.Clicks = 1 Then

                'Stop sélection de plage de case

                If (e.X >= m_CurrentParamCal1.XDebutSelection) And e.X <= m_CurrentParamCal1.LargeurImgCalendrier Then

                    'MAJ du X Fin du cal1 et du Y de fin de sélection de case = ceux du début de selection
                    'Recup de la case
                    'Selectionne les cases

                    m_CurrentParamCal1.LstCaseDeLaLocSelected = Nothing
                    m_CurrentParamCal1.XFinSelection = e.X
                    ' The end row is forced to the start row, so a drag selects days on one line
                    ' only, whatever the vertical movement.
                    m_CurrentParamCal1.YFinSelection = m_CurrentParamCal1.YDebutSelection
                    m_DernierJourAddNewLoc = Me.GetInfosCaseSimple(m_CurrentParamCal1, e.X, m_CurrentParamCal1.YFinSelection)

                    SelectionneCases(m_CurrentParamCal1)

                ElseIf m_CurrentParamCal2.XDebutSelection > 0 And e.X >= m_CurrentParamCal2.XDebutSelection And e.X <= (m_CurrentParamCal1.LargeurImgCalendrier + m_CurrentParamCal2.LargeurImgCalendrier) Then
                    m_CurrentParamCal2.LstCaseDeLaLocSelected = Nothing
                    m_CurrentParamCal2.XFinSelection = e.X
                    m_CurrentParamCal2.YFinSelection = m_CurrentParamCal2.YDebutSelection
                    m_DernierJourAddNewLoc = Me.GetInfosCaseSimple(m_CurrentParamCal2, e.X, m_CurrentParamCal2.YFinSelection)
                    SelectionneCases(m_CurrentParamCal2)


                ElseIf m_CurrentParamCal1.XDebutSelection > 0 And m_CurrentParamCal2.XDebutSelection = 0 And e.X > m_CurrentParamCal1.LargeurImgCalendrier And e.X <= (m_CurrentParamCal1.LargeurImgCalendrier + m_CurrentParamCal2.LargeurImgCalendrier) Then
                    'dans le cas ou la sélectino s'arreterait entre, les 2 calendrier : debut serait sur le 1, et fin sur le 2,
                    'on rocupère le bon 

                    '1er cal :
                    m_CurrentParamCal1.XFinSelection = m_CurrentParamCal1.LargeurImgCalendrier
                    m_CurrentParamCal1.YFinSelection = m_CurrentParamCal1.YDebutSelection
                    'GetInfosCaseSimple ( ici, on doit lire la dernière case du planning avant le saut)
                    m_CurrentParamCal2.XDebutSelection = CInt(m_CurrentParamCal2.MargeX)
                    '2eme cal : (et resneignement)
                    m_CurrentParamCal2.XFinSelection = e.X
                    m_CurrentParamCal2.YDebutSelection = m_CurrentParamCal1.YFinSelection
                    m_CurrentParamCal2.YFinSelection = m_CurrentParamCal1.YFinSelection

                    ' m_DernierJourAddNewLoc is set before each SelectionneCases call for the same
                    ' calendar. The value left afterwards comes from the second calendar.
                    m_DernierJourAddNewLoc = Me.GetInfosCaseSimple(m_CurrentParamCal1, m_CurrentParamCal1.XFinSelection, m_CurrentParamCal1.YFinSelection)

                    SelectionneCases(m_CurrentParamCal1)

                    m_DernierJourAddNewLoc = Me.GetInfosCaseSimple(m_CurrentParamCal2, e.X, m_CurrentParamCal2.YFinSelection)

                    SelectionneCases(m_CurrentParamCal2)

                End If
            ElseIf e.Button = Windows.Forms.MouseButtons.Right And e.Clicks = 1 Then
                'Menu contextuel
                Me.ContextMenuStrip1.Visible = False
                'Recup des infos de la case selected (dans les bonnes surchargees)
                If e.X <= m_CurrentParamCal1.LargeurImgCalendrier Then
                    oCoordonnee = GetInfosCaseSimple(m_CurrentParamCal1, e.X, e.Y)
                ElseIf e.X > m_CurrentParamCal2.LargeurImgCalendrier Then
                    oCoordonnee = GetInfosCaseSimple(m_CurrentParamCal2, e.X, e.Y)
                End If

                If oCoordonnee IsNot Nothing Then
                    If oCoordonnee.CaseEstNomItem Then
                        If m_IdNomItemSelectedInImage = 0 OrElse m_IdNomItemSelectedInImage <> oCoordonnee.IdItem Then
                            ' Corrige bug selection ctx menu
                            SelectionneItemSelected(oCoordonnee)
                        End If
                        ContextMenuStrip2.Visible = True
                        ContextMenuStrip2.Left = System.Windows.Forms.Control.MousePosition.X + 5
                        ContextMenuStrip2.Top = System.Windows.Forms.Control.MousePosition.Y - 5
                    Else
                        'Rien à faire, la zone de selection à été effacée au mouseDown, ou ... à voir
                    End If
                Else
                    'Rien à faire, la zone de selection à été effacée au mouseDown, ou ... à voir
                End If
            End If

        End If

    End Sub

    Protected Overridable Sub PictureBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBoxCal1Vierge.MouseClick
        'On recup les infos de la case sur laquelle on clique (souris up)
        'Recup des infos complementaires pour mettre a jouer le bandeau de détail

        Dim oCoordonnee As New CoordonneeCalendrier


        DefinitCurrentParamCal(e)

        If Me.m_FormEstEnCoursUtilisation = False Then
            m_FormEstEnCoursUtilisation = True

        End If


        ' Raised on every click, before the button is checked.
        RaiseEvent ImagePlanningClicked(Me, EventArgs.Empty)
        If e.Button = Windows.Forms.MouseButtons.Left And e.Clicks = 1 Then
            If e.X <= m_CurrentParamCal1.LargeurImgCalendrier Then
                oCoordonnee = GetInfosCaseSimple(m_CurrentParamCal1, e.X, e.Y)
            ElseIf e.X > m_CurrentParamCal1.LargeurImgCalendrier Then
                oCoordonnee = GetInfosCaseSimple(m_CurrentParamCal2, e.X, e.Y)
            End If

            If oCoordonnee IsNot Nothing Then
                'controle si c'est une sélection d'event ou un selectionneur de date

                If oCoordonnee.IdEvenementCase > 0 Then
                    'c'est une sélection d'event.

                    'Probleme de lien avec la classe lorsque la location est dans 2 planning >
                    'modification du coordonneeCalendrier.GetInfosCasePlanning
                    'ajout de resultEnum pour chaque surcharge de la fonction

                    m_IdEventSelected = oCoordonnee.IdEvenementCase
                    ' A booking can run across both calendars, so its cells are looked up in each.
                    GetCasesDeLaLocationClicked(m_CurrentParamCal1, oCoordonnee.IdEvenementCase)
                    GetCasesDeLaLocationClicked(m_CurrentParamCal2, oCoordonnee.IdEvenementCase)

                    ' Puisque ce select peut être mis dans une liste, alors un chantier peut ne pas avoir 
                    ' énormément de location, surtout celle du 2nd calendrier (que nous utulisons pas) d'où la comparaison 1
                    ' donc => vaut mieux "affecter une valeur de base numérique à une variable" plutôt que "tester un nul" 
                    If m_CurrentParamCal1.LstCaseDeLaLocSelected.Count > 0 Or m_CurrentParamCal2.LstCaseDeLaLocSelected.Count > 0 Then
                        SelectionneBarreLocation(m_CurrentParamCal1)
                        SelectionneBarreLocation(m_CurrentParamCal2)
                        ' Forces an immediate repaint so the Paint handler draws the selection
                        ' image.
                        PictureBoxCal1Vierge.Refresh()

                        'Déporte le viewResume pour afficher une erreur de programation
                        If m_AppContext.ChargementAutoInfosEvtSelected Then
                            ' The summary runs on a new thread, and this handler does not wait for
                            ' it.
                            Dim startAffichage As New Threading.ThreadStart(AddressOf Me.AfficheResumeEvtSelection)
                            Dim affichageThread As New Threading.Thread(startAffichage)
                            affichageThread.Start()
                        End If

                    End If
                ElseIf oCoordonnee.IdEvenementCase = 0 And oCoordonnee.CaseEstNomItem Then
                    'Afficher le detail de l'article
                    SelectionneItemSelected(oCoordonnee)
                ElseIf oCoordonnee.IdEvenementCase = 0 And oCoordonnee.CaseEstCodeChantier Then
                Else
                    ' Any other cell clears the booking selection in both calendars.
                    m_CurrentParamCal1.LstCaseDeLaLocSelected = Nothing
                    m_CurrentParamCal2.LstCaseDeLaLocSelected = Nothing

                    ' plus rien à faire,
                    ' Action de sélection d'event en cours
                    ' La sélection de case est pour la creation d'une nouvelle location
                End If
            Else
                'rien à faire
                ToolTipInfoEvent.Hide(PictureBoxCal1Vierge)
            End If
        End If


    End Sub


    Protected Overridable Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBoxCal1Vierge.MouseMove

        ' While b_BloqueMouseEvent is True, hovering changes neither the cursor nor any tooltip.
        If b_BloqueMouseEvent = False Then

            Dim oCoordonnee As New CoordonneeCalendrier


            If e.X <= m_CurrentParamCal1.LargeurImgCalendrier Then
                oCoordonnee = GetInfosCaseSimple(m_CurrentParamCal1, e.X, e.Y)
            ElseIf e.X > m_CurrentParamCal1.LargeurImgCalendrier Then
                oCoordonnee = GetInfosCaseSimple(m_CurrentParamCal2, e.X, e.Y)
            End If

            If oCoordonnee IsNot Nothing Then
                'controle si c'est une sélection d'event ou un selectionneur de date

                If oCoordonnee.IdEvenementCase = 0 And oCoordonnee.CaseEstNomItem Then
                    Cursor.Current = Cursors.Hand
                    ToolTipBarreEvt.Hide(PictureBoxCal1Vierge)
                ElseIf oCoordonnee.IdEvenementCase > 0 And oCoordonnee.CaseEstNomItem = False Then
                    Cursor.Current = Cursors.Hand
                    'La maj de l'affichage passe par l'apparition du tooltip (creation=maj)

                    ToolTipBarreEvt.ShowAlways = False
                    ToolTipBarreEvt.AutomaticDelay = 5

                    ' The booking tooltip is drawn 50 pixels right of the pointer, and only when
                    ' ShowTooltipEvt is on.
                    If AppContext.ShowTooltipEvt Then ToolTipBarreEvt.Show(oCoordonnee.PopupInfo, PictureBoxCal1Vierge, New Point(e.X + 50, e.Y))

                Else
                    ' Cells that are neither an item name nor a booking hide the booking tooltip.
                    ToolTipBarreEvt.Hide(PictureBoxCal1Vierge)
                End If
            Else
                ToolTipInfoEvent.Hide(PictureBoxCal1Vierge)

                ToolTipBarreEvt.Hide(PictureBoxCal1Vierge)
            End If

        End If

    End Sub

    Protected Overridable Sub PictureBoxCal1Vierge_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PictureBoxCal1Vierge.MouseDoubleClick
        ToolTipBarreEvt.Hide(PictureBoxCal1Vierge)

        DefinitCurrentParamCal(e)

        If Me.m_FormEstEnCoursUtilisation = False Then
            m_FormEstEnCoursUtilisation = True
        End If

        Dim oCoordonnee As New CoordonneeCalendrier


        If e.Button = Windows.Forms.MouseButtons.Left And e.Clicks = 2 Then
            ToolTipInfoEvent.Hide(PictureBoxCal1Vierge)

            If e.X <= m_CurrentParamCal1.LargeurImgCalendrier Then
                oCoordonnee = GetInfosCaseSimple(m_CurrentParamCal1, e.X, e.Y)
            ElseIf e.X > m_CurrentParamCal1.LargeurImgCalendrier Then
                oCoordonnee = GetInfosCaseSimple(m_CurrentParamCal2, e.X, e.Y)
            End If

            'cas d'un affichage de detail d' un evenement 
            If oCoordonnee IsNot Nothing Then
                'le click souris coincide avec la case d'un evenement
                If oCoordonnee.IdEvenementCase > 0 Then
                    m_IdEventSelected = oCoordonnee.IdEvenementCase
                    ' A booking cell opens that booking for editing. An item name cell with IdItem
                    ' > 0 opens the item detail instead.
                    AddOrUpdateEventSelected(oCoordonnee.IdEvenementCase, OperationMenuEnum.UpdateLocation)
                    'L'affihage d'un article est lancer au clic simple sur l'article dans le resume
                ElseIf oCoordonnee.IdItem > 0 AndAlso oCoordonnee.CaseEstNomItem Then
                    'Afficher le detail de l'article
                    ShowOrUpdateItemFromPlanning(oCoordonnee.IdItem)
                End If
            Else
                'Rien à faire

            End If
        End If
    End Sub

    Protected Overridable Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles PictureBoxCal1Vierge.Paint
        If m_ImageSelectionElement IsNot Nothing Then
            e.Graphics.DrawImage(m_ImageSelectionElement, 0, 0)
            ' Every mouse handler sets this flag, and it is cleared here once the selection image
            ' has been painted.
            FormEstEnCoursUtilisation = False
        End If
    End Sub

    Protected Sub ChargeAgence()
        Me.m_ListAllAgence = Me.svcAgence.GetAgenceList

    End Sub

    Protected Sub ChargeChantier(Optional ByVal _numChantier As Integer = 0, Optional ByVal _numAgence As Integer = 0)
        'numAgence : permet de charger juste les chantier d'une agence sans filtrer sur les evts InterAgence

        Dim oFiltre As New ChantierFiltre
        ' Only active job sites are loaded. A zero argument leaves that field unfiltered.
        oFiltre.UniquementActif = True
        If _numChantier > 0 Then oFiltre.IdChantier = _numChantier
        If _numAgence > 0 Then oFiltre.IdAgence = _numAgence


        m_ListChantier = Me.svcChantier.GetChantierList(oFiltre)

    End Sub

#End Region

#Region "Cherche doublons de location pour 1 item dans la même period d'affichage"

    Protected Sub ChercheDoublonLocItemInSameDaysCal1_bkp(ByVal _Chantier As Chantier)
        If _Chantier.ParamCal1.LocationList.Count > 0 Then
            Dim oItemIdList As New List(Of Integer)
            Dim oItemListWithDoublons As New ItemList
            Dim oCoupleList As New CoupleEvtItemEnDoubleInPlanningList
            Dim dbDureeCasesDuCalendrier As Double

            Dim dtJourEnCours As DateTime
            Dim dtJourDebutEnCours As DateTime
            Dim dtJourFinEnCours As DateTime

            dbDureeCasesDuCalendrier = 24 / m_AppContext.NbPeriodeInJour ' 'Récup du param de durée calendrier : nb heures par cases ( ex 24/1 = 24 heures )

            dtJourEnCours = m_DateDebutMois1

            While dtJourEnCours < m_DateFinMois1 ' traitement de la plage de dates d'affichage
                dtJourDebutEnCours = dtJourEnCours
                dtJourFinEnCours = dtJourEnCours.AddHours(dbDureeCasesDuCalendrier)

                'Traitement a part pour duplicata optimisable
                'distinguer l'offre louage et l'event ?
                For Each oLoc As Location In _Chantier.ParamCal1.LocationList

                    If (oLoc.DateDebut > dtJourDebutEnCours And oLoc.DateDebut < dtJourFinEnCours) Or (oLoc.DateFin > dtJourDebutEnCours And oLoc.DateFin < dtJourFinEnCours) Or (oLoc.DateDebut < dtJourDebutEnCours And oLoc.DateFin > dtJourFinEnCours) Then
                        'cas 1  : 1ère date de loc dans la bonne période
                        'cas 2  : 2ème date de loc dans la bonne période
                        'cas 3  : les deux dates de loc à cheval sur la période

                        For Each oItem In oLoc.LstItemLouer
                            If oCoupleList.IsCoupleDejaPresent(oLoc.IdEvenement, oItem.IdItem) = False Then
                                If oItemIdList.Contains(oItem.IdItem) Then
                                    'duplicata trouvé => stockage
                                    oItemListWithDoublons.Add(oItem)
                                    oCoupleList.Add(New CoupleEvtItemEnDoubleInPlanning(oLoc.IdEvenement, oItem.IdItem))
                                Else
                                    oItemIdList.Add(oItem.IdItem)
                                End If
                            End If
                        Next
                    End If
                Next
                If oItemListWithDoublons.Count > 0 Then
                    'recenser les nombre de doublon par id
                    'controle qui existe dans le ListItemIdWithDoublons_Cal , si oui MAJ du nombre, sinon Ajout
                    For Each oItemDoublons In oItemListWithDoublons
                        If _Chantier.ParamCal1.DictionnaryDoublonItemInSameDay.ContainsKey(oItemDoublons.IdItem) Then
                            ' Across all slots, each further duplicate of an item adds one to its
                            ' stored count.
                            _Chantier.ParamCal1.DictionnaryDoublonItemInSameDay(oItemDoublons.IdItem) += 1

                        Else
                            ' A newly found duplicate starts at 2, for the two bookings. Example:
                            ' item 7 double booked on two separate days ends at 3.
                            _Chantier.ParamCal1.DictionnaryDoublonItemInSameDay.Add(oItemDoublons.IdItem, 2)
                        End If
                    Next
                End If

                'RaZ
                oItemIdList.Clear()
                oItemListWithDoublons.Clear()
                dtJourEnCours = dtJourEnCours.AddHours(dbDureeCasesDuCalendrier) 'changement de case de temps => jour actuel -> jour suivant si 1 case jour

            End While

            'calculer les nombre de doublon par item
            If _Chantier.ParamCal1.DictionnaryDoublonItemInSameDay.Count > 0 Then
                For Each oKey In _Chantier.ParamCal1.DictionnaryDoublonItemInSameDay
                    ' Here the full stored count is added, not count minus one, so the example
                    ' above adds 3 lines.
                    _Chantier.ParamCal1.NbLigneSuppCauseDoublonLoc += oKey.Value
                Next
            End If
        End If
    End Sub

    ''' <summary>Gènere la liste  de ligne supp pour compenser la facturation des doublons
    ''' </summary>
    ''' <param name="_Chantier"></param>
    ''' <remarks>Par défaut, 2 items trouvé renvois : 2 ==> 1 ligne supp
    ''' suite OnMap 2 items = One ligne</remarks>
    Protected Sub ChercheDoublonLocItemInSameDayCal1(ByVal _Chantier As Chantier)
        If _Chantier.ParamCal1.LocationList.Count > 0 Then
            Dim oItemIdList As New List(Of Integer)
            Dim oItemListWithDoublons As New ItemList
            Dim nbItemAsigned As Integer
            Dim dbDureeCasesDuCalendrier As Double

            Dim dtJourEnCours As DateTime
            Dim dtJourDebutEnCours As DateTime
            Dim dtJourFinEnCours As DateTime

            Dim dictItemCounter As New Dictionary(Of Integer, Integer)

            ' Slot length in hours. Example: NbPeriodeInJour = 2 gives 12-hour slots, so each day
            ' is checked as two slots.
            dbDureeCasesDuCalendrier = 24 / m_AppContext.NbPeriodeInJour ' 'Récup du param de durée calendrier : nb heures par cases ( ex 24/1 = 24 heures )

            dtJourEnCours = m_DateDebutMois1

            ' Slots are stepped from m_DateDebutMois1 while their start is before m_DateFinMois1,
            ' so the last slot may run past that date.
            While dtJourEnCours < m_DateFinMois1 ' traitement de la plage de dates d'affichage

                'Traitement a part pour duplicata optimisable
                'distinguer l'offre louage et l'event ?

                dtJourDebutEnCours = dtJourEnCours
                dtJourFinEnCours = dtJourEnCours.AddHours(dbDureeCasesDuCalendrier)

                'Traitement a part pour doublons
                'distinguer l'offre louage et l'event ?

                For Each oLoc As Location In _Chantier.ParamCal1.LocationList

                    ' A booking that starts exactly at the slot start or ends exactly at the slot
                    ' end is inside the slot. One whose bounds equal the slot bounds matches.
                    If (oLoc.DateDebut >= dtJourDebutEnCours And oLoc.DateDebut < dtJourFinEnCours) Or (oLoc.DateFin > dtJourDebutEnCours And oLoc.DateFin <= dtJourFinEnCours) Or (oLoc.DateDebut < dtJourDebutEnCours And oLoc.DateFin > dtJourFinEnCours) Then
                        If oLoc.LstItemLouer IsNot Nothing Then
                            'cas 1  : 1ère date de loc dans la bonne période
                            'cas 2  : 2ème date de loc dans la bonne période
                            'cas 3  : les deux dates de loc à cheval sur la période


                            For Each oItem In oLoc.LstItemLouer
                                'Compte le nombre de ligne d'item dans une seule case Time (periode possiblement > 1 jour)
                                If dictItemCounter.ContainsKey(oItem.IdItem) Then
                                    ' This counter takes every line of the item in the slot,
                                    ' including the first one. That is why it, not the duplicate
                                    ' list, gives the count stored below.
                                    dictItemCounter(oItem.IdItem) += 1
                                Else
                                    dictItemCounter.Add(oItem.IdItem, 1)
                                End If

                                ' The same item listed twice in one booking also counts as a
                                ' duplicate.
                                If oItemIdList.Contains(oItem.IdItem) Then
                                    'duplicata trouvé => stockage
                                    oItemListWithDoublons.Add(oItem)
                                Else
                                    oItemIdList.Add(oItem.IdItem)
                                End If
                            Next
                        End If
                    End If
                Next
                If oItemListWithDoublons.Count > 0 Then
                    'recenser les nombre de doublon par id
                    'controle qui existe dans le ListItemIdWithDoublons_Cal , si oui MAJ du nombre, sinon Ajout
                    For Each oItemDoublons In oItemListWithDoublons
                        nbItemAsigned = 0
                        If dictItemCounter.ContainsKey(oItemDoublons.IdItem) Then
                            nbItemAsigned = dictItemCounter(oItemDoublons.IdItem)
                        End If
                        If _Chantier.ParamCal1.DictionnaryDoublonItemInSameDay.ContainsKey(oItemDoublons.IdItem) Then
                            ' Only the largest count seen in any single slot is kept. An item
                            ' double booked on many days therefore counts once per extra copy, not
                            ' once per day.
                            If _Chantier.ParamCal1.DictionnaryDoublonItemInSameDay(oItemDoublons.IdItem) < nbItemAsigned Then
                                _Chantier.ParamCal1.DictionnaryDoublonItemInSameDay(oItemDoublons.IdItem) = nbItemAsigned
                            End If
                        Else
                            _Chantier.ParamCal1.DictionnaryDoublonItemInSameDay.Add(oItemDoublons.IdItem, nbItemAsigned)
                        End If
                    Next
                End If

                'RaZ
                oItemIdList.Clear()
                oItemListWithDoublons.Clear()
                ' All per-slot lists are reset here. Only the Chantier dictionary carries over to
                ' the next slot.
                dictItemCounter.Clear()
                dtJourEnCours = dtJourEnCours.AddHours(dbDureeCasesDuCalendrier) 'changement de case de temps => jour actuel -> jour suivant si 1 case jour

            End While

            'calculer les nombre de doublon par item
            If _Chantier.ParamCal1.DictionnaryDoublonItemInSameDay.Count > 0 Then
                For Each oKey In _Chantier.ParamCal1.DictionnaryDoublonItemInSameDay
                    ' Extra billing lines are the sum over items of the highest per-slot count
                    ' minus one. Example: item 7 is in 3 bookings in one slot and in 2 in another,
                    ' so the dictionary holds 3 and 2 lines are added. The total is added to the
                    ' value already on the Chantier. This method resets neither that total nor the
                    ' dictionary, so a second call on the same Chantier adds again.
                    _Chantier.ParamCal1.NbLigneSuppCauseDoublonLoc += (oKey.Value - 1)
                Next
            End If
        End If
    End Sub

#End Region

#End Region

End Class
