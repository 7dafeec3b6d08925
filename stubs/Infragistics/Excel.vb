' Stand-in for Infragistics' Excel document library (Infragistics.Documents.Excel): thin wrappers that
' hand the real work to ClosedXML, only the members the add-in calls.

Namespace Infragistics.Documents.Excel

    ''' <summary>An Excel workbook. One made by New has no worksheets.</summary>
    Public Class Workbook

        Friend ReadOnly Book As ClosedXML.Excel.XLWorkbook
        Private ReadOnly _worksheets As WorksheetCollection

        ''' <summary>Raised after a cell is written, rows are inserted or a sheet is removed, so a
        ''' spreadsheet control showing the workbook can refresh.</summary>
        Friend Event Changed As EventHandler

        Public Sub New()
            Me.New(New ClosedXML.Excel.XLWorkbook())
        End Sub

        Private Sub New(book As ClosedXML.Excel.XLWorkbook)
            Me.Book = book
            Me._worksheets = New WorksheetCollection(Me)
        End Sub

        ''' <summary>Reads the file into memory, so the file is neither kept open nor needed later.</summary>
        Public Shared Function Load(fileName As String) As Workbook
            Dim stream As New System.IO.MemoryStream(System.IO.File.ReadAllBytes(fileName))
            Return New Workbook(New ClosedXML.Excel.XLWorkbook(stream))
        End Function

        ''' <summary>Writes the whole workbook as xlsx each time. ClosedXML takes what it saved to as
        ''' the base of its next save, so it saves to a stream kept in memory, never to a file that
        ''' may be gone later. ClosedXML cannot write a workbook without sheets, so an empty workbook
        ''' is written with one blank sheet, which is removed again afterwards.</summary>
        Public Sub Save(fileName As String)
            Dim blank As ClosedXML.Excel.IXLWorksheet = Nothing
            If Me.Book.Worksheets.Count = 0 Then blank = Me.Book.Worksheets.Add("Sheet1")
            Try
                Dim stream As New System.IO.MemoryStream()
                Me.Book.SaveAs(stream)
                System.IO.File.WriteAllBytes(fileName, stream.ToArray())
            Finally
                If blank IsNot Nothing Then blank.Delete()
            End Try
        End Sub

        Public ReadOnly Property Worksheets As WorksheetCollection
            Get
                Return Me._worksheets
            End Get
        End Property

        Friend Sub OnChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

    End Class

    ''' <summary>The worksheets of a workbook, found by name.</summary>
    Public Class WorksheetCollection

        Private ReadOnly _workbook As Workbook

        Friend Sub New(workbook As Workbook)
            Me._workbook = workbook
        End Sub

        ''' <summary>Throws KeyNotFoundException when the workbook has no sheet of that name.</summary>
        Default Public ReadOnly Property Item(name As String) As Worksheet
            Get
                Dim sheet As ClosedXML.Excel.IXLWorksheet = Nothing
                If Not Me._workbook.Book.TryGetWorksheet(name, sheet) Then
                    Throw New System.Collections.Generic.KeyNotFoundException(String.Format("The workbook has no worksheet named '{0}'.", name))
                End If
                Return New Worksheet(Me._workbook, sheet)
            End Get
        End Property

        Public Function Exists(name As String) As Boolean
            Dim sheet As ClosedXML.Excel.IXLWorksheet = Nothing
            Return Me._workbook.Book.TryGetWorksheet(name, sheet)
        End Function

        Public Sub Remove(worksheet As Worksheet)
            worksheet.Sheet.Delete()
            Me._workbook.OnChanged()
        End Sub

    End Class

    Public Class Worksheet

        Friend ReadOnly Workbook As Workbook
        Friend ReadOnly Sheet As ClosedXML.Excel.IXLWorksheet

        Friend Sub New(workbook As Workbook, sheet As ClosedXML.Excel.IXLWorksheet)
            Me.Workbook = workbook
            Me.Sheet = sheet
        End Sub

        Public ReadOnly Property Rows As WorksheetRowCollection
            Get
                Return New WorksheetRowCollection(Me)
            End Get
        End Property

        ''' <summary>The cell at an A1 reference such as "B12".</summary>
        Public Function GetCell(address As String) As WorksheetCell
            Return New WorksheetCell(Me, Me.Sheet.Cell(address))
        End Function

    End Class

    Public Class WorksheetRowCollection

        Private ReadOnly _worksheet As Worksheet

        Friend Sub New(worksheet As Worksheet)
            Me._worksheet = worksheet
        End Sub

        ''' <summary>Inserts count blank rows at the zero-based row index, pushing that row and the
        ''' ones below it down: Insert(5, 1) inserts before Excel's row 6.</summary>
        Public Sub Insert(index As Integer, count As Integer)
            Me._worksheet.Sheet.Row(index + 1).InsertRowsAbove(count)
            Me._worksheet.Workbook.OnChanged()
        End Sub

    End Class

    Public Class WorksheetCell

        Private ReadOnly _worksheet As Worksheet
        Private ReadOnly _cell As ClosedXML.Excel.IXLCell

        Friend Sub New(worksheet As Worksheet, cell As ClosedXML.Excel.IXLCell)
            Me._worksheet = worksheet
            Me._cell = cell
        End Sub

        ''' <summary>Nothing for an empty cell, else a String, Boolean, Double, DateTime or TimeSpan
        ''' (an error value reads as its text, e.g. "#N/A").</summary>
        Public Property Value As Object
            Get
                Return ToObject(Me._cell.Value)
            End Get
            Set(value As Object)
                If value Is Nothing Then
                    Me._cell.Value = ClosedXML.Excel.Blank.Value
                Else
                    Me._cell.Value = ClosedXML.Excel.XLCellValue.FromObject(value, System.Globalization.CultureInfo.InvariantCulture)
                End If
                Me._worksheet.Workbook.OnChanged()
            End Set
        End Property

        Friend Shared Function ToObject(value As ClosedXML.Excel.XLCellValue) As Object
            Select Case value.Type
                Case ClosedXML.Excel.XLDataType.Blank
                    Return Nothing
                Case ClosedXML.Excel.XLDataType.Boolean
                    Return value.GetBoolean()
                Case ClosedXML.Excel.XLDataType.Number
                    Return value.GetNumber()
                Case ClosedXML.Excel.XLDataType.Text
                    Return value.GetText()
                Case ClosedXML.Excel.XLDataType.DateTime
                    Return value.GetDateTime()
                Case ClosedXML.Excel.XLDataType.TimeSpan
                    Return value.GetTimeSpan()
                Case Else
                    Return value.ToString(System.Globalization.CultureInfo.InvariantCulture)
            End Select
        End Function

    End Class

End Namespace
