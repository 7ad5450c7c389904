' Renders a grid block with its own text placement for columns 1, 10, 11 and 12, plus a
' fixed-height footer with three totals boxes or a continuation marker. Each column override
' writes one cell of a LigneGrille. It skips null or blank values and zero-width columns, and
' finds the cell's left edge by summing the widths of earlier columns. Alignment comes from the
' shared text formatters: left for column 1, centered for 10, right for 11 and 12. The footer
' forces its height to 20 on the bloc before drawing.
Option Strict On
Option Explicit On
Imports galrarix.soltetia.CoreStd
Imports PdfSharp.Drawing
Imports PdfSharp

Public Class BlocGrilleOneColRenderer
    Inherits BlocGrilleRenderer

    Public Sub New(ByVal _bloc As BlocGrille, ByVal _font As Font, ByVal _fontBold As Font, ByVal _fontContenu As Font, ByVal _HauteurPageDispo As Single,
                   ByVal _tableauScinde As Boolean, ByVal _pdfTools As PdfTools, _
                   ByVal _HauteurMiniLigne As Single,
                   ByVal _ForceLigneFictive As Boolean, ByVal _dessineTraitFinLigne As Boolean)

        ' The base renderer's brushes are fixed to LightGray and LightSlateGray; the rest passes
        ' through unchanged.
        MyBase.New(_bloc, _font, _fontBold, _fontContenu, _HauteurPageDispo,
                   _tableauScinde, _pdfTools, XBrushes.LightGray, XBrushes.LightSlateGray, _HauteurMiniLigne,
                   _ForceLigneFictive, _dessineTraitFinLigne)
    End Sub

    Protected Overrides Sub DessineContenuCol1(ByVal _g As XGraphics, ByVal _it As LigneGrille, _
                ByVal _font As Font, ByVal _xb As XBrush, ByVal _Position As PointF, _
                ByVal _multiplicateurHauteur As Short, ByVal _HauteurLigne As Double, _
                ByVal _MarginText As Single, ByVal _PremiereLigne As Single, ByVal _dessineTraitFinLigne As Boolean)
        ' Draws only when the value is non-null, not blank after Trim, and the column has positive
        ' width; AndAlso stops at the first failing test.
        If _it.ValeurCol1 IsNot Nothing AndAlso Trim(_it.ValeurCol1) <> "" AndAlso m_Bloc.TailleCol1 > 0 Then
            ' Text starts one margin in from the table's left edge and one margin plus
            ' _HauteurLigne below the header. The box height is multiplier × line height +
            ' _PremiereLigne − margin: multiplier 2, line height 12, _PremiereLigne 3 and margin 2
            ' give 24 + 3 − 2 = 25.
            m_tfLeft.DrawString(_it.ValeurCol1, PdfTools.ToXFont(_font), _xb, New XRect(_Position.X + _MarginText, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _MarginText + _HauteurLigne, m_Bloc.TailleCol1 - 2 * _MarginText, _multiplicateurHauteur * _HauteurLigne + _PremiereLigne - _MarginText))
        End If

    End Sub

    Protected Overrides Sub DessineContenuCol10(ByVal _g As XGraphics, ByVal _it As LigneGrille, _
                  ByVal _font As Font, ByVal _xb As XBrush, ByVal _Position As PointF, _
                  ByVal _multiplicateurHauteur As Short, ByVal _HauteurLigne As Double, _
                  ByVal _MarginText As Single, ByVal _PremiereLigne As Single, ByVal _dessineTraitFinLigne As Boolean)
        If _it.ValeurCol10 IsNot Nothing AndAlso Trim(_it.ValeurCol10) <> "" AndAlso m_Bloc.TailleCol10 > 0 Then
            ' The left edge comes after columns 1 to 9. Unlike column 1, the box height adds the
            ' margin and also multiplies _PremiereLigne: the same inputs (2, 12, 3, 2) give 24 + 2
            ' + 6 = 32.
            m_tfCenter.DrawString(_it.ValeurCol10, PdfTools.ToXFont(_font), _xb, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7 + m_Bloc.TailleCol8 + m_Bloc.TailleCol9 + _MarginText, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _MarginText + _HauteurLigne, m_Bloc.TailleCol10 - 2 * _MarginText, _multiplicateurHauteur * _HauteurLigne + _MarginText + _multiplicateurHauteur * _PremiereLigne))

        End If
    End Sub

    Protected Overrides Sub DessineContenuCol11(ByVal _g As XGraphics, ByVal _it As LigneGrille, _
                 ByVal _font As Font, ByVal _xb As XBrush, ByVal _Position As PointF, _
                 ByVal _multiplicateurHauteur As Short, ByVal _HauteurLigne As Double, _
                 ByVal _MarginText As Single, ByVal _PremiereLigne As Single, ByVal _dessineTraitFinLigne As Boolean)
        If _it.ValeurCol11 IsNot Nothing AndAlso Trim(_it.ValeurCol11) <> "" AndAlso m_Bloc.TailleCol11 > 0 Then
            ' Right-aligned in the cell after columns 1 to 10, with the same height rule as column
            ' 10.
            m_tfRight.DrawString(_it.ValeurCol11, PdfTools.ToXFont(_font), _xb, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7 + m_Bloc.TailleCol8 + m_Bloc.TailleCol9 + m_Bloc.TailleCol10 + _MarginText, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _MarginText + _HauteurLigne, m_Bloc.TailleCol11 - 2 * _MarginText, _multiplicateurHauteur * _HauteurLigne + _MarginText + _multiplicateurHauteur * _PremiereLigne))

        End If

    End Sub

    Protected Overrides Sub DessineContenuCol12(ByVal _g As XGraphics, ByVal _it As LigneGrille, _
                              ByVal _font As Font, ByVal _xb As XBrush, ByVal _Position As PointF, _
                              ByVal _multiplicateurHauteur As Short, ByVal _HauteurLigne As Double, _
                              ByVal _MarginText As Single, ByVal _PremiereLigne As Single, ByVal _dessineTraitFinLigne As Boolean)
        If _it.ValeurCol12 IsNot Nothing AndAlso Trim(_it.ValeurCol12) <> "" AndAlso m_Bloc.TailleCol12 > 0 Then
            ' Right-aligned after columns 1 to 11, with the same height rule as columns 10 and 11.
            m_tfRight.DrawString(_it.ValeurCol12, PdfTools.ToXFont(_font), _xb, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7 + m_Bloc.TailleCol8 + m_Bloc.TailleCol9 + m_Bloc.TailleCol10 + m_Bloc.TailleCol11 + _MarginText, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _MarginText + _HauteurLigne, m_Bloc.TailleCol12 - 2 * _MarginText, _multiplicateurHauteur * _HauteurLigne + _MarginText + _multiplicateurHauteur * _PremiereLigne))

        End If

    End Sub
    Public Overrides Sub dessineLignePied(ByRef result As RectangleF, ByVal g As XGraphics, ByVal rendering As Boolean, ByVal pen As XPen, ByVal xb As XBrush, _
                                           ByRef currentPosition As PointF, ByVal TableauScinde As Boolean, ByVal MarginText As Single)

        ' Stores 20 on the bloc itself before anything else, so the positive-height test below
        ' always passes and the value stays on the bloc after this call.
        m_Bloc.HauteurPiedTableau = 20 'avant le calcul final


        Dim _MarginText4 = MarginText * 4
        ' Inherited spacing used as the text offset in the footer boxes: Total HT and Tva text
        ' start 2+5=7 below the footer top, and the bold Total TTC text starts 2+2=4 below it.
        m_VerticalEspacement = 2 'marge top, mais aussi entre deux lignes

        ' When rendering is False, only the height and spacing are set and nothing is drawn.
        If rendering Then
            If m_Bloc.HauteurPiedTableau > 0 Then
                ' Totals are drawn when the caller's split flag matches the bloc's (both set or
                ' both clear); on a mismatch the continuation marker is drawn instead.
                If ((Not TableauScinde And Not m_Bloc.TableauScinde) Or (TableauScinde And m_Bloc.TableauScinde)) Then
                    ' The footer top is the block top plus the title, header and content heights.
                    ' Three WhiteSmoke boxes, each 1.5×TailleCaseTotal wide, end at the table's
                    ' right edge: with LargeurTableau 600 and TailleCaseTotal 80 they start at
                    ' 480, 360 and 240 and are 120 wide.
                    g.DrawRectangle(pen, XBrushes.WhiteSmoke, New XRect(currentPosition.X + m_Bloc.LargeurTableau - 1.5 * m_Bloc.TailleCaseTotal, currentPosition.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurContenuTableau + m_Bloc.HauteurTitreBloc, 1.5 * m_Bloc.TailleCaseTotal, m_Bloc.HauteurPiedTableau))
                    g.DrawRectangle(pen, XBrushes.WhiteSmoke, New XRect(currentPosition.X + m_Bloc.LargeurTableau - 3 * m_Bloc.TailleCaseTotal, currentPosition.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurContenuTableau + m_Bloc.HauteurTitreBloc, 1.5 * m_Bloc.TailleCaseTotal, m_Bloc.HauteurPiedTableau))
                    g.DrawRectangle(pen, XBrushes.WhiteSmoke, New XRect(currentPosition.X + m_Bloc.LargeurTableau - 4.5 * m_Bloc.TailleCaseTotal, currentPosition.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurContenuTableau + m_Bloc.HauteurTitreBloc, 1.5 * m_Bloc.TailleCaseTotal, m_Bloc.HauteurPiedTableau))

                    ' Amounts use two decimals followed by the bloc's currency text; each box's
                    ' text area is shifted by MarginText and narrowed by 10 units, so 110 wide in
                    ' the example above.
                    m_tfRight.DrawString(String.Format("Total HT : {0:0.00} " + m_Bloc.Devise, m_Bloc.TotalHT), PdfTools.ToXFont(m_font), xb, New XRect(currentPosition.X + m_Bloc.LargeurTableau - 4.5 * m_Bloc.TailleCaseTotal + MarginText, currentPosition.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurContenuTableau + m_Bloc.HauteurTitreBloc + m_VerticalEspacement + 5, 1.5 * m_Bloc.TailleCaseTotal - 10, m_Bloc.HauteurPiedTableau))
                    m_tfRight.DrawString(String.Format("Tva : {0:0.00} " + m_Bloc.Devise, m_Bloc.TotalTva) & " ", PdfTools.ToXFont(m_font), xb, New XRect(currentPosition.X + m_Bloc.LargeurTableau - 3 * m_Bloc.TailleCaseTotal + MarginText, currentPosition.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurContenuTableau + m_Bloc.HauteurTitreBloc + m_VerticalEspacement + 5, 1.5 * m_Bloc.TailleCaseTotal - 10, m_Bloc.HauteurPiedTableau))
                    m_tfRight.DrawString(String.Format("Total TTC : {0:0.00} " + m_Bloc.Devise, m_Bloc.TotalGeneral), PdfTools.ToXFont(m_fontBold), xb, New XRect(currentPosition.X + m_Bloc.LargeurTableau - 1.5 * m_Bloc.TailleCaseTotal + MarginText, currentPosition.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurContenuTableau + m_Bloc.HauteurTitreBloc + m_VerticalEspacement + 2, 1.5 * m_Bloc.TailleCaseTotal - 10, m_Bloc.HauteurPiedTableau))
                Else
                    ' The marker in the last case uses the regular font and is TailleCaseTotal −
                    ' 8×MarginText wide, since _MarginText4 already holds four margins.
                    m_tfCenter.DrawString(" - - ", PdfTools.ToXFont(m_font), xb, New XRect(currentPosition.X + m_Bloc.LargeurTableau - m_Bloc.TailleCaseTotal + MarginText, currentPosition.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurContenuTableau + m_Bloc.HauteurTitreBloc + m_VerticalEspacement, m_Bloc.TailleCaseTotal - 2 * _MarginText4, m_Bloc.HauteurPiedTableau))
                    ' The continuation text spans the table width minus the last case and eight
                    ' margins, starting one margin from the left edge.
                    m_tfLeft.DrawString("Suite du tableau page suivante", PdfTools.ToXFont(m_font), xb, New XRect(currentPosition.X + MarginText, currentPosition.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurContenuTableau + m_Bloc.HauteurTitreBloc + m_VerticalEspacement, m_Bloc.LargeurTableau - m_Bloc.TailleCaseTotal - 2 * _MarginText4, m_Bloc.HauteurPiedTableau))
                End If
            End If
        End If
    End Sub
End Class
