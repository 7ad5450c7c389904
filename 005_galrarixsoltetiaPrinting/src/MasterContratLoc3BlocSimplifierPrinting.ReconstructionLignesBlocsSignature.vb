' Assembles the printable pieces of a rental master contract: the ordered list of grid lines, and
' the page blocks for signatures, observations, the general conditions and a watermark text. Each
' Create method follows the same path. A Construit function builds the block model, the model is
' stored in a class field, and it gets a rectangle computed from the current page1 size. A
' renderer then draws it on the given XGraphics and returns a RectangleF. Every rectangle is read
' from page1 at call time, so page1 must describe the page being drawn before any Create method
' runs. Observation texts come from OptionsPrinting with fixed French defaults, and the
' general-conditions image comes from the options or from the contract's application context.
Imports galrarix.soltetia.CoreStd
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO

Imports PdfSharp
Imports PdfSharp.Fonts
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Imports Microsoft.Reporting.WinForms

Partial Public Class MasterContratLoc3BlocSimplifierPrinting
    Inherits DocumentPrintingAbstract

#Region "Fonctions Publiques"


#Region "groupe des fonctions de constructions de blocs"

    ''' <summary>
    ''' Merges the groups into one list in a fixed print order that differs from the parameter
    ''' order. Each title is followed by its own items (rental, then delivery), then come the
    ''' complement title, fees, stay charges, supplies and utilities, and last the reductions,
    ''' manual entries, insurance, VAT, deposit and Ahrres. A group that is Nothing or empty is
    ''' skipped, so callers may pass Nothing for any group. Lines keep their order within each
    ''' group.
    ''' </summary>
    Protected Overridable Function ReconstruitLignes(ByVal lstLigneTitreLoc As List(Of LigneGrille),
                                                     ByVal lstLigneTitreLivr As List(Of LigneGrille),
                                                     ByVal lstLigneTitreComplement As List(Of LigneGrille),
                                                     ByVal lstLigneItemLouer As List(Of LigneGrille),
                                                     ByVal lstLigneItemALivrer As List(Of LigneGrille),
                                                     ByVal lstLigneSaisieManuelle As List(Of LigneGrille),
                                                         ByVal lstLigneAssurance As List(Of LigneGrille),
                                                         ByVal lstLigneTva As List(Of LigneGrille),
                                                         ByVal lstLigneRedcutionLivr As List(Of LigneGrille),
                                                         ByVal lstLigneRedcutionLoc As List(Of LigneGrille),
                                                         ByVal lstLigneAcompte As List(Of LigneGrille),
                                                         ByVal lstLigneAhrres As List(Of LigneGrille),
                                                     ByVal lstLigneFraisCarburant As List(Of LigneGrille),
                                                     ByVal lstLigneFraisMiseEnRoute As List(Of LigneGrille),
                                                     ByVal lstLigneFraisNettoyage As List(Of LigneGrille),
                                                     ByVal lstLigneFraisReparation As List(Of LigneGrille),
                                                     ByVal lstLigneFraisDivers As List(Of LigneGrille),
                                                     ByVal lstLigneHonoraireAgence As List(Of LigneGrille),
                                                     ByVal lstLigneNettoyageFinSejour As List(Of LigneGrille),
                                                     ByVal lstLigneFournitureDrap As List(Of LigneGrille),
                                                     ByVal lstLigneFournitureLinge As List(Of LigneGrille),
                                                     ByVal lstLigneFournitureVaisselle As List(Of LigneGrille),
                                                     ByVal lstLigneFournitureOrdi As List(Of LigneGrille),
                                                     ByVal lstLigneFemmeMenage As List(Of LigneGrille),
                                                     ByVal lstLigneInternet As List(Of LigneGrille),
                                                     ByVal lstLigneWifi As List(Of LigneGrille),
                                                     ByVal lstLigneElec As List(Of LigneGrille),
                                                     ByVal lstLigneChauffage As List(Of LigneGrille),
                                                     ByVal lstLigneEau As List(Of LigneGrille),
                                                     ByVal lstLigneGaz As List(Of LigneGrille),
                                                     ByVal lstLigneTaxeSejour As List(Of LigneGrille),
                                                     ByVal lstLigneAdulteSupp As List(Of LigneGrille),
                                                     ByVal lstLigneEnfantSupp As List(Of LigneGrille),
                                                     ByVal lstLigneAnimaux As List(Of LigneGrille),
                                                     ByVal lstLigneVehicule As List(Of LigneGrille),
                                                     ByVal lstLigneLoisir As List(Of LigneGrille),
                                                     ByVal lstLigneTel As List(Of LigneGrille)) As List(Of LigneGrille)

        ' The result is a new list, so the callers' group lists are never modified. It is never
        ' Nothing: when every group is Nothing or empty, an empty list is returned.
        Dim r As New List(Of LigneGrille)

        If lstLigneTitreLoc IsNot Nothing AndAlso lstLigneTitreLoc.Count > 0 Then
            For Each itemLigne In lstLigneTitreLoc
                r.Add(itemLigne)
            Next
        End If

        If lstLigneItemLouer IsNot Nothing AndAlso lstLigneItemLouer.Count > 0 Then
            For Each itemLigne In lstLigneItemLouer
                r.Add(itemLigne)
            Next
        End If

        ' The delivery title is appended only after all rental items. The rental block is
        ' therefore complete before the delivery block starts, even though the title parameters
        ' come first in the signature.
        If lstLigneTitreLivr IsNot Nothing AndAlso lstLigneTitreLivr.Count > 0 Then
            For Each itemLigne In lstLigneTitreLivr
                r.Add(itemLigne)
            Next
        End If

        If lstLigneItemALivrer IsNot Nothing AndAlso lstLigneItemALivrer.Count > 0 Then
            For Each itemLigne In lstLigneItemALivrer
                r.Add(itemLigne)
            Next
        End If

        If lstLigneTitreComplement IsNot Nothing AndAlso lstLigneTitreComplement.Count > 0 Then
            For Each itemLigne In lstLigneTitreComplement
                r.Add(itemLigne)
            Next
        End If

        ' Start-up fees are placed before fuel fees, the reverse of the parameter order. Both are
        ' appended right after the complement title.
        If lstLigneFraisMiseEnRoute IsNot Nothing AndAlso lstLigneFraisMiseEnRoute.Count > 0 Then
            For Each itemLigne In lstLigneFraisMiseEnRoute
                r.Add(itemLigne)
            Next
        End If

        If lstLigneFraisCarburant IsNot Nothing AndAlso lstLigneFraisCarburant.Count > 0 Then
            For Each itemLigne In lstLigneFraisCarburant
                r.Add(itemLigne)
            Next
        End If

        If lstLigneFraisNettoyage IsNot Nothing AndAlso lstLigneFraisNettoyage.Count > 0 Then
            For Each itemLigne In lstLigneFraisNettoyage
                r.Add(itemLigne)
            Next
        End If

        If lstLigneFraisReparation IsNot Nothing AndAlso lstLigneFraisReparation.Count > 0 Then
            For Each itemLigne In lstLigneFraisReparation
                r.Add(itemLigne)
            Next
        End If

        If lstLigneFraisDivers IsNot Nothing AndAlso lstLigneFraisDivers.Count > 0 Then
            For Each itemLigne In lstLigneFraisDivers
                r.Add(itemLigne)
            Next
        End If

        If lstLigneHonoraireAgence IsNot Nothing AndAlso lstLigneHonoraireAgence.Count > 0 Then
            For Each itemLigne In lstLigneHonoraireAgence
                r.Add(itemLigne)
            Next
        End If

        ' End-of-stay cleaning is the last fee group. The stay tax and the extra adults and
        ' children follow it, ahead of the supply groups.
        If lstLigneNettoyageFinSejour IsNot Nothing AndAlso lstLigneNettoyageFinSejour.Count > 0 Then
            For Each itemLigne In lstLigneNettoyageFinSejour
                r.Add(itemLigne)
            Next
        End If


        If lstLigneTaxeSejour IsNot Nothing AndAlso lstLigneTaxeSejour.Count > 0 Then
            For Each itemLigne In lstLigneTaxeSejour
                r.Add(itemLigne)
            Next
        End If

        If lstLigneAdulteSupp IsNot Nothing AndAlso lstLigneAdulteSupp.Count > 0 Then
            For Each itemLigne In lstLigneAdulteSupp
                r.Add(itemLigne)
            Next
        End If

        If lstLigneEnfantSupp IsNot Nothing AndAlso lstLigneEnfantSupp.Count > 0 Then
            For Each itemLigne In lstLigneEnfantSupp
                r.Add(itemLigne)
            Next
        End If

        If lstLigneFournitureDrap IsNot Nothing AndAlso lstLigneFournitureDrap.Count > 0 Then
            For Each itemLigne In lstLigneFournitureDrap
                r.Add(itemLigne)
            Next
        End If

        If lstLigneFournitureLinge IsNot Nothing AndAlso lstLigneFournitureLinge.Count > 0 Then
            For Each itemLigne In lstLigneFournitureLinge
                r.Add(itemLigne)
            Next
        End If

        If lstLigneFournitureVaisselle IsNot Nothing AndAlso lstLigneFournitureVaisselle.Count > 0 Then
            For Each itemLigne In lstLigneFournitureVaisselle
                r.Add(itemLigne)
            Next
        End If

        ' The housekeeping lines are placed between the crockery and computer supplies, not after
        ' the supplies as in the parameter list.
        If lstLigneFemmeMenage IsNot Nothing AndAlso lstLigneFemmeMenage.Count > 0 Then
            For Each itemLigne In lstLigneFemmeMenage
                r.Add(itemLigne)
            Next
        End If
        If lstLigneFournitureOrdi IsNot Nothing AndAlso lstLigneFournitureOrdi.Count > 0 Then
            For Each itemLigne In lstLigneFournitureOrdi
                r.Add(itemLigne)
            Next
        End If
        If lstLigneInternet IsNot Nothing AndAlso lstLigneInternet.Count > 0 Then
            For Each itemLigne In lstLigneInternet
                r.Add(itemLigne)
            Next
        End If

        If lstLigneWifi IsNot Nothing AndAlso lstLigneWifi.Count > 0 Then
            For Each itemLigne In lstLigneWifi
                r.Add(itemLigne)
            Next
        End If

        If lstLigneElec IsNot Nothing AndAlso lstLigneElec.Count > 0 Then
            For Each itemLigne In lstLigneElec
                r.Add(itemLigne)
            Next
        End If
        If lstLigneChauffage IsNot Nothing AndAlso lstLigneChauffage.Count > 0 Then
            For Each itemLigne In lstLigneChauffage
                r.Add(itemLigne)
            Next
        End If

        If lstLigneEau IsNot Nothing AndAlso lstLigneEau.Count > 0 Then
            For Each itemLigne In lstLigneEau
                r.Add(itemLigne)
            Next
        End If

        If lstLigneGaz IsNot Nothing AndAlso lstLigneGaz.Count > 0 Then
            For Each itemLigne In lstLigneGaz
                r.Add(itemLigne)
            Next
        End If

        ' Animals, vehicle, leisure and telephone come after the utilities (electricity, heating,
        ' water, gas), although the parameters list them after the stay tax.
        If lstLigneAnimaux IsNot Nothing AndAlso lstLigneAnimaux.Count > 0 Then
            For Each itemLigne In lstLigneAnimaux
                r.Add(itemLigne)
            Next
        End If

        If lstLigneVehicule IsNot Nothing AndAlso lstLigneVehicule.Count > 0 Then
            For Each itemLigne In lstLigneVehicule
                r.Add(itemLigne)
            Next
        End If

        If lstLigneLoisir IsNot Nothing AndAlso lstLigneLoisir.Count > 0 Then
            For Each itemLigne In lstLigneLoisir
                r.Add(itemLigne)
            Next
        End If

        If lstLigneTel IsNot Nothing AndAlso lstLigneTel.Count > 0 Then
            For Each itemLigne In lstLigneTel
                r.Add(itemLigne)
            Next
        End If

        ' Reductions follow every charge group. The rental reduction precedes the delivery
        ' reduction, the reverse of the parameter order.
        If lstLigneRedcutionLoc IsNot Nothing AndAlso lstLigneRedcutionLoc.Count > 0 Then
            For Each itemLigne In lstLigneRedcutionLoc
                r.Add(itemLigne)
            Next
        End If

        If lstLigneRedcutionLivr IsNot Nothing AndAlso lstLigneRedcutionLivr.Count > 0 Then
            For Each itemLigne In lstLigneRedcutionLivr
                r.Add(itemLigne)
            Next
        End If

        ' Manual entries, insurance, VAT, deposit and Ahrres close the list, in that order.
        If lstLigneSaisieManuelle IsNot Nothing AndAlso lstLigneSaisieManuelle.Count > 0 Then
            For Each itemLigne In lstLigneSaisieManuelle
                r.Add(itemLigne)
            Next
        End If

        If lstLigneAssurance IsNot Nothing AndAlso lstLigneAssurance.Count > 0 Then
            For Each itemLigne In lstLigneAssurance
                r.Add(itemLigne)
            Next
        End If

        If lstLigneTva IsNot Nothing AndAlso lstLigneTva.Count > 0 Then
            For Each itemLigne In lstLigneTva
                r.Add(itemLigne)
            Next
        End If

        If lstLigneAcompte IsNot Nothing AndAlso lstLigneAcompte.Count > 0 Then
            For Each itemLigne In lstLigneAcompte
                r.Add(itemLigne)
            Next
        End If

        If lstLigneAhrres IsNot Nothing AndAlso lstLigneAhrres.Count > 0 Then
            For Each itemLigne In lstLigneAhrres
                r.Add(itemLigne)
            Next
        End If

        ' Example: rental title with 1 line, 2 rental items, and everything else empty or Nothing
        ' gives 3 lines, the title then both items.
        Return r
    End Function

    ''' <summary>
    ''' Builds the client signature model with a fixed label only. The contract argument does not
    ''' change the result, and the rectangle is assigned later by CreateBlocSignatureClient.
    ''' </summary>
    Protected Function ConstruitBlocSignatureClient(ByVal _Mastercontrat As MasterContratLocation) As BlocSignature
        Dim r As New BlocSignature
        r.Texte = "Signature client"
        Return r
    End Function

    ''' <summary>
    ''' Places a 150 by 50 box in the bottom-left corner with a 20 unit margin on the left and
    ''' bottom. It keeps the model in m_BlocSignatureClient and returns whatever rectangle the
    ''' renderer reports.
    ''' </summary>
    Protected Function CreateBlocSignatureClient(ByVal _g As XGraphics, ByVal _Mastercontrat As MasterContratLocation) As RectangleF
        m_BlocSignatureClient = ConstruitBlocSignatureClient(_Mastercontrat)
        ' Example: with a page height of 842, y = 842 - 50 - 20 = 772, so the box spans x 20 to
        ' 170 and y 772 to 822. CInt rounds the page height to a whole number first.
        Dim rec = New Rectangle(20, CInt(page1.Height) - 50 - 20, 150, 50)
        m_BlocSignatureClient.Rectangle = rec

        Dim renderer As New BlocSignatureRenderer(m_BlocSignatureClient, m_Font, m_pdfTools)
        Return renderer.Render(_g, True)
    End Function

    ''' <summary>
    ''' Mirror of the client box: same size and bottom margin, but anchored 20 units from the right
    ''' edge. The model is kept in m_BlocSignatureSociete.
    ''' </summary>
    Protected Function CreateBlocSignatureSociete(ByVal _g As XGraphics, ByVal _Mastercontrat As MasterContratLocation) As RectangleF
        m_BlocSignatureSociete = ConstruitBlocSignatureSociete(_Mastercontrat)
        ' Example: with a page width of 595, x = 595 - 20 - 150 = 425, so the box spans x 425 to
        ' 575 and leaves the same 20 unit margin on the right as the client box has on the left.
        Dim rec = New Rectangle(CInt(page1.Width) - 20 - 150, CInt(page1.Height) - 50 - 20, 150, 50)
        m_BlocSignatureSociete.Rectangle = rec

        Dim renderer As New BlocSignatureRenderer(m_BlocSignatureSociete, m_Font, m_pdfTools)
        Return renderer.Render(_g, True)
    End Function

    ''' <summary>
    ''' Same shape as the client builder, with the company label. It is private, so subclasses
    ''' cannot override it or call it directly.
    ''' </summary>
    Private Function ConstruitBlocSignatureSociete(ByVal _Mastercontrat As MasterContratLocation) As BlocSignature
        Dim r As New BlocSignature
        r.Texte = "Signature société"
        Return r
    End Function


    ''' <summary>
    ''' The block is full width minus 20 on each side and 150 high, with its bottom 20 units above
    ''' the page edge. On a 595 by 842 page the rectangle is (20, 672, 555, 150), so its vertical
    ''' range 672 to 822 contains the 772 to 822 band used by both signature boxes.
    ''' </summary>
    Protected Function CreateBlocObservation(ByVal _g As XGraphics, ByVal _Mastercontrat As MasterContratLocation, ByVal _options As OptionsPrinting) As RectangleF
        m_BlocObservation = ConstruitBlocObservation(_Mastercontrat, _options)
        Dim rec = New Rectangle(20, CInt(page1.Height) - 150 - 20, CInt(page1.Width) - 40, 150)
        m_BlocObservation.Rectangle = rec

        Dim renderer As New BlocObservationRenderer(m_BlocObservation, m_Font, m_pdfTools)
        Return renderer.Render(_g, True)
    End Function

    ''' <summary>
    ''' Every label follows one rule: the option value is used when it is not empty, otherwise a
    ''' fixed French default. _options must not be Nothing, since its properties are read without a
    ''' check.
    ''' </summary>
    Private Function ConstruitBlocObservation(ByVal _Mastercontrat As MasterContratLocation, ByVal _options As OptionsPrinting) As BlocObservation
        Dim r As New BlocObservation

        ' In Visual Basic a Nothing string compares equal to "", so an option left as Nothing also
        ' falls back to the default text.
        If _options.TitreBlocObservation <> "" Then
            r.Titrebloc = _options.TitreBlocObservation
        Else
            r.Titrebloc = "Observations (dégats, incidents, usures, états des lieux …)"
        End If

        If _options.SousTitreBlocObservationCol1 <> "" Then
            r.SousTitreAller = _options.SousTitreBlocObservationCol1
        Else
            r.SousTitreAller = "Aller"
        End If
        If _options.SousTitreBlocObservationCol2 <> "" Then
            r.SousTitreRetour = _options.SousTitreBlocObservationCol2
        Else
            r.SousTitreRetour = "Retour"
        End If

        ' The option names follow a row and column layout. Row 2 holds the actual delivery date in
        ' column 1 (the Aller side) and the actual return date in column 2 (the Retour side).
        If _options.TextBlocObservationL2C1 <> "" Then
            r.TexteDateLivraisonReelle = _options.TextBlocObservationL2C1
        Else
            r.TexteDateLivraisonReelle = "Livraison réelle du matériel le :"
        End If
        If _options.TextBlocObservationL2C2 <> "" Then
            r.TexteDateRetourReel = _options.TextBlocObservationL2C2
        Else
            r.TexteDateRetourReel = "Retour réel du matériel le :"
        End If


        ' Both observation rows share the same default label. Only the options can make the two
        ' columns differ.
        If _options.TextBlocObservationL3C1 <> "" Then
            r.TexteObservation1 = _options.TextBlocObservationL3C1
        Else
            r.TexteObservation1 = "Observation :"
        End If
        If _options.TextBlocObservationL3C2 <> "" Then
            r.TexteObservation2 = _options.TextBlocObservationL3C2
        Else
            r.TexteObservation2 = "Observation :"
        End If

        ' Signatures 1 and 3 default to the client label, and 2 and 4 default to the lessor label.
        ' Each label can still be overridden separately.
        If _options.BlocObservationTitreSignature1 <> "" Then
            r.TexteSignature1 = _options.BlocObservationTitreSignature1
        Else
            r.TexteSignature1 = "Nom & Signature Client"
        End If
        If _options.BlocObservationTitreSignature2 <> "" Then
            r.TexteSignature2 = _options.BlocObservationTitreSignature2
        Else
            r.TexteSignature2 = "Nom & Signature Loueur"
        End If
        If _options.BlocObservationTitreSignature3 <> "" Then
            r.TexteSignature3 = _options.BlocObservationTitreSignature3
        Else
            r.TexteSignature3 = "Nom & Signature Client"
        End If
        If _options.BlocObservationTitreSignature4 <> "" Then
            r.TexteSignature4 = _options.BlocObservationTitreSignature4
        Else
            r.TexteSignature4 = "Nom & Signature Loueur"
        End If

        If _options.BlocObservationTextSousTitreSignature <> "" Then
            r.TexteSousSignature = _options.BlocObservationTextSousTitreSignature
        Else
            ' The doubled quote marks are Visual Basic's escape for a literal quote, so the
            ' printed text shows Lu et approuvé between quotes.
            r.TexteSousSignature = "(Précédé de ""Lu et approuvé"" si inscription manuscrite sur le contrat)"
        End If

        Return r
    End Function


    ''' <summary>
    ''' Draws a large light-gray rotated text across the page. The RotateTransform and
    ''' TranslateTransform are left on _g after return, so anything drawn on _g afterwards is
    ''' transformed the same way unless the caller saves and restores the graphics state around this
    ''' call.
    ''' </summary>
    Protected Sub CreateTexteRestrictionPro(ByVal _g As XGraphics)

        ' A new font is created on each call and replaces m_FontRestrictionPro. GraphicsUnit.World
        ' makes 60 a size in drawing units rather than points, and PdfTools.ToXFont converts it
        ' for PdfSharp.
        m_FontRestrictionPro = New Font("Arial", 60, FontStyle.Bold Or FontStyle.Italic Or FontStyle.Underline, GraphicsUnit.World)
        _g.RotateTransform(-60)
        _g.TranslateTransform(0, -300)
        ' The drawing point is in the rotated and translated coordinate system set up just above.
        ' Changing the transform order or values moves the text to a different place on the page.
        _g.DrawString("Version Pro Uniquement", PdfTools.ToXFont(m_FontRestrictionPro), XBrushes.LightGray, New XPoint(-550, 750))
    End Sub

    ''' <summary>
    ''' The block covers the whole page minus a 10 unit margin. On a 595 by 842 page that is (10,
    ''' 10, 575, 822). Unlike the other blocks, its renderer gets neither the shared font nor
    ''' m_pdfTools.
    ''' </summary>
    Protected Function CreateBlocConditionGeneral(ByVal _g As XGraphics, ByVal _MasterContrat As MasterContratLocation, ByVal _options As OptionsPrinting) As System.Drawing.RectangleF

        m_BlocConditionGeneral = ConstruitBlocConditionGeneral(_MasterContrat, _options)
        Dim rec = New Rectangle(10, 10, CInt(page1.Width) - 20, CInt(page1.Height) - 20)
        m_BlocConditionGeneral.Rectangle = rec

        Dim renderer As New BlocConditionGeneralRenderer(m_BlocConditionGeneral)
        ' The renderer receives True only when a conditions image was actually loaded, and False
        ' otherwise. Either way its returned rectangle is passed back to the caller.
        If m_BlocConditionGeneral.Condition IsNot Nothing Then
            Return renderer.Render(_g, True)
        End If

        Return renderer.Render(_g, False)
    End Function

    ''' <summary>
    ''' Picks the conditions image by priority. When ForcerMajLogoEtCG is set, only the file at the
    ''' options path is used, with no fallback. Otherwise the bytes stored in the application
    ''' context win over the application context's file path.
    ''' </summary>
    Protected Function ConstruitBlocConditionGeneral(ByVal _MasterContrat As MasterContratLocation, ByVal _options As OptionsPrinting) As BlocConditionGeneral
        Dim r As New BlocConditionGeneral
        r.LogoAlignment = System.Drawing.ContentAlignment.TopLeft


        ' Condition starts as Nothing so that every branch that finds no usable source leaves the
        ' block without an image, and the caller then renders with False.
        r.Condition = Nothing

        If _options.ForcerMajLogoEtCG Then

            If _options.CheminCG IsNot Nothing AndAlso _options.CheminCG <> "" Then
                ' A missing file is skipped silently and does not raise an error; the block simply
                ' has no image.
                If File.Exists(_options.CheminCG) Then
                    ' The loaded image is copied into a new Bitmap and the original is disposed.
                    ' Bitmap.FromFile keeps the file locked while the image lives, so the copy
                    ' lets the file be released at once while Condition stays usable.
                    Using imgCG = System.Drawing.Bitmap.FromFile(_options.CheminCG)
                        r.Condition = New System.Drawing.Bitmap(imgCG)
                    End Using
                End If
            End If
        Else
            ' Stored bytes take precedence over the path. If the bytes are not a readable image,
            ' FromStream throws, and the path fallback is not tried.
            If _MasterContrat.AppContext.ImageConditionGeneralByte IsNot Nothing AndAlso _MasterContrat.AppContext.ImageConditionGeneralByte.Length > 0 Then

                ' An image made by FromStream needs its stream for its whole lifetime. Copying it
                ' into a new Bitmap before the Using blocks end is what allows the MemoryStream to
                ' be disposed here.
                Using memstr As New MemoryStream(_MasterContrat.AppContext.ImageConditionGeneralByte)
                    Using imgStream = System.Drawing.Bitmap.FromStream(memstr)
                        r.Condition = New System.Drawing.Bitmap(imgStream)
                    End Using
                End Using

            Else
                ' This path is read only when there are no stored bytes. As with the options path,
                ' an empty value or a missing file leaves Condition as Nothing.
                If _MasterContrat.AppContext.CheminConditionGeneral IsNot Nothing AndAlso _MasterContrat.AppContext.CheminConditionGeneral <> "" Then
                    If File.Exists(_MasterContrat.AppContext.CheminConditionGeneral) Then
                        Using imgApp = System.Drawing.Bitmap.FromFile(_MasterContrat.AppContext.CheminConditionGeneral)
                            r.Condition = New System.Drawing.Bitmap(imgApp)
                        End Using
                    End If
                End If
            End If
        End If

        Return r
    End Function

#End Region

#End Region

End Class
