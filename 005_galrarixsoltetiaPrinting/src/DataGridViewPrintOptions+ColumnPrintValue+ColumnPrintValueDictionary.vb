' Keeps the print layout for each column of a grid: a left position, a scaled width and an include
' flag, all keyed by the column object. The constructor creates the entries once. InitValues,
' called with a page's event arguments, lays the columns out left to right in display order,
' scales the widths to the margins when asked, and records the tallest wrapped header. The drawing
' code then reads Left, Width, MaxHeaderHeight and IsColumnToPrint from this same instance.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Printing
''' <summary>
''' Layout slot for one column. Print defaults to True, so a caller excludes a column by setting it
''' to False before InitValues runs.
''' </summary>
Public Class ColumnPrintValue
	Public Sub New()
	End Sub

	Public Property Left() As Integer
		Get
			Return m_Left
		End Get
		Set(ByVal Value As Integer)
			m_Left = Value
		End Set
	End Property
	Private m_Left As Integer = 0

	Public Property Width() As Integer
		Get
			Return m_Width
		End Get
		Set(ByVal Value As Integer)
			m_Width = Value
		End Set
	End Property
	Private m_Width As Integer = 0

	Public Property Print() As Boolean
		Get
			Return m_Print
		End Get
		Set(ByVal Value As Boolean)
			m_Print = Value
		End Set
	End Property
	Private m_Print As Boolean = True

End Class

Public Class ColumnPrintValueDictionary
    Inherits Dictionary(Of DataGridViewColumn, ColumnPrintValue)

    Private m_MaxHeaderHeight As Single

    ''' <summary>
    ''' Entries exist only for columns present at construction, and indexing with any other column
    ''' raises KeyNotFoundException.
    ''' </summary>
    Public Sub New(ByVal columns As DataGridViewColumnCollection)
        '
        ' create the columns PrintValue
        '
        For Each column As DataGridViewColumn In columns
            Me.Add(column, New ColumnPrintValue())
        Next

    End Sub

    Public ReadOnly Property MaxHeaderHeight() As Integer
        Get
            Return CInt(m_MaxHeaderHeight)
        End Get
    End Property

    Public Sub InitValues(ByVal e As PrintPageEventArgs, ByVal fitToPageWidth As Boolean)
        m_MaxHeaderHeight = 0

        ' Columns sit edge to edge from the left margin, and a hidden or excluded column gets
        ' width 0. Example: margin 100 and widths 300, 0 and 500 give lefts 100, 400 and 400.
        Dim left As Integer = e.MarginBounds.Left

        Dim columns As List(Of DataGridViewColumn) = Me.GetColumnsOrdered()

        Dim ratio As Double = GetRatio(columns, fitToPageWidth, e.MarginBounds.Width)

        For Each column As DataGridViewColumn In columns
            Me(column).Left = left
            If column.Visible And Me(column).Print Then
                Me(column).Width = CInt((ratio * column.Width))
            Else
                Me(column).Width = 0
            End If

            left += Me(column).Width

            '
            ' calculate MaxHeaderHeight
            '
            Dim headerHeight As Single = GetHeaderHeight(e, column)
            ' The header is wrapped to the width assigned just above, so this step must follow it.
            ' A narrower scaled column can give a taller header, and the tallest header sets the
            ' shared height.
            If m_MaxHeaderHeight < headerHeight Then
                m_MaxHeaderHeight = headerHeight
            End If
        Next

    End Sub

    ''' <summary>
    ''' Page width over the summed printable widths, e.g. 800 / 400 = 2.0, which doubles each
    ''' column. Without fitting, or with nothing printable, the factor is 1, which also avoids
    ''' dividing by zero.
    ''' </summary>
    Private Function GetRatio(ByVal lst As List(Of DataGridViewColumn), ByVal fitToPageWidth As Boolean, ByVal pageWidth As Integer) As Double
        If fitToPageWidth Then
            Dim totalWidth As Integer = GetTotalWidth(lst)
            If totalWidth <> 0 Then
                Return pageWidth / totalWidth
            End If
        End If

        Return 1
    End Function

    ''' <summary>
    ''' Returns a new list sorted by DisplayIndex, so the printout follows the on-screen column
    ''' order rather than collection order.
    ''' </summary>
    Public Function GetColumnsOrdered() As List(Of DataGridViewColumn)
        Dim lst As New List(Of DataGridViewColumn)
        lst.AddRange(Me.Keys)
        lst.Sort(New Comparison(Of DataGridViewColumn)(AddressOf CompareByDisplayIndex))
        Return lst
    End Function

    Private Function GetTotalWidth(ByVal lst As List(Of DataGridViewColumn)) As Integer
        Dim totalWidth As Integer = 0
        For Each column As DataGridViewColumn In lst
            If IsColumnToPrint(column) Then
                totalWidth += column.Width
            End If
        Next

        Return totalWidth
    End Function

    Private Function GetHeaderHeight(ByVal e As PrintPageEventArgs, ByVal column As DataGridViewColumn) As Single
        Dim s As String = column.HeaderText
        Dim f As Font = column.InheritedStyle.Font
        Dim w As Integer = Me(column).Width

        Dim sizeF As SizeF = e.Graphics.MeasureString(s, f, w)

        Return (sizeF.Height)
    End Function

    Private Shared Function CompareByDisplayIndex(ByVal c1 As DataGridViewColumn, ByVal c2 As DataGridViewColumn) As Integer
        Return c1.DisplayIndex.CompareTo(c2.DisplayIndex)
    End Function

    ''' <summary>
    ''' Visible in the grid and not excluded through Print. This one test governs width totals,
    ''' headers and cells.
    ''' </summary>
    Public Function IsColumnToPrint(ByVal column As DataGridViewColumn) As Boolean
        Return (column.Visible And Me(column).Print)
    End Function
End Class
