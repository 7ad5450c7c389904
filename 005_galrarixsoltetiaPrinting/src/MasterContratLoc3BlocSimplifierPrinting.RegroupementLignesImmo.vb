' Collapses lists of grid lines into one summary line per charge category for the printed
' contract. Each overridable function gets the lines of a single category and adds up their
' ValeurCol12 amounts as Decimal. It returns a new list that holds one fresh LigneGrille with a
' fixed label in ValeurCol1 and the total in ValeurCol12, formatted to two decimals. A null or
' empty input gives back an empty list, so the caller prints no line at all for that category. The
' functions share no state and can be called in any order.
Imports System.Collections.Generic
Imports System.Linq
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

Partial Public Class MasterContratLoc3BlocSimplifierPrinting
    Inherits DocumentPrintingAbstract

    ''' <summary>
    ''' Each input line must carry a numeric ValeurCol12 that CDec can convert. A blank or
    ''' non-numeric value throws during the sum, and nothing is returned.
    ''' </summary>
    Protected Overridable Function RegroupeLigneFournitureOrdi(
        ByVal _lstLg As List(Of LigneGrille)
        ) As List(Of LigneGrille)

        Dim _lstLgOut As New List(Of LigneGrille)
        ' The output line is created before the emptiness test, but it is added to the result only
        ' when there is at least one input line.
        Dim _lgOut As New LigneGrille

        Dim _index As Decimal = Decimal.One
        Dim _montant As Decimal = Decimal.Zero

        Dim _cpt As Integer = 1
        ' A Nothing list and a list with no items are treated the same: the function returns an
        ' empty list rather than a line showing 0.00.
        If Not _lstLg Is Nothing AndAlso _lstLg.Count > 0 Then
            If _cpt = 1 Then _lgOut.ValeurCol1 = "Fourniture ordinateur"
            For Each _lg As LigneGrille In _lstLg
                ' The Decimal accumulator keeps cents exact. For example, 12.5 + 7.25 sums to
                ' exactly 19.75, with no floating-point drift.
                _montant += CDec(_lg.ValeurCol12)
            Next

            ' The "0.00" format always shows two decimals, so a sum of 10 + 2.5 prints as "12.50".
            ' The decimal separator follows the current culture, just as CDec does when it reads
            ' the input.
            _lgOut.ValeurCol12 = String.Format("{0:0.00}", _montant)


            _lstLgOut.Add(_lgOut)
        End If

        Return _lstLgOut
    End Function
    ''' <summary>
    ''' Same summing pattern as RegroupeLigneFournitureOrdi. Only the label written in ValeurCol1
    ''' differs.
    ''' </summary>
    Protected Overridable Function RegroupeLigneFemmeMenage(
       ByVal _lstLg As List(Of LigneGrille)
       ) As List(Of LigneGrille)

        Dim _lstLgOut As New List(Of LigneGrille)
        Dim _lgOut As New LigneGrille

        Dim _index As Decimal = Decimal.One
        Dim _montant As Decimal = Decimal.Zero

        Dim _cpt As Integer = 1
        ' The input lines themselves are left unchanged. Only their ValeurCol12 values are read.
        If Not _lstLg Is Nothing AndAlso _lstLg.Count > 0 Then
            If _cpt = 1 Then _lgOut.ValeurCol1 = "Ménage journalier"
            For Each _lg As LigneGrille In _lstLg
                _montant += CDec(_lg.ValeurCol12)
            Next

            _lgOut.ValeurCol12 = String.Format("{0:0.00}", _montant)


            _lstLgOut.Add(_lgOut)
        End If

        Return _lstLgOut
    End Function
    ''' <summary>
    ''' Because this function is Overridable, a derived printing class can replace the label or the
    ''' grouping for the Internet category alone, without touching the others.
    ''' </summary>
    Protected Overridable Function RegroupeLigneInternet(
       ByVal _lstLg As List(Of LigneGrille)
       ) As List(Of LigneGrille)

        Dim _lstLgOut As New List(Of LigneGrille)
        Dim _lgOut As New LigneGrille

        Dim _index As Decimal = Decimal.One
        Dim _montant As Decimal = Decimal.Zero

        Dim _cpt As Integer = 1
        If Not _lstLg Is Nothing AndAlso _lstLg.Count > 0 Then
            If _cpt = 1 Then _lgOut.ValeurCol1 = "Accès Internet"
            For Each _lg As LigneGrille In _lstLg
                _montant += CDec(_lg.ValeurCol12)
            Next

            _lgOut.ValeurCol12 = String.Format("{0:0.00}", _montant)


            _lstLgOut.Add(_lgOut)
        End If

        Return _lstLgOut
    End Function
    ''' <summary>
    ''' This grouping is kept separate from RegroupeLigneInternet, so the two categories print as
    ''' two distinct summary lines even though the code is the same.
    ''' </summary>
    Protected Overridable Function RegroupeLigneWifi(
         ByVal _lstLg As List(Of LigneGrille)
        ) As List(Of LigneGrille)

        Dim _lstLgOut As New List(Of LigneGrille)
        Dim _lgOut As New LigneGrille

        Dim _index As Decimal = Decimal.One
        Dim _montant As Decimal = Decimal.Zero

        Dim _cpt As Integer = 1
        If Not _lstLg Is Nothing AndAlso _lstLg.Count > 0 Then
            If _cpt = 1 Then _lgOut.ValeurCol1 = "Accès wifi"
            For Each _lg As LigneGrille In _lstLg
                _montant += CDec(_lg.ValeurCol12)
            Next

            _lgOut.ValeurCol12 = String.Format("{0:0.00}", _montant)


            _lstLgOut.Add(_lgOut)
        End If

        Return _lstLgOut
    End Function
    ''' <summary>
    ''' Every input line counts toward the total, whatever its own ValeurCol1 says. The caller must
    ''' pass only lines that belong to this category.
    ''' </summary>
    Protected Overridable Function RegroupeLigneElec(
        ByVal _lstLg As List(Of LigneGrille)
       ) As List(Of LigneGrille)

        Dim _lstLgOut As New List(Of LigneGrille)
        Dim _lgOut As New LigneGrille

        Dim _index As Decimal = Decimal.One
        Dim _montant As Decimal = Decimal.Zero

        Dim _cpt As Integer = 1
        If Not _lstLg Is Nothing AndAlso _lstLg.Count > 0 Then
            If _cpt = 1 Then _lgOut.ValeurCol1 = "Electricité"
            For Each _lg As LigneGrille In _lstLg
                _montant += CDec(_lg.ValeurCol12)
            Next

            ' The total is stored as text, not as a number. Any later arithmetic on the summary
            ' line has to parse it back.
            _lgOut.ValeurCol12 = String.Format("{0:0.00}", _montant)


            _lstLgOut.Add(_lgOut)
        End If

        Return _lstLgOut
    End Function
    ''' <summary>
    ''' Negative amounts are added as they are. For example, 80 and -20 give a printed total of
    ''' "60.00".
    ''' </summary>
    Protected Overridable Function RegroupeLigneChauffage(
        ByVal _lstLg As List(Of LigneGrille)
       ) As List(Of LigneGrille)

        Dim _lstLgOut As New List(Of LigneGrille)
        Dim _lgOut As New LigneGrille

        Dim _index As Decimal = Decimal.One
        Dim _montant As Decimal = Decimal.Zero

        Dim _cpt As Integer = 1
        If Not _lstLg Is Nothing AndAlso _lstLg.Count > 0 Then
            If _cpt = 1 Then _lgOut.ValeurCol1 = "Chauffage"
            For Each _lg As LigneGrille In _lstLg
                _montant += CDec(_lg.ValeurCol12)
            Next

            _lgOut.ValeurCol12 = String.Format("{0:0.00}", _montant)


            _lstLgOut.Add(_lgOut)
        End If

        Return _lstLgOut
    End Function
    ''' <summary>
    ''' A single input line still produces a new summary line. Its label is replaced by the fixed
    ''' category name, and its amount is reformatted, so "15" becomes "15.00".
    ''' </summary>
    Protected Overridable Function RegroupeLigneEau(
        ByVal _lstLg As List(Of LigneGrille)
       ) As List(Of LigneGrille)

        Dim _lstLgOut As New List(Of LigneGrille)
        Dim _lgOut As New LigneGrille

        Dim _index As Decimal = Decimal.One
        Dim _montant As Decimal = Decimal.Zero

        Dim _cpt As Integer = 1
        If Not _lstLg Is Nothing AndAlso _lstLg.Count > 0 Then
            If _cpt = 1 Then _lgOut.ValeurCol1 = "Eau"
            For Each _lg As LigneGrille In _lstLg
                _montant += CDec(_lg.ValeurCol12)
            Next

            _lgOut.ValeurCol12 = String.Format("{0:0.00}", _montant)


            _lstLgOut.Add(_lgOut)
        End If

        Return _lstLgOut
    End Function
    ''' <summary>
    ''' Returns a list instead of a single line, so the caller can append the result to the printed
    ''' grid whether or not it is empty.
    ''' </summary>
    Protected Overridable Function RegroupeLigneGaz(
        ByVal _lstLg As List(Of LigneGrille)
       ) As List(Of LigneGrille)

        Dim _lstLgOut As New List(Of LigneGrille)
        Dim _lgOut As New LigneGrille

        Dim _index As Decimal = Decimal.One
        Dim _montant As Decimal = Decimal.Zero

        Dim _cpt As Integer = 1
        If Not _lstLg Is Nothing AndAlso _lstLg.Count > 0 Then
            If _cpt = 1 Then _lgOut.ValeurCol1 = "Gaz"
            For Each _lg As LigneGrille In _lstLg
                _montant += CDec(_lg.ValeurCol12)
            Next

            _lgOut.ValeurCol12 = String.Format("{0:0.00}", _montant)


            _lstLgOut.Add(_lgOut)
        End If

        Return _lstLgOut
    End Function
    ''' <summary>
    ''' The extra-adult lines are merged into one line, so the printed total is the sum of all of
    ''' them. How many adults each line stands for is not shown anywhere in the output.
    ''' </summary>
    Protected Overridable Function RegroupeLigneAdulteSupplementaire(
        ByVal _lstLgAdulteSup As List(Of LigneGrille)
       ) As List(Of LigneGrille)

        Dim _lstLgOut As New List(Of LigneGrille)
        Dim _lgOut As New LigneGrille

        Dim _index As Decimal = Decimal.One
        Dim _montant As Decimal = Decimal.Zero

        Dim _cpt As Integer = 1
        If Not _lstLgAdulteSup Is Nothing AndAlso _lstLgAdulteSup.Count > 0 Then
            If _cpt = 1 Then _lgOut.ValeurCol1 = "Adulte(s) supplémentaire(s)"
            For Each _lg As LigneGrille In _lstLgAdulteSup
                _montant += CDec(_lg.ValeurCol12)
            Next

            _lgOut.ValeurCol12 = String.Format("{0:0.00}", _montant)


            _lstLgOut.Add(_lgOut)
        End If

        Return _lstLgOut
    End Function
    ''' <summary>
    ''' Works the same way as RegroupeLigneAdulteSupplementaire but for the extra-child lines. It
    ''' keeps its own separate total and label.
    ''' </summary>
    Protected Overridable Function RegroupeLigneEnfantSupplementaire(
        ByVal _lstLgEnfantSup As List(Of LigneGrille)
       ) As List(Of LigneGrille)

        Dim _lstLgOut As New List(Of LigneGrille)
        Dim _lgOut As New LigneGrille

        Dim _index As Decimal = Decimal.One
        Dim _montant As Decimal = Decimal.Zero

        Dim _cpt As Integer = 1
        If Not _lstLgEnfantSup Is Nothing AndAlso _lstLgEnfantSup.Count > 0 Then
            If _cpt = 1 Then _lgOut.ValeurCol1 = "Enfant(s) supplémentaire(s)"
            For Each _lg As LigneGrille In _lstLgEnfantSup
                _montant += CDec(_lg.ValeurCol12)
            Next

            _lgOut.ValeurCol12 = String.Format("{0:0.00}", _montant)


            _lstLgOut.Add(_lgOut)
        End If

        Return _lstLgOut
    End Function
    ''' <summary>
    ''' The tourist-tax lines are summed only by ValeurCol12. Any per-person or per-night breakdown
    ''' in the other columns of the input is dropped from the printed line.
    ''' </summary>
    Protected Overridable Function RegroupeLigneTaxeSejour(
        ByVal _lstLgTaxeSejour As List(Of LigneGrille)
       ) As List(Of LigneGrille)

        Dim _lstLgOut As New List(Of LigneGrille)
        Dim _lgOut As New LigneGrille

        Dim _index As Decimal = Decimal.One
        Dim _montant As Decimal = Decimal.Zero

        Dim _cpt As Integer = 1

        If Not _lstLgTaxeSejour Is Nothing AndAlso _lstLgTaxeSejour.Count > 0 Then
            If _cpt = 1 Then _lgOut.ValeurCol1 = "Taxe de séjour"
            For Each _lg As LigneGrille In _lstLgTaxeSejour
                _montant += CDec(_lg.ValeurCol12)
            Next

            ' Only ValeurCol1 and ValeurCol12 are set on the summary line. Every other column
            ' keeps whatever a new LigneGrille holds by default.
            _lgOut.ValeurCol12 = String.Format("{0:0.00}", _montant)


            _lstLgOut.Add(_lgOut)
        End If


        Return _lstLgOut
    End Function
    ''' <summary>
    ''' The input lines for the animal category are summed into one "Animaux" line. An empty list
    ''' means no such line appears on the document.
    ''' </summary>
    Protected Overridable Function RegroupeLigneAnimaux(
        ByVal _lstLg As List(Of LigneGrille)
       ) As List(Of LigneGrille)

        Dim _lstLgOut As New List(Of LigneGrille)
        Dim _lgOut As New LigneGrille

        Dim _index As Decimal = Decimal.One
        Dim _montant As Decimal = Decimal.Zero

        Dim _cpt As Integer = 1
        If Not _lstLg Is Nothing AndAlso _lstLg.Count > 0 Then
            If _cpt = 1 Then _lgOut.ValeurCol1 = "Animaux"
            For Each _lg As LigneGrille In _lstLg
                _montant += CDec(_lg.ValeurCol12)
            Next

            _lgOut.ValeurCol12 = String.Format("{0:0.00}", _montant)


            _lstLgOut.Add(_lgOut)
        End If

        Return _lstLgOut
    End Function
    ''' <summary>
    ''' Vehicle rental charges are totalled into a single line, in the same way as the other
    ''' categories.
    ''' </summary>
    Protected Overridable Function RegroupeLigneVehicule(
       ByVal _lstLg As List(Of LigneGrille)
      ) As List(Of LigneGrille)

        Dim _lstLgOut As New List(Of LigneGrille)
        Dim _lgOut As New LigneGrille

        Dim _index As Decimal = Decimal.One
        Dim _montant As Decimal = Decimal.Zero

        Dim _cpt As Integer = 1
        If Not _lstLg Is Nothing AndAlso _lstLg.Count > 0 Then
            If _cpt = 1 Then _lgOut.ValeurCol1 = "Location Véhicule"
            For Each _lg As LigneGrille In _lstLg
                _montant += CDec(_lg.ValeurCol12)
            Next

            _lgOut.ValeurCol12 = String.Format("{0:0.00}", _montant)


            _lstLgOut.Add(_lgOut)
        End If

        Return _lstLgOut
    End Function


    ''' <summary>
    ''' The paid leisure fees are summed into one line labelled as paid leisure costs. Free items
    ''' only change the total if their ValeurCol12 is nonzero.
    ''' </summary>
    Protected Overridable Function RegroupeLigneLoisir(
        ByVal _lstLg As List(Of LigneGrille)
       ) As List(Of LigneGrille)

        Dim _lstLgOut As New List(Of LigneGrille)
        Dim _lgOut As New LigneGrille

        Dim _index As Decimal = Decimal.One
        Dim _montant As Decimal = Decimal.Zero

        Dim _cpt As Integer = 1
        If Not _lstLg Is Nothing AndAlso _lstLg.Count > 0 Then
            If _cpt = 1 Then _lgOut.ValeurCol1 = "Frais loisirs payants"
            For Each _lg As LigneGrille In _lstLg
                _montant += CDec(_lg.ValeurCol12)
            Next

            _lgOut.ValeurCol12 = String.Format("{0:0.00}", _montant)


            _lstLgOut.Add(_lgOut)
        End If

        Return _lstLgOut
    End Function
    ''' <summary>
    ''' Telephone charges follow the same rule as the others. A null list prints nothing, and each
    ''' non-empty list produces exactly one line with the two-decimal total.
    ''' </summary>
    Protected Overridable Function RegroupeLigneTel(
       ByVal _lstLg As List(Of LigneGrille)
      ) As List(Of LigneGrille)

        Dim _lstLgOut As New List(Of LigneGrille)
        Dim _lgOut As New LigneGrille

        Dim _index As Decimal = Decimal.One
        Dim _montant As Decimal = Decimal.Zero

        Dim _cpt As Integer = 1
        If Not _lstLg Is Nothing AndAlso _lstLg.Count > 0 Then
            If _cpt = 1 Then _lgOut.ValeurCol1 = "Téléphone"
            For Each _lg As LigneGrille In _lstLg
                _montant += CDec(_lg.ValeurCol12)
            Next

            ' With a very large number of lines, the Decimal sum could in principle overflow and
            ' throw. For realistic amounts it stays exact to the cent.
            _lgOut.ValeurCol12 = String.Format("{0:0.00}", _montant)


            _lstLgOut.Add(_lgOut)
        End If

        Return _lstLgOut
    End Function

End Class
