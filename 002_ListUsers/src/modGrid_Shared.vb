Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping

Module modGrid_Shared

    ''' <summary>
    ''' Shared translucent selection colour: an alpha of 64 out of 255 makes it about a quarter
    ''' opaque, so cell text stays readable beneath it.
    ''' </summary>
    Public GRID_ALPHA_BLEND_SELECTION_COLOR As Color = Color.FromArgb(64, 51, 153, 255)

    ''' <summary>
    ''' Row ceiling used by InstalledExcelAcceptsNumRows whenever the detected Excel is not 2007 or
    ''' later, including when no Excel is detected at all.
    ''' </summary>
    Private Const EXCEL_2003_AND_EARLIER_MAX_ROWS As Integer = 65535

    ''' <summary>
    ''' Result of InstalledExcelVersion; None is returned when the Excel automation object cannot be
    ''' created or read, and the row check then treats it like the older version.
    ''' </summary>
    Private Enum eInstalledExcelVersion
        None = 0
        Excel2003AndEarlier = 1
        Excel2007AndLater = 2
    End Enum

    ''' <summary>
    ''' Skin chosen per grid through a numeric Tag value read by SkinGridGroupingControl and
    ''' SkinGridControl; a Tag of 1 gives bold headers, and anything else, or a non-numeric Tag,
    ''' gives Standard.
    ''' </summary>
    Public Enum eGridSkinType
        Standard = 0
        HeaderBold = 1
    End Enum

    ''' <summary>
    ''' Module-wide font objects created once and handed to every skinned grid; the grouping header
    ''' font differs from the font used for cells and standard grid headers.
    ''' </summary>
    Private DefaultGridGroupingFont As New GridFontInfo(New Font("Microsoft Sans Serif", 8.25))
    Private DefaultGridFont As New GridFontInfo(New Font("Tahoma", 8.25))

    ''' <summary>
    ''' Selects every visible cell from SelectAllStartRow to RowCount, one range per run of adjacent
    ''' shown columns, so hidden (zero-width) columns split the selection and are left out of it.
    ''' Example with ColCount 5 and column 3 hidden: columns 1 to 2 become one range when column 3
    ''' is reached, and columns 4 to 5 become another at the last column.
    ''' </summary>
    Public Sub GridSelectAllCells(ByRef dg As GridControl, ByVal SelectAllStartCol As Integer, Optional ByVal SelectAllStartRow As Integer = 0)
        Try
            With dg
                ' Focus moves to the grid first so the new selection is the active one, and old
                ' ranges are cleared so the runs are not added on top of them.
                .Select()
                .Selections.Clear()
                Dim CurCol As Integer = SelectAllStartCol
                Dim LastShowCol As Integer = SelectAllStartCol
                For i As Integer = SelectAllStartCol To .ColCount
                    ' LastShowCol tracks the rightmost shown column of the current run; CurCol is
                    ' where the run began.
                    If .ColWidths.Item(i) <> 0 Then
                        LastShowCol = i
                    End If
                    ' A run is closed either at a hidden column or at the last column, which ends
                    ' the final run.
                    If i = .ColCount OrElse .ColWidths.Item(i) = 0 Then
                        If LastShowCol >= CurCol Then
                            ' Guards against a run that starts on a hidden column, which happens
                            ' when two hidden columns are adjacent.
                            If .ColWidths.Item(CurCol) > 0 Then
                                .Selections.Add(GridRangeInfo.Cells(SelectAllStartRow, CurCol, .RowCount, LastShowCol))
                            End If
                        End If
                    End If
                    ' After a hidden column, the next run starts one column to the right.
                    If .ColWidths.Item(i) = 0 Then
                        CurCol = i + 1
                        LastShowCol = i + 1
                    End If
                Next
            End With
        Catch ex As Exception
            ' Errors are passed to ErrorHandler and never propagate, as in every routine here;
            ' callers get the default or failure value instead.
            ErrorHandler(, , True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the selection with one cell range from row 0 to the model's RowCount, running from
    ''' SelectAllStartCol to a right edge widened by one column for each grouped column, so grouped
    ''' tables are still covered to their last visible column.
    ''' </summary>
    Public Sub GridGroupingSelectAllCells(ByRef ggc As Grid.Grouping.GridGroupingControl, ByVal SelectAllStartCol As Integer)
        Try
            With ggc
                .TableControl.Select()
                .TableControl.Selections.Clear()
                ' Example: with 6 visible columns and 2 grouped columns, the range ends at column
                ' 8.
                .TableControl.Selections.Add(GridRangeInfo.Cells(0, SelectAllStartCol, .TableModel.RowCount, .TableDescriptor.VisibleColumns.Count + .TableDescriptor.GroupedColumns.Count))
            End With
        Catch ex As Exception
            ErrorHandler(, , True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Reports true only when exactly one range is selected, it starts at row 0 and at
    ''' SelectAllStartCol, and it reaches at least the last record index; this matches the range
    ''' that GridGroupingSelectAllCells creates.
    ''' </summary>
    Public Function GridGroupingAllCellsSelected(ByRef ggc As Grid.Grouping.GridGroupingControl, ByVal SelectAllStartCol As Integer) As Boolean
        Try
            ' The bottom is compared with Records.Count - 1, so with 100 records any bottom of 99
            ' or more passes. If an error occurs, the function returns the default value False.
            With ggc.TableModel.SelectedRanges
                'note I used ggc.TableModel.SelectedRanges instead of ggc.TableControl.Selections.Ranges because rows that are collapsed are not considered part of TableControl.Selections.Ranges
                Return .Count = 1 AndAlso ggc.TableModel.SelectedRanges.Item(0).Top = 0 AndAlso ggc.TableModel.SelectedRanges.Item(0).Left = SelectAllStartCol AndAlso ggc.TableModel.SelectedRanges.Item(0).Bottom >= ggc.Table.Records.Count - 1
            End With
        Catch ex As Exception
            ErrorHandler(, , True, True)
        End Try
    End Function

    ''' <summary>
    ''' Adds every record in the table to SelectedRecords without clearing it first, which is a
    ''' record-level selection that CopyGridGroupingSelectedRecordsToClipboard can later read.
    ''' </summary>
    Public Sub GridGroupingSelectAllRecords(ByRef ggc As Grid.Grouping.GridGroupingControl)

        Try
            With ggc
                For Each rec As Syncfusion.Grouping.Record In .Table.Records
                    .Table.SelectedRecords.Add(rec)
                Next
            End With
        Catch ex As Exception
            ErrorHandler(, , True, True)
        End Try

    End Sub

    ''' <summary>
    ''' Copies tab-separated text of a standard grid through its CutPaste helper and returns that
    ''' helper's result, or False on error. The clipboard is cleared first, so a failed copy leaves
    ''' it empty rather than stale.
    ''' </summary>
    Public Function CopyGridSelectionToClipboard(ByRef gc As GridControl, Optional ByVal bEntireGrid As Boolean = False) As Boolean

        Try
            Clipboard.Clear()

            ' With no selection, the single current cell is copied as a one-cell range.
            If bEntireGrid = False And gc.Selections.Ranges.Count = 0 Then
                Dim CellRangeInfo As GridRangeInfo = GridRangeInfo.Cells(gc.CurrentCell.RowIndex, gc.CurrentCell.ColIndex, gc.CurrentCell.RowIndex, gc.CurrentCell.ColIndex)
                Dim RangeInfoList As New GridRangeInfoList
                RangeInfoList.Add(CellRangeInfo)
                Return gc.CutPaste.CopyTextToClipboard(RangeInfoList)
            ElseIf bEntireGrid = True Or (gc.Selections.Ranges.Count > 0 AndAlso gc.Selections.Ranges.Item(0).IsTable) Then
                Dim CellRangeInfo As GridRangeInfo = GridRangeInfo.Cells(1, 1, gc.RowCount, gc.ColCount)
                Dim RangeInfoList As New GridRangeInfoList
                RangeInfoList.Add(CellRangeInfo)
                Return gc.CutPaste.CopyTextToClipboard(RangeInfoList)
            Else
                ' Otherwise the selected ranges are passed to the helper unchanged.
                Return gc.CutPaste.CopyTextToClipboard(gc.Selections.Ranges)
            End If
        Catch ex As Exception
            ErrorHandler(, , True, True)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Builds the clipboard text itself instead of using CutPaste: it walks each selected range of
    ''' the table model, skips rows and columns whose height or width is zero (hidden or collapsed),
    ''' and joins cells with tabs and rows with CRLF. It returns True when it finishes, including
    ''' when nothing was copied, and the default False when an error is caught.
    ''' </summary>
    Public Function CopyGridGroupingSelectionToClipboard(ByRef ggc As Grid.Grouping.GridGroupingControl) As Boolean

        Try
            Dim r As Integer = 0
            Dim bcol As Integer
            Dim ecol As Integer
            Dim brow As Integer
            Dim erow As Integer

            Dim col As Integer
            Dim row As Integer

            Dim RangeInfoText As String
            Dim RowText As String
            Dim ColText As String

            RangeInfoText = ""
            Clipboard.Clear()

            With ggc
                ' A Do…Loop While runs at least once, so with no selection the first pass copies
                ' the current cell, and the loop then stops because the range count is 0.
                Do
                    If .TableControl.Selections.Ranges.Count = 0 Then
                        brow = .TableControl.CurrentCell.RowIndex
                        erow = brow
                        bcol = .TableControl.CurrentCell.ColIndex
                        ecol = bcol
                    Else
                        ' Each range type is turned into explicit bounds: whole rows span every
                        ' column from past the row header, whole columns span every model row, and
                        ' the whole table spans both.
                        Select Case .TableControl.Selections.Ranges.Item(r).RangeType
                            Case Grid.GridRangeInfoType.Cells
                                brow = .TableControl.Selections.Ranges.Item(r).Top
                                erow = .TableControl.Selections.Ranges.Item(r).Bottom
                                bcol = .TableControl.Selections.Ranges.Item(r).Left
                                ecol = .TableControl.Selections.Ranges.Item(r).Right
                            Case Grid.GridRangeInfoType.Rows
                                brow = .TableControl.Selections.Ranges.Item(r).Top
                                erow = .TableControl.Selections.Ranges.Item(r).Bottom
                                ' The row header takes up column 0 when shown, so copying starts
                                ' at column 1 and the header column is not copied.
                                If .TableOptions.ShowRowHeader Then
                                    bcol = 1
                                Else
                                    bcol = 0
                                End If
                                ' For row ranges the end column is ColCount, as for the whole
                                ' table. With a row header and ColCount 10, columns 1 to 10 are
                                ' copied.
                                ecol = .TableModel.ColCount
                            Case Grid.GridRangeInfoType.Cols
                                brow = 0
                                erow = .TableModel.RowCount
                                bcol = .TableControl.Selections.Ranges.Item(r).Left
                                ecol = .TableControl.Selections.Ranges.Item(r).Right
                            Case Grid.GridRangeInfoType.Table
                                brow = 0
                                erow = .TableModel.RowCount
                                If .TableOptions.ShowRowHeader Then
                                    bcol = 1
                                Else
                                    bcol = 0
                                End If
                                ecol = .TableModel.ColCount
                            ' An unrecognised range type leaves the bounds from the previous pass
                            ' unchanged.
                            Case Else
                        End Select
                    End If

                    For row = brow To erow
                        If .TableModel.RowHeights.Item(row) > 0 Then
                            RowText = ""
                            For col = bcol To ecol
                                If .TableModel.ColWidths.Item(col) > 0 Then
                                    ' Text is taken from the cell's formatted style; embedded line
                                    ' breaks become spaces so that one grid row stays one line on
                                    ' the clipboard. CRLF is replaced before a lone LF so that a
                                    ' CRLF yields a single space.
                                    ColText = .TableModel(row, col).Text
                                    ColText = ColText.Replace(ControlChars.CrLf, Space(1))
                                    ColText = ColText.Replace(ControlChars.Lf, Space(1))
                                    RowText = RowText & ColText
                                    ' The tab goes only between columns up to ecol, so a row that
                                    ' ends on a shown column has no trailing tab.
                                    If col < ecol Then
                                        RowText = RowText & ControlChars.Tab
                                    End If
                                End If
                            Next
                            RangeInfoText = RangeInfoText & RowText
                            ' CRLF is added after every copied row except the last row of the last
                            ' range, so the text has no trailing line break.
                            If (r < .TableControl.Selections.Ranges.Count - 1) Or row < erow Then
                                RangeInfoText = RangeInfoText & ControlChars.CrLf
                            End If
                        End If
                    Next
                    r = r + 1


                Loop While r < .TableControl.Selections.Ranges.Count
            End With


            ' An empty result leaves the clipboard empty (it was cleared above) and still counts
            ' as success.
            If RangeInfoText = "" Then
                Return True
            Else
                Clipboard.SetText(RangeInfoText)
            End If

            Return True

        Catch ex As Exception
            ErrorHandler(, , True, True)
        End Try
    End Function

    ''' <summary>
    ''' Copies the selected records that pass the current filter as tab-separated text in
    ''' visible-column order, with an optional first line of header text. When no records are
    ''' selected it exits at once, before the clipboard is cleared, so the existing clipboard
    ''' content stays.
    ''' </summary>
    Public Function CopyGridGroupingSelectedRecordsToClipboard(ByRef ggc As Grid.Grouping.GridGroupingControl, ByVal bIncludeColHeaders As Boolean) As Boolean

        Try
            If ggc.Table.SelectedRecords.Count = 0 Then Exit Function

            Dim RecordListText As New System.Text.StringBuilder
            Dim ColNum As Integer = 0
            Dim ColText As String

            Clipboard.Clear()

            With ggc
                If bIncludeColHeaders Then
                    ColNum = 0
                    ' Header text comes from each visible column's descriptor, looked up by name;
                    ' only CRLF is replaced here, whereas record values below also replace a lone
                    ' LF.
                    While ColNum < .TableDescriptor.VisibleColumns.Count
                        If ColNum <> 0 Then
                            RecordListText.Append(ControlChars.Tab)
                        End If
                        Dim vc As GridVisibleColumnDescriptor = .TableDescriptor.VisibleColumns.Item(ColNum)
                        ColText = .TableDescriptor.GetColumnDescriptor(vc.Name).HeaderText
                        ColText = ColText.Replace(ControlChars.CrLf, Space(1))
                        RecordListText.Append(ColText)
                        ColNum = ColNum + 1
                    End While
                    RecordListText.Append(ControlChars.CrLf)
                End If

                ' Only selected records that are still in FilteredRecords are written, so a record
                ' that was selected and then hidden by a filter is not copied.
                Dim VisibleRecords As Syncfusion.Grouping.FilteredRecordsInTableCollection = .Table.FilteredRecords
                For Each sr As Syncfusion.Grouping.SelectedRecord In .Table.SelectedRecords
                    If VisibleRecords.Contains(sr.Record) Then
                        ColNum = 0
                        While ColNum < .TableDescriptor.VisibleColumns.Count
                            If ColNum <> 0 Then
                                RecordListText.Append(ControlChars.Tab)
                            End If
                            Dim vc As GridVisibleColumnDescriptor = .TableDescriptor.VisibleColumns.Item(ColNum)
                            ' Values are read by column name from the underlying record, not from
                            ' the displayed cell, so the raw value text is copied rather than any
                            ' display formatting.
                            ColText = sr.Record.GetValue(vc.Name).ToString
                            ColText = ColText.Replace(ControlChars.CrLf, Space(1))
                            ColText = ColText.Replace(ControlChars.Lf, Space(1))
                            RecordListText.Append(ColText)
                            ColNum = ColNum + 1
                        End While
                        RecordListText.Append(ControlChars.CrLf)
                    End If
                Next
            End With

            ' The clipboard is set only when some text was built. With headers on but no matching
            ' records, it receives just the header line.
            If Not RecordListText Is Nothing AndAlso RecordListText.Length > 0 Then
                Clipboard.SetText(RecordListText.ToString)
            End If


        Catch ex As Exception
            ErrorHandler(, , True, True)
        End Try
    End Function

    ''' <summary>
    ''' Sets the row count, then sizes the control itself to the sum of its shown column widths and
    ''' row heights so the whole grid shows without scrolling. The size has to be computed after the
    ''' row heights change, because it is summed from them.
    ''' </summary>
    Public Sub ResizeGridToFitAllColsAndRows(ByRef gc As GridControl, ByVal RowCount As Integer)

        Try
            With gc
                .RowCount = RowCount
                ' From row 2 on, a row whose first column is empty becomes an 8-pixel spacer, and
                ' every other row gets the default height; rows 0 and 1 keep their current
                ' heights.
                For r As Integer = 2 To .RowCount
                    If .Item(r, 1).Text = "" Then
                        .RowHeights(r) = 8
                    Else
                        .RowHeights(r) = .DefaultRowHeight
                    End If
                Next

                Dim ClientWidth As Integer = 0
                ' Only columns whose HideCols flag is False are counted. Example: widths 40, 100
                ' and 60 with the middle column hidden give a Width of 100.
                For i As Integer = 0 To .ColCount
                    If .HideCols.Item(i) = False Then
                        ClientWidth = ClientWidth + .ColWidths(i)
                    End If
                Next
                .Width = ClientWidth

                Dim ClientHeight As Integer = 0
                For i As Integer = 0 To .RowCount
                    If .HideRows.Item(i) = False Then
                        ClientHeight = ClientHeight + .RowHeights(i)
                    End If
                Next
                .Height = ClientHeight

            End With
        Catch ex As Exception
            ErrorHandler(, , True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Gives StretchColName all the width the other columns do not use: it starts from the client
    ''' width and subtracts the other visible columns with a nonzero width, the scrollbar, the row
    ''' header when shown, and 18 pixels per grouped column.
    ''' </summary>
    Public Sub ResizeGridColumns(ByRef ggc As Grid.Grouping.GridGroupingControl, ByVal StretchColName As String, Optional ByVal MinColWidth As Integer = -1)

        Try
            With ggc
                ' Layout is suspended so that the single width change below does not relayout in
                ' the middle of the calculation.
                .SuspendLayout()
                Dim ClientWidth As Integer = .ClientSize.Width
                With .TableDescriptor
                    For i As Integer = 0 To .VisibleColumns.Count - 1
                        ' Columns missing from the Columns collection, or with width 0, are
                        ' skipped, as is the stretch column itself.
                        If Not .Columns.Item(.VisibleColumns.Item(i).Name) Is Nothing AndAlso .Columns.Item(.VisibleColumns.Item(i).Name).Width <> 0 AndAlso .VisibleColumns.Item(i).Name <> StretchColName Then
                            ClientWidth = ClientWidth - .Columns.Item(.VisibleColumns.Item(i).Name).Width
                        End If
                    Next
                End With

                ClientWidth = ClientWidth - GetScrollbarWidth()

                If .TableOptions.ShowRowHeader Then
                    ClientWidth = ClientWidth - .TableOptions.RowHeaderWidth
                End If

                ' Example: client width 800, other columns 500, scrollbar 17, no row header and
                ' one grouped column give 800 - 500 - 17 - 18 = 265.
                ClientWidth = ClientWidth - (.TableDescriptor.GroupedColumns.Count * 18)

                ' MinColWidth sets a floor only when it is positive; with the default -1 the
                ' computed width is used as it is.
                If MinColWidth > 0 AndAlso ClientWidth < MinColWidth Then
                    ClientWidth = MinColWidth
                End If

                .TableDescriptor.Columns.Item(StretchColName).Width = ClientWidth
                .ResumeLayout()
            End With
        Catch ex As Exception
            ErrorHandler(, , True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Standard-grid version of ResizeGridColumns: every column from 0 to ColCount other than
    ''' StretchCol is subtracted, including the row header column 0, and then the scrollbar width.
    ''' There is no grouping or row header adjustment, because those widths are already in
    ''' ColWidths.
    ''' </summary>
    Public Sub ResizeStandardGridColumns(ByRef gc As GridControl, ByVal StretchCol As Integer, Optional ByVal MinColWidth As Integer = -1)

        Try
            With gc
                .SuspendLayout()
                Dim ClientWidth As Integer = .ClientSize.Width
                For i As Integer = 0 To .ColCount
                    If i <> StretchCol Then
                        ClientWidth = ClientWidth - .ColWidths.Item(i)
                    End If
                Next

                ClientWidth = ClientWidth - GetScrollbarWidth()
                If MinColWidth > 0 AndAlso ClientWidth < MinColWidth Then
                    ClientWidth = MinColWidth
                End If

                .ColWidths.Item(StretchCol) = ClientWidth
                .ResumeLayout()
            End With
        Catch ex As Exception
            ErrorHandler(, , True, True)
        End Try
    End Sub

#Region "Excel Grid Functions"

    ''' <summary>
    ''' Saves the workbook, then closes it and releases the engine, also when saving fails. The
    ''' not-saved check is turned off before Dispose, after the workbook has been closed.
    ''' </summary>
    Private Sub ExportGridToExcel_SaveAndRelease(engine As Syncfusion.XlsIO.ExcelEngine, workbook As Syncfusion.XlsIO.IWorkbook, strWorkbookPathAndFilename As String)
        Try
            workbook.SaveAs(strWorkbookPathAndFilename)
        Finally
            workbook.Close()
            engine.ThrowNotSavedOnDestroy = False
            engine.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Asks the user for a save path, suggesting InitFilename with an .xlsx extension and offering
    ''' both .xlsx and .xls. It returns the chosen path, or an empty string on cancel or error, and
    ''' callers treat the empty string as "abort quietly".
    ''' </summary>
    Private Function ExportGridToExcel_GetSaveAsPathAndFilename(ByVal InitFilename As String) As String
        Try
            Dim StartFilename As String = InitFilename & ".xlsx"
            Dim SaveFileDialog1 As New SaveFileDialog
            SaveFileDialog1.Title = GetMsg(4004)
            SaveFileDialog1.OverwritePrompt = True
            SaveFileDialog1.AddExtension = True
            SaveFileDialog1.Filter = "Excel Workbook (*.xlsx)|*.xlsx|Excel 1997-2003 Workbook (*.xls)|*.xls"
            SaveFileDialog1.DefaultExt = "xlsx"
            SaveFileDialog1.FileName = StartFilename
            If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Return SaveFileDialog1.FileName
            Else
                Return ""
            End If

        Catch ex As Exception
            ErrorHandler(, , True, True)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Export flow for a grouping grid: row-limit check, then the save dialog, then the write, then
    ''' opening the file in its associated application. The row check comes first so the user is not
    ''' asked for a path for an export they then decline.
    ''' </summary>
    Public Sub ExportGroupingGridToExcel(ByRef ggc As Grid.Grouping.GridGroupingControl, ByVal InitFilename As String, Optional ByVal bExportStyle As Boolean = False)
        Try
            ' DisplayElements counts every displayed element, not only records, so group captions
            ' and headers count toward the limit as well.
            If Not InstalledExcelAcceptsNumRows(ggc.Table.DisplayElements.Count, True) Then Exit Sub

            Dim SaveAsPathFilename As String = ExportGridToExcel_GetSaveAsPathAndFilename(InitFilename)

            If SaveAsPathFilename = "" Then
                Exit Sub
            Else
                If ExportGroupingGridToExcel_Export(SaveAsPathFilename, ggc, bExportStyle) Then
                    ' The saved workbook is opened only on success; on failure a message naming
                    ' the path is shown, and nothing is opened.
                    System.Diagnostics.Process.Start(SaveAsPathFilename)
                Else
                    MsgBox(GetMsg(1017) & ".     " & vbCrLf & vbCrLf & GetMsg(1034, SaveAsPathFilename) & "     ", MsgBoxStyle.Critical, VerConfig.DisplayName)
                End If
            End If
        Catch ex As Exception
            ErrorHandler(, , True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the grouping grid's visible content to the first sheet of a new workbook, applies
    ''' number formats per column, and saves. It returns True on success and False after reporting
    ''' any error.
    ''' </summary>
    Public Function ExportGroupingGridToExcel_Export(ByVal strWorkbookPathAndFilename As String, ByRef ggc As Grid.Grouping.GridGroupingControl, Optional ByVal bExportStyle As Boolean = False) As Boolean
        Try
            Dim excelconverter As New Syncfusion.GroupingGridExcelConverter.GroupingGridExcelConverterControl

            Dim engine As New Syncfusion.XlsIO.ExcelEngine
            Dim application As Syncfusion.XlsIO.IApplication = engine.Excel.Application

            ' The workbook format follows the chosen extension: xlsx gives the 2007 format, and
            ' anything else gives the 97–2003 format used for .xls.
            If GetFileExtention(strWorkbookPathAndFilename) = "xlsx" Then
                application.DefaultVersion = Syncfusion.XlsIO.ExcelVersion.Excel2007
            Else
                application.DefaultVersion = Syncfusion.XlsIO.ExcelVersion.Excel97to2003
            End If

            Dim workbook As Syncfusion.XlsIO.IWorkbook = application.Workbooks.Create()
            Dim worksheet As Syncfusion.XlsIO.IWorksheet = workbook.Worksheets(0)

            'Export Functionality
            excelconverter.ExportStyle = bExportStyle
            ' The Visible converter option makes the sheet follow what the grid shows, which is
            ' why the column formatter below works out sheet columns from VisibleColumns.
            excelconverter.GroupingGridToExcel(ggc, worksheet, Syncfusion.GridExcelConverter.ConverterOptions.Visible)

            'set Excel Cell format for floats where needed
            SetExcelColumnsFormatFromGridGrouping(worksheet, ggc)

            ExportGridToExcel_SaveAndRelease(engine, workbook, strWorkbookPathAndFilename)

            Return True
        Catch ex As Exception
            ErrorHandler(, , True, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Applies an Excel number format to each non-string visible column, based on the .NET type of
    ''' the matching column in the grid's DataTable. The DataSource must be a DataTable; otherwise
    ''' the cast fails, the error is reported, and the workbook is saved without formats.
    ''' </summary>
    Private Sub SetExcelColumnsFormatFromGridGrouping(ByVal sheet As Syncfusion.XlsIO.IWorksheet, ByRef ggc As Grid.Grouping.GridGroupingControl)
        Try
            Dim dt As DataTable = CType(ggc.DataSource, DataTable)
            For Each v As Syncfusion.Windows.Forms.Grid.Grouping.GridVisibleColumnDescriptor In ggc.TableDescriptor.VisibleColumns
                Dim ColType As String = dt.Columns(v.Name).DataType.ToString
                ' Type names select the format: Byte gives "0.#", any type whose name contains
                ' "Int" (Int16, UInt64 and so on) gives "0", DateTime gives "yyyy-MM-dd", and
                ' anything else (Double, Decimal, Single and so on) gives four fixed decimals.
                Select Case ColType
                    Case Nothing, "System.String"
                        'do nothing
                    Case Else
                        Dim ExcelFormatStr As String = "0.0000"
                        If ColType = "System.Byte" Then
                            ExcelFormatStr = "0.#"
                        ElseIf ColType.Contains("Int") Then
                            ExcelFormatStr = "0"
                        ElseIf ColType = "System.DateTime" Then
                            ExcelFormatStr = "yyyy-MM-dd"
                        End If

                        ' VisibleColumns.IndexOf is zero-based and sheet columns are one-based, so
                        ' the third visible column is written to sheet column 3.
                        Dim colnum As Integer = ggc.TableDescriptor.VisibleColumns.IndexOf(v.Name) + 1  'Note ggc.TableDescriptor.VisibleColumns.Count does not include hidden columns
                        sheet.Range(1, colnum, ggc.Table.DisplayElements.Count, colnum).NumberFormat = ExcelFormatStr

                        'reset decimals that had all zeros
                        'note:
                        'this is a classic example of having to make what sounds like a fairly fundamental decision. Do you round correctly, or do 
                        'you preserve the number of decimal places up to the data point. (The former will make all the values in a column look the 
                        'same while the latter will make sure that all non-fraction decimal places make it to excel.) Be aware that there is no 
                        'good answer for this.
                        For rownum As Integer = 1 To ggc.Table.DisplayElements.Count
                            ' Adding 1 and then subtracting 1 writes each numeric cell back
                            ' through Value from a computed number, so the cell is set again as a
                            ' value under the new format rather than kept as the converter wrote
                            ' it.
                            If IsNumeric(sheet.Range(rownum, colnum).Value) Then
                                With sheet.Range(rownum, colnum)
                                    .Value = .Value + 1
                                    .Value = .Value - 1
                                End With
                            End If
                        Next
                        ' Byte columns are given "0.#" during the rewrite pass and then set to "0"
                        ' once it is done.
                        If ExcelFormatStr = "0.#" Then
                            ExcelFormatStr = "0"
                            sheet.Range(1, colnum, ggc.Table.DisplayElements.Count, colnum).NumberFormat = ExcelFormatStr
                        End If
                End Select
            Next
        Catch ex As Exception
            ErrorHandler(, , True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Standard-grid export with the same flow as ExportGroupingGridToExcel. It returns True after
    ''' a successful save and open, and False on failure, on error, when the user declines the
    ''' row-limit prompt or when the user cancels the dialog.
    ''' </summary>
    Public Function ExportGridToExcel(ByRef gc As GridControl, ByVal InitFilename As String, ByVal bIncludeColumnHeaders As Boolean) As Boolean
        Try
            If Not InstalledExcelAcceptsNumRows(gc.RowCount, True) Then Exit Function

            Dim SaveAsPathFilename As String = ExportGridToExcel_GetSaveAsPathAndFilename(InitFilename)

            If SaveAsPathFilename = "" Then
                Exit Function
            Else
                If ExportGridToExcel_Export(SaveAsPathFilename, gc, bIncludeColumnHeaders) Then
                    System.Diagnostics.Process.Start(SaveAsPathFilename)
                    Return True
                Else
                    MsgBox(GetMsg(1017) & ".     " & vbCrLf & vbCrLf & GetMsg(1034, SaveAsPathFilename) & "     ", MsgBoxStyle.Critical, VerConfig.DisplayName)
                    Return False
                End If
            End If
        Catch ex As Exception
            ErrorHandler(, , True, True)
            Return False
        End Try
    End Function

    Public Function ExportGridToExcel_Export(ByVal strWorkbookPathAndFilename As String, ByRef gc As GridControl, ByVal bIncludeColumnHeaders As Boolean) As Boolean

        Try
            Dim engine As New Syncfusion.XlsIO.ExcelEngine
            Dim application As Syncfusion.XlsIO.IApplication = engine.Excel.Application

            ' The extension test ignores case, so "Users.XLSX" gives the 2007 format and
            ' "Users.xls" the 97–2003 format.
            If strWorkbookPathAndFilename.ToLower.EndsWith("xlsx") Then
                application.DefaultVersion = Syncfusion.XlsIO.ExcelVersion.Excel2007
            Else
                application.DefaultVersion = Syncfusion.XlsIO.ExcelVersion.Excel97to2003
            End If

            Dim workbook As Syncfusion.XlsIO.IWorkbook = application.Workbooks.Create()
            Dim worksheet As Syncfusion.XlsIO.IWorksheet = workbook.Worksheets(0)

            'Export Functionality
            Dim GridConverter As New Syncfusion.GridExcelConverter.GridExcelConverterControl
            ' Only the data is exported, without styles; bIncludeColumnHeaders decides whether the
            ' header row is written above the data.
            GridConverter.ExportStyle = False
            If bIncludeColumnHeaders Then
                GridConverter.GridToExcel(gc, worksheet, Syncfusion.GridExcelConverter.ConverterOptions.ColumnHeaders)
            Else
                GridConverter.GridToExcel(gc, worksheet, Syncfusion.GridExcelConverter.ConverterOptions.Default)
            End If


            'set Excel Cell format for floats where needed
            For rownum As Integer = 1 To gc.RowCount + 1
                ' Rows run to RowCount + 1 so that the last data row is included when a header row
                ' moves the data down one sheet row; each numeric cell is stored as a Double
                ' through Number, so "42" becomes the number 42.
                For colnum As Integer = 1 To gc.ColCount
                    With workbook.Worksheets(0).Range(rownum, colnum)
                        If IsNumeric(.Value) Then
                            .Number = CDbl(.Value)
                        End If
                    End With
                Next
            Next

            ExportGridToExcel_SaveAndRelease(engine, workbook, strWorkbookPathAndFilename)

            Return True
        Catch ex As Exception
            ErrorHandler(, , True, True)
            Return False
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Returns whether NumRows fits the installed Excel. With Excel 2007 or later, any count fits;
    ''' otherwise the count must be at most EXCEL_2003_AND_EARLIER_MAX_ROWS. When it does not fit,
    ''' the user can choose Yes to go ahead anyway, and with bPromptUser False the answer is simply
    ''' False.
    ''' </summary>
    Private Function InstalledExcelAcceptsNumRows(ByVal NumRows As Integer, ByVal bPromptUser As Boolean) As Boolean

        Try
            Dim bAcceptable As Boolean = False
            Dim ev As eInstalledExcelVersion = InstalledExcelVersion()

            If ev = eInstalledExcelVersion.Excel2007AndLater Then
                bAcceptable = True
            Else
                bAcceptable = NumRows <= EXCEL_2003_AND_EARLIER_MAX_ROWS
            End If

            If bAcceptable Then
                Return True
            Else
                If bPromptUser Then
                    ' The limit and the actual count are formatted with thousands separators for
                    ' the message, so 70000 rows appears as "70,000".
                    Dim response As Integer = MsgBox(GetMsg(18106, "2003", Format(EXCEL_2003_AND_EARLIER_MAX_ROWS, "#,###")) & ".     " & vbCrLf & vbCrLf & GetMsg(18107, Format(NumRows, "#,###")) & ".     " & vbCrLf & vbCrLf & GetMsg(1044) & "     ", MsgBoxStyle.Exclamation Or MsgBoxStyle.Critical Or MsgBoxStyle.YesNo, GetMsg(18104))
                    Return response = MsgBoxResult.Yes
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            ErrorHandler(, , True, True)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Detects Excel by creating its automation object through late-bound COM and reading Version.
    ''' Major version 12 and above maps to Excel2007AndLater, and lower versions map to
    ''' Excel2003AndEarlier.
    ''' </summary>
    Private Function InstalledExcelVersion() As eInstalledExcelVersion

        Try
            Dim xlObj As Object
            Dim xlAppVersion As Object

            ' Any failure here, such as Excel not being installed or COM creation failing, falls
            ' through to the catch and returns None without reporting an error.
            xlObj = CreateObject("Excel.Application")
            xlAppVersion = xlObj.Version

            ' Version is compared numerically through late binding, so a version string such as
            ' "16.0" compares as 16.
            If xlAppVersion >= 12 Then
                Return eInstalledExcelVersion.Excel2007AndLater
            ElseIf xlAppVersion < 12 Then
                Return eInstalledExcelVersion.Excel2003AndEarlier
            Else
                Return eInstalledExcelVersion.None
            End If
        Catch ex As Exception
            Return eInstalledExcelVersion.None
        End Try

    End Function

    ''' <summary>
    ''' Converts a one-based column number into Excel letters by recursion: the quotient of (ColNum
    ''' - 1) \ 26 builds the prefix, and the remainder gives the last letter. Examples: 28 gives "A"
    ''' and then "B", so "AB"; 52 gives "AZ"; 703 gives a prefix of 27 ("AA") plus "A", so "AAA".
    ''' </summary>
    Public Function GetExcelColumnName(ByVal ColNum As Integer) As String
        Try
            ' CharACode is one less than the code of "A", so adding a remainder from 0 to 25 plus
            ' 1 gives "A" to "Z".
            Dim CharACode As Integer = Convert.ToInt32("A"c) - 1
            Dim Prefix As String = String.Empty
            If ColNum > 26 Then
                Prefix = GetExcelColumnName((ColNum - 1) \ 26)
            End If
            Return Prefix & Convert.ToChar(CharACode + ((ColNum - 1) Mod 26) + 1)
        Catch ex As Exception
            ErrorHandler(, , True, True)
            Return "A"
        End Try
    End Function

    ''' <summary>
    ''' Meant to be called while a cell's style is being queried. When the table is sorted but not
    ''' grouped, it draws a bottom border under a record row whose first sort column value differs
    ''' from the next row's, which separates runs of equal values.
    ''' </summary>
    Public Sub GridGroupingControl_HorizSortLines(ByRef ggc As Grid.Grouping.GridGroupingControl, ByVal e As Grid.Grouping.GridTableCellStyleInfoEventArgs, ByRef dv As DataView)
        Try
            ' Separators apply only when there is no grouping and at least one sort column; only
            ' the first sort column is used.
            If ggc.TableDescriptor.GroupedColumns.Count = 0 AndAlso ggc.TableDescriptor.SortedColumns.Count > 0 Then
                'show horiztonal separators between different sorted col values

                Dim ColName As String = ggc.TableDescriptor.SortedColumns(0).Name
                ' The DataView is sorted in the same order as the grid so that its item positions
                ' can be matched to grid row indexes.
                Dim SortDir As String = "ASC"
                If ggc.TableDescriptor.SortedColumns(0).SortDirection = System.ComponentModel.ListSortDirection.Descending Then
                    SortDir = "DESC"
                End If

                Dim DVSortString As String = ColName & " " & SortDir
                ' Sort is reassigned only when it differs, because this runs for every styled cell
                ' and re-sorting each time would rebuild the view over and over.
                If dv.Sort <> DVSortString Then
                    dv.Sort = DVSortString
                End If

                ' A new border object is built on every call; its colour has an alpha of 192, so
                ' it is partly transparent.
                Dim RedBorder As New GridBorder(Grid.GridBorderStyle.Solid, Color.FromArgb(192, 64, 128, 128), GridBorderWeight.Medium)

                ' Only record rows, from column 1 on, get a separator; header, caption and row
                ' header cells are left alone.
                If e.TableCellIdentity.DisplayElement.IsRecord = True AndAlso e.TableCellIdentity.RowIndex >= 0 AndAlso e.TableCellIdentity.ColIndex >= 1 Then
                    If e.TableCellIdentity.RowIndex <= dv.Count Then
                        ' The grid row index is offset by 2 to reach the matching DataView item,
                        ' which is then compared with the item after it. Example: RowIndex 5
                        ' compares items 3 and 4 and draws the border when their text differs.
                        Select Case dv.Item(e.TableCellIdentity.RowIndex - 2).Item(ColName).ToString
                            Case dv.Item(e.TableCellIdentity.RowIndex - 2 + 1).Item(ColName).ToString
                                'do nothing; do not create a line here
                            Case Else
                                e.Style.Borders.Bottom = RedBorder
                        End Select
                    End If
                End If

            End If



        Catch ex As Exception
            ErrorHandler(, , True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the shared Metro theme and fonts to a grouping grid. The order matters: legacy
    ''' styling is turned off and themes are enabled before the Metro style and colours are set, and
    ''' the fonts are assigned last.
    ''' </summary>
    Public Sub SkinGridGroupingControl(ByRef ggc As Grid.Grouping.GridGroupingControl)
        Try
            With ggc
                Dim GridSkin As eGridSkinType = eGridSkinType.Standard
                ' A numeric Tag selects the skin; a missing or non-numeric Tag leaves Standard.
                If IsNumeric(ggc.Tag) Then GridSkin = CInt(ggc.Tag)

                .TableModel.EnableLegacyStyle = False
                .ThemesEnabled = True
                .GridVisualStyles = GridVisualStyles.Metro

                .SetMetroStyle(GetGridMetroColors())

                With ggc.Table
                    .Appearance.AnyHeaderCell.Font = DefaultGridGroupingFont
                    ' Bold is set either way, so applying the skin again after the Tag changes
                    ' also updates header boldness.
                    If GridSkin = eGridSkinType.HeaderBold Then
                        .Appearance.AnyHeaderCell.Font.Bold = True
                    Else
                        .Appearance.AnyHeaderCell.Font.Bold = False
                    End If
                    .Appearance.AnyCell.TextColor = Color.Black
                    .Appearance.AnyCell.Font = DefaultGridFont
                End With

            End With
        Catch ex As Exception
            ErrorHandler(, , True, True)
        End Try

    End Sub

    ''' <summary>
    ''' Standard-grid version of SkinGridGroupingControl: the theme is applied the same way, and
    ''' then the Header and Standard base styles and the table style are all given the shared cell
    ''' font and black text.
    ''' </summary>
    Public Sub SkinGridControl(ByRef gc As GridControl)

        Try
            With gc
                Dim GridSkin As eGridSkinType = eGridSkinType.Standard
                If IsNumeric(gc.Tag) Then GridSkin = CInt(gc.Tag)

                .Model.EnableLegacyStyle = False
                .ThemesEnabled = True
                'Metro sets 3D boreders off; puts colored header horizonal and vertical borders
                .GridVisualStyles = GridVisualStyles.Metro
                .SetMetroStyle(GetGridMetroColors())

                ' Only the Header base style is made bold under HeaderBold; data cells keep the
                ' regular weight.
                With .BaseStylesMap("Header").StyleInfo
                    .Font = DefaultGridFont
                    If GridSkin = eGridSkinType.HeaderBold Then
                        .Font.Bold = True
                    End If
                    .TextColor = Color.Black
                End With

                With .BaseStylesMap("Standard").StyleInfo
                    .Font = DefaultGridFont
                    .TextColor = Color.Black
                End With

                With .TableStyle
                    .Font = DefaultGridFont
                    .TextColor = Color.Black
                End With
            End With
        Catch ex As Exception
            ErrorHandler(, , True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new GridMetroColors object on each call, with a neutral header, grey borders and
    ''' sort icons, black header text and standard checkbox colours. On error it returns Nothing,
    ''' which is then passed to SetMetroStyle.
    ''' </summary>
    Private Function GetGridMetroColors() As GridMetroColors
        'don't add any colors that are not specifically listed in help file for GridMetroColors
        'ex: in setting the GridMetroColors to Office2010Black you will see more colors than the descriptions that appear in the help file for GridMetroColors
        Try
            Dim gridCol As New GridMetroColors
            With gridCol
                'set the background of the groupby area to DarkGray
                .GroupDropAreaColor.BackColor = Color.DarkGray

                'set the bottom header border color to DarkGray. note this border is a thin 1 pixel line compared to the 1 pixel gap above the text area for the grid
                .HeaderBottomBorderColor = Color.DarkGray
                ' The bottom header border weight is None, so the DarkGray bottom border colour
                ' set just above is not drawn as a thicker line.
                .HeaderBottomBorderWeight = GridBottomBorderWeight.None

                'ex: set Header fill color to one of the predefined table background colors
                With .HeaderColor
                    ' A near-white header that turns light blue on hover and light grey when
                    ' pressed; the header text stays black in all three states.
                    .NormalColor = Color.FromArgb(250, 250, 255)
                    .HoverColor = Color.FromArgb(217, 235, 249)
                    .PressedColor = Color.FromArgb(240, 240, 240)
                End With

                'ex: set Header text font to black for each of its states
                With .HeaderTextColor
                    .NormalTextColor = Color.Black
                    .HoverTextColor = Color.Black
                    .PressedTextColor = Color.Black
                End With

                'ex: set sort direction icon above header text area to DarkGray
                With .SortIconColor
                    .NormalSortIconColor = Color.DarkGray
                    .HoverSortIconColor = Color.DarkGray
                End With

                'ex: set checkbox colors to windows standard
                With .CheckBoxColor
                    .BackColor = Color.White
                    .BorderColor = Color.Black
                    ' The checkbox check mark uses a solid blue on a white box with a black
                    ' border.
                    .CheckColor = Color.FromArgb(0, 120, 215)
                End With
            End With
            Return gridCol

        Catch ex As Exception
            ErrorHandler(, , True, True)
            Return Nothing
        End Try

    End Function

End Module
