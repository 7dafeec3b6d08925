' Stand-in for Infragistics' UltraWinSpreadsheet control: a user control showing the cells of a workbook
' (one grid per worksheet), only the members the add-in calls.

Namespace Infragistics.Win.UltraWinSpreadsheet

    ''' <summary>Shows each worksheet of Workbook on a tab, as a grid of its used range. The grids
    ''' follow later changes made through the workbook, and cells edited in a grid are written back
    ''' to the workbook. FormulaBar shows the text of the current cell.</summary>
    Public Class UltraSpreadsheet
        Inherits System.Windows.Forms.UserControl
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly _sheets As New System.Windows.Forms.TabControl()
        Private ReadOnly _formulaBar As New System.Windows.Forms.TextBox()
        Private _workbook As Infragistics.Documents.Excel.Workbook
        Private _refreshPending As Boolean
        Private _filling As Boolean

        Public Sub New()
            Me._sheets.Dock = System.Windows.Forms.DockStyle.Fill
            Me._formulaBar.Dock = System.Windows.Forms.DockStyle.Top
            Me._formulaBar.ReadOnly = True
            ' The control added last is docked first, so the formula bar takes the top edge.
            Me.Controls.Add(Me._sheets)
            Me.Controls.Add(Me._formulaBar)
        End Sub

        Public Property Workbook As Infragistics.Documents.Excel.Workbook
            Get
                Return Me._workbook
            End Get
            Set(value As Infragistics.Documents.Excel.Workbook)
                If Me._workbook IsNot Nothing Then RemoveHandler Me._workbook.Changed, AddressOf Me.OnWorkbookChanged
                Me._workbook = value
                If value IsNot Nothing Then AddHandler value.Changed, AddressOf Me.OnWorkbookChanged
                Me.ShowWorkbook()
            End Set
        End Property

        Public ReadOnly Property FormulaBar As System.Windows.Forms.TextBox
            Get
                Return Me._formulaBar
            End Get
        End Property

        ''' <summary>Kept only; the stand-in offers no way to add or delete sheets.</summary>
        Public Property AllowAddWorksheet As Boolean

        ''' <summary>Kept only, like AllowAddWorksheet.</summary>
        Public Property AllowDeleteWorksheet As Boolean

        ''' <summary>Kept only.</summary>
        Public Property TextRenderingMode As Infragistics.Win.TextRenderingMode

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ''' <summary>Changes come in bursts (every cell written), so the grids are rebuilt once, after
        ''' the code making them has returned to the message loop.</summary>
        Private Sub OnWorkbookChanged(sender As Object, e As EventArgs)
            If Me._refreshPending OrElse Me.IsDisposed Then Return
            Me._refreshPending = True
            If Me.IsHandleCreated Then Me.BeginInvoke(New System.Windows.Forms.MethodInvoker(AddressOf Me.ShowWorkbook))
        End Sub

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            If Me._refreshPending Then Me.ShowWorkbook()
        End Sub

        Private Sub ShowWorkbook()
            Me._refreshPending = False
            Dim selected As String = If(Me._sheets.SelectedTab Is Nothing, Nothing, Me._sheets.SelectedTab.Text)
            Me._sheets.SuspendLayout()
            Dim oldPages As New System.Collections.Generic.List(Of System.Windows.Forms.TabPage)
            For Each page As System.Windows.Forms.TabPage In Me._sheets.TabPages
                oldPages.Add(page)
            Next
            Me._sheets.TabPages.Clear()
            For Each page As System.Windows.Forms.TabPage In oldPages
                page.Dispose()
            Next
            Me._formulaBar.Text = String.Empty
            If Me._workbook IsNot Nothing Then
                For Each sheet As ClosedXML.Excel.IXLWorksheet In Me._workbook.Book.Worksheets
                    Dim page As New System.Windows.Forms.TabPage(sheet.Name)
                    page.Controls.Add(Me.CreateGrid(sheet))
                    Me._sheets.TabPages.Add(page)
                    If sheet.Name = selected Then Me._sheets.SelectedTab = page
                Next
            End If
            Me._sheets.ResumeLayout()
        End Sub

        Private Function CreateGrid(sheet As ClosedXML.Excel.IXLWorksheet) As System.Windows.Forms.DataGridView
            Dim grid As New System.Windows.Forms.DataGridView()
            grid.Dock = System.Windows.Forms.DockStyle.Fill
            grid.AllowUserToAddRows = False
            grid.AllowUserToDeleteRows = False
            grid.Tag = sheet
            Dim lastRow As ClosedXML.Excel.IXLRow = sheet.LastRowUsed()
            Dim lastColumn As ClosedXML.Excel.IXLColumn = sheet.LastColumnUsed()
            ' A sheet with no used cells gets a grid with no rows or columns, and a grid never
            ' reaches past the last used row and column, so cells outside that range cannot be
            ' edited here. The real control instead shows an open-ended sheet of empty cells.
            If lastRow IsNot Nothing AndAlso lastColumn IsNot Nothing Then
                Me._filling = True
                grid.ColumnCount = lastColumn.ColumnNumber()
                For c As Integer = 1 To grid.ColumnCount
                    grid.Columns(c - 1).HeaderText = ClosedXML.Excel.XLHelper.GetColumnLetterFromNumber(c)
                    grid.Columns(c - 1).SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
                Next
                grid.RowCount = lastRow.RowNumber()
                For r As Integer = 1 To grid.RowCount
                    grid.Rows(r - 1).HeaderCell.Value = CStr(r)
                Next
                For Each cell As ClosedXML.Excel.IXLCell In sheet.CellsUsed()
                    grid(cell.Address.ColumnNumber - 1, cell.Address.RowNumber - 1).Value = CellText(cell)
                Next
                Me._filling = False
            End If
            AddHandler grid.CellValueChanged, AddressOf Me.OnGridCellValueChanged
            AddHandler grid.CurrentCellChanged, AddressOf Me.OnGridCurrentCellChanged
            Return grid
        End Function

        Private Shared Function CellText(cell As ClosedXML.Excel.IXLCell) As String
            Try
                Return cell.GetFormattedString()
            Catch ex As Exception
                Return cell.CachedValue.ToString()
            End Try
        End Function

        ''' <summary>Writes an edited cell back: empty text clears it, TRUE/FALSE and invariant
        ''' numbers are stored as such, anything else as text.</summary>
        Private Sub OnGridCellValueChanged(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs)
            If Me._filling OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim grid As System.Windows.Forms.DataGridView = DirectCast(sender, System.Windows.Forms.DataGridView)
            Dim cell As ClosedXML.Excel.IXLCell = DirectCast(grid.Tag, ClosedXML.Excel.IXLWorksheet).Cell(e.RowIndex + 1, e.ColumnIndex + 1)
            Dim text As String = CStr(grid(e.ColumnIndex, e.RowIndex).Value)
            Dim number As Double
            ' Edited text is stored only as a blank, a Boolean, a number or text, so text starting
            ' with "=" stays plain text here, whereas the real spreadsheet control enters it as a
            ' formula.
            If String.IsNullOrEmpty(text) Then
                cell.Value = ClosedXML.Excel.Blank.Value
            ElseIf String.Equals(text, "TRUE", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(text, "FALSE", StringComparison.OrdinalIgnoreCase) Then
                cell.Value = String.Equals(text, "TRUE", StringComparison.OrdinalIgnoreCase)
            ElseIf Double.TryParse(text, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, number) Then
                cell.Value = number
            Else
                cell.Value = text
            End If
        End Sub

        Private Sub OnGridCurrentCellChanged(sender As Object, e As EventArgs)
            Dim current As System.Windows.Forms.DataGridViewCell = DirectCast(sender, System.Windows.Forms.DataGridView).CurrentCell
            Me._formulaBar.Text = If(current Is Nothing, String.Empty, CStr(current.Value))
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso Me._workbook IsNot Nothing Then
                RemoveHandler Me._workbook.Changed, AddressOf Me.OnWorkbookChanged
            End If
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
