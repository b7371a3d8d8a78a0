' Stand-in for the third-party spreadsheet library and its two grid-to-sheet converters. The
' workbook is held in memory; SaveAs writes its first sheet's cells as tab-separated text (there is
' no spreadsheet file format here). The converters copy a grid's header and cell texts into a sheet.

Namespace Syncfusion.XlsIO

    Public Enum ExcelVersion
        Excel97to2003
        Excel2007
        Excel2010
        Excel2013
        Excel2016
        Xlsx
    End Enum

    ''' <summary>One cell or a block of cells of a sheet.</summary>
    Public Interface IRange
        ''' <summary>The text of the first cell; setting it sets every cell of the block.</summary>
        Property Value As String
        Property Number As Double
        Property NumberFormat As String
        ReadOnly Property Text As String
        ReadOnly Property Row As Integer
        ReadOnly Property Column As Integer
    End Interface

    Public Interface IWorksheet
        Property Name As String
        ReadOnly Property Range(row As Integer, column As Integer) As IRange
        ReadOnly Property Range(row As Integer, column As Integer, lastRow As Integer, lastColumn As Integer) As IRange
    End Interface

    Public Interface IWorksheets
        ReadOnly Property Count As Integer
        Default ReadOnly Property Item(index As Integer) As IWorksheet
    End Interface

    Public Interface IWorkbook
        ReadOnly Property Worksheets As IWorksheets
        Sub SaveAs(fileName As String)
        Sub Close()
    End Interface

    Public Interface IWorkbooks
        ReadOnly Property Count As Integer
        Function Create() As IWorkbook
        Function Create(sheetCount As Integer) As IWorkbook
    End Interface

    Public Interface IApplication
        ReadOnly Property Application As IApplication
        Property DefaultVersion As ExcelVersion
        ReadOnly Property Workbooks As IWorkbooks
    End Interface

    ''' <summary>The spreadsheet engine: its Excel property is the application that makes workbooks.</summary>
    Public Class ExcelEngine
        Implements IDisposable

        Public ReadOnly Property Excel As IApplication = New XlsApplication()
        Public Property ThrowNotSavedOnDestroy As Boolean

        ''' <summary>
        ''' Does nothing here, so ThrowNotSavedOnDestroy has no effect and no workbook is released,
        ''' unlike the library's engine, which frees its workbooks on disposal.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Friend Class XlsApplication
        Implements IApplication, IWorkbooks

        Private ReadOnly m_Books As New List(Of IWorkbook)

        Public ReadOnly Property Application As IApplication Implements IApplication.Application
            Get
                Return Me
            End Get
        End Property

        ''' <summary>
        ''' Stored but never read in this stub: SaveAs writes the same plain text whatever version
        ''' is set, whereas the library creates and saves workbooks in the format this version
        ''' names.
        ''' </summary>
        Public Property DefaultVersion As ExcelVersion = ExcelVersion.Excel2007 Implements IApplication.DefaultVersion

        Public ReadOnly Property Workbooks As IWorkbooks Implements IApplication.Workbooks
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Count As Integer Implements IWorkbooks.Count
            Get
                Return m_Books.Count
            End Get
        End Property

        Public Function Create() As IWorkbook Implements IWorkbooks.Create
            Return Create(1)
        End Function

        Public Function Create(sheetCount As Integer) As IWorkbook Implements IWorkbooks.Create
            Dim wb As New XlsWorkbook(Math.Max(1, sheetCount))
            m_Books.Add(wb)
            Return wb
        End Function
    End Class

    Friend Class XlsWorkbook
        Implements IWorkbook, IWorksheets

        Private ReadOnly m_Sheets As New List(Of XlsWorksheet)

        Public Sub New(sheetCount As Integer)
            For i As Integer = 1 To sheetCount
                m_Sheets.Add(New XlsWorksheet("Sheet" & i))
            Next
        End Sub

        Public ReadOnly Property Worksheets As IWorksheets Implements IWorkbook.Worksheets
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Count As Integer Implements IWorksheets.Count
            Get
                Return m_Sheets.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As IWorksheet Implements IWorksheets.Item
            Get
                Return m_Sheets(index)
            End Get
        End Property

        ''' <summary>Writes the first sheet's cells, tab-separated, one line per row.</summary>
        Public Sub SaveAs(fileName As String) Implements IWorkbook.SaveAs
            IO.File.WriteAllText(fileName, m_Sheets(0).ToText())
        End Sub

        ''' <summary>
        ''' Does nothing here, so the workbook stays in the application's list and in its Count,
        ''' unlike the library, where Close closes the workbook.
        ''' </summary>
        Public Sub Close() Implements IWorkbook.Close
        End Sub
    End Class

    Friend Class XlsWorksheet
        Implements IWorksheet

        Friend ReadOnly Cells As New Dictionary(Of Long, String)
        Friend ReadOnly Formats As New Dictionary(Of Long, String)
        Private m_Name As String

        Public Sub New(name As String)
            m_Name = name
        End Sub

        Public Property Name As String Implements IWorksheet.Name
            Get
                Return m_Name
            End Get
            Set(value As String)
                m_Name = value
            End Set
        End Property

        Friend Shared Function Key(row As Integer, col As Integer) As Long
            Return (CLng(row) << 32) Or (CLng(col) And &HFFFFFFFFL)
        End Function

        Public ReadOnly Property Range(row As Integer, column As Integer) As IRange Implements IWorksheet.Range
            Get
                Return New XlsRange(Me, row, column, row, column)
            End Get
        End Property

        Public ReadOnly Property Range(row As Integer, column As Integer, lastRow As Integer, lastColumn As Integer) As IRange Implements IWorksheet.Range
            Get
                Return New XlsRange(Me, row, column, lastRow, lastColumn)
            End Get
        End Property

        Friend Function ToText() As String
            Dim maxRow As Integer = 0, maxCol As Integer = 0
            For Each k As Long In Cells.Keys
                maxRow = Math.Max(maxRow, CInt(k >> 32))
                maxCol = Math.Max(maxCol, CInt(k And &HFFFFFFFFL))
            Next
            Dim sb As New System.Text.StringBuilder()
            For r As Integer = 1 To maxRow
                For c As Integer = 1 To maxCol
                    If c > 1 Then sb.Append(ControlChars.Tab)
                    Dim v As String = Nothing
                    If Cells.TryGetValue(Key(r, c), v) Then sb.Append(v)
                Next
                sb.Append(ControlChars.CrLf)
            Next
            Return sb.ToString()
        End Function
    End Class

    Friend Class XlsRange
        Implements IRange

        Private ReadOnly m_Sheet As XlsWorksheet
        Private ReadOnly m_Row As Integer, m_Col As Integer, m_LastRow As Integer, m_LastCol As Integer

        Public Sub New(sheet As XlsWorksheet, row As Integer, col As Integer, lastRow As Integer, lastCol As Integer)
            m_Sheet = sheet
            m_Row = row
            m_Col = col
            m_LastRow = Math.Max(row, lastRow)
            m_LastCol = Math.Max(col, lastCol)
        End Sub

        Private Sub ForEachCell(action As Action(Of Long))
            For r As Integer = m_Row To m_LastRow
                For c As Integer = m_Col To m_LastCol
                    action(XlsWorksheet.Key(r, c))
                Next
            Next
        End Sub

        Public Property Value As String Implements IRange.Value
            Get
                Dim v As String = Nothing
                If m_Sheet.Cells.TryGetValue(XlsWorksheet.Key(m_Row, m_Col), v) Then Return v
                Return ""
            End Get
            Set(value As String)
                ForEachCell(Sub(k) m_Sheet.Cells(k) = If(value, ""))
            End Set
        End Property

        Public Property Number As Double Implements IRange.Number
            Get
                Dim d As Double
                Double.TryParse(Value, Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, d)
                Return d
            End Get
            Set(value As Double)
                Me.Value = value.ToString(Globalization.CultureInfo.CurrentCulture)
            End Set
        End Property

        Public Property NumberFormat As String Implements IRange.NumberFormat
            Get
                Dim v As String = Nothing
                If m_Sheet.Formats.TryGetValue(XlsWorksheet.Key(m_Row, m_Col), v) Then Return v
                Return "General"
            End Get
            Set(value As String)
                ForEachCell(Sub(k) m_Sheet.Formats(k) = value)
            End Set
        End Property

        Public ReadOnly Property Text As String Implements IRange.Text
            Get
                Return Value
            End Get
        End Property

        Public ReadOnly Property Row As Integer Implements IRange.Row
            Get
                Return m_Row
            End Get
        End Property

        Public ReadOnly Property Column As Integer Implements IRange.Column
            Get
                Return m_Col
            End Get
        End Property
    End Class

End Namespace

Namespace Syncfusion.GridExcelConverter

    <Flags>
    Public Enum ConverterOptions
        [Default] = 0
        ColumnHeaders = 1
        RowHeaders = 2
        Visible = 4
    End Enum

    ''' <summary>Copies a plain grid's cell texts into a sheet (row 1 holds the headers when asked).</summary>
    Public Class GridExcelConverterControl
        ''' <summary>
        ''' Ignored by this stub, which copies cell texts only, whereas the library also exports
        ''' cell styles when this is set.
        ''' </summary>
        Public Property ExportStyle As Boolean

        Public Sub GridToExcel(grid As Global.Syncfusion.Windows.Forms.Grid.GridControl, sheet As Global.Syncfusion.XlsIO.IWorksheet, options As ConverterOptions)
            ' Only the ColumnHeaders flag is read here; RowHeaders and Visible change nothing in
            ' this stub.
            Dim headers As Boolean = (options And ConverterOptions.ColumnHeaders) = ConverterOptions.ColumnHeaders
            Dim sheetRow As Integer = 1
            For r As Integer = If(headers, 0, 1) To grid.RowCount
                For c As Integer = 1 To grid.ColCount
                    sheet.Range(sheetRow, c).Value = grid.Item(r, c).Text
                Next
                sheetRow += 1
            Next
        End Sub
    End Class

End Namespace

Namespace Syncfusion.GroupingGridExcelConverter

    ''' <summary>Copies a grouping grid's shown columns (header row, then each record) into a sheet.</summary>
    Public Class GroupingGridExcelConverterControl
        ''' <summary>
        ''' Ignored here, as is the options argument: the header row is always written, whereas the
        ''' library exports styles when this is set and writes headers only when ColumnHeaders asks.
        ''' </summary>
        Public Property ExportStyle As Boolean

        Public Sub GroupingGridToExcel(grid As Global.Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl, sheet As Global.Syncfusion.XlsIO.IWorksheet, options As Global.Syncfusion.GridExcelConverter.ConverterOptions)
            Dim desc As Global.Syncfusion.Windows.Forms.Grid.Grouping.GridTableDescriptor = grid.TableDescriptor
            Dim names As New List(Of String)
            For Each vc As Global.Syncfusion.Windows.Forms.Grid.Grouping.GridVisibleColumnDescriptor In desc.VisibleColumns
                names.Add(vc.Name)
            Next
            For c As Integer = 0 To names.Count - 1
                Dim cd As Global.Syncfusion.Windows.Forms.Grid.Grouping.GridColumnDescriptor = desc.Columns(names(c))
                sheet.Range(1, c + 1).Value = If(cd IsNot Nothing, cd.HeaderText, names(c))
            Next
            Dim row As Integer = 2
            For Each rec As Global.Syncfusion.Grouping.Record In grid.Table.Records
                For c As Integer = 0 To names.Count - 1
                    sheet.Range(row, c + 1).Value = Convert.ToString(rec.GetValue(names(c)))
                Next
                row += 1
            Next
        End Sub
    End Class

End Namespace
