' Stand-in for the Infragistics UltraWinGrid grid (a commercial library not available here), written
' from the callers in src/ with only the members they use: it shows its DataSource in a
' DataGridView, hides columns by key, counts rows and cells, and prints through PrintPreview.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms

Namespace Infragistics.Win.UltraWinGrid
    Public Enum AutoFitStyle
        ExtendLastColumn
    End Enum

    Public Enum CellClickAction
        RowSelect
    End Enum

    Public Enum ColumnAutoSizeMode
        None
    End Enum

    Public Enum ColumnSizingArea
        EntireColumn
    End Enum

    Public Enum FilterOperandStyle
        Edit
    End Enum

    Public Enum FilterOperatorLocation
        WithOperand
    End Enum

    Public Enum FilterUIType
        HeaderIcons
    End Enum

    Public Enum HeaderClickAction
        SortMulti
    End Enum

    Public Enum RowFilterAction
        AppearancesOnly
    End Enum

    Public Enum RowFilterMode
        AllRowsInBand
    End Enum

    Public Enum SelectType
        Extended
    End Enum

    Public Enum ScrollBounds
        ScrollToLastItem
    End Enum

    Public Enum ScrollStyle
        Immediate
    End Enum

    Public Enum ViewStyleBand
        OutlookGroupBy
    End Enum

    Public Class AfterRowFilterChangedEventArgs
        Inherits EventArgs
    End Class

    Public Class UltraGrid
        Inherits UserControl
        Implements ISupportInitialize

        Friend ReadOnly View As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}
        Public ReadOnly Property DisplayLayout As New UltraGridLayout(Me)
        Public ReadOnly Property Rows As New RowsCollection(Me)
        Public Property UseOsThemes As DefaultableBoolean

        Public Sub New()
            Controls.Add(View)
        End Sub

        Public Property DataSource As Object
            Get
                Return View.DataSource
            End Get
            Set(value As Object)
                View.DataSource = value
            End Set
        End Property

        ''' <summary>The DataGridView binds as soon as DataSource is set, so there is nothing left to bind.</summary>
        Public Sub DataBind()
        End Sub

        ''' <summary>The visible columns in the order they are shown: what export and print write.</summary>
        Friend Function VisibleColumns() As List(Of DataGridViewColumn)
            Return View.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
        End Function

        ''' <summary>Shows the visible columns and rows in a print preview, from which they can be printed.</summary>
        Public Sub PrintPreview()
            Using document As New GridPrintDocument(Me), dialog As New PrintPreviewDialog With {.Document = document}
                dialog.ShowDialog(Me)
            End Using
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class UltraGridLayout
        Private ReadOnly grid As UltraGrid

        Friend Sub New(grid As UltraGrid)
            Me.grid = grid
        End Sub

        Public Property Appearance As Appearance
        Public Property AutoFitStyle As AutoFitStyle
        Public Property DefaultSelectedBackColor As Color
        Public ReadOnly Property GroupByBox As New GroupByBox
        Public Property MaxColScrollRegions As Integer
        Public Property MaxRowScrollRegions As Integer
        ''' <summary>
        ''' Unlike Infragistics, where these Override settings change how the grid looks and
        ''' behaves, this stub only stores them, and nothing it holds reaches the DataGridView.
        ''' </summary>
        Public ReadOnly Property Override As New UltraGridOverride
        Public Property ScrollBounds As ScrollBounds
        Public Property ScrollStyle As ScrollStyle
        Public Property ViewStyleBand As ViewStyleBand

        ''' <summary>The grid shows a flat table, so band 0 is the only band.</summary>
        Public ReadOnly Property Bands(index As Integer) As UltraGridBand
            Get
                ' Infragistics gives one band for each level of hierarchical data, but this stub
                ' has only band 0 and throws for any other index.
                If index <> 0 Then Throw New ArgumentOutOfRangeException(NameOf(index))
                Return New UltraGridBand(grid)
            End Get
        End Property
    End Class

    Public Class UltraGridBand
        Private ReadOnly grid As UltraGrid

        Friend Sub New(grid As UltraGrid)
            Me.grid = grid
        End Sub

        Public ReadOnly Property Columns(key As String) As UltraGridColumn
            Get
                Dim column = grid.View.Columns(key)
                If column Is Nothing Then Throw New ArgumentException("Key not found: " & key, NameOf(key))
                Return New UltraGridColumn(column)
            End Get
        End Property
    End Class

    Public Class UltraGridColumn
        Private ReadOnly column As DataGridViewColumn

        Friend Sub New(column As DataGridViewColumn)
            Me.column = column
        End Sub

        Public Property Hidden As Boolean
            Get
                Return Not column.Visible
            End Get
            Set(value As Boolean)
                column.Visible = Not value
            End Set
        End Property
    End Class

    Public Class GroupByBox
        Public Property Appearance As Appearance
        Public Property PromptAppearance As Appearance
    End Class

    Public Class UltraGridOverride
        Public Property AllowRowFiltering As DefaultableBoolean
        Public Property BorderStyleHeader As UIElementBorderStyle
        Public Property CardAreaAppearance As Appearance
        Public Property CellClickAction As CellClickAction
        Public Property ColumnAutoSizeMode As ColumnAutoSizeMode
        Public Property ColumnSizingArea As ColumnSizingArea
        Public Property FilterOperandStyle As FilterOperandStyle
        Public Property FilterOperatorLocation As FilterOperatorLocation
        Public Property FilterRowPrompt As String
        Public Property FilterUIType As FilterUIType
        Public Property HeaderAppearance As Appearance
        Public Property HeaderClickAction As HeaderClickAction
        Public Property HotTrackRowAppearance As Appearance
        Public Property RowAlternateAppearance As Appearance
        Public Property RowAppearance As Appearance
        Public Property RowFilterAction As RowFilterAction
        Public Property RowFilterMode As RowFilterMode
        Public Property RowSelectors As DefaultableBoolean
        Public Property SelectedRowAppearance As Appearance
        Public Property SelectTypeRow As SelectType
    End Class

    Public Class RowsCollection
        Private ReadOnly grid As UltraGrid

        Friend Sub New(grid As UltraGrid)
            Me.grid = grid
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return grid.View.Rows.Count
            End Get
        End Property

        ''' <summary>The stand-in filters no rows, so every row is filtered in.</summary>
        Public ReadOnly Property FilteredInRowCount As Integer
            Get
                ' Infragistics counts only the rows that pass the column filters, but this stub
                ' applies no filter, so it always returns the full row count.
                Return Count
            End Get
        End Property

        ''' <summary>
        ''' Infragistics returns an UltraGridRow here, but this stub returns the underlying
        ''' DataGridViewRow, so its Cells follow the DataGridView API.
        ''' </summary>
        Default Public ReadOnly Property Item(index As Integer) As DataGridViewRow
            Get
                Return grid.View.Rows(index)
            End Get
        End Property
    End Class

    ''' <summary>Prints the grid's visible column headers and rows, as many rows a page as fit.</summary>
    Friend Class GridPrintDocument
        Inherits PrintDocument

        Private ReadOnly grid As UltraGrid
        Private nextRow As Integer

        Public Sub New(grid As UltraGrid)
            Me.grid = grid
        End Sub

        Protected Overrides Sub OnBeginPrint(e As PrintEventArgs)
            MyBase.OnBeginPrint(e)
            nextRow = 0
        End Sub

        Protected Overrides Sub OnPrintPage(e As PrintPageEventArgs)
            MyBase.OnPrintPage(e)
            Dim columns = grid.VisibleColumns()
            Dim bounds = e.MarginBounds
            Dim width = bounds.Width / Math.Max(1, columns.Count)
            Dim height = grid.Font.GetHeight(e.Graphics) + 4
            Dim y As Single = bounds.Top
            DrawLine(e.Graphics, columns.ConvertAll(Function(c) c.HeaderText), bounds.Left, y, width, height)
            y += height
            While nextRow < grid.View.Rows.Count AndAlso y + height <= bounds.Bottom
                Dim cells = grid.View.Rows(nextRow).Cells
                DrawLine(e.Graphics, columns.ConvertAll(Function(c) Convert.ToString(cells(c.Index).FormattedValue)), bounds.Left, y, width, height)
                y += height
                nextRow += 1
            End While
            e.HasMorePages = nextRow < grid.View.Rows.Count
        End Sub

        Private Sub DrawLine(graphics As Graphics, texts As List(Of String), left As Single, top As Single, width As Single, height As Single)
            For i = 0 To texts.Count - 1
                Dim cell As New RectangleF(left + i * width, top, width, height)
                graphics.DrawRectangle(Pens.Gray, cell.X, cell.Y, cell.Width, cell.Height)
                graphics.DrawString(texts(i), grid.Font, Brushes.Black, cell)
            Next
        End Sub
    End Class
End Namespace
