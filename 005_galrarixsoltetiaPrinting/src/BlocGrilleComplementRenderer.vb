' Renders a grid block whose footer shows three boxes, Total HT, Tva and Total TTC, at the right
' end of the table. When the split flags disagree, it draws a continuation marker instead. The
' constructor only forwards its arguments to BlocGrilleRenderer with two fixed gray brushes, and
' all other drawing is inherited.
Option Strict On
Option Explicit On
Imports galrarix.soltetia.CoreStd
Imports PdfSharp.Drawing
Imports PdfSharp

Public Class BlocGrilleComplementRenderer
    Inherits BlocGrilleRenderer

    Public Sub New(ByVal _bloc As BlocGrille, ByVal _font As Font, ByVal _fontBold As Font, ByVal _fontContenu As Font, ByVal _HauteurPageDispo As Single,
                   ByVal _tableauScinde As Boolean, ByVal _pdfTools As PdfTools, _
                   ByVal _HauteurMiniLigne As Single, _
                   ByVal _ForceLigneFictive As Boolean, ByVal _dessineTraitFinLigne As Boolean)

        ' The two brushes given to the base renderer are fixed to LightGray and LightSlateGray;
        ' the other arguments pass through unchanged.
        MyBase.New(_bloc, _font, _fontBold, _fontContenu, _HauteurPageDispo,
                   _tableauScinde, _pdfTools, XBrushes.LightGray, XBrushes.LightSlateGray, _HauteurMiniLigne,
                   _ForceLigneFictive, _dessineTraitFinLigne)
    End Sub

    Public Overrides Sub dessineLignePied(ByRef result As RectangleF, ByVal g As XGraphics, ByVal rendering As Boolean, ByVal pen As XPen, ByVal xb As XBrush, _
                                           ByRef currentPosition As PointF, ByVal TableauScinde As Boolean, ByVal MarginText As Single)

        Dim _MarginText4 = MarginText * 4
        ' Sets the inherited spacing used as the vertical text offset in the footer: Total HT and
        ' Tva text sit 2+5=7 below the footer top, and the bold Total TTC text sits 2+2=4 below
        ' it.
        m_VerticalEspacement = 2 'marge top, mais aussi entre deux lignes

        ' When rendering is False, the method only sets the spacing and draws nothing.
        If rendering Then
            If m_Bloc.HauteurPiedTableau > 0 Then
                ' True when the caller's split flag equals the bloc's own flag (both false or both
                ' true); only then are totals drawn, otherwise the continuation marker.
                If ((Not TableauScinde And Not m_Bloc.TableauScinde) Or (TableauScinde And m_Bloc.TableauScinde)) Then
                    ' The footer top is the block top plus the title, header and content heights.
                    ' The three boxes are each 1.5×TailleCaseTotal wide and end at the table's
                    ' right edge: with LargeurTableau 500 and TailleCaseTotal 60 they start at
                    ' 410, 320 and 230 and are 90 wide.
                    g.DrawRectangle(pen, XBrushes.WhiteSmoke, New XRect(currentPosition.X + m_Bloc.LargeurTableau - 1.5 * m_Bloc.TailleCaseTotal, currentPosition.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurContenuTableau + m_Bloc.HauteurTitreBloc, 1.5 * m_Bloc.TailleCaseTotal, m_Bloc.HauteurPiedTableau))
                    g.DrawRectangle(pen, XBrushes.WhiteSmoke, New XRect(currentPosition.X + m_Bloc.LargeurTableau - 3 * m_Bloc.TailleCaseTotal, currentPosition.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurContenuTableau + m_Bloc.HauteurTitreBloc, 1.5 * m_Bloc.TailleCaseTotal, m_Bloc.HauteurPiedTableau))
                    g.DrawRectangle(pen, XBrushes.WhiteSmoke, New XRect(currentPosition.X + m_Bloc.LargeurTableau - 4.5 * m_Bloc.TailleCaseTotal, currentPosition.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurContenuTableau + m_Bloc.HauteurTitreBloc, 1.5 * m_Bloc.TailleCaseTotal, m_Bloc.HauteurPiedTableau))
                    ' Each amount is formatted with two decimals followed by the bloc's currency
                    ' text, and right-aligned in a text area shifted by MarginText and narrowed by
                    ' 10 units.
                    m_tfRight.DrawString(String.Format("Total HT : {0:0.00} " + m_Bloc.Devise, m_Bloc.TotalHT), PdfTools.ToXFont(m_font), xb, New XRect(currentPosition.X + m_Bloc.LargeurTableau - 4.5 * m_Bloc.TailleCaseTotal + MarginText, currentPosition.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurContenuTableau + m_Bloc.HauteurTitreBloc + m_VerticalEspacement + 5, 1.5 * m_Bloc.TailleCaseTotal - 10, m_Bloc.HauteurPiedTableau))
                    m_tfRight.DrawString(String.Format("Tva : {0:0.00} " + m_Bloc.Devise, m_Bloc.TotalTva) & " ", PdfTools.ToXFont(m_font), xb, New XRect(currentPosition.X + m_Bloc.LargeurTableau - 3 * m_Bloc.TailleCaseTotal + MarginText, currentPosition.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurContenuTableau + m_Bloc.HauteurTitreBloc + m_VerticalEspacement + 5, 1.5 * m_Bloc.TailleCaseTotal - 10, m_Bloc.HauteurPiedTableau))
                    m_tfRight.DrawString(String.Format("Total TTC : {0:0.00} " + m_Bloc.Devise, m_Bloc.TotalGeneral), PdfTools.ToXFont(m_fontBold), xb, New XRect(currentPosition.X + m_Bloc.LargeurTableau - 1.5 * m_Bloc.TailleCaseTotal + MarginText, currentPosition.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurContenuTableau + m_Bloc.HauteurTitreBloc + m_VerticalEspacement + 2, 1.5 * m_Bloc.TailleCaseTotal - 10, m_Bloc.HauteurPiedTableau))
                Else
                    ' _MarginText4 already holds four margins, so this bold marker in the last
                    ' case is TailleCaseTotal − 8×MarginText wide; with MarginText 2 that is 16
                    ' less than the case.
                    m_tfCenter.DrawString(" - - ", PdfTools.ToXFont(m_fontBold), xb, New XRect(currentPosition.X + m_Bloc.LargeurTableau - m_Bloc.TailleCaseTotal + MarginText, currentPosition.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurContenuTableau + m_Bloc.HauteurTitreBloc + m_VerticalEspacement, m_Bloc.TailleCaseTotal - 2 * _MarginText4, m_Bloc.HauteurPiedTableau))
                    ' The continuation text fills the width left of the last case, starting one
                    ' margin in from the table's left edge.
                    m_tfLeft.DrawString("Suite page suivante...", PdfTools.ToXFont(m_font), xb, New XRect(currentPosition.X + MarginText, currentPosition.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurContenuTableau + m_Bloc.HauteurTitreBloc + m_VerticalEspacement, m_Bloc.LargeurTableau - m_Bloc.TailleCaseTotal - 2 * _MarginText4, m_Bloc.HauteurPiedTableau))
                End If
            End If
        End If
    End Sub
End Class
