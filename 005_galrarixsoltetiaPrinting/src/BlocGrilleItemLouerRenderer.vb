' Renders a grid whose header groups columns 3–4 and 5–6 under shared super-titles. Each pair gets
' a band across the top half of the header holding the super-title, and each column gets its own
' lower-half cell with its title. A column's left edge is the sum of all earlier column widths
' taken from the bloc. The footer hook is empty, so no totals or continuation marker are drawn.
Option Strict On
Option Explicit On
Imports galrarix.soltetia.CoreStd
Imports PdfSharp.Drawing
Imports PdfSharp.Drawing.Layout
Imports PdfSharp


Public Class BlocGrilleItemLouerRenderer
    Inherits BlocGrilleRenderer

    Sub New(_bloc As BlocGrille, _font As Font, ByVal _fontBold As Font, ByVal _fontContenu As Font, ByVal _HauteurPageDispo As Single, ByVal _tableauScinde As Boolean, ByVal _pdfTools As PdfTools, ByVal _HauteurMiniLigne As Single, _
                   ByVal _ForceLigneFictive As Boolean, ByVal _dessineTraitFinLigne As Boolean)
        ' Passes every argument through to the base renderer, with LightGray and LightSlateGray as
        ' its two brushes.
        MyBase.New(_bloc, _font, _fontBold, _fontContenu, _HauteurPageDispo, _tableauScinde, _pdfTools, XBrushes.LightGray, XBrushes.LightSlateGray, _HauteurMiniLigne,
                   _ForceLigneFictive, _dessineTraitFinLigne)
    End Sub

    ''' <summary>
    ''' Replaces column 3's header cell with the shared 3–4 band plus column 3's lower cell, and
    ''' draws nothing unless both columns have positive width. With widths 40, 200, 50, 50 and
    ''' header height 30, the band sits at x+240, 100 wide and 15 high, and column 3's cell sits 15
    ''' lower, 50 wide.
    ''' </summary>
    Protected Overrides Sub dessineEnTeteCol3(ByVal _g As XGraphics, _pen As XPen, _xb As XBrush, _Position As PointF, _tf As XTextFormatter, MarginText As Single)
        If (m_Bloc.TailleCol3 > 0) And (m_Bloc.TailleCol4 > 0) Then
            _g.DrawRectangle(_pen, Me.m_BackGroundColorTitreCol, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2, _Position.Y + m_Bloc.HauteurTitreBloc, m_Bloc.TailleCol3 + m_Bloc.TailleCol4, m_Bloc.HauteurEnteteTableau / 2))
            _g.DrawRectangle(_pen, Me.m_BackGroundColorTitreCol, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2, _Position.Y + m_Bloc.HauteurTitreBloc + m_Bloc.HauteurEnteteTableau / 2, m_Bloc.TailleCol3, m_Bloc.HauteurEnteteTableau / 2))
            ' Both the super-title and column 3's title are drawn only when TitreCol3 is
            ' non-empty. The super-title box starts one margin below the header top and spans the
            ' full header height minus two margins, while the column title box starts in the lower
            ' half.
            If m_Bloc.TitreCol3 <> "" Then
                _tf.DrawString(m_Bloc.SurTitreCol3et4, Me.m_MiniFontBold, _xb, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + MarginText, _Position.Y + m_Bloc.HauteurTitreBloc + MarginText, m_Bloc.TailleCol3 + m_Bloc.TailleCol4 - 2 * MarginText, m_Bloc.HauteurEnteteTableau - 2 * MarginText))
                _tf.DrawString(m_Bloc.TitreCol3, Me.m_MiniFontBold, _xb, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + MarginText, _Position.Y + m_Bloc.HauteurTitreBloc + MarginText + m_Bloc.HauteurEnteteTableau / 2, m_Bloc.TailleCol3 - 2 * MarginText, m_Bloc.HauteurEnteteTableau / 2 - 2 * MarginText))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws only column 4's lower-half cell and title; its top band comes from the column 3
    ''' override, so with column 3 at zero width column 4 gets a lower cell with no band above it.
    ''' </summary>
    Protected Overrides Sub dessineEnTeteCol4(ByVal _g As XGraphics, _pen As XPen, _xb As XBrush, _Position As PointF, _tf As XTextFormatter, MarginText As Single)
        If m_Bloc.TailleCol4 > 0 Then
            'back color titre
            _g.DrawRectangle(_pen, Me.m_BackGroundColorTitreCol, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3, _Position.Y + m_Bloc.HauteurTitreBloc + m_Bloc.HauteurEnteteTableau / 2, m_Bloc.TailleCol4, m_Bloc.HauteurEnteteTableau / 2))
            'zone 2 du titre

            If m_Bloc.TitreCol4 <> "" Then _tf.DrawString(m_Bloc.TitreCol4, Me.m_MiniFontBold, _xb, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + MarginText, _Position.Y + m_Bloc.HauteurTitreBloc + MarginText + m_Bloc.HauteurEnteteTableau / 2, m_Bloc.TailleCol4 - 2 * MarginText, m_Bloc.HauteurEnteteTableau / 2 - 2 * MarginText))

        End If
    End Sub

    ''' <summary>
    ''' Uses the same layout as column 3 for the 5–6 pair, offset by the widths of columns 1 to 4,
    ''' and requires both columns 5 and 6 to be wider than zero.
    ''' </summary>
    Protected Overrides Sub dessineEnTeteCol5(ByVal _g As XGraphics, _pen As XPen, _xb As XBrush, _Position As PointF, _tf As XTextFormatter, MarginText As Single)
        If (m_Bloc.TailleCol5 > 0) And (m_Bloc.TailleCol6 > 0) Then
            _g.DrawRectangle(_pen, Me.m_BackGroundColorTitreCol, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4, _Position.Y + m_Bloc.HauteurTitreBloc, m_Bloc.TailleCol5 + m_Bloc.TailleCol6, m_Bloc.HauteurEnteteTableau / 2))
            _g.DrawRectangle(_pen, Me.m_BackGroundColorTitreCol, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4, _Position.Y + m_Bloc.HauteurTitreBloc + m_Bloc.HauteurEnteteTableau / 2, m_Bloc.TailleCol5, m_Bloc.HauteurEnteteTableau / 2))
            If m_Bloc.TitreCol5 <> "" Then
                _tf.DrawString(m_Bloc.SurTitreCol5et6, Me.m_MiniFontBold, _xb, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + MarginText, _Position.Y + m_Bloc.HauteurTitreBloc + MarginText, m_Bloc.TailleCol5 + m_Bloc.TailleCol6 - 2 * MarginText, m_Bloc.HauteurEnteteTableau - 2 * MarginText))
                _tf.DrawString(m_Bloc.TitreCol5, Me.m_MiniFontBold, _xb, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + MarginText, _Position.Y + m_Bloc.HauteurTitreBloc + MarginText + m_Bloc.HauteurEnteteTableau / 2, m_Bloc.TailleCol5 - 2 * MarginText, m_Bloc.HauteurEnteteTableau / 2 - 2 * MarginText))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lower-half cell of column 6, placed after columns 1 to 5; its band above comes from the
    ''' column 5 override.
    ''' </summary>
    Protected Overrides Sub dessineEnTeteCol6(ByVal _g As XGraphics, _pen As XPen, _xb As XBrush, _Position As PointF, _tf As XTextFormatter, MarginText As Single)
        If m_Bloc.TailleCol6 > 0 Then
            'back color titre
            _g.DrawRectangle(_pen, Me.m_BackGroundColorTitreCol, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5, _Position.Y + m_Bloc.HauteurTitreBloc + m_Bloc.HauteurEnteteTableau / 2, m_Bloc.TailleCol6, m_Bloc.HauteurEnteteTableau / 2))
            'zone 2 du titre
            If m_Bloc.TitreCol6 <> "" Then _tf.DrawString(m_Bloc.TitreCol6, Me.m_MiniFontBold, _xb, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + MarginText, _Position.Y + m_Bloc.HauteurTitreBloc + MarginText + m_Bloc.HauteurEnteteTableau / 2, m_Bloc.TailleCol6 - 2 * MarginText, m_Bloc.HauteurEnteteTableau / 2 - 2 * MarginText))

        End If
    End Sub

    ''' <summary>
    ''' Empty override: this grid draws no footer boxes, totals or continuation marker.
    ''' </summary>
    Public Overrides Sub dessineLignePied(ByRef result As RectangleF, ByVal g As XGraphics, ByVal rendering As Boolean, ByVal pen As XPen, ByVal xb As XBrush,
                                           ByRef currentPosition As PointF, ByVal TableauScinde As Boolean, ByVal MarginText As Single)
    End Sub
End Class
