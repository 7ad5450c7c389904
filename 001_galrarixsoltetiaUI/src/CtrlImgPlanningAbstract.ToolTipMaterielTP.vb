' Draws the hover tooltip for a MaterielTP on the planning control, painting onto the Graphics and
' bounds carried by e.currentDrawTooltipEventargs. Four private routines each fill one region: a
' descriptive grid on the left, a base-tariff column and the item picture on the right, and an
' optional remark lower down. Every vertical position follows the same rule, row index times
' _hautligne plus a fixed pixel offset, so the caller's row height scales the whole layout. The
' right-hand parts are anchored at bounds.width - 210, which lines the picture and the tariff
' column up at the same x. The routines share no state, so the drawing order only matters where
' regions overlap.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd
Imports System.Guid
Imports MDLIB
Imports System.Math
Imports System.Drawing.Printing


Imports galrarix.soltetia.ServiceStd

Partial Public Class CtrlImgPlanningAbstract

    Inherits UserControl
    Implements INotifyPropertyChanged


#Region "Printing"


#End Region

#Region "dessin item"
    ''' <summary>
    ''' Writes every characteristic of the item as text, in rows built from y = _hautligne * nbligne
    ''' + hautligneDecalage. With a 15 px row height, row 3 sits at 15 * 3 + 10 = 55 px. Measurement
    ''' rows use four cells at x = 10, 200, 400 and 600. Yes/no rows use five cells at 10, 160, 320,
    ''' 440 and 600. Rows run from 2 for the header down to 21, and row 12 is left blank. Values are
    ''' concatenated with &amp;, so each one appears in its default string form, and an empty
    ''' property gives an empty cell.
    ''' </summary>
    Private Sub DessineInfosDescriptifMatTP(e As PersoTooltipEventArgs, _tmpIt As MaterielTP, _font1 As Font, _hautligne As Integer, _multiplicateurHauteur As Integer)

        ' Left margin for the first cell of each row. It keeps the name ligne even though it holds
        ' an x coordinate.
        Dim ligne As Integer
        ligne = 10

        ' Fixed pixel x positions. Four-cell rows use col3, col5 and col7, and five-cell rows also
        ' use col2, col4 and col6. Text that is wider than the gap to the next column runs into
        ' the next cell, because nothing is measured or clipped.
        Dim col2 As Integer = 160
        Dim col3 As Integer = 200
        Dim col4 As Integer = 320
        Dim col5 As Integer = 400
        Dim col6 As Integer = 440
        Dim col7 As Integer = 600

        ' Only the final value 2 matters: the header goes on row 2, so the top 2 * _hautligne + 10
        ' pixels stay empty.
        Dim nbligne As Integer = 1
        Dim hautligneDecalage As Integer = 10
        nbligne = 2
        ' The blue header starts at x = 40, not at the 10 px margin, which sets it apart from the
        ' data rows.
        e.currentDrawTooltipEventargs.graphics.drawstring("---Descriptif -----------------------------------------------------------------", _font1, Brushes.DodgerBlue, New Point(40, _hautligne * (nbligne) + (hautligneDecalage)))

        nbligne += 1

        ' The agency text comes from GetCurrentAgenceItem, not from a property of the item, unlike
        ' the other cells.
        e.currentDrawTooltipEventargs.graphics.drawstring("Agence : " & GetCurrentAgenceItem(_tmpIt), _font1, Brushes.DarkBlue, New Point(ligne, _hautligne * (nbligne) + (hautligneDecalage)))

        e.currentDrawTooltipEventargs.graphics.drawstring("Ref : " & _tmpIt.Reference, _font1, Brushes.DarkBlue, New Point(col3, _hautligne * (nbligne) + (hautligneDecalage)))

        e.currentDrawTooltipEventargs.graphics.drawstring("Immat : " & _tmpIt.Immatriculation, _font1, Brushes.DarkBlue, New Point(col5, _hautligne * (nbligne) + (hautligneDecalage)))

        e.currentDrawTooltipEventargs.graphics.drawstring("Année. : " & _tmpIt.Annee, _font1, Brushes.DarkBlue, New Point(col7, _hautligne * (nbligne) + (hautligneDecalage)))


        nbligne += 1
        e.currentDrawTooltipEventargs.graphics.drawstring("Marque. : " & _tmpIt.Marque, _font1, Brushes.DarkBlue, New Point(ligne, _hautligne * (nbligne) + (hautligneDecalage)))

        e.currentDrawTooltipEventargs.graphics.drawstring("Modèle. : " & _tmpIt.Modele, _font1, Brushes.DarkBlue, New Point(col3, _hautligne * (nbligne) + (hautligneDecalage)))

        e.currentDrawTooltipEventargs.graphics.drawstring("N° serie. : " & _tmpIt.NumSerie, _font1, Brushes.DarkBlue, New Point(col5, _hautligne * (nbligne) + (hautligneDecalage)))


        ' The stored permit id is cast to PermisConduireEnum so that
        ' PermisConduireEnumTools.GetLibelleCourt can turn it into its short label for display.
        e.currentDrawTooltipEventargs.graphics.drawstring("Permis : " & PermisConduireEnumTools.GetLibelleCourt(CType(_tmpIt.IdPermisNecessaire, PermisConduireEnum)), _font1, Brushes.DarkBlue, New Point(col7, _hautligne * (nbligne) + (hautligneDecalage)))

        nbligne += 1
        e.currentDrawTooltipEventargs.graphics.drawstring("Carburant : " & _tmpIt.Carburant, _font1, Brushes.DarkBlue, New Point(ligne, _hautligne * (nbligne) + (hautligneDecalage)))

        e.currentDrawTooltipEventargs.graphics.drawstring("Autonomie : " & _tmpIt.Autonomie, _font1, Brushes.DarkBlue, New Point(col3, _hautligne * (nbligne) + (hautligneDecalage)))

        e.currentDrawTooltipEventargs.graphics.drawstring("Reservoir : " & _tmpIt.CapaciteReservoir, _font1, Brushes.DarkBlue, New Point(col5, _hautligne * (nbligne) + (hautligneDecalage)))

        e.currentDrawTooltipEventargs.graphics.drawstring("Conso : " & _tmpIt.Consommation, _font1, Brushes.DarkBlue, New Point(col7, _hautligne * (nbligne) + (hautligneDecalage)))


        nbligne += 1
        e.currentDrawTooltipEventargs.graphics.drawstring("Moteur : " & _tmpIt.Moteur, _font1, Brushes.DarkBlue, New Point(ligne, _hautligne * (nbligne) + (hautligneDecalage)))

        e.currentDrawTooltipEventargs.graphics.drawstring("Bruit : " & _tmpIt.Bruit, _font1, Brushes.DarkBlue, New Point(col3, _hautligne * (nbligne) + (hautligneDecalage)))

        e.currentDrawTooltipEventargs.graphics.drawstring("Vitesse max.: " & _tmpIt.VitesseMaxi, _font1, Brushes.DarkBlue, New Point(col5, _hautligne * (nbligne) + (hautligneDecalage)))

        e.currentDrawTooltipEventargs.graphics.drawstring("CV : " & _tmpIt.PuissanceMoteurCV, _font1, Brushes.DarkBlue, New Point(col7, _hautligne * (nbligne) + (hautligneDecalage)))

        nbligne += 1
        ' ligne is reset to the same margin of 10, so this row lines up with the ones above it.
        ligne = 10
        e.currentDrawTooltipEventargs.graphics.drawstring("Long. : " & _tmpIt.Longueur, _font1, Brushes.DarkBlue, New Point(ligne, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Larg. : " & _tmpIt.Largeur, _font1, Brushes.DarkBlue, New Point(col3, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Haut. : " & _tmpIt.Hauteur, _font1, Brushes.DarkBlue, New Point(col5, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Poids : " & _tmpIt.Poids, _font1, Brushes.DarkBlue, New Point(col7, _hautligne * (nbligne) + (hautligneDecalage)))
        nbligne += 1
        e.currentDrawTooltipEventargs.graphics.drawstring("Prof coupe : " & _tmpIt.ProfondeurCoupe, _font1, Brushes.DarkBlue, New Point(ligne, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Prof fouille : " & _tmpIt.Prof_Fouille, _font1, Brushes.DarkBlue, New Point(col3, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("ø fouille : " & _tmpIt.RayonFouille, _font1, Brushes.DarkBlue, New Point(col5, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Age : " & _tmpIt.Age, _font1, Brushes.DarkBlue, New Point(col7, _hautligne * (nbligne) + (hautligneDecalage)))
        nbligne += 1
        e.currentDrawTooltipEventargs.graphics.drawstring("Larg. travail : " & _tmpIt.LargeurTravail, _font1, Brushes.DarkBlue, New Point(ligne, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Haut. travail : " & _tmpIt.HauteurTravail, _font1, Brushes.DarkBlue, New Point(col3, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Haut. levage : " & _tmpIt.HauteurLevage, _font1, Brushes.DarkBlue, New Point(col5, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("ø : " & _tmpIt.Diametre, _font1, Brushes.DarkBlue, New Point(col7, _hautligne * (nbligne) + (hautligneDecalage)))
        nbligne += 1
        e.currentDrawTooltipEventargs.graphics.drawstring("ø travail : " & _tmpIt.DiametreTravail, _font1, Brushes.DarkBlue, New Point(ligne, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Envergure : " & _tmpIt.Envergure, _font1, Brushes.DarkBlue, New Point(col3, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Prof. : " & _tmpIt.Profondeur, _font1, Brushes.DarkBlue, New Point(col5, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("m³ : " & _tmpIt.Volume, _font1, Brushes.DarkBlue, New Point(col7, _hautligne * (nbligne) + (hautligneDecalage)))
        nbligne += 1
        e.currentDrawTooltipEventargs.graphics.drawstring("Taille : " & _tmpIt.Taille, _font1, Brushes.DarkBlue, New Point(ligne, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Haut. devers. : " & _tmpIt.HauteurDeversement, _font1, Brushes.DarkBlue, New Point(col3, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Capacité Benne : " & _tmpIt.CapaciteBenne, _font1, Brushes.DarkBlue, New Point(col5, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("m². : " & _tmpIt.Surface, _font1, Brushes.DarkBlue, New Point(col7, _hautligne * (nbligne) + (hautligneDecalage)))
        ' Skipping two rows leaves row 12 empty, which separates the measurement block (rows 3 to
        ' 11) from the yes/no block that starts on row 13.
        nbligne += 2
        ' From here every cell goes through GetStrValeurBool, so the flags are shown in its text
        ' form and not as raw True/False. Five cells fit per row because these labels are shorter
        ' than the measurement labels.
        e.currentDrawTooltipEventargs.graphics.drawstring("Poss. chauffeur: " & GetStrValeurBool(_tmpIt.PossibiliteChauffeur), _font1, Brushes.DarkBlue, New Point(ligne, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Eq. incendie: " & GetStrValeurBool(_tmpIt.EquipementIncendie), _font1, Brushes.DarkBlue, New Point(col2, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Eq. secours: " & GetStrValeurBool(_tmpIt.EquipementDeSecours), _font1, Brushes.DarkBlue, New Point(col4, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Eq. Rangement: " & GetStrValeurBool(_tmpIt.EquiperDeRangement), _font1, Brushes.DarkBlue, New Point(col6, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Frigorifique: " & GetStrValeurBool(_tmpIt.Frigorifique), _font1, Brushes.DarkBlue, New Point(col7, _hautligne * (nbligne) + (hautligneDecalage)))
        nbligne += 1
        e.currentDrawTooltipEventargs.graphics.drawstring("Isotherme: " & GetStrValeurBool(_tmpIt.Isotherme), _font1, Brushes.DarkBlue, New Point(ligne, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Alimentaire: " & GetStrValeurBool(_tmpIt.Alimentaire), _font1, Brushes.DarkBlue, New Point(col2, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Etanche: " & GetStrValeurBool(_tmpIt.Etanche), _font1, Brushes.DarkBlue, New Point(col4, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Blindé: " & GetStrValeurBool(_tmpIt.Blindage), _font1, Brushes.DarkBlue, New Point(col6, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Clim: " & GetStrValeurBool(_tmpIt.Climatisation), _font1, Brushes.DarkBlue, New Point(col7, _hautligne * (nbligne) + (hautligneDecalage)))
        nbligne += 1
        e.currentDrawTooltipEventargs.graphics.drawstring("Chauffage: " & GetStrValeurBool(_tmpIt.Chauffage), _font1, Brushes.DarkBlue, New Point(ligne, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Cabine: " & GetStrValeurBool(_tmpIt.Cabine), _font1, Brushes.DarkBlue, New Point(col2, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Arceau: " & GetStrValeurBool(_tmpIt.ArceauSecurite), _font1, Brushes.DarkBlue, New Point(col4, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Chenille: " & GetStrValeurBool(_tmpIt.Chenille), _font1, Brushes.DarkBlue, New Point(col6, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Roue: " & GetStrValeurBool(_tmpIt.Roue), _font1, Brushes.DarkBlue, New Point(col7, _hautligne * (nbligne) + (hautligneDecalage)))
        nbligne += 1
        e.currentDrawTooltipEventargs.graphics.drawstring("Marche av.: " & GetStrValeurBool(_tmpIt.MarcheAvant), _font1, Brushes.DarkBlue, New Point(ligne, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Marche ar.: " & GetStrValeurBool(_tmpIt.MarcheArriere), _font1, Brushes.DarkBlue, New Point(col2, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Homologué: " & GetStrValeurBool(_tmpIt.Homologuer), _font1, Brushes.DarkBlue, New Point(col4, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Autoporté: " & GetStrValeurBool(_tmpIt.Autoporter), _font1, Brushes.DarkBlue, New Point(col6, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Tracté: " & GetStrValeurBool(_tmpIt.Tracter), _font1, Brushes.DarkBlue, New Point(col7, _hautligne * (nbligne) + (hautligneDecalage)))
        nbligne += 1
        e.currentDrawTooltipEventargs.graphics.drawstring("Sanitaire: " & GetStrValeurBool(_tmpIt.Sanitaire), _font1, Brushes.DarkBlue, New Point(ligne, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("salle eau: " & GetStrValeurBool(_tmpIt.SalleEau), _font1, Brushes.DarkBlue, New Point(col2, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Eau chaude: " & GetStrValeurBool(_tmpIt.EauChaude), _font1, Brushes.DarkBlue, New Point(col4, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Eau froide: " & GetStrValeurBool(_tmpIt.EauFroide), _font1, Brushes.DarkBlue, New Point(col6, _hautligne * (nbligne) + (hautligneDecalage)))
        ' Two separate flags feed one Douche cell through GetStrValeurBoolOR, so the grid keeps
        ' its five-column shape while covering both shower properties.
        e.currentDrawTooltipEventargs.graphics.drawstring("Douche: " & GetStrValeurBoolOR(_tmpIt.Douche, _tmpIt.DouchedePont), _font1, Brushes.DarkBlue, New Point(col7, _hautligne * (nbligne) + (hautligneDecalage)))
        nbligne += 1
        e.currentDrawTooltipEventargs.graphics.drawstring("Pilot auto: " & GetStrValeurBool(_tmpIt.PiloteAutomatique), _font1, Brushes.DarkBlue, New Point(ligne, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Taud soleil: " & GetStrValeurBool(_tmpIt.TaudDeSoleil), _font1, Brushes.DarkBlue, New Point(col2, _hautligne * (nbligne) + (hautligneDecalage)))
        ' Rear and front sun-deck flags are merged into one cell the same way as the shower flags.
        e.currentDrawTooltipEventargs.graphics.drawstring("Bain soleil: " & GetStrValeurBoolOR(_tmpIt.BainSoleilArriere, _tmpIt.BainSoleilAvant), _font1, Brushes.DarkBlue, New Point(col4, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Sondeur: " & GetStrValeurBool(_tmpIt.Sondeur), _font1, Brushes.DarkBlue, New Point(col6, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("VHF: " & GetStrValeurBool(_tmpIt.VHF), _font1, Brushes.DarkBlue, New Point(col7, _hautligne * (nbligne) + (hautligneDecalage)))
        nbligne += 1
        e.currentDrawTooltipEventargs.graphics.drawstring("Assist. elec: " & GetStrValeurBool(_tmpIt.AssistanceElectrique), _font1, Brushes.DarkBlue, New Point(ligne, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Lumières: " & GetStrValeurBool(_tmpIt.Lumiere), _font1, Brushes.DarkBlue, New Point(col2, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Démarreur: " & GetStrValeurBool(_tmpIt.Demarreur), _font1, Brushes.DarkBlue, New Point(col4, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Av. sonor: " & GetStrValeurBool(_tmpIt.AvertisseurSonor), _font1, Brushes.DarkBlue, New Point(col6, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Laser: " & GetStrValeurBool(_tmpIt.Laser), _font1, Brushes.DarkBlue, New Point(col7, _hautligne * (nbligne) + (hautligneDecalage)))
        nbligne += 1
        e.currentDrawTooltipEventargs.graphics.drawstring("Télécommande: " & GetStrValeurBool(_tmpIt.Telecommande), _font1, Brushes.DarkBlue, New Point(ligne, _hautligne * (nbligne) + (hautligneDecalage)))
        ' Front and rear power take-off flags also share one cell through GetStrValeurBoolOR.
        e.currentDrawTooltipEventargs.graphics.drawstring("Prise force: " & GetStrValeurBoolOR(_tmpIt.PriseForceAvant, _tmpIt.PriseForceArriere), _font1, Brushes.DarkBlue, New Point(col2, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Treuil: " & GetStrValeurBool(_tmpIt.Treuil), _font1, Brushes.DarkBlue, New Point(col4, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Camera: " & GetStrValeurBool(_tmpIt.Camera), _font1, Brushes.DarkBlue, New Point(col6, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("GPS: " & GetStrValeurBool(_tmpIt.TraceurGPS), _font1, Brushes.DarkBlue, New Point(col7, _hautligne * (nbligne) + (hautligneDecalage)))
        nbligne += 1
        ' Row 21 is the last descriptive row and holds only two cells. The remark routine places
        ' its own header on row 21 too, but with a 30 px offset, so it lands 20 px lower than this
        ' text.
        e.currentDrawTooltipEventargs.graphics.drawstring("Pr. 220V: " & GetStrValeurBool(_tmpIt.Prise220V), _font1, Brushes.DarkBlue, New Point(ligne, _hautligne * (nbligne) + (hautligneDecalage)))
        e.currentDrawTooltipEventargs.graphics.drawstring("Radio: " & GetStrValeurBool(_tmpIt.Radio), _font1, Brushes.DarkBlue, New Point(col2, _hautligne * (nbligne) + (hautligneDecalage)))

    End Sub
    ''' <summary>
    ''' Lists the item's base prices one per row on the right side of the tooltip. It is anchored at
    ''' bounds.width - 210, the same x as the picture, so both stay aligned whatever the tooltip
    ''' width. Rows 11 to 21 use the 10 px offset. With a 15 px row height the header is at 175 px
    ''' and the last price at 325 px, which places this column below the 150 px picture drawn from y
    ''' = 10. Each price string comes from its own GetTarif* helper.
    ''' </summary>
    Private Sub DessineInfosTarifBaseMatTP(e As PersoTooltipEventArgs, _tmpIt As MaterielTP, _font1 As Font, _hautligne As Integer, _multiplicateurHauteur As Integer)

        ' This is computed from the live bounds width, not from a fixed column. In a 1000 px wide
        ' tooltip the column starts at x = 790, and its text runs toward the right edge with about
        ' 210 px of room.
        Dim col_tarif As Integer = e.currentDrawTooltipEventargs.bounds.width - 210

        Dim nbligne As Integer = 10
        Dim hautligneDecalage As Integer = 10
        ' The starting value of 10 is replaced right away. The header goes on row 11, and the ten
        ' prices that follow fill rows 12 to 21 in order from the shortest period to the longest.
        nbligne = 11
        e.currentDrawTooltipEventargs.graphics.drawstring("---Tarification de base --------------", _font1, Brushes.DodgerBlue, New Point(col_tarif, _hautligne * (nbligne) + (hautligneDecalage)))
        nbligne += 1
        ' A trailing space is appended after every price. The value returned by the helper is
        ' shown as given, with no unit or formatting added here.
        e.currentDrawTooltipEventargs.graphics.drawstring("1/2 Heure : " & GetTarifDH(_tmpIt) & " ", _font1, Brushes.DarkBlue, New Point(col_tarif, _hautligne * (nbligne) + (hautligneDecalage)))
        nbligne += 1
        e.currentDrawTooltipEventargs.graphics.drawstring("Heure : " & GetTarifH(_tmpIt) & " ", _font1, Brushes.DarkBlue, New Point(col_tarif, _hautligne * (nbligne) + (hautligneDecalage)))
        nbligne += 1
        e.currentDrawTooltipEventargs.graphics.drawstring("1/2 Journée : " & GetTarifDJ(_tmpIt) & " ", _font1, Brushes.DarkBlue, New Point(col_tarif, _hautligne * (nbligne) + (hautligneDecalage)))
        nbligne += 1
        e.currentDrawTooltipEventargs.graphics.drawstring("1 Jour : " & GetTarifJ(_tmpIt) & " ", _font1, Brushes.DarkBlue, New Point(col_tarif, _hautligne * (nbligne) + (hautligneDecalage)))
        nbligne += 1
        e.currentDrawTooltipEventargs.graphics.drawstring("3 Jours : " & GetTarif3J(_tmpIt) & " ", _font1, Brushes.DarkBlue, New Point(col_tarif, _hautligne * (nbligne) + (hautligneDecalage)))
        nbligne += 1
        e.currentDrawTooltipEventargs.graphics.drawstring("5 Jours : " & GetTarif5J(_tmpIt) & " ", _font1, Brushes.DarkBlue, New Point(col_tarif, _hautligne * (nbligne) + (hautligneDecalage)))
        nbligne += 1
        e.currentDrawTooltipEventargs.graphics.drawstring("Semaine : " & GetTarifSemaine(_tmpIt) & " ", _font1, Brushes.DarkBlue, New Point(col_tarif, _hautligne * (nbligne) + (hautligneDecalage)))
        nbligne += 1
        e.currentDrawTooltipEventargs.graphics.drawstring("Mois : " & GetTarifMois(_tmpIt) & " ", _font1, Brushes.DarkBlue, New Point(col_tarif, _hautligne * (nbligne) + (hautligneDecalage)))
        nbligne += 1
        e.currentDrawTooltipEventargs.graphics.drawstring("Trimestre : " & GetTarifTrimestre(_tmpIt) & " ", _font1, Brushes.DarkBlue, New Point(col_tarif, _hautligne * (nbligne) + (hautligneDecalage)))
        nbligne += 1
        e.currentDrawTooltipEventargs.graphics.drawstring("Année : " & GetTarifAnnee(_tmpIt) & " ", _font1, Brushes.DarkBlue, New Point(col_tarif, _hautligne * (nbligne) + (hautligneDecalage)))

    End Sub
    ''' <summary>
    ''' Draws the free-text rental remark, but only when RemarqueLoc is not empty. In Visual Basic a
    ''' Nothing string compares equal to "", so a missing remark also draws nothing. This routine
    ''' uses a 30 px offset where the others use 10, which pushes it below the rows on the same
    ''' index.
    ''' </summary>
    Private Sub DessineInfosRemarqueMatTP(e As PersoTooltipEventArgs, _tmpIt As MaterielTP, _font1 As Font, _hautligne As Integer, _multiplicateurHauteur As Integer)

        ' These starting values matter only for the offset. Inside the If block nbligne is set to
        ' 21 before it is used.
        Dim nbligne As Integer = 22
        Dim hautligneDecalage As Integer = 30

        If _tmpIt.RemarqueLoc <> "" Then
            nbligne = 21
            ' The header sits at 21 * _hautligne + 30. With a 15 px row height that is 345 px.
            e.currentDrawTooltipEventargs.graphics.drawstring("---Remarque ---------------------------------------------------------------", _font1, Brushes.DodgerBlue, New Point(40, _hautligne * (nbligne) + (hautligneDecalage)))
            nbligne += 1
            ' The extra 10 px, together with the move to row 22, puts the remark text at 22 *
            ' _hautligne + 40. With 15 px rows that is 370 px, 25 px under its header, so the two
            ' lines do not touch.
            hautligneDecalage += 10
            ' The text is drawn at a single point with no bounding rectangle, so it does not wrap
            ' to the tooltip width. Only line breaks already in RemarqueLoc start new lines, and a
            ' long line can run past the right edge.
            e.currentDrawTooltipEventargs.graphics.drawstring(_tmpIt.RemarqueLoc, _font1, Brushes.DarkBlue, New Point(40, _hautligne * (nbligne) + (hautligneDecalage)))
        End If

    End Sub
    ''' <summary>
    ''' Paints a 200 x 150 px picture in the top-right corner, at x = bounds.width - 210 and y = 10,
    ''' which leaves a 10 px margin on the right and at the top. The tariff column shares the same
    ''' left edge. If the item has no image of its own, a fallback bitmap from the project resources
    ''' is drawn in the same rectangle.
    ''' </summary>
    Private Sub DessineimageItemMatTP(e As PersoTooltipEventArgs, _tmpIt As MaterielTP, _font1 As Font, _hautligne As Integer, _multiplicateurHauteur As Integer)

        If _tmpIt.ImageItem IsNot Nothing Then

            ' The item's own ImageItem is drawn as is and not disposed here, because the item
            ' keeps it for later tooltips. DrawImage scales it into the 200 x 150 rectangle
            ' whatever its size, so pictures with another aspect ratio are stretched.
            e.currentDrawTooltipEventargs.graphics.drawimage(_tmpIt.ImageItem, New Rectangle(e.currentDrawTooltipEventargs.bounds.width - 210, 10, 200, 150))
        Else

            ' Each read of a My.Resources bitmap property gives back a Bitmap object. The Using
            ' block disposes it once it has been drawn, so repeated tooltip paints do not leave
            ' GDI+ images waiting to be collected.
            Using _imgFormule As Bitmap = My.Resources.formule_200x150px
                e.currentDrawTooltipEventargs.graphics.drawimage(_imgFormule, New Rectangle(e.currentDrawTooltipEventargs.bounds.width - 210, 10, 200, 150))
            End Using

        End If

    End Sub


#End Region


End Class
