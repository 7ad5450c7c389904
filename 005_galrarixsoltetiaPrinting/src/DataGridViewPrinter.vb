' Prints a grid through a PrintDocument, one page per PrintPage event. BeginPrint resets the page
' counter. On the first page, the shared column dictionary computes lefts, widths and header
' height, and the row cursor restarts at 0. Each page draws a title and date line above the top
' margin, then the column header row, then as many rows as fit above the bottom margin, moving y
' down by reference through the drawing methods. The row cursor persists between events, so the
' next page resumes at the row that did not fit, and unknown cell types go to DrawCellEvent
' handlers.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Printing
Public Class DataGridViewPrinter

    ''' <summary>
    ''' Declared WithEvents so that the Handles clauses below attach the print handlers; callers
    ''' print or preview through Document.
    ''' </summary>
    Private WithEvents m_doc As New PrintDocument()
    Public ReadOnly Property Document() As PrintDocument
        Get
            Return Me.m_doc
        End Get
    End Property

    Private m_grid As DataGridView
    Public ReadOnly Property Grid() As DataGridView
        Get
            Return m_grid
        End Get
    End Property

    Private m_options As New DataGridViewPrintOptions()
    ''' <summary>
    ''' Assigning Nothing restores the default options. Landscape is copied to the page settings
    ''' only here, so later changes to Landscape on the same object do not reach the document.
    ''' </summary>
    Public Property Options() As DataGridViewPrintOptions
        Get
            Return m_options
        End Get
        Set(ByVal Value As DataGridViewPrintOptions)
            m_options = Value

            If (m_options Is Nothing) Then
                m_options = New DataGridViewPrintOptions()
            End If

            m_doc.DefaultPageSettings.Landscape = m_options.Landscape
        End Set
    End Property

    ''' <summary>
    ''' Built once from the grid's columns in the constructor and laid out again on the first page
    ''' of each print job.
    ''' </summary>
    Private m_columns As ColumnPrintValueDictionary

    ''' <summary>
    ''' Index of the next grid row to consider. It is kept between PrintPage events so that
    ''' pagination resumes where the previous page stopped.
    ''' </summary>
    Private rowIndex As Integer
    ''' <summary>
    ''' Only the value 1 matters, because it triggers the first-page layout; each overflowing page
    ''' raises it.
    ''' </summary>
    Private pageNumber As Integer

    Private formatText As StringFormat
    Private formatCombo As StringFormat

    Public Sub New(ByVal _grid As DataGridView)
        m_grid = _grid
        m_columns = New ColumnPrintValueDictionary(m_grid.Columns)
        Me.InitializeFormats()

    End Sub


    ''' <summary>
    ''' Runs before every print job, so printing the same document again lays out anew and starts
    ''' from row 0.
    ''' </summary>
    Private Sub m_doc_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles m_doc.BeginPrint
        pageNumber = 1
    End Sub

    Private Sub m_doc_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles m_doc.PrintPage

        ' Layout uses the first page's margins and graphics, and later pages reuse those values.
        If pageNumber = 1 Then
            '
            ' initializes the size values
            '
            m_columns.InitValues(e, m_options.FitToPageWidth)
            rowIndex = 0
        End If

        ' Passed by reference to the header and row drawers, each of which moves it down by the
        ' height it used.
        Dim y As Integer = e.MarginBounds.Top

        Me.DrawHeader(e)

        Me.DrawColumnsHeader(e, y)

        '
        ' for each row
        '
        While rowIndex < m_grid.RowCount

            '
            ' rowIndex indexes the currently printing row
            '

            Dim row As DataGridViewRow = m_grid.Rows(rowIndex)

            '
            ' if all rows selected OR current row selected
            '
            If (Not row.IsNewRow And (m_options.PrintAllRows Or row.Selected)) Then
                '
                ' if get to end of page, break loop
                '
                If y + row.Height > e.MarginBounds.Bottom Then
                    ' The row that did not fit is not counted, so rowIndex still points at it and
                    ' it opens the next page. Example: bottom 1000, y 985 and row height 22 give
                    ' 1007, which overflows.
                    pageNumber += 1
                    e.HasMorePages = True
                    Return
                End If

                Me.DrawRow(e, row, y)
            End If

            ' Skipped rows, meaning the new-row placeholder or unselected rows when PrintAllRows
            ' is off, advance the cursor without taking space.
            rowIndex += 1
        End While

    End Sub

    Private Sub m_doc_EndPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles m_doc.EndPrint
    End Sub


#Region "DrawHeader"
    ''' <summary>
    ''' The title is drawn left-aligned, raised above the top margin by its measured height plus 13
    ''' units. The date and time are right-aligned on the same line. The bold font is derived from
    ''' the grid font and disposed on exit.
    ''' </summary>
    Private Sub DrawHeader(ByVal e As PrintPageEventArgs)
        Using fontHeader As New Font(m_grid.Font, FontStyle.Bold)

        Dim s As String = m_options.TitleToPrint
        Dim size As SizeF = e.Graphics.MeasureString(s, fontHeader, e.MarginBounds.Width)
        Dim x As Single = e.MarginBounds.Left
        Dim y As Single = e.MarginBounds.Top - size.Height - 13
        e.Graphics.DrawString(s, fontHeader, Brushes.Black, x, y)

        s = Now.ToLongDateString + " " + Now.ToShortTimeString
        size = e.Graphics.MeasureString(s, fontHeader, e.MarginBounds.Width)
        ' Right alignment puts the text at the left margin plus the unused width, e.g. margin 100,
        ' width 800 and text 200 wide give x = 700.
        x = e.MarginBounds.Left + (e.MarginBounds.Width - size.Width)
        y = y
        e.Graphics.DrawString(s, fontHeader, Brushes.Black, x, y)
        End Using

    End Sub
#End Region

#Region "DrawColumnsHeader"
    ''' <summary>
    ''' Each printable column gets a gray, bordered box at its computed Left and Width, with text
    ''' vertically centered and trimmed with an ellipsis.
    ''' </summary>
    Private Sub DrawColumnsHeader(ByVal e As PrintPageEventArgs, ByRef y As Integer)

        For Each column As DataGridViewColumn In m_columns.GetColumnsOrdered()

            If m_columns.IsColumnToPrint(column) Then
                '
                ' draw header
                '
                Dim rect As New Rectangle(m_columns(column).Left, _
                                          e.MarginBounds.Top, _
                                          m_columns(column).Width, _
                                          m_columns.MaxHeaderHeight)

                '
                ' draw background
                '
                e.Graphics.FillRectangle(Brushes.LightGray, rect)

                '
                ' draw border
                '
                e.Graphics.DrawRectangle(Pens.Black, rect)

                '
                ' draw text
                '
                Using brush As New SolidBrush(column.InheritedStyle.ForeColor)
                    e.Graphics.DrawString(column.HeaderText, _
                                          column.InheritedStyle.Font, _
                                          brush, _
                                          rect, _
                                          formatText)
                End Using

            End If
        Next

        ' All header boxes share MaxHeaderHeight, so the rows start below the tallest header.
        y += m_columns.MaxHeaderHeight
    End Sub
#End Region


#Region "DrawColumnsCells"

    ''' <summary>
    ''' Cells are visited in collection order, but each is placed at its column's computed Left, so
    ''' the paper keeps display order.
    ''' </summary>
    Private Sub DrawRow(ByVal e As PrintPageEventArgs, ByVal row As DataGridViewRow, ByRef y As Integer)

        '
        ' draw columns cells
        '
        For Each cell As DataGridViewCell In row.Cells
            Dim column As DataGridViewColumn = cell.OwningColumn
            If (m_columns.IsColumnToPrint(column)) Then
                '
                ' cell location and dimensions
                '
                Dim CellRect As New RectangleF(m_columns(column).Left, _
                                               y, _
                                               m_columns(column).Width, _
                                               row.Height)

                '
                ' cell text
                '
                Me.DrawCell(e, row, y, cell, CellRect)

                '
                ' cell borders
                '
                DrawCellBorder(e, CellRect)
            End If
        Next

        ' Rows keep their on-screen height; only column widths are scaled.
        y += row.Height
    End Sub

    Private Sub DrawCell(ByVal e As PrintPageEventArgs, ByVal row As DataGridViewRow, ByVal y As Integer, ByVal cell As DataGridViewCell, ByVal cellRect As RectangleF)

        Dim column As DataGridViewColumn = cell.OwningColumn

        '
        ' Draws the cell depends on its type
        '
        If ((column.GetType() Is GetType(DataGridViewTextBoxColumn)) Or (column.GetType() Is GetType(DataGridViewLinkColumn)) Or (column.GetType() Is GetType(DataGridViewComboBoxColumn))) Then
            DrawCell_Text(e, cell, cellRect)
        ElseIf (column.GetType() Is GetType(DataGridViewButtonColumn)) Then
            DrawCell_Button(e, DirectCast(cell, DataGridViewButtonCell), cellRect)
        ElseIf (column.GetType() Is GetType(DataGridViewCheckBoxColumn)) Then
            DrawCell_CheckBox(e, DirectCast(cell, DataGridViewCheckBoxCell), cellRect)
        ElseIf (column.GetType() Is GetType(DataGridViewImageColumn)) Then
            DrawCell_Image(e, DirectCast(cell, DataGridViewImageCell), cellRect)
        Else
            ' With no handler attached, nothing is drawn inside the cell, though DrawRow still
            ' draws its border afterwards.
            RaiseEvent DrawCellEvent(Me, New DrawCellEventArgs(e, cell, cellRect))
        End If

    End Sub

    Private Sub DrawCell_Text(ByVal e As PrintPageEventArgs, ByVal cell As DataGridViewCell, ByVal cellRect As RectangleF)
        If (cell.FormattedValue IsNot Nothing) Then
            ' A new StringFormat per cell follows the cell's own alignment, and both it and the
            ' brush are disposed after drawing.
            Using brush As New SolidBrush(cell.InheritedStyle.ForeColor), format As StringFormat = GetStringFormat(cell.InheritedStyle.Alignment)
                e.Graphics.DrawString(cell.FormattedValue.ToString(), _
                                      cell.InheritedStyle.Font, _
                                      brush, _
                                      cellRect, _
                                      format)
            End Using
        End If
    End Sub

    Private Sub DrawCell_Button(ByVal e As PrintPageEventArgs, ByVal cell As DataGridViewButtonCell, ByVal cellRect As RectangleF)
        ' The button face fills the whole cell. The caption is the raw Value converted to a
        ' string, so Nothing prints as empty.
        ControlPaint.DrawButton(e.Graphics, Rectangle.Round(cellRect), ButtonState.Normal)

        Using brush As New SolidBrush(cell.InheritedStyle.ForeColor)
            e.Graphics.DrawString(Convert.ToString(cell.Value), _
                                  cell.InheritedStyle.Font, _
                                  brush, _
                                  cellRect, _
                                  formatText)
        End Using
    End Sub

    Private Sub DrawCell_CheckBox(ByVal e As PrintPageEventArgs, ByVal cell As DataGridViewCheckBoxCell, ByVal cellRect As RectangleF)
        ' Nothing and database null count as unchecked.
        Dim val As Boolean = Not Convert.IsDBNull(cell.Value) AndAlso CBool(cell.Value)

        Dim ButtonLocation As Rectangle

        ButtonLocation.Height = 14
        ButtonLocation.Width = 14
        ' Centers a fixed 14 by 14 box: cell X 100 and width 60 give 100 + (60 - 14) \ 2 = 123.
        ButtonLocation.X = CInt(cellRect.X) + (CInt(cellRect.Width) - ButtonLocation.Width) \ 2
        ButtonLocation.Y = CInt(cellRect.Y) + (CInt(cellRect.Height) - ButtonLocation.Height) \ 2

        If val Then
            ControlPaint.DrawCheckBox(e.Graphics, ButtonLocation, ButtonState.Checked)
        Else
            ControlPaint.DrawCheckBox(e.Graphics, ButtonLocation, ButtonState.Normal)
        End If
    End Sub

    Private Sub DrawCell_Image(ByVal e As PrintPageEventArgs, ByVal cell As DataGridViewImageCell, ByVal cellRect As RectangleF)
        Dim img As Image = CType(cell.FormattedValue, Image)

        If (img IsNot Nothing) Then
            ' The image is drawn at its natural size, centered. Example: an image 20 wide in a
            ' cell at X 100 with width 60 starts at 100 + 40 \ 2 = 120.
            Dim x As Integer = CInt(cellRect.X) + (CInt(cellRect.Width) - img.Width) \ 2
            Dim y As Integer = CInt(cellRect.Y) + (CInt(cellRect.Height) - img.Height) \ 2
            Dim imgRect As New Rectangle(x, y, img.Width, img.Height)
            e.Graphics.DrawImage(img, imgRect)
        End If
    End Sub

    Private Sub DrawCellBorder(ByVal e As PrintPageEventArgs, ByVal cellRect As RectangleF)
        e.Graphics.DrawRectangle(Pens.Black, cellRect.X, cellRect.Y, cellRect.Width, cellRect.Height)
    End Sub
#End Region

    ''' <summary>
    ''' formatText centers header and button text vertically and trims overflow with an ellipsis.
    ''' formatCombo adds no-wrap with the same trimming.
    ''' </summary>
    Private Sub InitializeFormats()
        formatText = New StringFormat()
        formatText.Alignment = StringAlignment.Near
        formatText.LineAlignment = StringAlignment.Center
        formatText.Trimming = StringTrimming.EllipsisCharacter

        formatCombo = New StringFormat()
        formatCombo.LineAlignment = StringAlignment.Center
        formatCombo.FormatFlags = StringFormatFlags.NoWrap
        formatCombo.Trimming = StringTrimming.EllipsisCharacter

    End Sub

    ''' <summary>
    ''' Maps the nine cell content alignments onto horizontal Alignment and vertical LineAlignment.
    ''' Any other value, such as NotSet, keeps the StringFormat defaults of Near and Near.
    ''' </summary>
    Private Function GetStringFormat(ByVal alignement As DataGridViewContentAlignment) As StringFormat
        Dim format As New StringFormat()
        format.Trimming = StringTrimming.EllipsisCharacter

        Select Case alignement
            Case DataGridViewContentAlignment.BottomCenter
                format.Alignment = StringAlignment.Center
                format.LineAlignment = StringAlignment.Far
            Case DataGridViewContentAlignment.BottomLeft
                format.Alignment = StringAlignment.Near
                format.LineAlignment = StringAlignment.Far
            Case DataGridViewContentAlignment.BottomRight
                format.Alignment = StringAlignment.Far
                format.LineAlignment = StringAlignment.Far
            Case DataGridViewContentAlignment.MiddleCenter
                format.Alignment = StringAlignment.Center
                format.LineAlignment = StringAlignment.Center
            Case DataGridViewContentAlignment.MiddleLeft
                format.Alignment = StringAlignment.Near
                format.LineAlignment = StringAlignment.Center
            Case DataGridViewContentAlignment.MiddleRight
                format.Alignment = StringAlignment.Far
                format.LineAlignment = StringAlignment.Center
            Case DataGridViewContentAlignment.TopCenter
                format.Alignment = StringAlignment.Center
                format.LineAlignment = StringAlignment.Near
            Case DataGridViewContentAlignment.TopLeft
                format.Alignment = StringAlignment.Near
                format.LineAlignment = StringAlignment.Near
            Case DataGridViewContentAlignment.TopRight
                format.Alignment = StringAlignment.Far
                format.LineAlignment = StringAlignment.Near
        End Select

        Return format
    End Function


    ''' <summary>
    ''' Given to DrawCellEvent handlers for column types without a built-in drawer. It carries the
    ''' page's event arguments for Graphics, the cell, and the rectangle already computed for it.
    ''' </summary>
    Public Class DrawCellEventArgs
        Inherits EventArgs

        Public Sub New(ByVal _e As PrintPageEventArgs, ByVal _cell As DataGridViewCell, ByVal _rect As RectangleF)
            m_e = _e
            m_Cell = _cell
            m_CellRect = _rect
        End Sub

        Public Property e() As PrintPageEventArgs
            Get
                Return Me.m_e
            End Get
            Set(ByVal Value As PrintPageEventArgs)
                Me.m_e = Value
            End Set
        End Property
        Private m_e As PrintPageEventArgs

        Public Property Cell() As DataGridViewCell
            Get
                Return Me.m_Cell
            End Get
            Set(ByVal Value As DataGridViewCell)
                Me.m_Cell = Value
            End Set
        End Property
        Private m_Cell As DataGridViewCell

        Public Property CellRect() As RectangleF
            Get
                Return Me.m_CellRect
            End Get
            Set(ByVal Value As RectangleF)
                Me.m_CellRect = Value
            End Set
        End Property
        Private m_CellRect As RectangleF

    End Class

    Public Delegate Sub DrawCellEventHandler(ByVal sender As Object, ByVal e As DrawCellEventArgs)

    ''' <summary>
    ''' Raised from DrawCell while printing; handlers draw inside CellRect, and the border is added
    ''' after they return.
    ''' </summary>
    Public Event DrawCellEvent As DrawCellEventHandler

End Class
