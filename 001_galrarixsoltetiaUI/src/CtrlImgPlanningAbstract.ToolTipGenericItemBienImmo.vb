' Draws a property's details into a custom tooltip and builds the text shown in it. The three
' drawing routines each take the same tooltip event, property, font and row height, and write
' labelled values straight onto the tooltip's Graphics. Each row's y position is row height times
' a fixed row number plus an offset. The descriptive block uses rows 2 to 6, the address block
' rows 8 to 11, and the price block rows 11 to 21 in a column anchored to the right edge. Small
' helpers turn flags, distances, location ids and price triples into display strings, and the
' location and type helpers query the class's services on each call.
Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.UiLib
Imports galrarix.soltetia.UiLibForm

Partial Public Class CtrlImgPlanningAbstract
    Inherits UserControl
    Implements ComponentModel.INotifyPropertyChanged

#Region " Services de DO "
#End Region

#Region " Fonctions diverses "

#Region " Générateur d'info specifique "

    ''' <summary>
    ''' Builds the price string for one duration. The A price is written first with no check, and B
    ''' then C are appended after a "/" only when they are greater than zero. For example, A=10,
    ''' B=0, C=5 gives "10/5", and A=10, B=12, C=15 gives "10/12/15". Because a zero B is dropped
    ''' while C can still follow it, a two-value result does not show whether the second value came
    ''' from B or from C.
    ''' </summary>
    Private Function GetTarifDH(ByVal _tmpGenericItem As GenericItem) As String
        ' A is written even when it is zero, so A=0 with B and C at zero gives "0" rather than an
        ' empty string.
        Dim retour As String = _tmpGenericItem.TarifBaseItem.Tarif_DemiH_A.ToString

        If _tmpGenericItem.TarifBaseItem.Tarif_DemiH_B > 0 Then
            retour = retour & "/" & _tmpGenericItem.TarifBaseItem.Tarif_DemiH_B.ToString
        End If

        If _tmpGenericItem.TarifBaseItem.Tarif_DemiH_C > 0 Then
            retour = retour & "/" & _tmpGenericItem.TarifBaseItem.Tarif_DemiH_C.ToString
        End If

        Return retour

    End Function

    ''' <summary>
    ''' Applies the same A, then B and C if greater than zero, rule as GetTarifDH, here to the
    ''' Tarif_1H_* fields of the item's TarifBaseItem.
    ''' </summary>
    Private Function GetTarifH(ByVal _tmpGenericItem As GenericItem) As String
        Dim retour As String = _tmpGenericItem.TarifBaseItem.Tarif_1H_A.ToString

        If _tmpGenericItem.TarifBaseItem.Tarif_1H_B > 0 Then
            retour = retour & "/" & _tmpGenericItem.TarifBaseItem.Tarif_1H_B.ToString
        End If

        If _tmpGenericItem.TarifBaseItem.Tarif_1H_C > 0 Then
            retour = retour & "/" & _tmpGenericItem.TarifBaseItem.Tarif_1H_C.ToString
        End If

        Return retour

    End Function

    ''' <summary>
    ''' Applies the A/B/C rule to the Tarif_DemiJ_* fields; for example A=40, B=35, C=0 gives
    ''' "40/35".
    ''' </summary>
    Private Function GetTarifDJ(ByVal _tmpGenericItem As GenericItem) As String
        Dim retour As String = _tmpGenericItem.TarifBaseItem.Tarif_DemiJ_A.ToString

        If _tmpGenericItem.TarifBaseItem.Tarif_DemiJ_B > 0 Then
            retour = retour & "/" & _tmpGenericItem.TarifBaseItem.Tarif_DemiJ_B.ToString
        End If

        If _tmpGenericItem.TarifBaseItem.Tarif_DemiJ_C > 0 Then
            retour = retour & "/" & _tmpGenericItem.TarifBaseItem.Tarif_DemiJ_C.ToString
        End If

        Return retour

    End Function

    ''' <summary>
    ''' Applies the A/B/C rule to the Tarif_1J_* fields of the item's TarifBaseItem.
    ''' </summary>
    Private Function GetTarifJ(ByVal _tmpGenericItem As GenericItem) As String
        Dim retour As String = _tmpGenericItem.TarifBaseItem.Tarif_1J_A.ToString

        If _tmpGenericItem.TarifBaseItem.Tarif_1J_B > 0 Then
            retour = retour & "/" & _tmpGenericItem.TarifBaseItem.Tarif_1J_B.ToString
        End If

        If _tmpGenericItem.TarifBaseItem.Tarif_1J_C > 0 Then
            retour = retour & "/" & _tmpGenericItem.TarifBaseItem.Tarif_1J_C.ToString
        End If

        Return retour

    End Function

    ''' <summary>
    ''' Applies the A/B/C rule to the Tarif_3J_* fields; a zero B and a zero C leave only the A
    ''' value.
    ''' </summary>
    Private Function GetTarif3J(ByVal _tmpGenericItem As GenericItem) As String
        Dim retour As String = _tmpGenericItem.TarifBaseItem.Tarif_3J_A.ToString

        If _tmpGenericItem.TarifBaseItem.Tarif_3J_B > 0 Then
            retour = retour & "/" & _tmpGenericItem.TarifBaseItem.Tarif_3J_B.ToString
        End If

        If _tmpGenericItem.TarifBaseItem.Tarif_3J_C > 0 Then
            retour = retour & "/" & _tmpGenericItem.TarifBaseItem.Tarif_3J_C.ToString
        End If

        Return retour

    End Function

    ''' <summary>
    ''' Applies the A/B/C rule to the Tarif_5J_* fields of the item's TarifBaseItem.
    ''' </summary>
    Private Function GetTarif5J(ByVal _tmpGenericItem As GenericItem) As String
        Dim retour As String = _tmpGenericItem.TarifBaseItem.Tarif_5J_A.ToString

        If _tmpGenericItem.TarifBaseItem.Tarif_5J_B > 0 Then
            retour = retour & "/" & _tmpGenericItem.TarifBaseItem.Tarif_5J_B.ToString
        End If

        If _tmpGenericItem.TarifBaseItem.Tarif_5J_C > 0 Then
            retour = retour & "/" & _tmpGenericItem.TarifBaseItem.Tarif_5J_C.ToString
        End If

        Return retour
    End Function

    ''' <summary>
    ''' Applies the A/B/C rule to the Tarif_Semaine_* fields of the item's TarifBaseItem.
    ''' </summary>
    Private Function GetTarifSemaine(ByVal _tmpGenericItem As GenericItem) As String
        Dim retour As String = _tmpGenericItem.TarifBaseItem.Tarif_Semaine_A.ToString

        If _tmpGenericItem.TarifBaseItem.Tarif_Semaine_B > 0 Then
            retour = retour & "/" & _tmpGenericItem.TarifBaseItem.Tarif_Semaine_B.ToString
        End If

        If _tmpGenericItem.TarifBaseItem.Tarif_Semaine_C > 0 Then
            retour = retour & "/" & _tmpGenericItem.TarifBaseItem.Tarif_Semaine_C.ToString
        End If

        Return retour
    End Function

    ''' <summary>
    ''' Applies the A/B/C rule to the Tarif_Mois_* fields of the item's TarifBaseItem.
    ''' </summary>
    Private Function GetTarifMois(ByVal _tmpGenericItem As GenericItem) As String
        Dim retour As String = _tmpGenericItem.TarifBaseItem.Tarif_Mois_A.ToString

        If _tmpGenericItem.TarifBaseItem.Tarif_Mois_B > 0 Then
            retour = retour & "/" & _tmpGenericItem.TarifBaseItem.Tarif_Mois_B.ToString
        End If

        If _tmpGenericItem.TarifBaseItem.Tarif_Mois_C > 0 Then
            retour = retour & "/" & _tmpGenericItem.TarifBaseItem.Tarif_Mois_C.ToString
        End If

        Return retour
    End Function


    ''' <summary>
    ''' Applies the A/B/C rule to the Tarif_Trimestre_* fields of the item's TarifBaseItem.
    ''' </summary>
    Private Function GetTarifTrimestre(ByVal _tmpGenericItem As GenericItem) As String
        Dim retour As String = _tmpGenericItem.TarifBaseItem.Tarif_Trimestre_A.ToString

        If _tmpGenericItem.TarifBaseItem.Tarif_Trimestre_B > 0 Then
            retour = retour & "/" & _tmpGenericItem.TarifBaseItem.Tarif_Trimestre_B.ToString
        End If

        If _tmpGenericItem.TarifBaseItem.Tarif_Trimestre_C > 0 Then
            retour = retour & "/" & _tmpGenericItem.TarifBaseItem.Tarif_Trimestre_C.ToString
        End If

        Return retour
    End Function

    ''' <summary>
    ''' Applies the A/B/C rule to the Tarif_Annee_* fields of the item's TarifBaseItem.
    ''' </summary>
    Private Function GetTarifAnnee(ByVal _tmpGenericItem As GenericItem) As String
        Dim retour As String = _tmpGenericItem.TarifBaseItem.Tarif_Annee_A.ToString

        If _tmpGenericItem.TarifBaseItem.Tarif_Annee_B > 0 Then
            retour = retour & "/" & _tmpGenericItem.TarifBaseItem.Tarif_Annee_B.ToString
        End If

        If _tmpGenericItem.TarifBaseItem.Tarif_Annee_C > 0 Then
            retour = retour & "/" & _tmpGenericItem.TarifBaseItem.Tarif_Annee_C.ToString
        End If

        Return retour

    End Function

    ''' <summary>
    ''' This overload takes a BienImmobilier and reads the same fields from its own TarifBaseItem.
    ''' VB picks between the overloads by the argument's declared type.
    ''' DessineInfosTarifBaseBienImmo uses this one for its "1/2 Heure" row.
    ''' </summary>
    Private Function GetTarifDH(ByVal _tmpImmo As BienImmobilier) As String
        Dim retour As String = _tmpImmo.TarifBaseItem.Tarif_DemiH_A.ToString

        If _tmpImmo.TarifBaseItem.Tarif_DemiH_B > 0 Then
            retour = retour & "/" & _tmpImmo.TarifBaseItem.Tarif_DemiH_B.ToString
        End If

        If _tmpImmo.TarifBaseItem.Tarif_DemiH_C > 0 Then
            retour = retour & "/" & _tmpImmo.TarifBaseItem.Tarif_DemiH_C.ToString
        End If

        Return retour

    End Function

    ''' <summary>
    ''' The BienImmobilier version of GetTarifH, used for the "Heure" row of the price block.
    ''' </summary>
    Private Function GetTarifH(ByVal _tmpImmo As BienImmobilier) As String
        Dim retour As String = _tmpImmo.TarifBaseItem.Tarif_1H_A.ToString

        If _tmpImmo.TarifBaseItem.Tarif_1H_B > 0 Then
            retour = retour & "/" & _tmpImmo.TarifBaseItem.Tarif_1H_B.ToString
        End If

        If _tmpImmo.TarifBaseItem.Tarif_1H_C > 0 Then
            retour = retour & "/" & _tmpImmo.TarifBaseItem.Tarif_1H_C.ToString
        End If

        Return retour

    End Function

    ''' <summary>
    ''' The BienImmobilier version of GetTarifDJ, used for the "1/2 Journée" row.
    ''' </summary>
    Private Function GetTarifDJ(ByVal _tmpImmo As BienImmobilier) As String
        Dim retour As String = _tmpImmo.TarifBaseItem.Tarif_DemiJ_A.ToString

        If _tmpImmo.TarifBaseItem.Tarif_DemiJ_B > 0 Then
            retour = retour & "/" & _tmpImmo.TarifBaseItem.Tarif_DemiJ_B.ToString
        End If

        If _tmpImmo.TarifBaseItem.Tarif_DemiJ_C > 0 Then
            retour = retour & "/" & _tmpImmo.TarifBaseItem.Tarif_DemiJ_C.ToString
        End If

        Return retour

    End Function

    ''' <summary>
    ''' The BienImmobilier version of GetTarifJ, used for the "1 Jour" row.
    ''' </summary>
    Private Function GetTarifJ(ByVal _tmpImmo As BienImmobilier) As String
        Dim retour As String = _tmpImmo.TarifBaseItem.Tarif_1J_A.ToString

        If _tmpImmo.TarifBaseItem.Tarif_1J_B > 0 Then
            retour = retour & "/" & _tmpImmo.TarifBaseItem.Tarif_1J_B.ToString
        End If

        If _tmpImmo.TarifBaseItem.Tarif_1J_C > 0 Then
            retour = retour & "/" & _tmpImmo.TarifBaseItem.Tarif_1J_C.ToString
        End If

        Return retour

    End Function

    ''' <summary>
    ''' The BienImmobilier version of GetTarif3J, used for the "3 Jours" row.
    ''' </summary>
    Private Function GetTarif3J(ByVal _tmpImmo As BienImmobilier) As String
        Dim retour As String = _tmpImmo.TarifBaseItem.Tarif_3J_A.ToString

        If _tmpImmo.TarifBaseItem.Tarif_3J_B > 0 Then
            retour = retour & "/" & _tmpImmo.TarifBaseItem.Tarif_3J_B.ToString
        End If

        If _tmpImmo.TarifBaseItem.Tarif_3J_C > 0 Then
            retour = retour & "/" & _tmpImmo.TarifBaseItem.Tarif_3J_C.ToString
        End If

        Return retour

    End Function

    ''' <summary>
    ''' The BienImmobilier version of GetTarif5J, used for the "5 Jours" row.
    ''' </summary>
    Private Function GetTarif5J(ByVal _tmpImmo As BienImmobilier) As String
        Dim retour As String = _tmpImmo.TarifBaseItem.Tarif_5J_A.ToString

        If _tmpImmo.TarifBaseItem.Tarif_5J_B > 0 Then
            retour = retour & "/" & _tmpImmo.TarifBaseItem.Tarif_5J_B.ToString
        End If

        If _tmpImmo.TarifBaseItem.Tarif_5J_C > 0 Then
            retour = retour & "/" & _tmpImmo.TarifBaseItem.Tarif_5J_C.ToString
        End If

        Return retour
    End Function

    ''' <summary>
    ''' The BienImmobilier version of GetTarifSemaine, used for the "Semaine" row.
    ''' </summary>
    Private Function GetTarifSemaine(ByVal _tmpImmo As BienImmobilier) As String
        Dim retour As String = _tmpImmo.TarifBaseItem.Tarif_Semaine_A.ToString

        If _tmpImmo.TarifBaseItem.Tarif_Semaine_B > 0 Then
            retour = retour & "/" & _tmpImmo.TarifBaseItem.Tarif_Semaine_B.ToString
        End If

        If _tmpImmo.TarifBaseItem.Tarif_Semaine_C > 0 Then
            retour = retour & "/" & _tmpImmo.TarifBaseItem.Tarif_Semaine_C.ToString
        End If

        Return retour
    End Function

    ''' <summary>
    ''' The BienImmobilier version of GetTarifMois, used for the "Mois" row.
    ''' </summary>
    Private Function GetTarifMois(ByVal _tmpImmo As BienImmobilier) As String
        Dim retour As String = _tmpImmo.TarifBaseItem.Tarif_Mois_A.ToString

        If _tmpImmo.TarifBaseItem.Tarif_Mois_B > 0 Then
            retour = retour & "/" & _tmpImmo.TarifBaseItem.Tarif_Mois_B.ToString
        End If

        If _tmpImmo.TarifBaseItem.Tarif_Mois_C > 0 Then
            retour = retour & "/" & _tmpImmo.TarifBaseItem.Tarif_Mois_C.ToString
        End If

        Return retour
    End Function


    ''' <summary>
    ''' The BienImmobilier version of GetTarifTrimestre, used for the "Trimestre" row.
    ''' </summary>
    Private Function GetTarifTrimestre(ByVal _tmpImmo As BienImmobilier) As String
        Dim retour As String = _tmpImmo.TarifBaseItem.Tarif_Trimestre_A.ToString

        If _tmpImmo.TarifBaseItem.Tarif_Trimestre_B > 0 Then
            retour = retour & "/" & _tmpImmo.TarifBaseItem.Tarif_Trimestre_B.ToString
        End If

        If _tmpImmo.TarifBaseItem.Tarif_Trimestre_C > 0 Then
            retour = retour & "/" & _tmpImmo.TarifBaseItem.Tarif_Trimestre_C.ToString
        End If

        Return retour
    End Function

    ''' <summary>
    ''' The BienImmobilier version of GetTarifAnnee, used for the last row of the price block.
    ''' </summary>
    Private Function GetTarifAnnee(ByVal _tmpImmo As BienImmobilier) As String
        Dim retour As String = _tmpImmo.TarifBaseItem.Tarif_Annee_A.ToString

        If _tmpImmo.TarifBaseItem.Tarif_Annee_B > 0 Then
            retour = retour & "/" & _tmpImmo.TarifBaseItem.Tarif_Annee_B.ToString
        End If

        If _tmpImmo.TarifBaseItem.Tarif_Annee_C > 0 Then
            retour = retour & "/" & _tmpImmo.TarifBaseItem.Tarif_Annee_C.ToString
        End If

        Return retour

    End Function

    ''' <summary>
    ''' Returns "Long. x - Lat. y" only when the coordinates object exists and both of its parts are
    ''' filled; in every other case it returns an empty string. Longitude is written before
    ''' latitude, the reverse of the order in which they are tested.
    ''' </summary>
    Protected Function GetInfosGps(ByVal _gps As CoordonneesGPS) As String
        Dim retour As String

        retour = String.Empty

        If _gps IsNot Nothing Then
            ' VB's string "<>" treats Nothing as equal to "", so a Nothing latitude or longitude
            ' also falls through to the empty result.
            If _gps.Latitude <> "" Then
                If _gps.Longitude <> "" Then
                    retour = retour & "Long. " & _gps.Longitude & " - Lat. " & _gps.Latitude
                End If
            End If
        End If

        Return retour

    End Function

    ''' <summary>
    ''' Ids of zero or below skip the service call and give an empty string, and so does an unknown
    ''' id for which the lookup returns Nothing. Each call queries svcLocalisation again, with no
    ''' caching here.
    ''' </summary>
    Protected Function GetInfosDepartement(ByVal _IdDep As Int16) As String
        Dim retour As String

        retour = String.Empty

        If _IdDep > 0 Then
            Dim tmpDepartement As Departement
            tmpDepartement = svcLocalisation.GetDepartementByIdDepartement(_IdDep)
            If tmpDepartement IsNot Nothing Then
                retour = retour & tmpDepartement.NomDepartement
            End If
        End If

        Return retour
    End Function

    ''' <summary>
    ''' Follows the same rules as GetInfosDepartement but looks up a region. The type is written as
    ''' CoreStd.Region to name the data class explicitly.
    ''' </summary>
    Protected Function GetInfosRegion(ByVal _Id As Int16) As String
        Dim retour As String

        retour = String.Empty

        If _Id > 0 Then
            Dim tmpRegion As CoreStd.Region
            tmpRegion = svcLocalisation.GetRegionByIdRegion(_Id)
            If tmpRegion IsNot Nothing Then
                retour = retour & tmpRegion.NomRegion
            End If
        End If

        Return retour
    End Function

    ''' <summary>
    ''' Returns the label of the property type for a positive id, and an empty string for a
    ''' non-positive id or a lookup that returns Nothing. The lookup goes through svcBienImmobilier.
    ''' </summary>
    Protected Function GetTypeBien(ByVal _Id As Int16) As String
        Dim retour As String

        retour = String.Empty

        If _Id > 0 Then
            Dim tmpTypeBien As BienImmobilierType
            tmpTypeBien = svcBienImmobilier.GetBienImmobilierTypeById(_Id)
            If tmpTypeBien IsNot Nothing Then
                retour = retour & tmpTypeBien.Libelle
            End If
        End If

        Return retour

    End Function

    ''' <summary>
    ''' Maps a flag to the French display words "oui" or "non"; the empty initial value is always
    ''' overwritten.
    ''' </summary>
    Protected Function GetStrValeurBool(ByVal _b As Boolean) As String
        Dim retour As String = String.Empty

        If _b Then
            retour = "oui"
        Else
            retour = "non"
        End If

        Return retour
    End Function

    ''' <summary>
    ''' Returns "oui" if either flag is true, for example (False, True) gives "oui". Both arguments
    ''' are already evaluated Booleans, so the non-short-circuit Or has no side effects here.
    ''' </summary>
    Protected Function GetStrValeurBoolOR(ByVal _b As Boolean, ByVal _c As Boolean) As String
        Dim retour As String = String.Empty

        If _b Or _c Then
            retour = "oui"
        Else
            retour = "non"
        End If

        Return retour
    End Function

    ''' <summary>
    ''' Returns "oui" only when both flags are true, for example (True, False) gives "non".
    ''' </summary>
    Protected Function GetStrValeurBoolAND(ByVal _b As Boolean, ByVal _c As Boolean) As String
        Dim retour As String = String.Empty

        If _b And _c Then
            retour = "oui"
        Else
            retour = "non"
        End If

        Return retour
    End Function

    ''' <summary>
    ''' When not nearby, the result is "non" whatever the distance. When nearby, a positive distance
    ''' gives "- de N km" (for example 3 gives "- de 3 km"), and a distance of zero or below gives
    ''' the on-site wording.
    ''' </summary>
    Protected Function GetStrValeurProximite(ByVal _estProche As Boolean, ByVal _km As Int16) As String
        Dim retour As String = String.Empty

        If _estProche Then
            If _km > 0 Then
                retour = "- de " & _km & " km"
            Else
                retour = "sur place / - de 1km"
            End If
        Else
            retour = "non"
        End If

        Return retour
    End Function

    ''' <summary>
    ''' Draws the descriptive block. Each row is drawn at y = _hautligne * row + 10, and the five
    ''' columns sit 120 pixels apart starting at x=40. With _hautligne=15, the header on row 2 lands
    ''' at y=40 and the last row, row 6, at y=100.
    ''' </summary>
    Private Sub DessineInfosDescriptifBienImmo(ByVal e As PersoTooltipEventArgs,
                                     ByVal _tmpImmo As BienImmobilier,
                                     ByVal _font1 As Font,
                                     ByVal _hautligne As Integer,
                                     ByVal _multiplicateurHauteur As Integer)
        Dim largeurColonne1 As Integer = 40
        Dim largeurColonne2 As Integer = 160
        Dim largeurColonne3 As Integer = 280
        Dim largeurColonne4 As Integer = 400
        Dim largeurColonne5 As Integer = 520

        '-- multiplicateur de nb lignes --
        Dim multiLigne As Integer = 1
        Dim beginToolTipAt As Integer = 10

        '--- ligne 2 --------------
        '--Descriptif -------------------------------------
        multiLigne = 2
        ' The blue section header goes on row 2, at the same x as column 1.
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("---Descriptif -----------------------------------------------------------------", _font1, Brushes.DodgerBlue, New Point(40, _hautligne * multiLigne + beginToolTipAt))

        multiLigne += 1
        ' Row 3 holds reference, location, surface, capacity and electricity. The numeric fields
        ' are converted to text by VB's & operator.
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Ref : " & _tmpImmo.Reference, _font1, Brushes.DarkBlue, New Point(largeurColonne1, _hautligne * multiLigne + beginToolTipAt))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Empl. : " & _tmpImmo.Emplacement, _font1, Brushes.DarkBlue, New Point(largeurColonne2, _hautligne * multiLigne + beginToolTipAt))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Surf. : " & _tmpImmo.Surface, _font1, Brushes.DarkBlue, New Point(largeurColonne3, _hautligne * multiLigne + beginToolTipAt))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Cap. : " & _tmpImmo.CapaciteMax, _font1, Brushes.DarkBlue, New Point(largeurColonne4, _hautligne * multiLigne + beginToolTipAt))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Electricite : " & GetStrValeurBool(_tmpImmo.ElectriciteOK), _font1, Brushes.DarkBlue, New Point(largeurColonne5, _hautligne * multiLigne + beginToolTipAt))

        multiLigne += 1
        ' Row 4 holds the room, bedroom and bed counts.
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Nb pièce : " & _tmpImmo.NbPiece, _font1, Brushes.DarkBlue, New Point(largeurColonne1, _hautligne * multiLigne + beginToolTipAt))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Nb chambre : " & _tmpImmo.NbChambre, _font1, Brushes.DarkBlue, New Point(largeurColonne2, _hautligne * multiLigne + beginToolTipAt))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Nb lit 1P : " & _tmpImmo.NbLit1P, _font1, Brushes.DarkBlue, New Point(largeurColonne3, _hautligne * multiLigne + beginToolTipAt))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Nb lit 2P : " & _tmpImmo.NbLit2P, _font1, Brushes.DarkBlue, New Point(largeurColonne4, _hautligne * multiLigne + beginToolTipAt))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Nb lit bébé : " & _tmpImmo.NbLitBebe, _font1, Brushes.DarkBlue, New Point(largeurColonne5, _hautligne * multiLigne + beginToolTipAt))

        multiLigne += 1
        ' Row 5 holds amenity flags, each turned into "oui" or "non" by GetStrValeurBool.
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Cave : " & GetStrValeurBool(_tmpImmo.CaveOK), _font1, Brushes.DarkBlue, New Point(largeurColonne1, _hautligne * multiLigne + beginToolTipAt))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Balcon : " & GetStrValeurBool(_tmpImmo.BalconOK), _font1, Brushes.DarkBlue, New Point(largeurColonne2, _hautligne * multiLigne + beginToolTipAt))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Ascenseur : " & GetStrValeurBool(_tmpImmo.AscenseurOK), _font1, Brushes.DarkBlue, New Point(largeurColonne3, _hautligne * multiLigne + beginToolTipAt))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Jardin : " & GetStrValeurBool(_tmpImmo.JardinOK), _font1, Brushes.DarkBlue, New Point(largeurColonne4, _hautligne * multiLigne + beginToolTipAt))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Accès Handicapé : " & GetStrValeurBool(_tmpImmo.AccesHandicapOK), _font1, Brushes.DarkBlue, New Point(largeurColonne5, _hautligne * multiLigne + beginToolTipAt))

        multiLigne += 1
        ' Row 6 is the last row of this block, so the address block starts at row 8 and leaves row
        ' 7 empty.
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Parking : " & GetStrValeurBool(_tmpImmo.ParkingOK), _font1, Brushes.DarkBlue, New Point(largeurColonne1, _hautligne * multiLigne + beginToolTipAt))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Animaux : " & GetStrValeurBool(_tmpImmo.AnimauxAccepterOK), _font1, Brushes.DarkBlue, New Point(largeurColonne2, _hautligne * multiLigne + beginToolTipAt))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Equip. bébé : " & GetStrValeurBool(_tmpImmo.EquipementBebeOK), _font1, Brushes.DarkBlue, New Point(largeurColonne3, _hautligne * multiLigne + beginToolTipAt))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Meublé : " & GetStrValeurBool(_tmpImmo.BienMeublerOK), _font1, Brushes.DarkBlue, New Point(largeurColonne4, _hautligne * multiLigne + beginToolTipAt))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Cuisine Equip : " & GetStrValeurBool(_tmpImmo.CuisineEquipeeOK), _font1, Brushes.DarkBlue, New Point(largeurColonne5, _hautligne * multiLigne + beginToolTipAt))

    End Sub

    ''' <summary>
    ''' Draws the address block on rows 8 to 11 with no extra offset (y = _hautligne * row). It uses
    ''' four columns 160 pixels apart from x=40. With _hautligne=15, the header is at y=120 and the
    ''' last row at y=165.
    ''' </summary>
    Private Sub DessineInfosAdresseBienBienImmo(ByVal e As PersoTooltipEventArgs, ByVal _tmpImmo As BienImmobilier,
                                     ByVal _font1 As Font,
                                     ByVal _hautligne As Integer,
                                     ByVal _multiplicateurHauteur As Integer)
        Dim largeurColonne1 As Integer = 40
        Dim largeurColonne2 As Integer = 200
        Dim largeurColonne3 As Integer = 360
        Dim largeurColonne4 As Integer = 520

        '-- multiplicateur de nb lignes --
        Dim multiLigne As Integer = 8
        Dim beginToolTipAt As Integer = 0

        '-adresse bien-------------------------------------------
        multiLigne = 8
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("---Adresse du Bien ------------------------------------------------------------", _font1, Brushes.DodgerBlue, New Point(40, _hautligne * multiLigne + beginToolTipAt))

        multiLigne += 1
        ' Row 9 holds building, staircase, floor and door, one per column.
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Bat. : " & _tmpImmo.AdresseBien.Batiment, _font1, Brushes.DarkBlue, New Point(largeurColonne1, _hautligne * multiLigne + beginToolTipAt))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Esc. : " & _tmpImmo.AdresseBien.Escalier, _font1, Brushes.DarkBlue, New Point(largeurColonne2, _hautligne * multiLigne + beginToolTipAt))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Etage : " & _tmpImmo.AdresseBien.Etage, _font1, Brushes.DarkBlue, New Point(largeurColonne3, _hautligne * multiLigne + beginToolTipAt))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Porte : " & _tmpImmo.AdresseBien.Porte, _font1, Brushes.DarkBlue, New Point(largeurColonne4, _hautligne * multiLigne + beginToolTipAt))

        multiLigne += 1
        ' Row 10 uses only three columns; the street text takes column 3 and runs on to the right.
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Code Postal : " & _tmpImmo.AdresseBien.CodePostal, _font1, Brushes.DarkBlue, New Point(largeurColonne1, _hautligne * multiLigne + beginToolTipAt))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Ville : " & _tmpImmo.AdresseBien.Ville, _font1, Brushes.DarkBlue, New Point(largeurColonne2, _hautligne * multiLigne + beginToolTipAt))
        ' The two address lines are joined with a space, so an empty second line leaves a trailing
        ' space.
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Rue : " & _tmpImmo.AdresseBien.AdresseLigne1 & " " & _tmpImmo.AdresseBien.AdresseLigne2, _font1, Brushes.DarkBlue, New Point(largeurColonne3, _hautligne * multiLigne + beginToolTipAt))

        multiLigne += 1
        ' On row 11 the region goes in column 2 and the department in column 1. Both names come
        ' from service lookups that may return empty strings.
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Region. : " & GetInfosRegion(_tmpImmo.AdresseBien.IdRegion), _font1, Brushes.DarkBlue, New Point(largeurColonne2, _hautligne * multiLigne + beginToolTipAt))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Dept. : " & GetInfosDepartement(_tmpImmo.AdresseBien.IdDepartement), _font1, Brushes.DarkBlue, New Point(largeurColonne1, _hautligne * multiLigne + beginToolTipAt))
        ' When the coordinates are missing or incomplete, only the label "GPS : " is drawn.
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("GPS : " & GetInfosGps(_tmpImmo.AdresseBien.GPS_Coordonnees), _font1, Brushes.DarkBlue, New Point(largeurColonne3, _hautligne * multiLigne + beginToolTipAt))

    End Sub

    ''' <summary>
    ''' Draws the price block in a single column whose x is measured from the tooltip's right edge,
    ''' with y = _hautligne * row + 10. The header goes on row 11 and the ten durations on rows 12
    ''' to 21.
    ''' </summary>
    Private Sub DessineInfosTarifBaseBienImmo(ByVal e As PersoTooltipEventArgs,
                                      ByVal _tmpImmo As BienImmobilier,
                                      ByVal _font1 As Font,
                                      ByVal _hautligne As Integer,
                                      ByVal _multiplicateurHauteur As Integer)
        Dim largeurColonne1 As Integer

        ' Keeping the column 210 pixels from the right edge moves it with the tooltip width; for
        ' example, a width of 800 puts it at x=590.
        largeurColonne1 = e.CurrentDrawToolTipEventArgs.Bounds.Width - 210

        '-- multiplicateur de nb lignes --
        Dim multiLigne As Integer = 10
        Dim beginToolTipAt As Integer = 10

        '-tarification de base-------------------------------------------
        multiLigne = 11
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("---Tarification de base --------------", _font1, Brushes.DodgerBlue, New Point(largeurColonne1, _hautligne * multiLigne + beginToolTipAt))

        multiLigne += 1
        ' Each duration row is its label followed by the A/B/C string and a trailing space.
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("1/2 Heure : " & GetTarifDH(_tmpImmo) & " ", _font1, Brushes.DarkBlue, New Point(largeurColonne1, _hautligne * multiLigne + beginToolTipAt))

        multiLigne += 1
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Heure : " & GetTarifH(_tmpImmo) & " ", _font1, Brushes.DarkBlue, New Point(largeurColonne1, _hautligne * multiLigne + beginToolTipAt))

        multiLigne += 1
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("1/2 Journée : " & GetTarifDJ(_tmpImmo) & " ", _font1, Brushes.DarkBlue, New Point(largeurColonne1, _hautligne * multiLigne + beginToolTipAt))

        multiLigne += 1
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("1 Jour : " & GetTarifJ(_tmpImmo) & " ", _font1, Brushes.DarkBlue, New Point(largeurColonne1, _hautligne * multiLigne + beginToolTipAt))

        multiLigne += 1
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("3 Jours : " & GetTarif3J(_tmpImmo) & " ", _font1, Brushes.DarkBlue, New Point(largeurColonne1, _hautligne * multiLigne + beginToolTipAt))

        multiLigne += 1
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("5 Jours : " & GetTarif5J(_tmpImmo) & " ", _font1, Brushes.DarkBlue, New Point(largeurColonne1, _hautligne * multiLigne + beginToolTipAt))

        multiLigne += 1
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Semaine : " & GetTarifSemaine(_tmpImmo) & " ", _font1, Brushes.DarkBlue, New Point(largeurColonne1, _hautligne * multiLigne + beginToolTipAt))

        multiLigne += 1
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Mois : " & GetTarifMois(_tmpImmo) & " ", _font1, Brushes.DarkBlue, New Point(largeurColonne1, _hautligne * multiLigne + beginToolTipAt))

        multiLigne += 1
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Trimestre : " & GetTarifTrimestre(_tmpImmo) & " ", _font1, Brushes.DarkBlue, New Point(largeurColonne1, _hautligne * multiLigne + beginToolTipAt))

        multiLigne += 1
        ' The last row is 21; with _hautligne=15 it is drawn at y=325.
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Année : " & GetTarifAnnee(_tmpImmo) & " ", _font1, Brushes.DarkBlue, New Point(largeurColonne1, _hautligne * multiLigne + beginToolTipAt))

    End Sub

#End Region
#End Region

End Class
