' Replaces the stored contract lines of a master contract, but only while the first page is
' printed. Existing lines are deleted by the master contract number. Each grid line in
' m_LstLigneGrilleForBdd is then copied field by field into a new LigneContrat, and each one is
' inserted through m_svcFact2018.
Imports galrarix.soltetia.CoreStd
Imports System.Drawing.Printing
Imports Microsoft.Reporting.WinForms
Imports galrarix.soltetia.ServiceStd
Imports System.Windows.Forms

Partial Public Class MasterContratLoc3BlocSimplifierPrinting
    Inherits DocumentPrintingAbstract

    Protected Sub SaveLigneContrat(_Mastercontrat As MasterContratLocation)
        ' Calls made while any page other than page 1 prints skip the whole save.
        If m_numPageCourante = 1 Then
            If (_Mastercontrat IsNot Nothing) AndAlso (_Mastercontrat.NumMasterContrat > 0) Then
                ' The delete runs before any line is built, so when the grid list is Nothing or
                ' empty the contract is left with no stored lines.
                m_svcFact2018.DeleteLigneContratByIdMasterEvt(_Mastercontrat.NumMasterContrat)
                Dim lstLigneContrat As New LigneContratList
                If m_LstLigneGrilleForBdd IsNot Nothing AndAlso m_LstLigneGrilleForBdd.Count > 0 Then
                    Dim _ligneContrat As LigneContrat = Nothing
                    For Each _ligneGrille As LigneGrille In m_LstLigneGrilleForBdd
                        _ligneContrat = New LigneContrat
                        _ligneContrat.TypeLigne = _ligneGrille.TypeLigneGrille
                        _ligneContrat.LibelleLigne = _ligneGrille.Libelle
                        _ligneContrat.IdFactEntete = _ligneGrille.IdFactEntete
                        _ligneContrat.IdEvt = _ligneGrille.IdEvt
                        _ligneContrat.IdItem = _ligneGrille.IdItem
                        _ligneContrat.IdMasterEvt = _ligneGrille.IdMasterEvt
                        _ligneContrat.Quantite = _ligneGrille.QtyForLigneContrat
                        _ligneContrat.MontantUnitaire = _ligneGrille.MontantBaseForLigneContrat
                        _ligneContrat.PourcentageReduction = _ligneGrille.PourcentageReduction
                        ' TotalLigne is the only field converted, with CDec; the others are copied
                        ' as they are.
                        _ligneContrat.TotalLigne = CDec(_ligneGrille.TotalLigne)
                        _ligneContrat.TauxTva = _ligneGrille.TauxTvaLigne
                        _ligneContrat.IdLigneManuelle = _ligneGrille.IdLigneManuelle
                        lstLigneContrat.Add(_ligneContrat)
                    Next
                End If
                If lstLigneContrat.Count > 0 Then
                    For Each _ligneContrat As LigneContrat In lstLigneContrat
                        ' Lines are inserted one call at a time, in grid order.
                        m_svcFact2018.InsertLigneContrat(_ligneContrat)
                    Next
                End If
            End If
        End If

    End Sub

End Class
