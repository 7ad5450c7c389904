' Draws a grid block of up to twelve columns onto a PdfSharp XGraphics, or, with rendering off,
' only measures it. Render binds three text formatters to the graphics. dessineTableau then runs
' the title and column header, the rows, the column outlines and the footer, in that order. Each
' stage adds its height to m_Bloc.HauteurTotalTableau, which the header stage resets, and Render
' returns that total. The row stage stops when the available height runs out and stores a resume
' index and a split flag on the block. A later call with the split flag set skips the rows already
' written. Column x positions are running sums of the column widths.
#Region "Imports"

Imports System.Drawing
Imports galrarix.soltetia.ServiceStd
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf
Imports galrarix.soltetia.CoreStd
Imports PdfSharp.Drawing.Layout

#End Region

''' <summary>
''' Every per-column header, outline and content method is Overridable, as are dessineLignePied and
''' rempliLignePrestation. A subclass can therefore restyle one column or the footer while the
''' coordinate sums and height bookkeeping here stay in place.
''' </summary>
Public Class BlocGrilleRenderer
    Inherits BlocRenderer


#Region "Declaration des variables globales"

    ''' <summary>
    ''' Used only to measure cell text in CalculMultiplicateurHauteurLigne. It must be set whenever
    ''' the block has rows, since each row is measured through it.
    ''' </summary>
    Protected m_pdfTools As PdfTools
    ''' <summary>
    ''' The block supplies column widths, titles, totals and rows. It also receives the computed
    ''' heights, the split flag and the resume index, so the same instance carries state from one
    ''' page's call to the next.
    ''' </summary>
    Protected m_Bloc As BlocGrille
    ''' <summary>
    ''' Vertical offset of the footer text below the top of the footer band; only dessineLignePied
    ''' reads it.
    ''' </summary>
    Protected m_VerticalEspacement As Single = 8

    ''' <summary>
    ''' Read only to build m_MiniFontBold; the header cells never draw with it directly.
    ''' </summary>
    Protected m_font As System.Drawing.Font

    ''' <summary>
    ''' Bold font for the block title and both footer texts, converted to an XFont at each draw.
    ''' </summary>
    Protected m_fontBold As Font
    ''' <summary>
    ''' Column header font: bold, at 90 percent of m_font's size, so a 10 point m_font gives 9 point
    ''' headers.
    ''' </summary>
    Protected m_MiniFontBold As XFont


    ''' <summary>
    ''' Row font. Its Height sets the height of one text line in a row, so changing it changes both
    ''' row heights and where a table splits.
    ''' </summary>
    Protected m_fontContenu As Font



    ''' <summary>
    ''' Inner padding of the cells. Render passes it as the margin to every stage, and the split
    ''' checks in rempliLignePrestation also read the field directly.
    ''' </summary>
    Protected m_MarginText As Single = 2
    ''' <summary>
    ''' Height available for the whole table on the current page. It is compared against the running
    ''' row heights to decide where to split.
    ''' </summary>
    Protected m_HauteurPageDispo As Single

    ''' <summary>
    ''' True when this call continues a table that an earlier call split. Rows already written are
    ''' then skipped, and no further split is attempted.
    ''' </summary>
    Protected m_TableauScinde As Boolean

    ''' <summary>
    ''' The three formatters are created in Render from the graphics being drawn on, so no drawing
    ''' method may run before Render has set them.
    ''' </summary>
    Protected m_tfCenter As XTextFormatter
    Protected m_tfLeft As XTextFormatter
    Protected m_tfRight As XTextFormatter

    ''' <summary>
    ''' Fill of each column header cell.
    ''' </summary>
    Protected m_BackGroundColorTitreCol As XBrush
    ''' <summary>
    ''' Fill of the title band drawn above the column headers.
    ''' </summary>
    Protected m_BackGroundColorTitreBloc As XBrush
    ''' <summary>
    ''' Minimum row height. When it is positive and taller than a row's text lines plus the margin,
    ''' the row takes this height instead; zero or less disables it.
    ''' </summary>
    Protected m_HauteurMiniLigne As Single

    ''' <summary>
    ''' When the row list is null or empty and this is set, one row of the minimum height is
    ''' reserved, so an empty table still has a body.
    ''' </summary>
    Protected m_ForceLigneFictive As Boolean

    ''' <summary>
    ''' When set, each visible column draws a horizontal rule for every row it renders.
    ''' </summary>
    Protected m_DessineTraitFinLigne As Boolean

    ''' <summary>
    ''' Shared black pen for the cell borders and row rules; the brush below draws all the text.
    ''' </summary>
    Protected m_pen As XPen
    Protected m_xb As XBrush
    Protected m_xc As XColor

#End Region

    ''' <summary>
    ''' Sets only the black brush and a 0.7 wide pen. The block, fonts and tools stay unset, and
    ''' Render dereferences m_Bloc at once, so a caller must assign them first.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        m_xc = XColors.Black
        m_xb = New XSolidBrush(m_xc)
        m_pen = New XPen(m_xc, 0.7)
    End Sub

    ''' <summary>
    ''' Stores the layout inputs for one table and builds the header font. The pen here is 0.5 wide,
    ''' thinner than the one from the parameterless constructor.
    ''' </summary>
    Public Sub New(_bloc As BlocGrille, _font As Font, _fontBold As Font, _fontContenu As Font, _HauteurPageDispo As Single,
                   _tableauScinde As Boolean, _pdfTools As PdfTools,
                   _BackGroundColorTitreCol As XBrush, _BackGroundColorTitreBloc As XBrush, _HauteurMiniLigne As Single,
                   _ForceLigneFictive As Boolean, _dessineTraitFinLigne As Boolean)
        m_Bloc = _bloc
        m_font = _font
        m_fontContenu = _fontContenu
        m_fontBold = _fontBold
        ' Uses the family name given for m_font, at 90 percent of its size, in bold.
        m_MiniFontBold = New XFont(m_font.OriginalFontName, m_font.Size * 0.9, XFontStyleEx.Bold)
        m_HauteurPageDispo = _HauteurPageDispo
        m_TableauScinde = _tableauScinde
        m_pdfTools = _pdfTools
        m_BackGroundColorTitreCol = _BackGroundColorTitreCol
        m_BackGroundColorTitreBloc = _BackGroundColorTitreBloc
        m_HauteurMiniLigne = _HauteurMiniLigne
        m_ForceLigneFictive = _ForceLigneFictive
        m_DessineTraitFinLigne = _dessineTraitFinLigne
        m_xc = XColors.Black
        m_xb = New XSolidBrush(m_xc)
        m_pen = New XPen(m_xc, 0.5)
    End Sub

#Region "Mesure et rendu"

    ''' <summary>
    ''' Lays out the table at the block's own location. It returns a rectangle with that location,
    ''' width LargeurTableau and height HauteurTotalTableau. With rendering False nothing is drawn,
    ''' but row measuring, split detection and every height field on the block are still computed,
    ''' so the call can size the block before drawing.
    ''' </summary>
    Public Overrides Function Render(g As XGraphics, rendering As Boolean) As RectangleF
        ' The formatters are rebuilt on each call because each is tied to the XGraphics passed in.
        ' Headers use the centred one; columns one to eight use the left one, nine and ten the
        ' centred one, and eleven and twelve the right one.
        m_tfCenter = New XTextFormatter(g)
        m_tfLeft = New XTextFormatter(g)
        m_tfRight = New XTextFormatter(g)
        m_tfCenter.Alignment = XParagraphAlignment.Center
        m_tfLeft.Alignment = XParagraphAlignment.Left
        m_tfRight.Alignment = XParagraphAlignment.Right
        ' Starts as a copy of the block rectangle; only its size is replaced after the stages run.
        Dim result As New RectangleF(m_Bloc.Rectangle.Location, m_Bloc.Rectangle.Size)
        Dim m_HauteurDejaAffiche As Single = 0
        dessineTableau(g, rendering, m_Bloc.Rectangle.Location, result, m_VerticalEspacement, m_MarginText,
                       m_HauteurPageDispo, m_HauteurDejaAffiche, m_TableauScinde, m_HauteurMiniLigne, m_ForceLigneFictive, m_DessineTraitFinLigne)
        ' The height is the total built up by the four stages. For example, a 15 title, a 20
        ' header, a 39 body and a 20 footer give 94.
        result.Height = m_Bloc.HauteurTotalTableau
        ' The width is LargeurTableau as stored on the block, not a sum of the column widths.
        result.Width = m_Bloc.LargeurTableau
        Return result
    End Function

#Region "Dessin tableau"

#Region "Dessin tableau"

#Region "En tête et En queue"

    ''' <summary>
    ''' Runs the four stages in a fixed order that later stages depend on. The rows set
    ''' HauteurContenuTableau and the block's split flag; the outlines use that height, and the
    ''' footer uses it for its position and the flag for its text. currentPosition is never moved:
    ''' every stage offsets from the table's top-left corner by the heights already stored on the
    ''' block.
    ''' </summary>
    Public Sub dessineTableau(g As XGraphics, rendering As Boolean, ByRef currentPosition As PointF,
                              ByRef result As RectangleF, verticalEspacement As Single, MarginText As Single,
                              HauteurPageDispo As Single, EspaceEntreTableau As Single,
                              TableauScinde As Boolean, _HauteurMiniLigne As Single, _ForceLigneFictive As Boolean, _dessineTraitFinLigne As Boolean)

        Dim MakeFinPage As Boolean = False

        ' The header runs first because it resets HauteurTotalTableau to zero before adding its
        ' own height.
        dessineEnTete(result, rendering, g, m_pen, m_xb, currentPosition, MarginText, TableauScinde)

        ' The rows must come before the outlines and the footer, because they compute
        ' HauteurContenuTableau and may set m_Bloc.TableauScinde.
        rempliLignePrestation(result, m_fontContenu, m_xb, g,
                              rendering, currentPosition, MarginText, TableauScinde, HauteurPageDispo, _HauteurMiniLigne,
                              _ForceLigneFictive, _dessineTraitFinLigne)
        ' Drawn after the rows, so the column borders go over the cell area using the body height
        ' just computed.
        dessineContourContenu(result, g, m_pen, m_xb, currentPosition, rendering)
        ' The footer runs last. Its band sits below the body, and its text depends on the split
        ' flag the rows may have set.
        dessinePiedTableau(result, g, rendering, m_pen, m_xb, currentPosition, TableauScinde, MarginText)

    End Sub

    ''' <summary>
    ''' Draws the title band and the twelve header cells when rendering. In every case it restarts
    ''' the height total with the title and header heights.
    ''' </summary>
    Public Sub dessineEnTete(ByRef result As RectangleF, rendering As Boolean, g As XGraphics, pen As XPen, xb As XBrush,
                             ByRef currentPosition As PointF, MarginText As Single, TableauScinde As Boolean)

        ' Reset here so that each Render call, including a measuring one, builds a fresh total.
        m_Bloc.HauteurTotalTableau = 0

        ' The heights below are counted even when nothing is drawn, so a measuring call still gets
        ' the header's share of the total.
        If rendering Then
            ' The title is requested here without the continuation suffix.
            dessineEnTeteTitre(g, pen, xb, currentPosition, m_tfCenter, MarginText, False)
            dessineEnTeteCol1(g, pen, xb, currentPosition, m_tfCenter, MarginText)
            dessineEnTeteCol2(g, pen, xb, currentPosition, m_tfCenter, MarginText)
            dessineEnTeteCol3(g, pen, xb, currentPosition, m_tfCenter, MarginText)
            dessineEnTeteCol4(g, pen, xb, currentPosition, m_tfCenter, MarginText)
            dessineEnTeteCol5(g, pen, xb, currentPosition, m_tfCenter, MarginText)
            dessineEnTeteCol6(g, pen, xb, currentPosition, m_tfCenter, MarginText)
            dessineEnTeteCol7(g, pen, xb, currentPosition, m_tfCenter, MarginText)
            dessineEnTeteCol8(g, pen, xb, currentPosition, m_Bloc, m_tfCenter, MarginText)
            dessineEnTeteCol9(g, pen, xb, currentPosition, m_Bloc, m_tfCenter, MarginText)
            dessineEnTeteCol10(g, pen, xb, currentPosition, m_Bloc, m_tfCenter, MarginText)
            dessineEnTeteCol11(g, pen, xb, currentPosition, m_Bloc, m_tfCenter, MarginText)
            dessineEnTeteCol12(g, pen, xb, currentPosition, m_Bloc, m_tfCenter, MarginText)
        End If

        ' For example, a 15 high title and a 20 high header start the total at 35. A block with no
        ' title band contributes only the header height.
        m_Bloc.HauteurTotalTableau = m_Bloc.HauteurTotalTableau + m_Bloc.HauteurTitreBloc + m_Bloc.HauteurEnteteTableau

    End Sub


    ''' <summary>
    ''' Draws a filled title band across the full table width and, if the title is not empty, the
    ''' bold title inset by MarginText. A HauteurTitreBloc of zero or less skips the band and its
    ''' text, while the other stages still offset by HauteurTitreBloc.
    ''' </summary>
    Private Sub dessineEnTeteTitre(_g As XGraphics, _pen As XPen, _xb As XBrush, _Position As PointF, _tf As XTextFormatter, MarginText As Single, _tableauScinde As Boolean)
        If m_Bloc.HauteurTitreBloc > 0 Then
            _g.DrawRectangle(_pen, m_BackGroundColorTitreBloc, New XRect(_Position.X, _Position.Y, m_Bloc.LargeurTableau, m_Bloc.HauteurTitreBloc))
            If m_Bloc.TitreBloc <> "" Then
                ' With the flag set, the title gets a " (Suite...)" suffix to mark a continued
                ' table.
                If _tableauScinde Then
                    _tf.DrawString(m_Bloc.TitreBloc & " (Suite...)", PdfTools.ToXFont(m_fontBold), _xb, New XRect(_Position.X + MarginText, _Position.Y, m_Bloc.LargeurTableau, m_Bloc.HauteurTitreBloc))
                Else
                    _tf.DrawString(m_Bloc.TitreBloc, PdfTools.ToXFont(m_fontBold), _xb, New XRect(_Position.X + MarginText, _Position.Y, m_Bloc.LargeurTableau, m_Bloc.HauteurTitreBloc))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' All column headers follow one pattern. The cell sits below the title band, its x is the sum
    ''' of the widths of the columns before it, and a width of zero or less hides both the cell and
    ''' its text.
    ''' </summary>
    Protected Overridable Sub dessineEnTeteCol1(_g As XGraphics, _pen As XPen, _xb As XBrush, _Position As PointF, _tf As XTextFormatter, MarginText As Single)
        If m_Bloc.TailleCol1 > 0 Then
            ' The filled header cell is drawn even when the column title is empty.
            _g.DrawRectangle(_pen, m_BackGroundColorTitreCol, New XRect(_Position.X, _Position.Y + m_Bloc.HauteurTitreBloc, m_Bloc.TailleCol1, m_Bloc.HauteurEnteteTableau))
            If m_Bloc.TitreCol1 <> "" Then
                ' The text box is inset by MarginText on the left and top and narrowed by twice
                ' the margin. A 60 wide column with margin 2 gives a 56 wide box starting 2 in.
                _tf.DrawString(m_Bloc.TitreCol1, m_MiniFontBold, _xb, New XRect(_Position.X + MarginText, _Position.Y + m_Bloc.HauteurTitreBloc + MarginText, m_Bloc.TailleCol1 - 2 * MarginText, m_Bloc.HauteurEnteteTableau))
            End If
        End If
    End Sub

    Protected Overridable Sub dessineEnTeteCol2(_g As XGraphics, _pen As XPen, _xb As XBrush, _Position As PointF, _tf As XTextFormatter, MarginText As Single)
        If m_Bloc.TailleCol2 > 0 Then
            ' The x offset is TailleCol1, and each later header adds one more preceding width.
            ' With widths 40 and 60, column 2 spans 40 to 100 from the table's left edge.
            _g.DrawRectangle(_pen, m_BackGroundColorTitreCol, New XRect(_Position.X + m_Bloc.TailleCol1, _Position.Y + m_Bloc.HauteurTitreBloc, m_Bloc.TailleCol2, m_Bloc.HauteurEnteteTableau))
            If m_Bloc.TitreCol2 <> "" Then
                _tf.DrawString(m_Bloc.TitreCol2, m_MiniFontBold, _xb, New XRect(_Position.X + m_Bloc.TailleCol1, _Position.Y + m_Bloc.HauteurTitreBloc + MarginText, m_Bloc.TailleCol2 - 2 * MarginText, m_Bloc.HauteurEnteteTableau))
            End If
        End If
    End Sub

    Protected Overridable Sub dessineEnTeteCol3(_g As XGraphics, _pen As XPen, _xb As XBrush, _Position As PointF, _tf As XTextFormatter, MarginText As Single)
        If m_Bloc.TailleCol3 > 0 Then
            _g.DrawRectangle(_pen, m_BackGroundColorTitreCol, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2, _Position.Y + m_Bloc.HauteurTitreBloc, m_Bloc.TailleCol3, m_Bloc.HauteurEnteteTableau))
            If m_Bloc.TitreCol3 <> "" Then
                _tf.DrawString(m_Bloc.TitreCol3, m_MiniFontBold, _xb, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2, _Position.Y + m_Bloc.HauteurTitreBloc + MarginText, m_Bloc.TailleCol3 - 2 * MarginText, m_Bloc.HauteurEnteteTableau))
            End If
        End If
    End Sub

    Protected Overridable Sub dessineEnTeteCol4(_g As XGraphics, _pen As XPen, _xb As XBrush, _Position As PointF, _tf As XTextFormatter, MarginText As Single)
        If m_Bloc.TailleCol4 > 0 Then
            _g.DrawRectangle(_pen, m_BackGroundColorTitreCol, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3, _Position.Y + m_Bloc.HauteurTitreBloc, m_Bloc.TailleCol4, m_Bloc.HauteurEnteteTableau))
            If m_Bloc.TitreCol4 <> "" Then
                _tf.DrawString(m_Bloc.TitreCol4, m_MiniFontBold, _xb, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3, _Position.Y + m_Bloc.HauteurTitreBloc + MarginText, m_Bloc.TailleCol4 - 2 * MarginText, m_Bloc.HauteurEnteteTableau))
            End If
        End If
    End Sub

    Protected Overridable Sub dessineEnTeteCol5(_g As XGraphics, _pen As XPen, _xb As XBrush, _Position As PointF, _tf As XTextFormatter, MarginText As Single)
        If m_Bloc.TailleCol5 > 0 Then
            _g.DrawRectangle(_pen, m_BackGroundColorTitreCol, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4, _Position.Y + m_Bloc.HauteurTitreBloc, m_Bloc.TailleCol5, m_Bloc.HauteurEnteteTableau))
            If m_Bloc.TitreCol5 <> "" Then
                _tf.DrawString(m_Bloc.TitreCol5, m_MiniFontBold, _xb, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4, _Position.Y + m_Bloc.HauteurTitreBloc + MarginText, m_Bloc.TailleCol5 - 2 * MarginText, m_Bloc.HauteurEnteteTableau))
            End If
        End If
    End Sub

    Protected Overridable Sub dessineEnTeteCol6(_g As XGraphics, _pen As XPen, _xb As XBrush, _Position As PointF, _tf As XTextFormatter, MarginText As Single)
        If m_Bloc.TailleCol6 > 0 Then
            _g.DrawRectangle(_pen, m_BackGroundColorTitreCol, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5, _Position.Y + m_Bloc.HauteurTitreBloc, m_Bloc.TailleCol6, m_Bloc.HauteurEnteteTableau))
            If m_Bloc.TitreCol6 <> "" Then
                _tf.DrawString(m_Bloc.TitreCol6, m_MiniFontBold, _xb, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5, _Position.Y + m_Bloc.HauteurTitreBloc + MarginText, m_Bloc.TailleCol6 - 2 * MarginText, m_Bloc.HauteurEnteteTableau))
            End If
        End If
    End Sub

    Protected Overridable Sub dessineEnTeteCol7(_g As XGraphics, _pen As XPen, _xb As XBrush, _Position As PointF, _tf As XTextFormatter, MarginText As Single)
        If m_Bloc.TailleCol7 > 0 Then
            _g.DrawRectangle(_pen, m_BackGroundColorTitreCol, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6, _Position.Y + m_Bloc.HauteurTitreBloc, m_Bloc.TailleCol7, m_Bloc.HauteurEnteteTableau))
            If m_Bloc.TitreCol7 <> "" Then
                _tf.DrawString(m_Bloc.TitreCol7, m_MiniFontBold, _xb, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6, _Position.Y + m_Bloc.HauteurTitreBloc + MarginText, m_Bloc.TailleCol7 - 2 * MarginText, m_Bloc.HauteurEnteteTableau))
            End If
        End If
    End Sub

    Protected Overridable Sub dessineEnTeteCol8(_g As XGraphics, _pen As XPen, _xb As XBrush, _Position As PointF, _bloc As BlocGrille, _tf As XTextFormatter, MarginText As Single)
        If m_Bloc.TailleCol8 > 0 Then
            _g.DrawRectangle(_pen, m_BackGroundColorTitreCol, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7, _Position.Y + m_Bloc.HauteurTitreBloc, m_Bloc.TailleCol8, m_Bloc.HauteurEnteteTableau))
            If m_Bloc.TitreCol8 <> "" Then
                _tf.DrawString(m_Bloc.TitreCol8, m_MiniFontBold, _xb, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7, _Position.Y + m_Bloc.HauteurTitreBloc + MarginText, m_Bloc.TailleCol8 - 2 * MarginText, m_Bloc.HauteurEnteteTableau))
            End If
        End If
    End Sub

    Protected Overridable Sub dessineEnTeteCol9(_g As XGraphics, _pen As XPen, _xb As XBrush, _Position As PointF, _bloc As BlocGrille, _tf As XTextFormatter, MarginText As Single)
        If m_Bloc.TailleCol9 > 0 Then
            _g.DrawRectangle(_pen, m_BackGroundColorTitreCol, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7 + m_Bloc.TailleCol8, _Position.Y + m_Bloc.HauteurTitreBloc, m_Bloc.TailleCol9, m_Bloc.HauteurEnteteTableau))
            If m_Bloc.TitreCol9 <> "" Then
                _tf.DrawString(m_Bloc.TitreCol9, m_MiniFontBold, _xb, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7 + m_Bloc.TailleCol8, _Position.Y + m_Bloc.HauteurTitreBloc + MarginText, m_Bloc.TailleCol9 - 2 * MarginText, m_Bloc.HauteurEnteteTableau))
            End If
        End If
    End Sub

    Protected Overridable Sub dessineEnTeteCol10(_g As XGraphics, _pen As XPen, _xb As XBrush, _Position As PointF, _bloc As BlocGrille, _tf As XTextFormatter, MarginText As Single)
        If m_Bloc.TailleCol10 > 0 Then
            _g.DrawRectangle(_pen, m_BackGroundColorTitreCol, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7 + m_Bloc.TailleCol8 + m_Bloc.TailleCol9, _Position.Y + m_Bloc.HauteurTitreBloc, m_Bloc.TailleCol10, m_Bloc.HauteurEnteteTableau))
            If m_Bloc.TitreCol10 <> "" Then
                _tf.DrawString(m_Bloc.TitreCol10, m_MiniFontBold, _xb, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7 + m_Bloc.TailleCol8 + m_Bloc.TailleCol9, _Position.Y + m_Bloc.HauteurTitreBloc + MarginText, m_Bloc.TailleCol10 - 2 * MarginText, m_Bloc.HauteurEnteteTableau))
            End If
        End If
    End Sub

    Protected Overridable Sub dessineEnTeteCol11(_g As XGraphics, _pen As XPen, _xb As XBrush, _Position As PointF, _bloc As BlocGrille, _tf As XTextFormatter, MarginText As Single)
        If m_Bloc.TailleCol11 > 0 Then
            _g.DrawRectangle(_pen, m_BackGroundColorTitreCol, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7 + m_Bloc.TailleCol8 + m_Bloc.TailleCol9 + m_Bloc.TailleCol10, _Position.Y + m_Bloc.HauteurTitreBloc, m_Bloc.TailleCol11, m_Bloc.HauteurEnteteTableau))
            If m_Bloc.TitreCol11 <> "" Then
                _tf.DrawString(m_Bloc.TitreCol11, m_MiniFontBold, _xb, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7 + m_Bloc.TailleCol8 + m_Bloc.TailleCol9 + m_Bloc.TailleCol10, _Position.Y + m_Bloc.HauteurTitreBloc + MarginText, m_Bloc.TailleCol11 - 2 * MarginText, m_Bloc.HauteurEnteteTableau))
            End If
        End If
    End Sub

    Protected Overridable Sub dessineEnTeteCol12(_g As XGraphics, _pen As XPen, _xb As XBrush, _Position As PointF, _bloc As BlocGrille, _tf As XTextFormatter, MarginText As Single)
        If m_Bloc.TailleCol12 > 0 Then
            ' The last header ends at the sum of all twelve widths. The title band and footer use
            ' LargeurTableau instead, so they line up with the columns only when LargeurTableau
            ' equals that sum.
            _g.DrawRectangle(_pen, m_BackGroundColorTitreCol, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7 + m_Bloc.TailleCol8 + m_Bloc.TailleCol9 + m_Bloc.TailleCol10 + m_Bloc.TailleCol11, _Position.Y + m_Bloc.HauteurTitreBloc, m_Bloc.TailleCol12, m_Bloc.HauteurEnteteTableau))
            If m_Bloc.TitreCol12 <> "" Then
                _tf.DrawString(m_Bloc.TitreCol12, m_MiniFontBold, _xb, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7 + m_Bloc.TailleCol8 + m_Bloc.TailleCol9 + m_Bloc.TailleCol10 + m_Bloc.TailleCol11, _Position.Y + m_Bloc.HauteurTitreBloc + MarginText, m_Bloc.TailleCol12 - 2 * MarginText, m_Bloc.HauteurEnteteTableau))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Outlines each visible column over the body height computed by the row stage. It then adds
    ''' that height to the running total, even when nothing is drawn.
    ''' </summary>
    Public Sub dessineContourContenu(ByRef result As RectangleF, g As XGraphics, pen As XPen, xb As XBrush,
                                     ByRef currentPosition As PointF, rendering As Boolean)

        If rendering Then
            ' The transparent fill leaves the row text already drawn visible; only the borders are
            ' added.
            DessineContourCol1(g, pen, XBrushes.Transparent, currentPosition, m_tfLeft)
            DessineContourCol2(g, pen, XBrushes.Transparent, currentPosition, m_tfLeft)
            DessineContourCol3(g, pen, XBrushes.Transparent, currentPosition, m_tfLeft)
            DessineContourCol4(g, pen, XBrushes.Transparent, currentPosition, m_tfLeft)
            DessineContourCol5(g, pen, XBrushes.Transparent, currentPosition, m_tfLeft)
            DessineContourCol6(g, pen, XBrushes.Transparent, currentPosition, m_tfLeft)
            DessineContourCol7(g, pen, XBrushes.Transparent, currentPosition, m_tfLeft)
            DessineContourCol8(g, pen, XBrushes.Transparent, currentPosition, m_tfLeft)
            DessineContourCol9(g, pen, XBrushes.Transparent, currentPosition, m_tfLeft)
            DessineContourCol10(g, pen, XBrushes.Transparent, currentPosition, m_tfLeft)
            DessineContourCol11(g, pen, XBrushes.Transparent, currentPosition, m_tfLeft)
            DessineContourCol12(g, pen, XBrushes.Transparent, currentPosition, m_tfLeft)
        End If
        ' Adds the body height that rempliLignePrestation stored, which is why this stage must
        ' follow the rows.
        m_Bloc.HauteurTotalTableau = m_Bloc.HauteurTotalTableau + m_Bloc.HauteurContenuTableau
    End Sub

    ''' <summary>
    ''' Each outline starts below the title band and header and spans HauteurContenuTableau. Its x
    ''' follows the same running width sum as the header cells.
    ''' </summary>
    Protected Overridable Sub DessineContourCol1(_g As XGraphics, _pen As XPen, _xb As XBrush, _Position As PointF, _tf As XTextFormatter)
        If m_Bloc.TailleCol1 > 0 Then
            _g.DrawRectangle(_pen, XBrushes.Transparent, New XRect(_Position.X, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc, m_Bloc.TailleCol1, m_Bloc.HauteurContenuTableau))
        End If
    End Sub

    ''' <summary>
    ''' Column 2's outline starts where column 1's ends; a zero TailleCol1 moves it to the table's
    ''' left edge.
    ''' </summary>
    Protected Overridable Sub DessineContourCol2(_g As XGraphics, _pen As XPen, _xb As XBrush, _Position As PointF, _tf As XTextFormatter)
        If m_Bloc.TailleCol2 > 0 Then
            _g.DrawRectangle(_pen, XBrushes.Transparent, New XRect(_Position.X + m_Bloc.TailleCol1, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc, m_Bloc.TailleCol2, m_Bloc.HauteurContenuTableau))
        End If
    End Sub

    Protected Overridable Sub DessineContourCol3(_g As XGraphics, _pen As XPen, _xb As XBrush, _Position As PointF, _tf As XTextFormatter)
        If m_Bloc.TailleCol3 > 0 Then
            _g.DrawRectangle(_pen, XBrushes.Transparent, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc, m_Bloc.TailleCol3, m_Bloc.HauteurContenuTableau))
        End If
    End Sub

    Protected Overridable Sub DessineContourCol4(_g As XGraphics, _pen As XPen, _xb As XBrush, _Position As PointF, _tf As XTextFormatter)
        If m_Bloc.TailleCol4 > 0 Then
            _g.DrawRectangle(_pen, XBrushes.Transparent, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc, m_Bloc.TailleCol4, m_Bloc.HauteurContenuTableau))
        End If
    End Sub

    Protected Overridable Sub DessineContourCol5(_g As XGraphics, _pen As XPen, _xb As XBrush, _Position As PointF, _tf As XTextFormatter)
        If m_Bloc.TailleCol5 > 0 Then
            _g.DrawRectangle(_pen, XBrushes.Transparent, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc, m_Bloc.TailleCol5, m_Bloc.HauteurContenuTableau))
        End If
    End Sub

    Protected Overridable Sub DessineContourCol6(_g As XGraphics, _pen As XPen, _xb As XBrush, _Position As PointF, _tf As XTextFormatter)
        If m_Bloc.TailleCol6 > 0 Then
            _g.DrawRectangle(_pen, XBrushes.Transparent, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc, m_Bloc.TailleCol6, m_Bloc.HauteurContenuTableau))
        End If
    End Sub

    Protected Overridable Sub DessineContourCol7(_g As XGraphics, _pen As XPen, _xb As XBrush, _Position As PointF, _tf As XTextFormatter)
        If m_Bloc.TailleCol7 > 0 Then
            _g.DrawRectangle(_pen, XBrushes.Transparent, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc, m_Bloc.TailleCol7, m_Bloc.HauteurContenuTableau))
        End If
    End Sub

    Protected Overridable Sub DessineContourCol8(_g As XGraphics, _pen As XPen, _xb As XBrush, _Position As PointF, _tf As XTextFormatter)
        If m_Bloc.TailleCol8 > 0 Then
            _g.DrawRectangle(_pen, XBrushes.Transparent, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc, m_Bloc.TailleCol8, m_Bloc.HauteurContenuTableau))
        End If
    End Sub

    Protected Overridable Sub DessineContourCol9(_g As XGraphics, _pen As XPen, _xb As XBrush, _Position As PointF, _tf As XTextFormatter)
        If m_Bloc.TailleCol9 > 0 Then
            _g.DrawRectangle(_pen, XBrushes.Transparent, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7 + m_Bloc.TailleCol8, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc, m_Bloc.TailleCol9, m_Bloc.HauteurContenuTableau))
        End If
    End Sub

    Protected Overridable Sub DessineContourCol10(_g As XGraphics, _pen As XPen, _xb As XBrush, _Position As PointF, _tf As XTextFormatter)
        If m_Bloc.TailleCol10 > 0 Then
            _g.DrawRectangle(_pen, XBrushes.Transparent, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7 + m_Bloc.TailleCol8 + m_Bloc.TailleCol9, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc, m_Bloc.TailleCol10, m_Bloc.HauteurContenuTableau))
        End If
    End Sub

    Protected Overridable Sub DessineContourCol11(_g As XGraphics, _pen As XPen, _xb As XBrush, _Position As PointF, _tf As XTextFormatter)
        If m_Bloc.TailleCol11 > 0 Then
            _g.DrawRectangle(_pen, XBrushes.Transparent, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7 + m_Bloc.TailleCol8 + m_Bloc.TailleCol9 + m_Bloc.TailleCol10, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc, m_Bloc.TailleCol11, m_Bloc.HauteurContenuTableau))
        End If
    End Sub

    Protected Overridable Sub DessineContourCol12(_g As XGraphics, _pen As XPen, _xb As XBrush, _Position As PointF, _tf As XTextFormatter)
        If m_Bloc.TailleCol12 > 0 Then
            _g.DrawRectangle(_pen, XBrushes.Transparent, New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7 + m_Bloc.TailleCol8 + m_Bloc.TailleCol9 + m_Bloc.TailleCol10 + m_Bloc.TailleCol11, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc, m_Bloc.TailleCol12, m_Bloc.HauteurContenuTableau))
        End If
    End Sub

    ''' <summary>
    ''' Draws one row across all twelve columns at the offset passed in _HauteurLigne. Each column
    ''' decides for itself whether it has a value and a visible width.
    ''' </summary>
    Protected Sub DessineContenuColonnes(_g As XGraphics, _it As LigneGrille, _font As Font, _xb As XBrush, _Position As PointF,
                                         _multiplicateurHauteur As Short, _HauteurLigne As Double, _MarginText As Single, _PremiereLigne As Single, _dessineTraitFinLigne As Boolean)
        DessineContenuCol1(_g, _it, _font, _xb, _Position, _multiplicateurHauteur, _HauteurLigne, _MarginText, _PremiereLigne, _dessineTraitFinLigne)
        DessineContenuCol2(_g, _it, _font, _xb, _Position, _multiplicateurHauteur, _HauteurLigne, _MarginText, _PremiereLigne, _dessineTraitFinLigne)
        DessineContenuCol3(_g, _it, _font, _xb, _Position, _multiplicateurHauteur, _HauteurLigne, _MarginText, _PremiereLigne, _dessineTraitFinLigne)
        DessineContenuCol4(_g, _it, _font, _xb, _Position, _multiplicateurHauteur, _HauteurLigne, _MarginText, _PremiereLigne, _dessineTraitFinLigne)
        DessineContenuCol5(_g, _it, _font, _xb, _Position, _multiplicateurHauteur, _HauteurLigne, _MarginText, _PremiereLigne, _dessineTraitFinLigne)
        DessineContenuCol6(_g, _it, _font, _xb, _Position, _multiplicateurHauteur, _HauteurLigne, _MarginText, _PremiereLigne, _dessineTraitFinLigne)
        DessineContenuCol7(_g, _it, _font, _xb, _Position, _multiplicateurHauteur, _HauteurLigne, _MarginText, _PremiereLigne, _dessineTraitFinLigne)
        DessineContenuCol8(_g, _it, _font, _xb, _Position, _multiplicateurHauteur, _HauteurLigne, _MarginText, _PremiereLigne, _dessineTraitFinLigne)
        DessineContenuCol9(_g, _it, _font, _xb, _Position, _multiplicateurHauteur, _HauteurLigne, _MarginText, _PremiereLigne, _dessineTraitFinLigne)
        DessineContenuCol10(_g, _it, _font, _xb, _Position, _multiplicateurHauteur, _HauteurLigne, _MarginText, _PremiereLigne, _dessineTraitFinLigne)
        DessineContenuCol11(_g, _it, _font, _xb, _Position, _multiplicateurHauteur, _HauteurLigne, _MarginText, _PremiereLigne, _dessineTraitFinLigne)
        DessineContenuCol12(_g, _it, _font, _xb, _Position, _multiplicateurHauteur, _HauteurLigne, _MarginText, _PremiereLigne, _dessineTraitFinLigne)
    End Sub

    ''' <summary>
    ''' Left-aligned cell for column 1. A Nothing value skips the text, but the row rule is still
    ''' drawn when enabled and the column is visible.
    ''' </summary>
    Protected Overridable Sub DessineContenuCol1(_g As XGraphics, _it As LigneGrille, _font As Font, _xb As XBrush, _Position As PointF,
                                                 _multiplicateurHauteur As Short, _HauteurLigne As Double, _MarginText As Single, _PremiereLigne As Single, _dessineTraitFinLigne As Boolean)

        If Not _it.ValeurCol1 Is Nothing And m_Bloc.TailleCol1 > 0 Then
            ' The top of the text box is the body top plus the margin plus _HauteurLigne.
            ' rempliLignePrestation passes the running height of the rows already drawn, so for
            ' the first row it is 0 and the text starts just below the header.
            m_tfLeft.DrawString(_it.ValeurCol1, PdfTools.ToXFont(_font), _xb,
                                New XRect(_Position.X + _MarginText,
                                          _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _MarginText + _HauteurLigne,
                                          m_Bloc.TailleCol1 - 2 * _MarginText,
                                          _multiplicateurHauteur * _HauteurLigne + _PremiereLigne - _MarginText))
        End If
        ' The row rule sits at the body top plus the multiplier times _HauteurLigne plus
        ' _PremiereLigne. For the first row, offset 0 and a first-row height of 12 put it 12 below
        ' the body top, at the bottom of that row.
        If _dessineTraitFinLigne And m_Bloc.TailleCol1 > 0 Then
            _g.DrawLine(m_pen,
                        New XPoint(_Position.X, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _multiplicateurHauteur * _HauteurLigne + _PremiereLigne),
                        New XPoint(_Position.X + m_Bloc.TailleCol1, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _multiplicateurHauteur * _HauteurLigne + _PremiereLigne))
        End If
    End Sub

    ''' <summary>
    ''' Columns 2 to 12 keep column 1's box top. Their box height is the multiplier times
    ''' _HauteurLigne, plus the margin, plus the multiplier times _PremiereLigne, which differs from
    ''' column 1's box height.
    ''' </summary>
    Protected Overridable Sub DessineContenuCol2(_g As XGraphics, _it As LigneGrille, _font As Font, _xb As XBrush, _Position As PointF,
                                                 _multiplicateurHauteur As Short, _HauteurLigne As Double, _MarginText As Single, _PremiereLigne As Single, _dessineTraitFinLigne As Boolean)

        ' Text needs both a value and a visible column. An empty string passes the Nothing test
        ' and draws nothing visible.
        If Not _it.ValeurCol2 Is Nothing And m_Bloc.TailleCol2 > 0 Then
            m_tfLeft.DrawString(_it.ValeurCol2, PdfTools.ToXFont(_font), _xb,
                                New XRect(_Position.X + m_Bloc.TailleCol1 + _MarginText,
                                          _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _MarginText + _HauteurLigne,
                                          m_Bloc.TailleCol2 - 2 * _MarginText,
                                          _multiplicateurHauteur * _HauteurLigne + _MarginText + _multiplicateurHauteur * _PremiereLigne))
        End If
        If _dessineTraitFinLigne And m_Bloc.TailleCol2 > 0 Then
            _g.DrawLine(m_pen,
                        New XPoint(_Position.X + m_Bloc.TailleCol1, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _multiplicateurHauteur * _HauteurLigne + _PremiereLigne),
                        New XPoint(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _multiplicateurHauteur * _HauteurLigne + _PremiereLigne))
        End If
    End Sub

    Protected Overridable Sub DessineContenuCol3(_g As XGraphics, _it As LigneGrille, _font As Font, _xb As XBrush, _Position As PointF,
                                                 _multiplicateurHauteur As Short, _HauteurLigne As Double, _MarginText As Single, _PremiereLigne As Single, _dessineTraitFinLigne As Boolean)

        If Not _it.ValeurCol3 Is Nothing And m_Bloc.TailleCol3 > 0 Then
            m_tfLeft.DrawString(_it.ValeurCol3, PdfTools.ToXFont(_font), _xb,
                                New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + _MarginText,
                                          _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _MarginText + _HauteurLigne,
                                          m_Bloc.TailleCol3 - 2 * _MarginText,
                                          _multiplicateurHauteur * _HauteurLigne + _MarginText + _multiplicateurHauteur * _PremiereLigne))
        End If
        If _dessineTraitFinLigne And m_Bloc.TailleCol3 > 0 Then
            _g.DrawLine(m_pen,
                        New XPoint(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _multiplicateurHauteur * _HauteurLigne + _PremiereLigne),
                        New XPoint(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _multiplicateurHauteur * _HauteurLigne + _PremiereLigne))
        End If
    End Sub

    Protected Overridable Sub DessineContenuCol4(_g As XGraphics, _it As LigneGrille, _font As Font, _xb As XBrush, _Position As PointF,
                                                 _multiplicateurHauteur As Short, _HauteurLigne As Double, _MarginText As Single, _PremiereLigne As Single, _dessineTraitFinLigne As Boolean)

        If Not _it.ValeurCol4 Is Nothing And m_Bloc.TailleCol4 > 0 Then
            m_tfLeft.DrawString(_it.ValeurCol4, PdfTools.ToXFont(_font), _xb,
                                New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + _MarginText,
                                          _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _MarginText + _HauteurLigne,
                                          m_Bloc.TailleCol4 - 2 * _MarginText,
                                          _multiplicateurHauteur * _HauteurLigne + _MarginText + _multiplicateurHauteur * _PremiereLigne))
        End If
        If _dessineTraitFinLigne And m_Bloc.TailleCol4 > 0 Then
            _g.DrawLine(m_pen,
                        New XPoint(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _multiplicateurHauteur * _HauteurLigne + _PremiereLigne),
                        New XPoint(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _multiplicateurHauteur * _HauteurLigne + _PremiereLigne))
        End If
    End Sub

    Protected Overridable Sub DessineContenuCol5(_g As XGraphics, _it As LigneGrille, _font As Font, _xb As XBrush, _Position As PointF,
                                                 _multiplicateurHauteur As Short, _HauteurLigne As Double, _MarginText As Single, _PremiereLigne As Single, _dessineTraitFinLigne As Boolean)

        If Not _it.ValeurCol5 Is Nothing And m_Bloc.TailleCol5 > 0 Then
            m_tfLeft.DrawString(_it.ValeurCol5, PdfTools.ToXFont(_font), _xb,
                                New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + _MarginText,
                                          _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _MarginText + _HauteurLigne,
                                          m_Bloc.TailleCol5 - 2 * _MarginText,
                                          _multiplicateurHauteur * _HauteurLigne + _MarginText + _multiplicateurHauteur * _PremiereLigne))
        End If
        If _dessineTraitFinLigne And m_Bloc.TailleCol5 > 0 Then
            _g.DrawLine(m_pen,
                        New XPoint(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _multiplicateurHauteur * _HauteurLigne + _PremiereLigne),
                        New XPoint(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _multiplicateurHauteur * _HauteurLigne + _PremiereLigne))
        End If
    End Sub

    Protected Overridable Sub DessineContenuCol6(_g As XGraphics, _it As LigneGrille, _font As Font, _xb As XBrush, _Position As PointF,
                                                 _multiplicateurHauteur As Short, _HauteurLigne As Double, _MarginText As Single, _PremiereLigne As Single, _dessineTraitFinLigne As Boolean)

        If Not _it.ValeurCol6 Is Nothing And m_Bloc.TailleCol6 > 0 Then
            m_tfLeft.DrawString(_it.ValeurCol6, PdfTools.ToXFont(_font), _xb,
                                New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + _MarginText,
                                          _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _MarginText + _HauteurLigne,
                                          m_Bloc.TailleCol6 - 2 * _MarginText,
                                          _multiplicateurHauteur * _HauteurLigne + _MarginText + _multiplicateurHauteur * _PremiereLigne))
        End If
        If _dessineTraitFinLigne And m_Bloc.TailleCol6 > 0 Then
            _g.DrawLine(m_pen,
                        New XPoint(_Position.X + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _multiplicateurHauteur * _HauteurLigne + _PremiereLigne),
                        New XPoint(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _multiplicateurHauteur * _HauteurLigne + _PremiereLigne))
        End If
    End Sub

    Protected Overridable Sub DessineContenuCol7(_g As XGraphics, _it As LigneGrille, _font As Font, _xb As XBrush, _Position As PointF,
                                                 _multiplicateurHauteur As Short, _HauteurLigne As Double, _MarginText As Single, _PremiereLigne As Single, _dessineTraitFinLigne As Boolean)

        If Not _it.ValeurCol7 Is Nothing And m_Bloc.TailleCol7 > 0 Then
            m_tfLeft.DrawString(_it.ValeurCol7, PdfTools.ToXFont(_font), _xb,
                                New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + _MarginText,
                                          _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _MarginText + _HauteurLigne,
                                          m_Bloc.TailleCol7 - 2 * _MarginText,
                                          _multiplicateurHauteur * _HauteurLigne + _MarginText + _multiplicateurHauteur * _PremiereLigne))
        End If
        If _dessineTraitFinLigne And m_Bloc.TailleCol7 > 0 Then
            _g.DrawLine(m_pen,
                        New XPoint(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _multiplicateurHauteur * _HauteurLigne + _PremiereLigne),
                        New XPoint(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _multiplicateurHauteur * _HauteurLigne + _PremiereLigne))
        End If
    End Sub

    Protected Overridable Sub DessineContenuCol8(_g As XGraphics, _it As LigneGrille, _font As Font, _xb As XBrush, _Position As PointF,
                                                 _multiplicateurHauteur As Short, _HauteurLigne As Double, _MarginText As Single, _PremiereLigne As Single, _dessineTraitFinLigne As Boolean)

        If Not _it.ValeurCol8 Is Nothing And m_Bloc.TailleCol8 > 0 Then
            m_tfLeft.DrawString(_it.ValeurCol8, PdfTools.ToXFont(_font), _xb,
                                New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7 + _MarginText,
                                          _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _MarginText + _HauteurLigne,
                                          m_Bloc.TailleCol8 - 2 * _MarginText,
                                          _multiplicateurHauteur * _HauteurLigne + _MarginText + _multiplicateurHauteur * _PremiereLigne))
        End If
        If _dessineTraitFinLigne And m_Bloc.TailleCol8 > 0 Then
            _g.DrawLine(m_pen,
                        New XPoint(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _multiplicateurHauteur * _HauteurLigne + _PremiereLigne),
                        New XPoint(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7 + m_Bloc.TailleCol8, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _multiplicateurHauteur * _HauteurLigne + _PremiereLigne))
        End If
    End Sub

    Protected Overridable Sub DessineContenuCol9(_g As XGraphics, _it As LigneGrille, _font As Font, _xb As XBrush, _Position As PointF,
                                                 _multiplicateurHauteur As Short, _HauteurLigne As Double, _MarginText As Single, _PremiereLigne As Single, _dessineTraitFinLigne As Boolean)

        ' Columns 9 and 10 use the centred formatter, with the same box geometry as the other
        ' columns.
        If Not _it.ValeurCol9 Is Nothing And m_Bloc.TailleCol9 > 0 Then
            m_tfCenter.DrawString(_it.ValeurCol9, PdfTools.ToXFont(_font), _xb,
                                  New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7 + m_Bloc.TailleCol8 + _MarginText,
                                            _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _MarginText + _HauteurLigne,
                                            m_Bloc.TailleCol9 - 2 * _MarginText,
                                            _multiplicateurHauteur * _HauteurLigne + _MarginText + _multiplicateurHauteur * _PremiereLigne))
        End If
        If _dessineTraitFinLigne And m_Bloc.TailleCol9 > 0 Then
            _g.DrawLine(m_pen,
                        New XPoint(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7 + m_Bloc.TailleCol8, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _multiplicateurHauteur * _HauteurLigne + _PremiereLigne),
                        New XPoint(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7 + m_Bloc.TailleCol8 + m_Bloc.TailleCol9, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _multiplicateurHauteur * _HauteurLigne + _PremiereLigne))
        End If
    End Sub

    Protected Overridable Sub DessineContenuCol10(_g As XGraphics, _it As LigneGrille, _font As Font, _xb As XBrush, _Position As PointF,
                                                  _multiplicateurHauteur As Short, _HauteurLigne As Double, _MarginText As Single, _PremiereLigne As Single, _dessineTraitFinLigne As Boolean)

        If Not _it.ValeurCol10 Is Nothing And m_Bloc.TailleCol10 > 0 Then
            m_tfCenter.DrawString(_it.ValeurCol10, PdfTools.ToXFont(_font), _xb,
                                New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7 + m_Bloc.TailleCol8 + m_Bloc.TailleCol9 + _MarginText,
                                            _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _MarginText + _HauteurLigne,
                                            m_Bloc.TailleCol10 - 2 * _MarginText,
                                            _multiplicateurHauteur * _HauteurLigne + _MarginText + _multiplicateurHauteur * _PremiereLigne))
        End If
        If _dessineTraitFinLigne And m_Bloc.TailleCol10 > 0 Then
            _g.DrawLine(m_pen,
                        New XPoint(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7 + m_Bloc.TailleCol8 + m_Bloc.TailleCol9, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _multiplicateurHauteur * _HauteurLigne + _PremiereLigne),
                        New XPoint(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7 + m_Bloc.TailleCol8 + m_Bloc.TailleCol9 + m_Bloc.TailleCol10, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _multiplicateurHauteur * _HauteurLigne + _PremiereLigne))
        End If
    End Sub

    Protected Overridable Sub DessineContenuCol11(_g As XGraphics, _it As LigneGrille, _font As Font, _xb As XBrush, _Position As PointF,
                                                  _multiplicateurHauteur As Short, _HauteurLigne As Double, _MarginText As Single, _PremiereLigne As Single, _dessineTraitFinLigne As Boolean)

        ' Columns 11 and 12 are right-aligned, so their text ends MarginText before the column's
        ' right edge.
        If Not _it.ValeurCol11 Is Nothing And m_Bloc.TailleCol11 > 0 Then
            m_tfRight.DrawString(_it.ValeurCol11, PdfTools.ToXFont(_font), _xb,
                                New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7 + m_Bloc.TailleCol8 + m_Bloc.TailleCol9 + m_Bloc.TailleCol10 + _MarginText,
                                            _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _MarginText + _HauteurLigne,
                                            m_Bloc.TailleCol11 - 2 * _MarginText,
                                            _multiplicateurHauteur * _HauteurLigne + _MarginText + _multiplicateurHauteur * _PremiereLigne))
        End If
        If _dessineTraitFinLigne And m_Bloc.TailleCol11 > 0 Then
            _g.DrawLine(m_pen,
                        New XPoint(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7 + m_Bloc.TailleCol8 + m_Bloc.TailleCol9 + m_Bloc.TailleCol10, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _multiplicateurHauteur * _HauteurLigne + _PremiereLigne),
                        New XPoint(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7 + m_Bloc.TailleCol8 + m_Bloc.TailleCol9 + m_Bloc.TailleCol10 + m_Bloc.TailleCol11, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _multiplicateurHauteur * _HauteurLigne + _PremiereLigne))
        End If
    End Sub

    Protected Overridable Sub DessineContenuCol12(_g As XGraphics, _it As LigneGrille, _font As Font, _xb As XBrush, _Position As PointF,
                                                  _multiplicateurHauteur As Short, _HauteurLigne As Double, _MarginText As Single, _PremiereLigne As Single, _dessineTraitFinLigne As Boolean)

        If Not _it.ValeurCol12 Is Nothing And m_Bloc.TailleCol12 > 0 Then
            m_tfRight.DrawString(_it.ValeurCol12, PdfTools.ToXFont(_font), _xb,
                                  New XRect(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7 + m_Bloc.TailleCol8 + m_Bloc.TailleCol9 + m_Bloc.TailleCol10 + m_Bloc.TailleCol11 + _MarginText,
                                            _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _MarginText + _HauteurLigne,
                                            m_Bloc.TailleCol12 - 2 * _MarginText,
                                            _multiplicateurHauteur * _HauteurLigne + _MarginText + _multiplicateurHauteur * _PremiereLigne))

        End If
        If _dessineTraitFinLigne And m_Bloc.TailleCol12 > 0 Then
            _g.DrawLine(m_pen,
                        New XPoint(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7 + m_Bloc.TailleCol8 + m_Bloc.TailleCol9 + m_Bloc.TailleCol10 + m_Bloc.TailleCol11, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _multiplicateurHauteur * _HauteurLigne + _PremiereLigne),
                        New XPoint(_Position.X + m_Bloc.TailleCol1 + m_Bloc.TailleCol2 + m_Bloc.TailleCol3 + m_Bloc.TailleCol4 + m_Bloc.TailleCol5 + m_Bloc.TailleCol6 + m_Bloc.TailleCol7 + m_Bloc.TailleCol8 + m_Bloc.TailleCol9 + m_Bloc.TailleCol10 + m_Bloc.TailleCol11 + m_Bloc.TailleCol12, _Position.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurTitreBloc + _multiplicateurHauteur * _HauteurLigne + _PremiereLigne))
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Draws the footer through the overridable dessineLignePied. It always adds HauteurPiedTableau
    ''' to the total, whether or not anything was drawn.
    ''' </summary>
    Public Sub dessinePiedTableau(ByRef _result As RectangleF, _g As XGraphics, _rendering As Boolean, _pen As XPen,
                                  _xb As XBrush, ByRef _Position As PointF, _TableauScinde As Boolean, _MarginText As Single)
        dessineLignePied(_result, _g, _rendering, _pen, _xb, _Position, _TableauScinde, _MarginText)
        m_Bloc.HauteurTotalTableau = m_Bloc.HauteurTotalTableau + m_Bloc.HauteurPiedTableau
    End Sub

    ''' <summary>
    ''' Draws a khaki box of width TailleCaseTotal at the right end of the table, directly below the
    ''' body. Inside it writes either the total with its label or a continuation notice. Nothing is
    ''' drawn when rendering is off or HauteurPiedTableau is zero or less, but the caller still
    ''' counts the height.
    ''' </summary>
    Public Overridable Sub dessineLignePied(ByRef result As RectangleF, g As XGraphics, rendering As Boolean, pen As XPen, xb As XBrush, ByRef currentPosition As PointF, TableauScinde As Boolean, MarginText As Single)

        ' Horizontal padding for both footer texts is four times the margin, so margin 2 narrows
        ' each text box by 16.
        Dim _margeCase As Single = MarginText * 4
        If rendering Then
            If m_Bloc.HauteurPiedTableau > 0 Then
                ' x is the table's right edge minus the box width; a table width of 500 and a box
                ' of 80 put the box from 420 to 500. y is below the title, header and body.
                g.DrawRectangle(pen, XBrushes.Khaki, New XRect(currentPosition.X + m_Bloc.LargeurTableau - m_Bloc.TailleCaseTotal, currentPosition.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurContenuTableau + m_Bloc.HauteurTitreBloc, m_Bloc.TailleCaseTotal, m_Bloc.HauteurPiedTableau))
                ' Shows the total when the caller's split flag matches the block's: an unsplit
                ' table (False, False), or the call that continues a split table (True, True). A
                ' first call whose rows ran out of room has set the block flag to True while the
                ' caller passed False, so that page gets the continuation notice.
                If (TableauScinde = False And m_Bloc.TableauScinde = False) Or (TableauScinde = True And m_Bloc.TableauScinde = True) Then
                    ' The total is formatted with two decimals and a trailing space, so 1234.5
                    ' prints as "1234.50 " using the current culture's decimal separator. The text
                    ' starts MarginText inside the box and m_VerticalEspacement below its top.
                    m_tfCenter.DrawString(String.Format("{0:0.00} ", m_Bloc.TotalGeneral), PdfTools.ToXFont(m_fontBold), xb, New XRect(currentPosition.X + m_Bloc.LargeurTableau - m_Bloc.TailleCaseTotal + MarginText, currentPosition.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurContenuTableau + m_Bloc.HauteurTitreBloc + m_VerticalEspacement, m_Bloc.TailleCaseTotal - 2 * _margeCase, m_Bloc.HauteurPiedTableau))
                    ' The label is right-aligned in the area left of the box, so it ends next to
                    ' the amount.
                    m_tfRight.DrawString(m_Bloc.TitreLigneTotal, PdfTools.ToXFont(m_fontBold), xb, New XRect(currentPosition.X + MarginText, currentPosition.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurContenuTableau + m_Bloc.HauteurTitreBloc + m_VerticalEspacement, m_Bloc.LargeurTableau - m_Bloc.TailleCaseTotal - 2 * _margeCase, m_Bloc.HauteurPiedTableau))
                Else
                    ' Dashes replace the amount on a page whose rows continue on the next call.
                    m_tfCenter.DrawString(" - - ", PdfTools.ToXFont(m_fontBold), xb, New XRect(currentPosition.X + m_Bloc.LargeurTableau - m_Bloc.TailleCaseTotal + MarginText, currentPosition.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurContenuTableau + m_Bloc.HauteurTitreBloc + m_VerticalEspacement, m_Bloc.TailleCaseTotal - 2 * _margeCase, m_Bloc.HauteurPiedTableau))
                    ' A left-aligned notice fills the same area the label would use.
                    m_tfLeft.DrawString("Suite du tableau page suivante", PdfTools.ToXFont(m_fontBold), xb, New XRect(currentPosition.X + MarginText, currentPosition.Y + m_Bloc.HauteurEnteteTableau + m_Bloc.HauteurContenuTableau + m_Bloc.HauteurTitreBloc + m_VerticalEspacement, m_Bloc.LargeurTableau - m_Bloc.TailleCaseTotal - 2 * _margeCase, m_Bloc.HauteurPiedTableau))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lays out rows from the top of the body, drawing them when Rendering is set. It stops before
    ''' a row that would not fit in HauteurDispo together with the footer, title and header. It
    ''' stores on the block the body height, the index of the first row not written and the split
    ''' flag. With DejaScinder set, it skips the rows an earlier call wrote, lays out all the rest
    ''' and never splits.
    ''' </summary>
    Public Overridable Sub rempliLignePrestation(ByRef result As RectangleF, _font As Font,
                                                 xb As XBrush, g As XGraphics,
                                                 Rendering As Boolean, ByRef currentPosition As PointF,
                                                 MarginText As Single, DejaScinder As Boolean,
                                                 HauteurDispo As Single, _HauteurMiniLigne As Single, _ForceLigneFictive As Boolean, _dessineTraitFinLigne As Boolean)
        ' Running height of the rows this call has laid out. It is also the vertical offset passed
        ' to the column drawers for the next row.
        Dim HauteurDejaAffiche As Double = 0
        Dim Hauteur As Double
        ' Line count of the current row; it is recomputed for each row and reset to 1 after it.
        Dim multiplicateurHauteurLigne As Short = 1
        ' Extra height given only to the first row this call lays out; it is zeroed once that row
        ' is done.
        Dim PremiereLigneInf As Single

        Dim xc As XColor = XColors.Black
        Dim pen As New XPen(xc)

        ' Index of the current row in the full list, skipped rows included. After the loop it is
        ' the index of the first row not written, or the row count.
        Dim LigneAEcrire As Integer = 0

        ' The first-row height is the larger of the minimum row height and one text line plus the
        ' margin. Font height 10 and margin 2 give 12; a minimum of 15 gives 15; a minimum of 11
        ' still gives 12.
        If _HauteurMiniLigne > 0 AndAlso _HauteurMiniLigne > _font.Height + MarginText Then
            PremiereLigneInf = _HauteurMiniLigne

        Else
            PremiereLigneInf = _font.Height + (MarginText)

        End If

        Hauteur = 0
        ' Rows are read straight from the block, and the list itself is not changed.
        Dim list As List(Of LigneGrille) = m_Bloc.LigneGrilleList

        ' Null and empty lists are treated alike. With no rows, the body is either one
        ' minimum-height placeholder or zero high, and nothing is drawn.
        If list Is Nothing OrElse list.Count = 0 Then
            If _ForceLigneFictive Then
                Hauteur = _HauteurMiniLigne
                Hauteur = _HauteurMiniLigne
            Else
                Hauteur = 0
            End If
        Else

            ' The loop measures every row and draws it only when rendering, so the split point is
            ' the same on a measuring call and a drawing call.
            For Each it As LigneGrille In list
                ' On a continuation call, rows below the stored resume index were written earlier;
                ' here they only advance the index.
                If DejaScinder And LigneAEcrire < m_Bloc.EnregistrementDejaEcrit Then

                Else
                    ' Number of text lines the tallest cell of this row needs at its column width.
                    multiplicateurHauteurLigne = CalculMultiplicateurHauteurLigne(g, it, _font, MarginText)

                    ' Rows whose text is shorter than the minimum height are checked and sized at
                    ' that minimum; other rows use their text lines. With font height 10, margin 2
                    ' and a minimum of 15, a one-line row takes 15 and a two-line row 22.
                    If _HauteurMiniLigne > 0 AndAlso (_font.Height * multiplicateurHauteurLigne) + MarginText < _HauteurMiniLigne Then
                        ' Before drawing, the row must fit along with the footer, the margin, the
                        ' title, the header and a fixed 20 of slack. With HauteurDispo 500 and 400
                        ' already used, a 15 row, footer 20, margin 2, title 15 and header 20 need
                        ' 492, so the row fits. With 410 used they need 502, and the table splits
                        ' here.
                        If HauteurDispo <= Hauteur + _HauteurMiniLigne + m_Bloc.HauteurPiedTableau + m_MarginText + m_Bloc.HauteurTitreBloc + m_Bloc.HauteurEnteteTableau + 20 And Not DejaScinder Then
                            ' Recording the current index before leaving makes the next call
                            ' resume at this row, which has not been drawn.
                            m_Bloc.EnregistrementDejaEcrit = LigneAEcrire
                            m_Bloc.TableauScinde = True
                            Exit For
                        End If
                    Else
                        ' The same test for a row sized by its text lines. Here the text height is
                        ' counted without the margin that is added when the offset advances.
                        If HauteurDispo <= Hauteur + (_font.Height * multiplicateurHauteurLigne) + m_Bloc.HauteurPiedTableau + m_MarginText + m_Bloc.HauteurTitreBloc + m_Bloc.HauteurEnteteTableau + 20 And Not DejaScinder Then
                            m_Bloc.EnregistrementDejaEcrit = LigneAEcrire
                            m_Bloc.TableauScinde = True
                            Exit For
                        End If
                    End If
                    ' Draws at offset HauteurDejaAffiche, directly below the rows already laid out
                    ' in this call.
                    If Rendering Then DessineContenuColonnes(g, it, _font, xb, currentPosition, multiplicateurHauteurLigne, HauteurDejaAffiche, MarginText, PremiereLigneInf, _dessineTraitFinLigne)
                    ' Advances the offset by the row's height: the minimum for short rows,
                    ' otherwise its lines times the font height plus the margin. Two lines at
                    ' height 10 with margin 2 give 22.
                    If _HauteurMiniLigne > 0 AndAlso (_font.Height * multiplicateurHauteurLigne) + MarginText < _HauteurMiniLigne Then
                        HauteurDejaAffiche = HauteurDejaAffiche + _HauteurMiniLigne
                    Else
                        HauteurDejaAffiche = HauteurDejaAffiche + (_font.Height * multiplicateurHauteurLigne) + MarginText
                    End If

                    ' Hauteur mirrors the offset, so the fit checks and the final body height see
                    ' every row laid out so far.
                    Hauteur = HauteurDejaAffiche
                    ' Both resets apply to the next row: it computes its own line count and gets
                    ' no first-row extra.
                    multiplicateurHauteurLigne = 1
                    PremiereLigneInf = 0
                    ' After a row is drawn, the loop stops once the footer plus m_MarginText no
                    ' longer fit under the rows. If that row was the last one, the table is not
                    ' marked as split, so the footer shows the total instead of the continuation
                    ' notice. The drawn row is counted before leaving, so the resume point is the
                    ' next row.
                    If HauteurDispo <= Hauteur + m_Bloc.HauteurPiedTableau + m_MarginText And Not DejaScinder Then
                        If Not (LigneAEcrire + 1 = list.Count) Then
                            m_Bloc.EnregistrementDejaEcrit = LigneAEcrire + 1
                            m_Bloc.TableauScinde = True
                        End If
                        LigneAEcrire = LigneAEcrire + 1
                        Exit For
                    End If
                End If
                ' Counts the row, whether it was skipped or laid out. The early exits bypass this
                ' step; one of them increments the index itself first.
                LigneAEcrire = LigneAEcrire + 1
            Next
        End If


        ' A continuation call writes its body height into the second slot. A first call writes
        ' into the first slot and clears the second. HauteurContenuTableau always takes the value
        ' just written, which the outlines and footer then use.
        If DejaScinder Then
            ' The body height is the laid-out height plus one unit for each row index counted. A
            ' continuation that skipped 5 rows and drew 3 rows of 12 gets 36 + 8 = 44.
            m_Bloc.HauteurContenuTab2 = Hauteur + LigneAEcrire
            ' A continuation call never leaves the loop early, so this ends equal to the row
            ' count.
            m_Bloc.EnregistrementDejaEcrit = LigneAEcrire
            m_Bloc.HauteurContenuTableau = m_Bloc.HauteurContenuTab2
        Else
            ' Three rows of 12 that all fit give 36 + 3 = 39. An empty list with a forced
            ' placeholder of 15 gives 15.
            m_Bloc.HauteurContenuTab1 = Hauteur + LigneAEcrire
            ' EnregistrementDejaEcrit always ends up equal to LigneAEcrire, the same value any
            ' split inside the loop stored: the index of the first row not drawn, or the row
            ' count when every row was drawn.
            m_Bloc.EnregistrementDejaEcrit = LigneAEcrire
            ' Cleared so that a value from an earlier continuation does not stay on the block.
            m_Bloc.HauteurContenuTab2 = 0
            m_Bloc.HauteurContenuTableau = m_Bloc.HauteurContenuTab1
        End If
    End Sub

#End Region

#Region "Methode pour calculer multiplicateurHauteurLigne"


    ''' <summary>
    ''' Returns the largest line count that any visible, non-empty cell of the row needs. Each count
    ''' is the measured text width divided by the usable column width, rounded up, plus the number
    ''' of line breaks in the value. It returns 0 when no column qualifies; rempliLignePrestation
    ''' turns that into a row of margin height, or the minimum height if that is larger.
    ''' </summary>
    Protected Function CalculMultiplicateurHauteurLigne(_g As XGraphics, _it As LigneGrille, _font As Font, _MarginText As Single) As Short
        Dim multiplicateurHauteurLigne As Integer = 0
        ' All twelve values are measured first, including empty ones and those in hidden columns.
        ' Only the results for visible, non-empty cells are used below.
        Dim coloneLargeurLigneTextLine1 As XSize = m_pdfTools.MesureLaChaine(_g, _it.ValeurCol1, PdfTools.ToXFont(_font), XStringFormats.TopCenter)
        Dim coloneLargeurLigneTextLine2 As XSize = m_pdfTools.MesureLaChaine(_g, _it.ValeurCol2, PdfTools.ToXFont(_font), XStringFormats.TopLeft)
        Dim coloneLargeurLigneTextLine3 As XSize = m_pdfTools.MesureLaChaine(_g, _it.ValeurCol3, PdfTools.ToXFont(_font), XStringFormats.TopLeft)
        Dim coloneLargeurLigneTextLine4 As XSize = m_pdfTools.MesureLaChaine(_g, _it.ValeurCol4, PdfTools.ToXFont(_font), XStringFormats.TopCenter)
        Dim coloneLargeurLigneTextLine5 As XSize = m_pdfTools.MesureLaChaine(_g, _it.ValeurCol5, PdfTools.ToXFont(_font), XStringFormats.TopLeft)
        Dim coloneLargeurLigneTextLine6 As XSize = m_pdfTools.MesureLaChaine(_g, _it.ValeurCol6, PdfTools.ToXFont(_font), XStringFormats.TopLeft)
        Dim coloneLargeurLigneTextLine7 As XSize = m_pdfTools.MesureLaChaine(_g, _it.ValeurCol7, PdfTools.ToXFont(_font), XStringFormats.TopLeft)
        Dim coloneLargeurLigneTextLine8 As XSize = m_pdfTools.MesureLaChaine(_g, _it.ValeurCol8, PdfTools.ToXFont(_font), XStringFormats.TopLeft)
        Dim coloneLargeurLigneTextLine9 As XSize = m_pdfTools.MesureLaChaine(_g, _it.ValeurCol9, PdfTools.ToXFont(_font), XStringFormats.TopLeft)
        Dim coloneLargeurLigneTextLine10 As XSize = m_pdfTools.MesureLaChaine(_g, _it.ValeurCol10, PdfTools.ToXFont(_font), XStringFormats.TopLeft)
        Dim coloneLargeurLigneTextLine11 As XSize = m_pdfTools.MesureLaChaine(_g, _it.ValeurCol11, PdfTools.ToXFont(_font), XStringFormats.TopLeft)
        Dim coloneLargeurLigneTextLine12 As XSize = m_pdfTools.MesureLaChaine(_g, _it.ValeurCol12, PdfTools.ToXFont(_font), XStringFormats.TopLeft)
        ' Holds each column's count in turn; a count replaces the running maximum only when it is
        ' strictly larger.
        Dim MultiplicateurTepMesure As Integer = 0
        ' Text 130 wide in a 60 wide column with margin 2: 130 / 56 is about 2.32, rounded up to
        ' 3, plus 1 for one line break, gives 4 lines.
        If m_Bloc.TailleCol1 > 0 AndAlso Not String.IsNullOrEmpty(_it.ValeurCol1) Then
            ' A column no wider than twice the margin makes the divisor zero or negative. A zero
            ' divisor gives an infinite ratio, which the assignment to Integer rejects with an
            ' OverflowException.
            MultiplicateurTepMesure = (Math.Ceiling((coloneLargeurLigneTextLine1.Width) / (m_Bloc.TailleCol1 - (2 * _MarginText)))) +
                System.Text.RegularExpressions.Regex.Matches(_it.ValeurCol1, System.Environment.NewLine).Count
            If MultiplicateurTepMesure > multiplicateurHauteurLigne Then
                multiplicateurHauteurLigne = MultiplicateurTepMesure
            End If
        End If
        If m_Bloc.TailleCol2 > 0 AndAlso Not String.IsNullOrEmpty(_it.ValeurCol2) Then
            MultiplicateurTepMesure = (Math.Ceiling((coloneLargeurLigneTextLine2.Width) / (m_Bloc.TailleCol2 - (2 * _MarginText)))) +
                System.Text.RegularExpressions.Regex.Matches(_it.ValeurCol2, System.Environment.NewLine).Count
            If MultiplicateurTepMesure > multiplicateurHauteurLigne Then
                multiplicateurHauteurLigne = MultiplicateurTepMesure
            End If
        End If
        If m_Bloc.TailleCol3 > 0 AndAlso Not String.IsNullOrEmpty(_it.ValeurCol3) Then
            MultiplicateurTepMesure = (Math.Ceiling((coloneLargeurLigneTextLine3.Width) / (m_Bloc.TailleCol3 - (2 * _MarginText)))) +
                System.Text.RegularExpressions.Regex.Matches(_it.ValeurCol3, System.Environment.NewLine).Count
            If MultiplicateurTepMesure > multiplicateurHauteurLigne Then
                multiplicateurHauteurLigne = MultiplicateurTepMesure
            End If
        End If
        If m_Bloc.TailleCol4 > 0 AndAlso Not String.IsNullOrEmpty(_it.ValeurCol4) Then
            MultiplicateurTepMesure = (Math.Ceiling((coloneLargeurLigneTextLine4.Width) / (m_Bloc.TailleCol4 - (2 * _MarginText)))) +
                System.Text.RegularExpressions.Regex.Matches(_it.ValeurCol4, System.Environment.NewLine).Count
            If MultiplicateurTepMesure > multiplicateurHauteurLigne Then
                multiplicateurHauteurLigne = MultiplicateurTepMesure
            End If
        End If
        If m_Bloc.TailleCol5 > 0 AndAlso Not String.IsNullOrEmpty(_it.ValeurCol5) Then
            MultiplicateurTepMesure = (Math.Ceiling((coloneLargeurLigneTextLine5.Width) / (m_Bloc.TailleCol5 - (2 * _MarginText)))) +
                System.Text.RegularExpressions.Regex.Matches(_it.ValeurCol5, System.Environment.NewLine).Count
            If MultiplicateurTepMesure > multiplicateurHauteurLigne Then
                multiplicateurHauteurLigne = MultiplicateurTepMesure
            End If
        End If
        If m_Bloc.TailleCol6 > 0 AndAlso Not String.IsNullOrEmpty(_it.ValeurCol6) Then
            MultiplicateurTepMesure = (Math.Ceiling((coloneLargeurLigneTextLine6.Width) / (m_Bloc.TailleCol6 - (2 * _MarginText)))) +
                System.Text.RegularExpressions.Regex.Matches(_it.ValeurCol6, System.Environment.NewLine).Count
            If MultiplicateurTepMesure > multiplicateurHauteurLigne Then
                multiplicateurHauteurLigne = MultiplicateurTepMesure
            End If
        End If
        If m_Bloc.TailleCol7 > 0 AndAlso Not String.IsNullOrEmpty(_it.ValeurCol7) Then
            MultiplicateurTepMesure = (Math.Ceiling((coloneLargeurLigneTextLine7.Width) / (m_Bloc.TailleCol7 - (2 * _MarginText)))) +
                System.Text.RegularExpressions.Regex.Matches(_it.ValeurCol7, System.Environment.NewLine).Count
            If MultiplicateurTepMesure > multiplicateurHauteurLigne Then
                multiplicateurHauteurLigne = MultiplicateurTepMesure
            End If
        End If
        If m_Bloc.TailleCol8 > 0 AndAlso Not String.IsNullOrEmpty(_it.ValeurCol8) Then
            ' Column 8 subtracts the margin only once, so its usable width is one margin wider
            ' than the other columns'. A 60 wide column with margin 2 divides by 58 instead of 56.
            MultiplicateurTepMesure = (Math.Ceiling((coloneLargeurLigneTextLine8.Width) / (m_Bloc.TailleCol8 - (_MarginText)))) +
                System.Text.RegularExpressions.Regex.Matches(_it.ValeurCol8, System.Environment.NewLine).Count
            If MultiplicateurTepMesure > multiplicateurHauteurLigne Then
                multiplicateurHauteurLigne = MultiplicateurTepMesure
            End If
        End If
        If m_Bloc.TailleCol9 > 0 AndAlso Not String.IsNullOrEmpty(_it.ValeurCol9) Then
            MultiplicateurTepMesure = (Math.Ceiling((coloneLargeurLigneTextLine9.Width) / (m_Bloc.TailleCol9 - (2 * _MarginText)))) +
                System.Text.RegularExpressions.Regex.Matches(_it.ValeurCol9, System.Environment.NewLine).Count
            If MultiplicateurTepMesure > multiplicateurHauteurLigne Then
                multiplicateurHauteurLigne = MultiplicateurTepMesure
            End If
        End If
        If m_Bloc.TailleCol10 > 0 AndAlso Not String.IsNullOrEmpty(_it.ValeurCol10) Then
            MultiplicateurTepMesure = (Math.Ceiling((coloneLargeurLigneTextLine10.Width) / (m_Bloc.TailleCol10 - (2 * _MarginText)))) +
                System.Text.RegularExpressions.Regex.Matches(_it.ValeurCol10, System.Environment.NewLine).Count
            If MultiplicateurTepMesure > multiplicateurHauteurLigne Then
                multiplicateurHauteurLigne = MultiplicateurTepMesure
            End If
        End If
        If m_Bloc.TailleCol11 > 0 AndAlso Not String.IsNullOrEmpty(_it.ValeurCol11) Then
            MultiplicateurTepMesure = (Math.Ceiling((coloneLargeurLigneTextLine11.Width) / (m_Bloc.TailleCol11 - (2 * _MarginText)))) +
                System.Text.RegularExpressions.Regex.Matches(_it.ValeurCol11, System.Environment.NewLine).Count
            If MultiplicateurTepMesure > multiplicateurHauteurLigne Then
                multiplicateurHauteurLigne = MultiplicateurTepMesure
            End If
        End If
        If m_Bloc.TailleCol12 > 0 AndAlso Not String.IsNullOrEmpty(_it.ValeurCol12) Then
            MultiplicateurTepMesure = (Math.Ceiling((coloneLargeurLigneTextLine12.Width) / (m_Bloc.TailleCol12 - (2 * _MarginText)))) +
                System.Text.RegularExpressions.Regex.Matches(_it.ValeurCol12, System.Environment.NewLine).Count
            If MultiplicateurTepMesure > multiplicateurHauteurLigne Then
                multiplicateurHauteurLigne = MultiplicateurTepMesure
            End If
        End If
        ' Narrows the count to Short for the caller; a count above 32767 makes Convert.ToInt16
        ' throw an OverflowException.
        Return Convert.ToInt16(multiplicateurHauteurLigne)
    End Function

#End Region


#End Region

#End Region

End Class
