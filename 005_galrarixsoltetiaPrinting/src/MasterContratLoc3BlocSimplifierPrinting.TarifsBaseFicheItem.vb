Imports galrarix.CodeFormat.Wsp
Imports galrarix.AdresseGeographieStd

Imports galrarix.CodeFormat
Imports galrarix.NumeriseurStd
Imports galrarix.NumeriseurStd.dal

Imports galrarix.net.mySIG

Imports galrarix.GestionDoc
Imports galrarix.soltetia.ServiceStd


Imports System.Drawing.Printing
Imports System.Windows.Forms

Imports PdfSharp
Imports PdfSharp.Drawing


Partial Public Class MasterContratLoc3BlocSimplifierPrinting
    Inherits DocumentPrintingAbstract

    ''' <summary>
    ''' Returns the base rate of a generic item for the contract's billing period and rate tier.
    ''' The result is one field of the item's TarifBaseItem. FrequenceTarifBase picks the
    ''' period, and NumTarifABC picks the column: 1 for A, 2 for B, 3 for C. For example, a
    ''' contract with FrequenceTarifBase 7 and NumTarifABC 2 gets Tarif_Semaine_B. Both
    ''' _contrat.TarificationLoc and _Item.TarifBaseItem are read with no Nothing check, so both
    ''' must be set.
    ''' </summary>
    Private Function GetTarifBaseGenericItemInFiche(ByVal _Item As galrarix.soltetia.CoreStd.GenericItem, ByVal _contrat As galrarix.soltetia.CoreStd.ContratLocation) As Decimal

        ' The period codes do not follow duration order. Codes 1 to 4 run from half hour to
        ' one day, then 11 is two days, 5 three days, 12 four days, 6 five days, 13 weekend, 7
        ' week, 8 month, 9 trimester and 10 year. The cases are listed by duration, so find a
        ' code by its value, not by its position. Every lookup in this class repeats this code
        ' table. A new code must be added to each one, or that item type will price it at 0.
        Select Case _contrat.TarificationLoc.FrequenceTarifBase

            ' Select Case evaluates _contrat.TarificationLoc.FrequenceTarifBase once and compares
            ' it with each Case in order. The first equal value wins, so if two enum members ever
            ' shared a value, only the block listed earlier would run.
            Case CoreStd.FrequenceTarificationEnum.Demi_Heure ''HALF HOUR

                ' A tier other than 1, 2 or 3 matches no case here. Select Case in Visual
                ' Basic does not fall through into the next period, so control leaves both
                ' blocks and reaches the final Return 0.
                Select Case _contrat.TarificationLoc.NumTarifABC

                    ' Every inner Case ends in Return. A matched tier therefore leaves the method
                    ' at once, and no later period block is looked at.
                    Case CoreStd.TypeTarifEnum.TarifA

                        ' Example: if the item's Tarif_DemiH_A holds 12.50, a contract on
                        ' Demi_Heure with TarifA makes this method return 12.50. No rounding,
                        ' scaling or quantity is applied here; the grid field is the result.
                        Return _Item.TarifBaseItem.Tarif_DemiH_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_DemiH_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_DemiH_C

                End Select

            ' Heure reads fields named 1H, not Heure. Searching the grid for the period name alone
            ' will not find the column this block uses.
            Case CoreStd.FrequenceTarificationEnum.Heure ''1 HOUR

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_1H_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_1H_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_1H_C

                End Select

            ' Demi_Journee reads the DemiJ fields, and Demi_Heure reads the DemiH fields. The
            ' suffixes differ by one letter, so swapping them would still compile and would print
            ' the half-hour amount for a half-day contract.
            Case CoreStd.FrequenceTarificationEnum.Demi_Journee ''HALF DAY

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_DemiJ_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_DemiJ_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_DemiJ_C

                End Select

            ' Jour reads the Tarif_1J_ set. That is the plain one-day column that every lookup in
            ' this class uses for this period.
            Case CoreStd.FrequenceTarificationEnum.Jour ''DAY

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_1J_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_1J_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_1J_C

                End Select

            ' Two days is code 11, not 5, because 5 is three days.
            Case CoreStd.FrequenceTarificationEnum.Deux_Jour ''DEUX JOUR

                ' The inner Select reads NumTarifABC again inside this block. Only one period
                ' block runs per call, so the tier is still read once per call.
                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        ' Example: with Tarif_2J_A at 40, a Deux_Jour contract on TarifA returns
                        ' 40. The same contract on TarifC returns Tarif_2J_C instead, even when
                        ' that field is 0.
                        Return _Item.TarifBaseItem.Tarif_2J_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_2J_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_2J_C

                End Select

            ' Three days is code 5, even though it is listed after code 11.
            Case CoreStd.FrequenceTarificationEnum.Trois_Jour ''TROIS JOUR

                ' No block falls back to another column. If Tarif_3J_B is 0, a Trois_Jour contract
                ' on TarifB gets 0, and no price is built from the day or week rates.
                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_3J_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_3J_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_3J_C

                End Select

            ' Four days is code 12, and five days just below is code 6, so neighbouring
            ' durations do not have neighbouring codes.
            Case CoreStd.FrequenceTarificationEnum.Quatre_Jour ''QUATRE JOUR

                ' Quatre_Jour reads the 4J fields. Like every period here, the tier only picks one
                ' of three stored amounts and never combines them.
                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_4J_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_4J_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_4J_C

                End Select

            ' Cinq_Jour returns the stored rate for the whole period. It is not multiplied by a
            ' count of days or by any quantity in this method.
            Case CoreStd.FrequenceTarificationEnum.Cinq_Jour ''FIVE DAY

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_5J_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_5J_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_5J_C

                End Select

            ' Weekend, code 13, is a period of its own with separate A, B and C fields. It is
            ' not built from the day or week rates.
            Case CoreStd.FrequenceTarificationEnum.Weekend ''WEEKEND

                ' The weekend tiers are matched against the same TypeTarifEnum members as every
                ' other period. A new tier member would need its own Case in each of these inner
                ' blocks.
                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_Weekend_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_Weekend_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_Weekend_C

                End Select

            ' Semaine, Mois, Trimestre and Annee read fields named after the period. The shorter
            ' periods use numeric prefixes such as 1H, 2J or 5J.
            Case CoreStd.FrequenceTarificationEnum.Semaine ''WEEK

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_Semaine_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_Semaine_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_Semaine_C

                End Select

            ' Example: a contract billed by the month on TarifB returns Tarif_Mois_B. The Semaine
            ' and Annee columns of the same grid are not read.
            Case CoreStd.FrequenceTarificationEnum.Mois ''MONTH

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_Mois_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_Mois_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_Mois_C

                End Select

            ' Trimestre returns the quarterly column as stored. It is not computed from three
            ' monthly amounts.
            Case CoreStd.FrequenceTarificationEnum.Trimestre '' TRIMESTER

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_Trimestre_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_Trimestre_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_Trimestre_C

                End Select

            ' The Case lines name enum members rather than literal numbers. This block therefore
            ' follows Annee to whatever value that member has.
            Case CoreStd.FrequenceTarificationEnum.Annee ''YEAR

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_Annee_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_Annee_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_Annee_C

                End Select


        End Select

        ' Reached when the period code or the tier matches no case. This includes code 14,
        ' which only the Item2018 lookup handles. The caller gets 0 and cannot tell it apart
        ' from a rate that really is set to 0.
        Return 0

    End Function

    ''' <summary>
    ''' Same lookup as for a generic item, applied to MaterielTP, with the same code table and
    ''' field names. A change to one mapping has to be repeated here, or the two item types will
    ''' be priced differently for the same contract.
    ''' </summary>
    Private Function GetTarifBaseGrosMatTPInFiche(ByVal _Item As galrarix.soltetia.CoreStd.MaterielTP, ByVal _contrat As galrarix.soltetia.CoreStd.ContratLocation) As Decimal

        ' As in the generic item lookup, _contrat.TarificationLoc and _Item.TarifBaseItem are
        ' read with no Nothing check, so both must be set.
        Select Case _contrat.TarificationLoc.FrequenceTarifBase

            ' From here on, each period and tier maps to the same field name as in the generic
            ' item lookup, field for field. The grid read is the one held by the equipment item
            ' passed in.
            Case CoreStd.FrequenceTarificationEnum.Demi_Heure ''HALF HOUR

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        ' Example: a MaterielTP whose Tarif_DemiH_A is 8 returns 8 for a
                        ' Demi_Heure, TarifA contract. A generic item on the same contract returns
                        ' its own Tarif_DemiH_A, which may differ.
                        Return _Item.TarifBaseItem.Tarif_DemiH_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_DemiH_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_DemiH_C

                End Select

            ' An hourly contract prices equipment and generic items from the same column name,
            ' Tarif_1H_, each in its own grid.
            Case CoreStd.FrequenceTarificationEnum.Heure ''1 HOUR

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_1H_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_1H_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_1H_C

                End Select

            ' Demi_Journee maps to the DemiJ fields here as well. A mismatch between this block
            ' and the generic one would only appear on half-day contracts that include equipment.
            Case CoreStd.FrequenceTarificationEnum.Demi_Journee ''HALF DAY

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_DemiJ_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_DemiJ_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_DemiJ_C

                End Select

            ' Example: equipment with Tarif_1J_A at 95 and Tarif_1J_C at 70 returns 95 on a Jour,
            ' TarifA contract and 70 on a Jour, TarifC contract.
            Case CoreStd.FrequenceTarificationEnum.Jour ''DAY

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_1J_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_1J_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_1J_C

                End Select

            ' Deux_Jour reads the 2J fields. As in every block, the tier decides the A, B or C
            ' suffix and nothing else.
            Case CoreStd.FrequenceTarificationEnum.Deux_Jour ''DEUX JOUR

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_2J_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_2J_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_2J_C

                End Select

            ' Trois_Jour for equipment reads the 3J column. A zero stored there is returned as is.
            Case CoreStd.FrequenceTarificationEnum.Trois_Jour ''TROIS JOUR

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_3J_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_3J_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_3J_C

                End Select

            ' Quatre_Jour and Cinq_Jour are separate Case blocks with separate fields. Editing one
            ' does not affect the other.
            Case CoreStd.FrequenceTarificationEnum.Quatre_Jour ''QUATRE JOUR

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_4J_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_4J_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_4J_C

                End Select

            Case CoreStd.FrequenceTarificationEnum.Cinq_Jour ''FIVE DAY

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_5J_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_5J_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_5J_C

                End Select

            ' The equipment weekend rate comes from the three Weekend fields. No day or week
            ' amount is consulted for this period.
            Case CoreStd.FrequenceTarificationEnum.Weekend ''WEEKEND

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_Weekend_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_Weekend_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_Weekend_C

                End Select

            ' Example: Tarif_Semaine_B at 300 on a Semaine, TarifB contract makes this method
            ' return 300 for the equipment line.
            Case CoreStd.FrequenceTarificationEnum.Semaine ''WEEK

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_Semaine_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_Semaine_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_Semaine_C

                End Select

            ' Mois reads the monthly column. Only the matching tier field is read, so the other
            ' two monthly amounts do not affect the result.
            Case CoreStd.FrequenceTarificationEnum.Mois ''MONTH

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_Mois_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_Mois_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_Mois_C

                End Select

            ' Trimestre returns the quarterly amount directly from the equipment grid.
            Case CoreStd.FrequenceTarificationEnum.Trimestre '' TRIMESTER

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_Trimestre_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_Trimestre_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_Trimestre_C

                End Select

            ' Annee is the last period handled for equipment. If a period matches no Case above
            ' it, control reaches End Select with no field read.
            Case CoreStd.FrequenceTarificationEnum.Annee ''YEAR

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_Annee_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_Annee_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_Annee_C

                End Select


        End Select

        ' An unknown period or tier gives 0, and so does code 14, which this lookup does not
        ' handle.
        Return 0

    End Function

    ''' <summary>
    ''' Base rate of a property for the contract's period and tier. This is the only lookup in
    ''' the class that accepts an item with no rate grid.
    ''' </summary>
    Private Function GetTarifBaseBienImmoInFiche(ByVal _Item As galrarix.soltetia.CoreStd.BienImmobilier, ByVal _contrat As galrarix.soltetia.CoreStd.ContratLocation) As Decimal

        ' A property without a TarifBaseItem is priced at 0, so no Tarif_ field is read from
        ' Nothing. The caller sees the same 0 as for an unknown period or tier, so a missing
        ' grid looks the same as a zero rate.
        If _Item.TarifBaseItem Is Nothing Then Return 0

        ' _contrat.TarificationLoc is still read with no check, so it must be set even when
        ' the property has a grid.
        Select Case _contrat.TarificationLoc.FrequenceTarifBase

            ' The guard above has already returned when the grid is Nothing. Every Return below
            ' therefore reads from a property grid that was set when the guard ran.
            Case CoreStd.FrequenceTarificationEnum.Demi_Heure ''HALF HOUR

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        ' Example: a property whose Tarif_DemiH_A is 15 returns 15 for a
                        ' Demi_Heure, TarifA contract. Without a grid, the same contract gets the
                        ' guard's 0.
                        Return _Item.TarifBaseItem.Tarif_DemiH_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_DemiH_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_DemiH_C

                End Select

            ' Hourly and half-hour periods use the same field names for properties as for other
            ' items. A contract on these periods reads the 1H and DemiH columns of the property's
            ' own grid.
            Case CoreStd.FrequenceTarificationEnum.Heure ''1 HOUR

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_1H_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_1H_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_1H_C

                End Select

            ' Demi_Journee reads the DemiJ fields for properties as well.
            Case CoreStd.FrequenceTarificationEnum.Demi_Journee ''HALF DAY

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_DemiJ_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_DemiJ_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_DemiJ_C

                End Select

            ' Jour reads Tarif_1J_ for a property. A daily letting of a property and a daily
            ' rental of equipment thus look up the same column name in different grids.
            Case CoreStd.FrequenceTarificationEnum.Jour ''DAY

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_1J_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_1J_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_1J_C

                End Select

            ' Deux_Jour maps to the 2J fields. The tier inside decides which of the three is
            ' returned.
            Case CoreStd.FrequenceTarificationEnum.Deux_Jour ''DEUX JOUR

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_2J_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_2J_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_2J_C

                End Select

            ' Trois_Jour returns the property's 3J amount for the tier. The value is not derived
            ' from Tarif_1J_.
            Case CoreStd.FrequenceTarificationEnum.Trois_Jour ''TROIS JOUR

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_3J_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_3J_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_3J_C

                End Select

            ' Quatre_Jour reads the 4J fields of the property grid.
            Case CoreStd.FrequenceTarificationEnum.Quatre_Jour ''QUATRE JOUR

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_4J_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_4J_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_4J_C

                End Select

            ' Cinq_Jour reads the 5J fields of the property grid.
            Case CoreStd.FrequenceTarificationEnum.Cinq_Jour ''FIVE DAY

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_5J_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_5J_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_5J_C

                End Select

            ' Example: a property with Tarif_Weekend_C at 180 on a Weekend, TarifC contract
            ' returns 180.
            Case CoreStd.FrequenceTarificationEnum.Weekend ''WEEKEND

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_Weekend_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_Weekend_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_Weekend_C

                End Select

            ' Semaine reads the weekly column of the property. Like every other period here, it is
            ' one stored amount.
            Case CoreStd.FrequenceTarificationEnum.Semaine ''WEEK

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_Semaine_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_Semaine_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_Semaine_C

                End Select

            ' Example: a monthly contract on TarifA returns the property's Tarif_Mois_A. If that
            ' field is 0, the printed rate is 0, the same result the missing-grid guard gives.
            Case CoreStd.FrequenceTarificationEnum.Mois ''MONTH

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_Mois_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_Mois_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_Mois_C

                End Select

            ' Trimestre returns the quarterly amount from the property grid unchanged.
            Case CoreStd.FrequenceTarificationEnum.Trimestre '' TRIMESTER

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_Trimestre_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_Trimestre_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_Trimestre_C

                End Select

            ' Annee is the last property period. The yearly fields are read only when the
            ' contract's period equals this member exactly.
            Case CoreStd.FrequenceTarificationEnum.Annee ''YEAR

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_Annee_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_Annee_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_Annee_C

                End Select


        End Select

        ' An unknown period or tier gives 0, and so does code 14, which this lookup does not
        ' handle.
        Return 0

    End Function

    ''' <summary>
    ''' Base rate of an Item2018. It takes every code the other lookups take, plus code 14,
    ''' which reads the Tarif_TTC_1J_ fields. _Item.TarifBaseItem and _contrat.TarificationLoc
    ''' are read with no Nothing check, so both must be set.
    ''' </summary>
    Private Function GetTarifBaseItem2018InFiche(ByVal _Item As galrarix.soltetia.CoreStd.Item2018, ByVal _contrat As galrarix.soltetia.CoreStd.ContratLocation) As Decimal

        ' No guard comes before this Select. The grid is read only once both the period and the
        ' tier match a Case. If either matches nothing, 0 is returned without touching
        ' _Item.TarifBaseItem.
        Select Case _contrat.TarificationLoc.FrequenceTarifBase

            Case CoreStd.FrequenceTarificationEnum.Demi_Heure ''HALF HOUR

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        ' Example: an Item2018 with Tarif_DemiH_A at 9 returns 9 for a Demi_Heure,
                        ' TarifA contract.
                        Return _Item.TarifBaseItem.Tarif_DemiH_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_DemiH_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_DemiH_C

                End Select

            Case CoreStd.FrequenceTarificationEnum.Heure ''1 HOUR

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_1H_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_1H_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_1H_C

                End Select

            Case CoreStd.FrequenceTarificationEnum.Demi_Journee ''HALF DAY

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        ' Demi_Journee reads the DemiJ fields here too, so half-day pricing
                        ' follows the same rule for Item2018 as for the other item types.
                        Return _Item.TarifBaseItem.Tarif_DemiJ_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_DemiJ_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_DemiJ_C

                End Select

            ' Code 4 reads the Tarif_1J_ fields. The one-day set read by code 14 further down
            ' is separate, so the two can hold different amounts for the same item and tier.
            Case CoreStd.FrequenceTarificationEnum.Jour ''DAY

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_1J_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_1J_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_1J_C

                End Select

            ' Code 14 exists only in this lookup. For a generic item, MaterielTP, property or
            ' Personne, the same contract code falls through to 0. A contract using code 14
            ' therefore prints a non-zero base rate only for Item2018 items.
            Case CoreStd.FrequenceTarificationEnum.Jour_TTC ''GIGA i devient GIAG => TARIF TTC 1 JOUR GigaI T

                ' The Jour_TTC tiers use the same A, B and C suffix rule. Example: a Jour_TTC
                ' contract on TarifB returns Tarif_TTC_1J_B, and Tarif_1J_B is not read.
                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        ' This is the only place in the class where a Tarif_TTC_ field is
                        ' returned. The other lookups never read this column.
                        Return _Item.TarifBaseItem.Tarif_TTC_1J_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_TTC_1J_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_TTC_1J_C

                End Select

            ' Jour_TTC sits between Jour and Deux_Jour in this list. Moving it would not change
            ' any result, because each Case tests a different member.
            Case CoreStd.FrequenceTarificationEnum.Deux_Jour ''DEUX JOUR

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_2J_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_2J_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_2J_C

                End Select

            Case CoreStd.FrequenceTarificationEnum.Trois_Jour ''TROIS JOUR

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_3J_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_3J_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_3J_C

                End Select

            ' Quatre_Jour for Item2018 reads the 4J fields, as in the other lookups.
            Case CoreStd.FrequenceTarificationEnum.Quatre_Jour ''QUATRE JOUR

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_4J_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_4J_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_4J_C

                End Select

            Case CoreStd.FrequenceTarificationEnum.Cinq_Jour ''FIVE DAY

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_5J_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_5J_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_5J_C

                End Select

            ' The Item2018 weekend rate comes from its own Weekend fields. It has no TTC variant
            ' in this lookup.
            Case CoreStd.FrequenceTarificationEnum.Weekend ''WEEKEND

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_Weekend_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_Weekend_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_Weekend_C

                End Select

            ' Example: an Item2018 with Tarif_Semaine_C at 220 on a Semaine, TarifC contract
            ' returns 220.
            Case CoreStd.FrequenceTarificationEnum.Semaine ''WEEK

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_Semaine_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_Semaine_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_Semaine_C

                End Select

            ' Mois reads the monthly column. Only Jour has a separate TTC counterpart here, so for
            ' Mois there is one set of fields per tier.
            Case CoreStd.FrequenceTarificationEnum.Mois ''MONTH

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_Mois_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_Mois_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_Mois_C

                End Select

            Case CoreStd.FrequenceTarificationEnum.Trimestre '' TRIMESTER

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_Trimestre_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_Trimestre_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_Trimestre_C

                End Select

            ' Annee is the last Case in this lookup. The TTC case is the only addition compared
            ' with the other four lookups.
            Case CoreStd.FrequenceTarificationEnum.Annee ''YEAR

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_Annee_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_Annee_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_Annee_C

                End Select

        End Select

        ' Reached for any period code outside 1 to 14, or any tier outside 1 to 3.
        Return 0

    End Function

    ''' <summary>
    ''' Base rate of a Personne for the contract's period and tier. It uses the same code table
    ''' as the generic item lookup and has no code 14. _Item.TarifBaseItem and
    ''' _contrat.TarificationLoc are read with no Nothing check, so both must be set.
    ''' </summary>
    Private Function GetTarifBasePersonneInFiche(ByVal _Item As galrarix.soltetia.CoreStd.Personne, ByVal _contrat As galrarix.soltetia.CoreStd.ContratLocation) As Decimal

        ' The structure matches the generic lookup: one read of the period, then a tier switch
        ' inside the matched block. A Personne without a grid is dereferenced only when both
        ' period and tier match a Case.
        Select Case _contrat.TarificationLoc.FrequenceTarifBase


            Case CoreStd.FrequenceTarificationEnum.Demi_Heure ''HALF HOUR

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        ' Example: a Personne whose Tarif_DemiH_B is 25 returns 25 for a
                        ' Demi_Heure, TarifB contract.
                        Return _Item.TarifBaseItem.Tarif_DemiH_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_DemiH_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_DemiH_C

                End Select

            Case CoreStd.FrequenceTarificationEnum.Heure ''1 HOUR

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_1H_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_1H_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_1H_C

                End Select

            Case CoreStd.FrequenceTarificationEnum.Demi_Journee ''HALF DAY

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_DemiJ_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_DemiJ_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_DemiJ_C

                End Select

            ' Jour reads the person's Tarif_1J_ column. Every item type in this class prices a
            ' Jour contract from a field of that name.
            Case CoreStd.FrequenceTarificationEnum.Jour ''DAY

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_1J_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_1J_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_1J_C

                End Select

            Case CoreStd.FrequenceTarificationEnum.Deux_Jour ''DEUX JOUR

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_2J_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_2J_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_2J_C

                End Select

            ' Trois_Jour returns the person's 3J amount for the tier. It is not scaled from a
            ' shorter period.
            Case CoreStd.FrequenceTarificationEnum.Trois_Jour ''TROIS JOUR

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_3J_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_3J_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_3J_C

                End Select

            Case CoreStd.FrequenceTarificationEnum.Quatre_Jour ''QUATRE JOUR

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_4J_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_4J_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_4J_C

                End Select

            Case CoreStd.FrequenceTarificationEnum.Cinq_Jour ''FIVE DAY

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_5J_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_5J_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_5J_C

                End Select

            ' Weekend reads the person's Weekend fields. No other period's amount is consulted.
            Case CoreStd.FrequenceTarificationEnum.Weekend ''WEEKEND

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_Weekend_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_Weekend_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_Weekend_C

                End Select

            Case CoreStd.FrequenceTarificationEnum.Semaine ''WEEK

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_Semaine_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_Semaine_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_Semaine_C

                End Select

            ' Example: a monthly contract on TarifA returns Tarif_Mois_A from the person's grid.
            ' Another item type on the same contract returns the Mois_A field of its own grid.
            Case CoreStd.FrequenceTarificationEnum.Mois ''MONTH

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_Mois_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_Mois_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_Mois_C

                End Select

            Case CoreStd.FrequenceTarificationEnum.Trimestre '' TRIMESTER

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_Trimestre_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_Trimestre_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        Return _Item.TarifBaseItem.Tarif_Trimestre_C

                End Select

            ' Annee is the last period case for Personne. It reads the yearly column for the tier.
            Case CoreStd.FrequenceTarificationEnum.Annee ''YEAR

                Select Case _contrat.TarificationLoc.NumTarifABC

                    Case CoreStd.TypeTarifEnum.TarifA

                        Return _Item.TarifBaseItem.Tarif_Annee_A

                    Case CoreStd.TypeTarifEnum.TarifB

                        Return _Item.TarifBaseItem.Tarif_Annee_B

                    Case CoreStd.TypeTarifEnum.TarifC

                        ' This is the last Return inside the nested Selects. Every other way out
                        ' of the method ends at the Return 0 below.
                        Return _Item.TarifBaseItem.Tarif_Annee_C

                End Select

        End Select

        ' An unknown period, code 14 or an unknown tier gives 0, which the caller cannot tell
        ' apart from a real zero rate.
        Return 0

    End Function


End Class
