' Paints the inside of a custom tooltip for two kinds of records, a BienImmobilier and an
' Item2018, onto the Graphics of the draw event carried by PersoTooltipEventArgs. Each Dessine
' method draws one block of text or one image at fixed pixel positions. Text rows are placed at y
' = _hautligne × row index + a small pixel offset, so blocks stay apart only because each uses its
' own row range: tariffs use rows 2–5, the item description starts at row 6, property proximities
' use rows 12–21 and the property remark starts at row 21. Images are anchored to the tooltip's
' right edge through Bounds.Width. Small helpers build the text: the GetTarif functions join up to
' three price levels with slashes, and GereTailleChaineAffichee shortens attribute labels and
' values.
Imports Point = System.Drawing.Point
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.UiLib
Imports galrarix.soltetia.CoreStd

Partial Public Class CtrlImgPlanningAbstract
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Draws a header on row 12 and then nine rows of three entries, rows 13 to 21, for 27
    ''' proximity entries in all. Each entry's text comes from GetStrValeurProximite, given the
    ''' record's Proximite value and its matching Km distance.
    ''' </summary>
    Private Sub DessineInfosProximiteBienImmo(ByVal e As PersoTooltipEventArgs, ByVal _tmpImmo As BienImmobilier,
                                          ByVal _font1 As Drawing.Font,
                                          ByVal _hautligne As Integer, ByVal _multiplicateurHauteur As Integer)

        ' These are column x positions. rightLigne (40) is the leftmost column, midLigne (250) the
        ' middle one and leftLigne (510) the rightmost, whatever the names suggest. Moving a
        ' column means editing only these values.
        Dim rightLigne = 40
        Dim midLigne = 250
        Dim leftLigne = 510
        Dim currentLigne As Integer = 0
        ' supZone is added to every y below and stays 0, so the whole block can be shifted
        ' vertically by changing this one value.
        Dim supZone As Integer = 0
        currentLigne = 12
        ' The header row's y is _hautligne × 12; with _hautligne = 15 the header is drawn at y =
        ' 180.
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("---Loisirs & comodités à proximité ----------------------------------------------", _font1, Drawing.Brushes.DodgerBlue, New Point(rightLigne, _hautligne * currentLigne + supZone))

        ' Each increment moves the drawing down one row; the three DrawString calls that follow
        ' share the same y and differ only by column x.
        currentLigne = currentLigne + 1
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Mer : " & GetStrValeurProximite(_tmpImmo.ProximiteMer, _tmpImmo.KmProximiteMer), _font1, Drawing.Brushes.DarkBlue, New Point(rightLigne, _hautligne * currentLigne + supZone))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Montagne : " & GetStrValeurProximite(_tmpImmo.ProximiteMontagne, _tmpImmo.KmProximiteMontagne), _font1, Drawing.Brushes.DarkBlue, New Point(midLigne, _hautligne * currentLigne + supZone))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Escalade : " & GetStrValeurProximite(_tmpImmo.ProximiteEscalade, _tmpImmo.KmProximiteEscalade), _font1, Drawing.Brushes.DarkBlue, New Point(leftLigne, _hautligne * currentLigne + supZone))
        currentLigne = currentLigne + 1
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Rivière : " & GetStrValeurProximite(_tmpImmo.ProximiteRiviere, _tmpImmo.KmProximiteRiviere), _font1, Drawing.Brushes.DarkBlue, New Point(rightLigne, _hautligne * currentLigne + supZone))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Campagne : " & GetStrValeurProximite(_tmpImmo.ProximiteCampagne, _tmpImmo.KmProximiteCampagne), _font1, Drawing.Brushes.DarkBlue, New Point(midLigne, _hautligne * currentLigne + supZone))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Forêt : " & GetStrValeurProximite(_tmpImmo.ProximiteForet, _tmpImmo.KmProximiteForet), _font1, Drawing.Brushes.DarkBlue, New Point(leftLigne, _hautligne * currentLigne + supZone))

        currentLigne = currentLigne + 1
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Commerces : " & GetStrValeurProximite(_tmpImmo.ProximiteCommerce, _tmpImmo.KmProximiteCommerce), _font1, Drawing.Brushes.DarkBlue, New Point(rightLigne, _hautligne * currentLigne + supZone))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Gare : " & GetStrValeurProximite(_tmpImmo.ProximiteGare, _tmpImmo.KmProximiteGare), _font1, Drawing.Brushes.DarkBlue, New Point(midLigne, _hautligne * currentLigne + supZone))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Aeroport : " & GetStrValeurProximite(_tmpImmo.ProximiteAeroport, _tmpImmo.KmProximiteAeroport), _font1, Drawing.Brushes.DarkBlue, New Point(leftLigne, _hautligne * currentLigne + supZone))
        currentLigne = currentLigne + 1
        ' Row 16 (Métro, Discothèque, Piscine) is spread over separated lines but is still a
        ' single row, because currentLigne is not increased between these three calls.
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Métro : " & GetStrValeurProximite(_tmpImmo.ProximiteMetro, _tmpImmo.KmProximiteMetro), _font1, Drawing.Brushes.DarkBlue, New Point(rightLigne, _hautligne * currentLigne + supZone))

        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Discothèque : " & GetStrValeurProximite(_tmpImmo.ProximiteDiscotheque, _tmpImmo.KmProximiteDiscotheque), _font1, Drawing.Brushes.DarkBlue, New Point(midLigne, _hautligne * currentLigne + supZone))

        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Piscine : " & GetStrValeurProximite(_tmpImmo.ProximitePiscine, _tmpImmo.KmProximitePiscine), _font1, Drawing.Brushes.DarkBlue, New Point(leftLigne, _hautligne * currentLigne + supZone))



        currentLigne = currentLigne + 1
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Restaurant : " & GetStrValeurProximite(_tmpImmo.ProximiteRestaurant, _tmpImmo.KmProximiteRestaurant), _font1, Drawing.Brushes.DarkBlue, New Point(rightLigne, _hautligne * currentLigne + supZone))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Thalasso : " & GetStrValeurProximite(_tmpImmo.ProximiteThalasso, _tmpImmo.KmProximiteThalasso), _font1, Drawing.Brushes.DarkBlue, New Point(midLigne, _hautligne * currentLigne + supZone))

        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Casino : " & GetStrValeurProximite(_tmpImmo.ProximiteCasino, _tmpImmo.KmProximiteCasino), _font1, Drawing.Brushes.DarkBlue, New Point(leftLigne, _hautligne * currentLigne + supZone))

        currentLigne = currentLigne + 1
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Ferme : " & GetStrValeurProximite(_tmpImmo.ProximiteFerme, _tmpImmo.KmProximiteFerme), _font1, Drawing.Brushes.DarkBlue, New Point(rightLigne, _hautligne * currentLigne + supZone))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Equitation : " & GetStrValeurProximite(_tmpImmo.ProximiteEquitation, _tmpImmo.KmProximiteEquitation), _font1, Drawing.Brushes.DarkBlue, New Point(midLigne, _hautligne * currentLigne + supZone))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Vélo : " & GetStrValeurProximite(_tmpImmo.ProximiteVelo, _tmpImmo.KmProximiteVelo), _font1, Drawing.Brushes.DarkBlue, New Point(leftLigne, _hautligne * currentLigne + supZone))

        currentLigne = currentLigne + 1
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Randonnée : " & GetStrValeurProximite(_tmpImmo.ProximiteRandonnee, _tmpImmo.KmProximiteRandonnee), _font1, Drawing.Brushes.DarkBlue, New Point(rightLigne, _hautligne * currentLigne + supZone))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Tennis : " & GetStrValeurProximite(_tmpImmo.ProximiteTennis, _tmpImmo.KmProximiteTennis), _font1, Drawing.Brushes.DarkBlue, New Point(midLigne, _hautligne * currentLigne + supZone))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Baignade : " & GetStrValeurProximite(_tmpImmo.ProximiteBaignade, _tmpImmo.KmProximiteBaignade), _font1, Drawing.Brushes.DarkBlue, New Point(leftLigne, _hautligne * currentLigne + supZone))


        currentLigne = currentLigne + 1
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Plongée : " & GetStrValeurProximite(_tmpImmo.ProximitePlongee, _tmpImmo.KmProximitePlongee), _font1, Drawing.Brushes.DarkBlue, New Point(rightLigne, _hautligne * currentLigne + supZone))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Sports Aériens: " & GetStrValeurProximite(_tmpImmo.ProximiteSportAerien, _tmpImmo.KmProximiteSportAerien), _font1, Drawing.Brushes.DarkBlue, New Point(midLigne, _hautligne * currentLigne + supZone))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Sports Nautiques : " & GetStrValeurProximite(_tmpImmo.ProximiteSportNautique, _tmpImmo.KmProximiteSportNautique), _font1, Drawing.Brushes.DarkBlue, New Point(leftLigne, _hautligne * currentLigne + supZone))

        currentLigne = currentLigne + 1
        ' Last row, row 21. With _hautligne = 15 it lands at y = 315. The property remark header
        ' also uses row 21, but it is pushed 30 px lower by its own offset.
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Ski de fond : " & GetStrValeurProximite(_tmpImmo.ProximiteSkiFond, _tmpImmo.KmProximiteSkiFond), _font1, Drawing.Brushes.DarkBlue, New Point(rightLigne, _hautligne * currentLigne + supZone))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Ski de piste : " & GetStrValeurProximite(_tmpImmo.ProximiteSkiPiste, _tmpImmo.KmProximiteSkiPiste), _font1, Drawing.Brushes.DarkBlue, New Point(midLigne, _hautligne * currentLigne + supZone))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Lac/Plan d'eau : " & GetStrValeurProximite(_tmpImmo.ProximiteLac, _tmpImmo.KmProximiteLac), _font1, Drawing.Brushes.DarkBlue, New Point(leftLigne, _hautligne * currentLigne + supZone))


    End Sub

    ''' <summary>
    ''' Draws a remark header and the remark text under the proximity block, only when the property
    ''' has a non-empty Remarque. Here the names are swapped from their use above: rightLigne holds
    ''' the row index and currentLigne holds a pixel offset added to y.
    ''' </summary>
    Private Sub DessineInfosRemarqueBienImmo(ByVal e As PersoTooltipEventArgs, ByVal _tmpImmo As BienImmobilier,
                                             ByVal _font1 As Drawing.Font,
                                          ByVal _hautligne As Integer, ByVal _multiplicateurHauteur As Integer)

        ' Both values are used only inside the If below, where the row is reset to 21 before any
        ' drawing.
        Dim rightLigne = 22
        Dim currentLigne As Integer = 30
        ' In Visual Basic a string compared with "" by <> treats Nothing as empty, so a Nothing
        ' remark also skips the whole block.
        If _tmpImmo.Remarque <> "" Then
            rightLigne = 21
            ' The header y is _hautligne × 21 + 30; with _hautligne = 15 that is 345, which is 30
            ' px below the last proximity row at 315.
            e.CurrentDrawToolTipEventArgs.Graphics.DrawString("---Remarque ---------------------------------------------------------------", _font1, Drawing.Brushes.DodgerBlue, New Point(40, _hautligne * rightLigne + currentLigne))
            rightLigne = rightLigne + 1
            ' This adds 10 px more to the one-row step, so the text sits at _hautligne × 22 + 40,
            ' which is 370 for _hautligne = 15.
            currentLigne = currentLigne + 10
            ' DrawString given only a Point does not wrap, so a long remark runs on one line past
            ' the tooltip edge unless it contains line breaks.
            e.CurrentDrawToolTipEventArgs.Graphics.DrawString(_tmpImmo.Remarque, _font1, Drawing.Brushes.DarkBlue, New Point(40, _hautligne * rightLigne + currentLigne))
        End If

    End Sub
    ''' <summary>
    ''' Draws the property picture, or a default house bitmap, in a 200×150 box. The box's left edge
    ''' is at Bounds.Width − 210 and its top at y = 10, which leaves a 10 px right margin. For
    ''' example, a tooltip 800 px wide puts the image at x = 590.
    ''' </summary>
    Private Sub DessineimageItemBienImmo(ByVal e As PersoTooltipEventArgs, ByVal _tmpImmo As BienImmobilier,
                                          ByVal _font1 As Drawing.Font,
                                          ByVal _hautligne As Integer, ByVal _multiplicateurHauteur As Integer)
        ' The item's own image is drawn but not disposed here; only the fallback bitmap below is
        ' created and released by this method.
        If _tmpImmo.ImageItem IsNot Nothing Then
            e.CurrentDrawToolTipEventArgs.Graphics.DrawImage(_tmpImmo.ImageItem, New Rectangle(e.CurrentDrawToolTipEventArgs.Bounds.Width - 210, 10, 200, 150))
        Else
            ' Each read of a My.Resources image property yields a new Bitmap, so disposing it
            ' after drawing with Using does not affect later tooltips.
            Using _imgMaison As Bitmap = My.Resources.maison_200
                e.CurrentDrawToolTipEventArgs.Graphics.DrawImage(_imgMaison, New Rectangle(e.CurrentDrawToolTipEventArgs.Bounds.Width - 210, 10, 200, 150))
            End Using


        End If
    End Sub


    ''' <summary>
    ''' Fetches the item's custom attributes through svcObjetAttribut, then draws a description
    ''' block. The block holds the agency, then reference, registration and barcode on one row, then
    ''' the attributes three per row, then the item's remark. Columns are 320 px apart, at x = 10 +
    ''' 320 × column index. The service is queried each time this block is painted.
    ''' </summary>
    Private Sub DessineInfosDescriptifItem2018(ByVal e As PersoTooltipEventArgs, ByVal _tmpIt As Item2018, ByVal _font1 As Drawing.Font,
                                          ByVal _hautligne As Integer, ByVal _multiplicateurHauteur As Integer)

        ' Both offsets are 10. FinLigneDroiteGauche is used as the x margin, and also as the y
        ' offset for the header; TRDroiteGauche is the y offset for the other rows.
        Dim FinLigneDroiteGauche = 10
        Dim TRDroiteGauche = 10

        Dim FinLigneColonne = 320
        Dim currentLigne As Integer = 5 'représente la première ligne de texte
        ' The filter sets only IdItem, so the attribute list is restricted to this item.
        Dim infosInstancie As ObjetAttributFiltre = New ObjetAttributFiltre()
        infosInstancie.IdItem = _tmpIt.IdItem
        Dim listInfoPersoItem As ObjetAttributList = svcObjetAttribut.GetObjetAttributItemListByFiltre(infosInstancie)

        currentLigne = currentLigne + 1
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("---Descriptif ----------------------------- ", _font1, Drawing.Brushes.DodgerBlue, New Point(10, _hautligne * currentLigne + FinLigneDroiteGauche))
        currentLigne = currentLigne + 1
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Agence : " & GetCurrentAgenceItem(_tmpIt), _font1, Drawing.Brushes.DarkBlue, New Point(FinLigneDroiteGauche + (FinLigneColonne * 0), _hautligne * currentLigne + TRDroiteGauche))
        currentLigne = currentLigne + 1
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Référence : " & _tmpIt.Reference, _font1, Drawing.Brushes.DarkBlue, New Point(FinLigneDroiteGauche + (FinLigneColonne * 0), _hautligne * currentLigne + TRDroiteGauche))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Immatriculation : " & _tmpIt.Immatriculation, _font1, Drawing.Brushes.DarkBlue, New Point(FinLigneDroiteGauche + (FinLigneColonne * 1), _hautligne * currentLigne + TRDroiteGauche))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("CodeBarre. : " & _tmpIt.CodeBarre, _font1, Drawing.Brushes.DarkBlue, New Point(FinLigneDroiteGauche + (FinLigneColonne * 2), _hautligne * currentLigne + TRDroiteGauche))
        currentLigne = currentLigne + 1

        ' cptcol is the attribute's column, 0 to 2. It is checked before drawing, so the fourth,
        ' seventh and later attributes each open a new row.
        Dim cptcol As Integer = 0
        ' A Nothing or empty list skips the attribute grid, and currentLigne stays at 9.
        If listInfoPersoItem IsNot Nothing AndAlso listInfoPersoItem.Count > 0 Then
            For Each varObjetAttribut As ObjetAttribut In listInfoPersoItem
                If cptcol = 3 Then
                    currentLigne = currentLigne + 1
                    cptcol = 0
                End If
                ' The label and the value are each cut to 20 characters by
                ' GereTailleChaineAffichee. A cut label gets " ." and a cut value gets " ...". For
                ' example, seven attributes fill rows 9 and 10 with three each and put one on row
                ' 11.
                e.CurrentDrawToolTipEventArgs.Graphics.DrawString(GereTailleChaineAffichee(varObjetAttribut.Libelle, 20, ".") & ": " & GereTailleChaineAffichee(varObjetAttribut.Valeur, 20, "..."), _font1, Drawing.Brushes.DarkBlue, New Point(FinLigneDroiteGauche + (FinLigneColonne * cptcol), _hautligne * currentLigne + TRDroiteGauche))
                cptcol = cptcol + 1
            Next
        End If
        ' This leaves one blank row before the remark. With seven attributes the header lands on
        ' row 13 and the text on row 14; with none, on rows 11 and 12.
        currentLigne = currentLigne + 2
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("--- Remarque -----------------------------", _font1, Drawing.Brushes.DodgerBlue, New Point(FinLigneDroiteGauche, _hautligne * currentLigne + TRDroiteGauche))
        currentLigne = currentLigne + 1
        ' The remark is drawn from a single Point with no truncation, so it stays on one line
        ' unless the text itself contains line breaks.
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString(_tmpIt.Remarque, _font1, Drawing.Brushes.DarkBlue, New Point(FinLigneDroiteGauche, _hautligne * currentLigne + TRDroiteGauche))

    End Sub

    ''' <summary>
    ''' Returns text shortened for display. Nothing, empty or whitespace-only input gives
    ''' String.Empty. Text no longer than the maximum is returned unchanged, not trimmed. Longer
    ''' text keeps its first _tailleChaineMax characters, and a space plus the suffix is added when
    ''' a suffix is given. For example, ("Bonjour le monde", 10, "...") gives "Bonjour le ...". The
    ''' result can therefore exceed the maximum by the suffix length plus one.
    ''' </summary>
    Public Function GereTailleChaineAffichee(ByVal _chaineComplete As String, Optional ByVal _tailleChaineMax As Integer = 10, Optional ByVal _suffix As String = "") As String
        Dim chaineOk As String = String.Empty
        If _chaineComplete IsNot Nothing AndAlso _chaineComplete.Trim <> "" Then
            If _chaineComplete.Length <= _tailleChaineMax Then
                chaineOk = _chaineComplete
            Else
                ' A negative maximum reaches this Substring call, because no string length is ≤ a
                ' negative number, and Substring then throws ArgumentOutOfRangeException.
                chaineOk = _chaineComplete.Substring(0, _tailleChaineMax)
                If _suffix <> "" Then
                    chaineOk = chaineOk & " " & _suffix
                End If
            End If
        End If
        Return chaineOk
    End Function

    ''' <summary>
    ''' Draws a tariff header on row 2, then three rows of four price cells on rows 3 to 5. Cells
    ''' are 200 px apart, at x = 10 + 200 × column index, and every y is _hautligne × row + 10. Each
    ''' cell's text comes from the GetTarif function for that period.
    ''' </summary>
    Private Sub DessineInfosTarifBaseItem2018(ByVal e As PersoTooltipEventArgs, ByVal _tmpIt As Item2018, ByVal _font1 As Drawing.Font,
                                          ByVal _hautligne As Integer, ByVal _multiplicateurHauteur As Integer)

        ' Largeur du ToolTip moins Image
        Dim width = e.CurrentDrawToolTipEventArgs.Bounds.Width - 210

        ' LigneComplete is the column step. Column 3 therefore starts at x = 10 + 600 = 610, so
        ' the fourth cell's text begins 610 px from the left.
        Dim LigneComplete = 200
        Dim currentLigne As Integer = 2 'représente la première ligne de texte
        Dim FinLigneDroiteGauche = 10

        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("--- Tarifs -------------------------------", _font1, Drawing.Brushes.DodgerBlue, New Point(FinLigneDroiteGauche + (LigneComplete * 0), _hautligne * currentLigne + FinLigneDroiteGauche))
        currentLigne = currentLigne + 1
        ' Each label is followed by the string from its helper and a trailing space, for example
        ' "1/2 Heure : 10/8 ".
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("1/2 Heure : " & GetTarifDH(_tmpIt) & " ", _font1, Drawing.Brushes.DarkBlue, New Point(FinLigneDroiteGauche + (LigneComplete * 0), _hautligne * currentLigne + FinLigneDroiteGauche))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Heure : " & GetTarifH(_tmpIt) & " ", _font1, Drawing.Brushes.DarkBlue, New Point(FinLigneDroiteGauche + (LigneComplete * 1), _hautligne * currentLigne + FinLigneDroiteGauche))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("1/2 Journée : " & GetTarifDJ(_tmpIt) & " ", _font1, Drawing.Brushes.DarkBlue, New Point(FinLigneDroiteGauche + (LigneComplete * 2), _hautligne * currentLigne + FinLigneDroiteGauche))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("1 Jour : " & GetTarifJ(_tmpIt) & " ", _font1, Drawing.Brushes.DarkBlue, New Point(FinLigneDroiteGauche + (LigneComplete * 3), _hautligne * currentLigne + FinLigneDroiteGauche))

        currentLigne = currentLigne + 1
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("2 Jours : " & GetTarif2J(_tmpIt) & " ", _font1, Drawing.Brushes.DarkBlue, New Point(FinLigneDroiteGauche + (LigneComplete * 0), _hautligne * currentLigne + FinLigneDroiteGauche))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("3 Jours : " & GetTarif3J(_tmpIt) & " ", _font1, Drawing.Brushes.DarkBlue, New Point(FinLigneDroiteGauche + (LigneComplete * 1), _hautligne * currentLigne + FinLigneDroiteGauche))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("4 Jours : " & GetTarif4J(_tmpIt) & " ", _font1, Drawing.Brushes.DarkBlue, New Point(FinLigneDroiteGauche + (LigneComplete * 2), _hautligne * currentLigne + FinLigneDroiteGauche))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("5 Jours : " & GetTarif5J(_tmpIt) & " ", _font1, Drawing.Brushes.DarkBlue, New Point(FinLigneDroiteGauche + (LigneComplete * 3), _hautligne * currentLigne + FinLigneDroiteGauche))

        currentLigne = currentLigne + 1
        ' The last row shows weekend, week, month and year prices. GetTarifTrimestre is not drawn
        ' here.
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Weekend : " & GetTarifWeekend(_tmpIt) & " ", _font1, Drawing.Brushes.DarkBlue, New Point(FinLigneDroiteGauche + (LigneComplete * 0), _hautligne * currentLigne + FinLigneDroiteGauche))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Semaine : " & GetTarifSemaine(_tmpIt) & " ", _font1, Drawing.Brushes.DarkBlue, New Point(FinLigneDroiteGauche + (LigneComplete * 1), _hautligne * currentLigne + FinLigneDroiteGauche))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Mois : " & GetTarifMois(_tmpIt) & " ", _font1, Drawing.Brushes.DarkBlue, New Point(FinLigneDroiteGauche + (LigneComplete * 2), _hautligne * currentLigne + FinLigneDroiteGauche))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Année : " & GetTarifAnnee(_tmpIt) & " ", _font1, Drawing.Brushes.DarkBlue, New Point(FinLigneDroiteGauche + (LigneComplete * 3), _hautligne * currentLigne + FinLigneDroiteGauche))
        currentLigne = currentLigne + 1

    End Sub

    ''' <summary>
    ''' Builds the half-hour price text. The A level is always shown, even when it is 0. B and then
    ''' C are appended after a "/" only when they are greater than 0. For example, A = 10, B = 0, C
    ''' = 8 gives "10/8", so a two-part result does not show which of B or C it holds.
    ''' </summary>
    Private Function GetTarifDH(ByVal _tmpIt As Item2018) As String
        Dim _strTarif As String = _tmpIt.TarifBaseItem.Tarif_DemiH_A.ToString()
        If _tmpIt.TarifBaseItem.Tarif_DemiH_B > 0 Then
            _strTarif = _strTarif & "/" & _tmpIt.TarifBaseItem.Tarif_DemiH_B.ToString()
        End If
        If _tmpIt.TarifBaseItem.Tarif_DemiH_C > 0 Then
            _strTarif = _strTarif & "/" & _tmpIt.TarifBaseItem.Tarif_DemiH_C.ToString()
        End If

        Return _strTarif
    End Function

    ''' <summary>
    ''' Same A/B/C rule as GetTarifDH, applied to the one-hour prices: A is always shown, and B and
    ''' C are each added only when positive.
    ''' </summary>
    Private Function GetTarifH(ByVal _tmpIt As Item2018) As String
        Dim _strTarif As String = _tmpIt.TarifBaseItem.Tarif_1H_A.ToString()
        If _tmpIt.TarifBaseItem.Tarif_1H_B > 0 Then
            _strTarif = _strTarif & "/" & _tmpIt.TarifBaseItem.Tarif_1H_B.ToString()
        End If
        If _tmpIt.TarifBaseItem.Tarif_1H_C > 0 Then
            _strTarif = _strTarif & "/" & _tmpIt.TarifBaseItem.Tarif_1H_C.ToString()
        End If

        Return _strTarif
    End Function

    ''' <summary>
    ''' Same rule applied to the half-day prices. For example, A = 25, B = 20, C = 15 gives
    ''' "25/20/15".
    ''' </summary>
    Private Function GetTarifDJ(ByVal _tmpIt As Item2018) As String
        Dim _strTarif As String = _tmpIt.TarifBaseItem.Tarif_DemiJ_A.ToString()
        If _tmpIt.TarifBaseItem.Tarif_DemiJ_B > 0 Then
            _strTarif = _strTarif & "/" & _tmpIt.TarifBaseItem.Tarif_DemiJ_B.ToString()
        End If
        If _tmpIt.TarifBaseItem.Tarif_DemiJ_C > 0 Then
            _strTarif = _strTarif & "/" & _tmpIt.TarifBaseItem.Tarif_DemiJ_C.ToString()
        End If

        Return _strTarif
    End Function

    ''' <summary>
    ''' Same rule applied to the one-day prices. For example, A = 0, B = 0, C = 0 gives "0".
    ''' </summary>
    Private Function GetTarifJ(ByVal _tmpIt As Item2018) As String
        Dim _strTarif As String = _tmpIt.TarifBaseItem.Tarif_1J_A.ToString()
        If _tmpIt.TarifBaseItem.Tarif_1J_B > 0 Then
            _strTarif = _strTarif & "/" & _tmpIt.TarifBaseItem.Tarif_1J_B.ToString()
        End If
        If _tmpIt.TarifBaseItem.Tarif_1J_C > 0 Then
            _strTarif = _strTarif & "/" & _tmpIt.TarifBaseItem.Tarif_1J_C.ToString()
        End If

        Return _strTarif
    End Function

    ''' <summary>
    ''' Same rule applied to the two-day prices.
    ''' </summary>
    Private Function GetTarif2J(ByVal _tmpIt As Item2018) As String
        Dim _strTarif As String = _tmpIt.TarifBaseItem.Tarif_2J_A.ToString()
        If _tmpIt.TarifBaseItem.Tarif_2J_B > 0 Then
            _strTarif = _strTarif & "/" & _tmpIt.TarifBaseItem.Tarif_2J_B.ToString()
        End If
        If _tmpIt.TarifBaseItem.Tarif_2J_C > 0 Then
            _strTarif = _strTarif & "/" & _tmpIt.TarifBaseItem.Tarif_2J_C.ToString()
        End If

        Return _strTarif
    End Function

    ''' <summary>
    ''' Same rule applied to the three-day prices.
    ''' </summary>
    Private Function GetTarif3J(ByVal _tmpIt As Item2018) As String
        Dim _strTarif As String = _tmpIt.TarifBaseItem.Tarif_3J_A.ToString()
        If _tmpIt.TarifBaseItem.Tarif_3J_B > 0 Then
            _strTarif = _strTarif & "/" & _tmpIt.TarifBaseItem.Tarif_3J_B.ToString()
        End If
        If _tmpIt.TarifBaseItem.Tarif_3J_C > 0 Then
            _strTarif = _strTarif & "/" & _tmpIt.TarifBaseItem.Tarif_3J_C.ToString()
        End If

        Return _strTarif
    End Function

    ''' <summary>
    ''' Same rule applied to the four-day prices.
    ''' </summary>
    Private Function GetTarif4J(ByVal _tmpIt As Item2018) As String
        Dim _strTarif As String = _tmpIt.TarifBaseItem.Tarif_4J_A.ToString()
        If _tmpIt.TarifBaseItem.Tarif_4J_B > 0 Then
            _strTarif = _strTarif & "/" & _tmpIt.TarifBaseItem.Tarif_4J_B.ToString()
        End If
        If _tmpIt.TarifBaseItem.Tarif_4J_C > 0 Then
            _strTarif = _strTarif & "/" & _tmpIt.TarifBaseItem.Tarif_4J_C.ToString()
        End If

        Return _strTarif
    End Function

    ''' <summary>
    ''' Same rule applied to the five-day prices.
    ''' </summary>
    Private Function GetTarif5J(ByVal _tmpIt As Item2018) As String
        Dim _strTarif As String = _tmpIt.TarifBaseItem.Tarif_5J_A.ToString()
        If _tmpIt.TarifBaseItem.Tarif_5J_B > 0 Then
            _strTarif = _strTarif & "/" & _tmpIt.TarifBaseItem.Tarif_5J_B.ToString()
        End If
        If _tmpIt.TarifBaseItem.Tarif_5J_C > 0 Then
            _strTarif = _strTarif & "/" & _tmpIt.TarifBaseItem.Tarif_5J_C.ToString()
        End If

        Return _strTarif
    End Function

    ''' <summary>
    ''' Same rule applied to the weekend prices.
    ''' </summary>
    Private Function GetTarifWeekend(ByVal _tmpIt As Item2018) As String
        Dim _strTarif As String = _tmpIt.TarifBaseItem.Tarif_Weekend_A.ToString()
        If _tmpIt.TarifBaseItem.Tarif_Weekend_B > 0 Then
            _strTarif = _strTarif & "/" & _tmpIt.TarifBaseItem.Tarif_Weekend_B.ToString()
        End If
        If _tmpIt.TarifBaseItem.Tarif_Weekend_C > 0 Then
            _strTarif = _strTarif & "/" & _tmpIt.TarifBaseItem.Tarif_Weekend_C.ToString()
        End If

        Return _strTarif
    End Function

    ''' <summary>
    ''' Same rule applied to the week prices.
    ''' </summary>
    Private Function GetTarifSemaine(ByVal _tmpIt As Item2018) As String
        Dim _strTarif As String = _tmpIt.TarifBaseItem.Tarif_Semaine_A.ToString()
        If _tmpIt.TarifBaseItem.Tarif_Semaine_B > 0 Then
            _strTarif = _strTarif & "/" & _tmpIt.TarifBaseItem.Tarif_Semaine_B.ToString()
        End If
        If _tmpIt.TarifBaseItem.Tarif_Semaine_C > 0 Then
            _strTarif = _strTarif & "/" & _tmpIt.TarifBaseItem.Tarif_Semaine_C.ToString()
        End If

        Return _strTarif
    End Function

    ''' <summary>
    ''' Same rule applied to the month prices.
    ''' </summary>
    Private Function GetTarifMois(ByVal _tmpIt As Item2018) As String
        Dim _strTarif As String = _tmpIt.TarifBaseItem.Tarif_Mois_A.ToString()
        If _tmpIt.TarifBaseItem.Tarif_Mois_B > 0 Then
            _strTarif = _strTarif & "/" & _tmpIt.TarifBaseItem.Tarif_Mois_B.ToString()
        End If
        If _tmpIt.TarifBaseItem.Tarif_Mois_C > 0 Then
            _strTarif = _strTarif & "/" & _tmpIt.TarifBaseItem.Tarif_Mois_C.ToString()
        End If

        Return _strTarif
    End Function

    ''' <summary>
    ''' Same rule applied to the quarter prices. No drawing method in this class calls this
    ''' function.
    ''' </summary>
    Private Function GetTarifTrimestre(ByVal _tmpIt As Item2018) As String
        Dim _strTarif As String = _tmpIt.TarifBaseItem.Tarif_Trimestre_A.ToString()
        If _tmpIt.TarifBaseItem.Tarif_Trimestre_B > 0 Then
            _strTarif = _strTarif & "/" & _tmpIt.TarifBaseItem.Tarif_Trimestre_B.ToString()
        End If
        If _tmpIt.TarifBaseItem.Tarif_Trimestre_C > 0 Then
            _strTarif = _strTarif & "/" & _tmpIt.TarifBaseItem.Tarif_Trimestre_C.ToString()
        End If

        Return _strTarif
    End Function

    ''' <summary>
    ''' Same rule applied to the year prices.
    ''' </summary>
    Private Function GetTarifAnnee(ByVal _tmpIt As Item2018) As String
        Dim _strTarif As String = _tmpIt.TarifBaseItem.Tarif_Annee_A.ToString()
        If _tmpIt.TarifBaseItem.Tarif_Annee_B > 0 Then
            _strTarif = _strTarif & "/" & _tmpIt.TarifBaseItem.Tarif_Annee_B.ToString()
        End If
        If _tmpIt.TarifBaseItem.Tarif_Annee_C > 0 Then
            _strTarif = _strTarif & "/" & _tmpIt.TarifBaseItem.Tarif_Annee_C.ToString()
        End If

        Return _strTarif
    End Function

    ''' <summary>
    ''' Draws the item picture, or a default bitmap, in a 180×120 box at x = Bounds.Width − 190 and
    ''' y = 20. This keeps a 10 px right margin and is smaller and lower than the property image.
    ''' For example, a tooltip 800 px wide puts the box from x = 610 to 790.
    ''' </summary>
    Private Sub DessineimageItem2018(ByVal e As PersoTooltipEventArgs, ByVal _tmpIt As Item2018,
                                          ByVal _font1 As Drawing.Font,
                                          ByVal _hautligne As Integer, ByVal _multiplicateurHauteur As Integer)
        If _tmpIt.ImageItem IsNot Nothing Then
            e.CurrentDrawToolTipEventArgs.Graphics.DrawImage(_tmpIt.ImageItem, New Rectangle(e.CurrentDrawToolTipEventArgs.Bounds.Width - 190, 20, 180, 120))
        Else
            ' As with the house image, each read of the resource property gives a new Bitmap, and
            ' the Using block disposes it right after drawing.
            Using _imgFormule As Bitmap = My.Resources.formule_200x150px
                e.CurrentDrawToolTipEventArgs.Graphics.DrawImage(_imgFormule, New Rectangle(e.CurrentDrawToolTipEventArgs.Bounds.Width - 190, 20, 180, 120))
            End Using

        End If
    End Sub

End Class
