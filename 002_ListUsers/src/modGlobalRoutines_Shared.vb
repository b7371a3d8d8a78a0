Imports System.Text
Imports System.DirectoryServices.AccountManagement
Imports System.Runtime.InteropServices

Module modGlobalRoutines_Shared

    ''' <summary>
    ''' Numeric values start at 1 and are mapped to column types by GetColumnDataType; any other
    ''' number, including 0, falls back to String there.
    ''' </summary>
    Public Enum eDataType
        StringType = 1
        BooleanType = 2
        DateTimeType = 3
        DecimalType = 4
        DoubleType = 5
        IntegerType = 6
        CharType = 7
    End Enum

    ''' <summary>
    ''' Column names that AddToTableList creates and fills, so a table built by it can be passed to
    ''' the list loaders with these two names.
    ''' </summary>
    Public Const COL_ID As String = "Id"
    Public Const COL_NAME As String = "Name"

    ''' <summary>
    ''' Returns the handle of the active window attached to the calling thread's message queue, or
    ''' zero when that thread owns no active window.
    ''' </summary>
    Private Declare Function GetActiveWindow Lib "user32" () As IntPtr

    ''' <summary>
    ''' Maps the enum to a type name and resolves it with Type.GetType; all the names are core
    ''' framework types, so no assembly qualification is needed.
    ''' </summary>
    Public Function GetColumnDataType(thisDataType As eDataType) As System.Type
        Try

            Dim strDataType As String = "System.String"

            Select Case (thisDataType)
                Case eDataType.BooleanType
                    strDataType = "System.Boolean"
                Case eDataType.DateTimeType
                    strDataType = "System.DateTime"
                Case eDataType.DecimalType
                    strDataType = "System.Decimal"
                Case eDataType.DoubleType
                    strDataType = "System.Double"
                Case eDataType.IntegerType
                    strDataType = "System.Int32"
                Case eDataType.StringType
                    strDataType = "System.String"
                Case eDataType.CharType
                    strDataType = "System.Char"
                ' Undefined enum values, such as 0 or 99, give System.String rather than failing.
                Case Else
                    strDataType = "System.String"
            End Select

            Return System.Type.GetType(strDataType)

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return System.Type.GetType("System.String")
        End Try
    End Function

    ''' <summary>
    ''' Adds an Id/Name row, creating both columns as strings only when the table has no columns at
    ''' all; a table that already has columns must contain both names, or the assignment throws into
    ''' the Catch.
    ''' </summary>
    Public Sub AddToTableList(ByRef dataTable As DataTable, Id As String, Name As String, Optional bSortAsc As Boolean = False)
        Try

            With dataTable
                If .Columns.Count = 0 Then
                    dataTable.Columns.Add(COL_ID, GetColumnDataType(eDataType.StringType))
                    dataTable.Columns.Add(COL_NAME, GetColumnDataType(eDataType.StringType))
                End If
                Dim tblRow As DataRow = dataTable.NewRow
                tblRow.Item(COL_ID) = Id
                tblRow.Item(COL_NAME) = Name
                ' Sorted insert: the row goes before the first existing row whose Name is greater,
                ' so with "Ann","Cid" adding "Bob" lands at index 1. An equal name is not less, so
                ' duplicates go after their existing twins. An empty table, or bSortAsc False,
                ' simply appends.
                If bSortAsc And dataTable.Rows.Count > 0 Then
                    For nIndex As Integer = 0 To .Rows.Count - 1
                        If Name < .Rows(nIndex)(COL_NAME) Then
                            .Rows.InsertAt(tblRow, nIndex)
                            Exit For
                        ElseIf nIndex = .Rows.Count - 1 Then
                            .Rows.Add(tblRow)
                            Exit For
                        End If
                    Next
                Else
                    .Rows.Add(tblRow)
                End If
            End With

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' ReadXml builds the table's columns from the file, so ColId and ColName must match element
    ''' names in that file; all list options pass through unchanged.
    ''' </summary>
    Public Sub LoadComboBoxListFromXml(PathAndFilename As String, ColId As String, ColName As String, ByRef cbList As ComboBox, Optional SelId As Integer = -1, Optional bIncludeFirstBlank As Boolean = False, Optional bSort As Boolean = False)
        Try
            Dim dataTable As DataTable = New DataTable()
            dataTable.ReadXml(PathAndFilename)
            LoadComboBoxListFromDataTable(dataTable, ColId, ColName, cbList, SelId, bIncludeFirstBlank, bSort)
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Builds tab-separated text with a header row of column names and a CRLF after every row,
    ''' including the last, so it pastes as a grid into spreadsheets.
    ''' </summary>
    Public Function CopyDataTableContentsToClipboard(ByRef tbl As System.Data.DataTable) As Boolean
        Try

            Dim strTextForClipboard As String = ""

            ' With Nothing, or a table without columns, the text stays empty; Clipboard.SetText
            ' rejects an empty string, so that path ends in the Catch and returns False.
            If tbl IsNot Nothing Then

                'column headings
                For nColIndex As Integer = 0 To tbl.Columns.Count - 1
                    If nColIndex > 0 Then
                        strTextForClipboard = strTextForClipboard & vbTab
                    End If

                    strTextForClipboard = strTextForClipboard & tbl.Columns(nColIndex).ColumnName

                    If nColIndex = tbl.Columns.Count - 1 Then
                        strTextForClipboard = strTextForClipboard & vbCrLf
                    End If
                Next

                For nRowIndex As Integer = 0 To tbl.Rows.Count - 1
                    For nColIndex As Integer = 0 To tbl.Columns.Count - 1
                        If nColIndex > 0 Then
                            strTextForClipboard = strTextForClipboard & vbTab
                        End If

                        ' DBNull cells become empty text so the column count per row stays the
                        ' same; other values are turned into text by the late-bound concatenation.
                        If tbl.Rows(nRowIndex)(nColIndex) Is DBNull.Value Then
                            strTextForClipboard = strTextForClipboard & ""
                        Else
                            strTextForClipboard = strTextForClipboard & tbl.Rows(nRowIndex)(nColIndex)
                        End If

                        If nColIndex = tbl.Columns.Count - 1 Then
                            strTextForClipboard = strTextForClipboard & vbCrLf
                        End If
                    Next
                Next
            End If

            ' The Clipboard class must be used from an STA thread, as the Windows Forms UI thread
            ' is.
            Clipboard.Clear()
            Clipboard.SetText(strTextForClipboard)

            Return True

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills the combo from the table's rows, showing Col_1 (optionally followed by Prefix &amp;
    ''' Col_2 &amp; Postfix) and keeping the Col_Id value as each item's tag. For example Col_1
    ''' "Smith", prefix " (", Col_2 "42", postfix ")" shows "Smith (42)".
    ''' </summary>
    Public Sub LoadComboBoxListFromDataTable(dataTable As DataTable, Col_Id As String, Col_1_Name As String, ByRef cbList As ComboBox, Optional SelId As Integer = -1, Optional bIncludeFirstBlank As Boolean = False, Optional bSort As Boolean = False,
                                             Optional Col_2_Name As String = "", Optional Col_2_Prefix As String = "", Optional Col_2_Postfix As String = "")
        Try
            ' Only the display columns are checked; a missing one leaves the combo untouched
            ' without any message. Col_Id is not checked here.
            If (Not dataTable.Columns.Contains(Col_1_Name)) OrElse (Not Col_2_Name = "" AndAlso Not dataTable.Columns.Contains(Col_2_Name)) Then
                'Error - required column wasn't found
                Exit Sub
            End If

            Dim dataView As DataView = dataTable.DefaultView
            ' The sort is set on the table's DefaultView, so it stays on that view after this
            ' call.
            If bSort Then
                dataView.Sort = Col_1_Name & " ASC"
            End If

            Dim selectedItem As clsComboItem = Nothing

            With cbList
                Dim items As New List(Of clsComboItem)
                ' The blank entry carries tag "0", the same default that GetComboSelectedItemTag
                ' returns when nothing is selected, so callers see both cases alike.
                If bIncludeFirstBlank Then
                    items.Add(New clsComboItem("", "0"))
                End If
                For xndx As Integer = 0 To dataView.Count - 1
                    Dim rowView As DataRowView = dataView.Item(xndx)
                    ' Rows whose display value is empty are skipped, and trailing spaces from
                    ' padded columns are trimmed off.
                    If Not rowView(Col_1_Name).ToString = "" Then
                        Dim dispText As String = rowView(Col_1_Name).ToString.TrimEnd()
                        If Not Col_2_Name = "" Then
                            dispText &= Col_2_Prefix & rowView(Col_2_Name).ToString.TrimEnd() & Col_2_Postfix
                        End If
                        items.Add(New clsComboItem(dispText, rowView(Col_Id).ToString))
                        ' Only numeric ids can match SelId; the last matching row wins. With the
                        ' default -1 nothing matches unless an id is actually -1.
                        If IsNumeric(rowView(Col_Id)) AndAlso rowView(Col_Id) = SelId Then
                            selectedItem = items(items.Count - 1)
                        End If
                    End If
                Next
                ' Clearing DataSource first makes the combo drop its old binding before the new
                ' list is bound.
                If Not .DataSource Is Nothing Then
                    .DataSource = Nothing
                End If
                .DataSource = items
                .DisplayMember = "ItemDisplay"
                ' A Nothing selectedItem leaves the combo with no selected item from this list.
                .SelectedItem = selectedItem
            End With

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the combo version, items are appended to the existing Items, so calling it twice
    ''' lists every row twice; the caller clears the list first if needed.
    ''' </summary>
    Public Sub LoadCheckboxListFromDataTable(dataTable As DataTable, ColId As String, ColName As String, ByRef chkList As CheckedListBox, Optional SelId As Integer = -1, Optional bIncludeFirstBlank As Boolean = False, Optional bSort As Boolean = False)
        Try
            Dim dataView As DataView = dataTable.DefaultView
            If bSort Then
                dataView.Sort = ColName & " ASC"
            End If

            Dim selectedItem As Object = Nothing

            With chkList
                Dim items As New ArrayList()
                If bIncludeFirstBlank Then
                    items.Add(New clsComboItem("", "0"))
                End If
                For xndx As Integer = 0 To dataView.Count - 1
                    Dim rowView As DataRowView = dataView.Item(xndx)
                    If Not rowView(ColName).ToString = "" Then
                        items.Add(New clsComboItem(rowView(ColName).ToString.TrimEnd(), rowView(ColId).ToString))
                        ' Ids are compared with SelId directly, so every id in the column must
                        ' convert to a number here.
                        If rowView(ColId) = SelId Then
                            selectedItem = items(items.Count - 1)
                        End If
                    End If
                Next
                For xndx As Integer = 0 To items.Count - 1
                    chkList.Items.Add(items(xndx))
                Next
                .DisplayMember = "ItemDisplay"
                .SelectedItem = selectedItem
            End With

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Widens or narrows the combo to fit its longest item, measured in the combo's own font, plus
    ''' room for the drop-down button.
    ''' </summary>
    Public Sub SetComboBoxWidthToFitText(ByRef cb As ComboBox, Optional MinWidth As Integer = -1, Optional MaxWidth As Integer = -1)
        Try

            Dim nMaxtextWidthInCombobox As Integer = 0
            Dim nTextWidthInPixels As Integer = 0

            If cb.Items.Count > 0 Then
                Dim g As Graphics = cb.CreateGraphics()
                Dim theFont As System.Drawing.Font = cb.Font

                'get the maximum width text in pixels for all the items
                For nItem As Integer = 0 To cb.Items.Count - 1
                    Dim strItemText As String = ""
                    If TypeOf cb.Items(nItem) Is clsComboItem Then
                        strItemText = CType(cb.Items(nItem), clsComboItem).ItemDisplay
                    Else
                        ' Items that are not clsComboItem are converted to String implicitly, so
                        ' they must be text-convertible.
                        strItemText = cb.Items(nItem)
                    End If

                    nTextWidthInPixels = g.MeasureString(strItemText, theFont).Width

                    If nMaxtextWidthInCombobox < nTextWidthInPixels Then
                        nMaxtextWidthInCombobox = nTextWidthInPixels
                    End If
                Next
                g.Dispose()

                ' Width = longest text + scroll bar width (already DPI-scaled) + 3 scaled pixels.
                ' With text 120 px, scroll bar 17 and scale 1 that is 140; MaxWidth 130 cuts it to
                ' 130. Max is applied before min, so MinWidth wins if it exceeds MaxWidth.
                If nMaxtextWidthInCombobox > 0 Then
                    'to allow for the Scrollbar (drop down box on the right side of the combo)
                    nMaxtextWidthInCombobox = nMaxtextWidthInCombobox + (GetScrollbarWidth() + (3 * WindowsDpiScaleFactor))

                    'Adjust to max (if <> -1) and min (if <> -1)
                    If MaxWidth > 0 Then
                        If nMaxtextWidthInCombobox > MaxWidth Then
                            nMaxtextWidthInCombobox = MaxWidth
                        End If
                    End If
                    If MinWidth > 0 Then
                        If nMaxtextWidthInCombobox < MinWidth Then
                            nMaxtextWidthInCombobox = MinWidth
                        End If
                    End If

                    'resize the widht of the combobox
                    cb.Width = nMaxtextWidthInCombobox
                End If
            End If

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Tag of the current item; SelectedIndex is -1 with no selection, which yields NoneSelected.
    ''' </summary>
    Public Function GetComboSelectedItemTag(ByRef cbCombo As ComboBox, Optional NoneSelected As String = "0") As String
        Try
            Return GetComboItemTag(cbCombo, cbCombo.SelectedIndex, NoneSelected)
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return NoneSelected
        End Try
    End Function
    Public Function GetComboItemTag(ByRef cbCombo As ComboBox, Index As Integer, Optional NoneSelected As String = "0") As String
        Try
            ' Out-of-range indexes return NoneSelected; an item that is not a clsComboItem fails
            ' the cast and also ends with NoneSelected through the Catch.
            If Index >= 0 And Index <= cbCombo.Items.Count - 1 Then
                Return CType(cbCombo.Items.Item(Index), clsComboItem).ItemTag
            Else
                Return NoneSelected
            End If
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return NoneSelected
        End Try
    End Function
    ''' <summary>
    ''' Selects the first item whose tag matches exactly; when none matches, the current selection
    ''' stays as it was.
    ''' </summary>
    Public Sub SetComboSelectedItemGivenTag(ByRef cbCombo As ComboBox, itemTag As String)
        Try
            For nIndex As Integer = 0 To cbCombo.Items.Count - 1
                If CType(cbCombo.Items.Item(nIndex), clsComboItem).ItemTag = itemTag Then
                    cbCombo.SelectedIndex = nIndex
                    Exit For
                End If
            Next
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    Public Function GetChecklistItemTag(ByRef chkList As CheckedListBox, Index As Integer, Optional NoneSelected As String = "0") As String
        Try
            If Index >= 0 And Index <= chkList.Items.Count - 1 Then
                Return CType(chkList.Items.Item(Index), clsComboItem).ItemTag
            Else
                Return NoneSelected
            End If
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return NoneSelected
        End Try
    End Function
    ''' <summary>
    ''' A tag that is not in the list returns False, the same as an unchecked item, so callers
    ''' cannot tell the two apart.
    ''' </summary>
    Public Function GetChecklistItemCheckedGivenTag(ByRef chkList As CheckedListBox, itemTag As String) As Boolean
        Try
            For nIndex As Integer = 0 To chkList.Items.Count - 1
                If CType(chkList.Items.Item(nIndex), clsComboItem).ItemTag = itemTag Then
                    Return chkList.GetItemChecked(nIndex)
                End If
            Next
            Return False
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Checks or unchecks only the first item with the tag; missing tags change nothing.
    ''' </summary>
    Public Sub SetChecklistItemGivenTag(ByRef chkList As CheckedListBox, itemTag As String, bChecked As Boolean)
        Try
            For nIndex As Integer = 0 To chkList.Items.Count - 1
                If CType(chkList.Items.Item(nIndex), clsComboItem).ItemTag = itemTag Then
                    chkList.SetItemChecked(nIndex, bChecked)
                    Exit For
                End If
            Next
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' A single Replace is not enough: three spaces become two, so the loop repeats until none
    ''' remain. Tabs and other whitespace are left alone.
    ''' </summary>
    Public Sub EnsureStringOnlyHasSingleSpaces(ByRef str As String)
        Try

            While str.Contains(Space(2))
                str = str.Replace(Space(2), Space(1))
            End While

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Wraps text to lines of at most NumChars characters, breaking at the last space within reach
    ''' and hard-cutting words longer than the width. NumChars must be at least 1 for the loop to
    ''' advance. Text no longer than NumChars comes back unchanged, even if it holds line breaks.
    ''' </summary>
    Public Function SplitStringToLinesUpToCharsWide(OriginalString As String, NumChars As Integer) As String
        Try

            If OriginalString.Length <= NumChars Then Return OriginalString

            ' Existing CR-delimited lines are wrapped one by one; stray LF characters are removed
            ' below so CRLF and CR input behave alike.
            Dim arrLines() As String = OriginalString.Split(Chr(13))

            Dim RetVal As String = ""

            For nLineNum As Integer = 0 To arrLines.Count - 1
                arrLines(nLineNum) = arrLines(nLineNum).Replace(Chr(10), "")
                Dim nStart As Integer = 0
                While nStart < arrLines(nLineNum).Length
                    Dim nEnd As Integer
                    If nStart + NumChars > arrLines(nLineNum).Length Then
                        nEnd = arrLines(nLineNum).Length - 1
                    Else
                        ' LastIndexOf searches backward from nStart+NumChars inclusive, so a space
                        ' exactly at the boundary is used and then trimmed. "hello world foo" at
                        ' width 8: spaces at 5 then 11 give "hello", "world", "foo".
                        nEnd = arrLines(nLineNum).LastIndexOf(" ", nStart + NumChars)
                        ' No space inside the window means a hard cut of exactly NumChars
                        ' characters.
                        If nEnd = -1 OrElse nEnd < nStart Then
                            nEnd = nStart + NumChars - 1
                        End If
                    End If

                    ' A CRLF goes between pieces and between source lines, never before the first
                    ' piece.
                    If Not RetVal = "" AndAlso (nStart > 0 OrElse nLineNum > 0) Then RetVal = RetVal & vbCrLf
                    RetVal = RetVal & arrLines(nLineNum).Substring(nStart, nEnd - nStart + 1).TrimEnd

                    nStart = nEnd + 1
                End While

                ' An empty source line adds a CRLF of its own, so blank lines survive the wrap.
                If arrLines(nLineNum).Length = 0 Then RetVal = RetVal & vbCrLf

            Next

            Return RetVal

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return OriginalString
        End Try
    End Function

    ''' <summary>
    ''' Removes one space on either side of each comma before splitting, so "a , b,c ,d" gives a, b,
    ''' c, d. Spaces at the ends of the whole string and runs of extra spaces remain.
    ''' </summary>
    Public Function SplitCommaSeparatedStringIntoArrayOfStrings(strString As String) As String()
        Try
            If Not strString Is Nothing Then
                strString = strString.Replace(" , ", ",")
                strString = strString.Replace(" ,", ",")
                strString = strString.Replace(", ", ",")
                Return strString.Split(",")
            Else
                ' Nothing gives a one-element array holding an empty string, the same result Split
                ' gives for "".
                Return {""}
            End If
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Joins with ", " and, when MaxItems is 0 or more and exceeded, keeps only the first MaxItems
    ''' and appends "...": [1,2,3,4] with 2 gives "1, 2...", and with 0 gives just "...". The
    ''' default -1 means no limit.
    ''' </summary>
    Public Function JoinListOfIntegerToString(ByRef lst As List(Of Integer), Optional MaxItems As Integer = -1) As String
        Try
            Dim TruncatedList = lst
            Dim strContinued As String = ""
            If MaxItems >= 0 AndAlso TruncatedList.Count > MaxItems Then
                TruncatedList = TruncatedList.GetRange(0, MaxItems)
                strContinued = "..."
            End If
            Return String.Join(", ", TruncatedList) & strContinued
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Only whole-string matches against the listed spellings return True; anything else, including
    ''' text with surrounding spaces, returns False.
    ''' </summary>
    Public Function ConvertBooleanStringToBoolean(str As String) As Boolean
        Try
            ' Assigning True to a String stores its text form, which is added to the accepted
            ' spellings.
            Dim strTrue As String = True
            Select Case str
                Case "-1", "1", strTrue, "True", "Wahr", "Vrai", "Vero", "Verdadero", "True", "True", "True"
                    Return True
                Case Else
                    Return False
            End Select
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The defaults "1"/"0" are both accepted back by ConvertBooleanStringToBoolean, so round trips
    ''' hold.
    ''' </summary>
    Public Function ConvertBooleanToString(bln As Boolean, Optional strTrue As String = "1", Optional strFalse As String = "0") As String
        Try
            If bln Then Return strTrue
            Return strFalse
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return "0"
        End Try
    End Function

    ''' <summary>
    ''' The default retValWhenDateNotFound of Nothing is DateTime.MinValue, which callers can test
    ''' for failure.
    ''' </summary>
    Public Function GetDateTimeFromString(strDate As String, Optional ByVal retValWhenDateNotFound As DateTime = Nothing) As DateTime
        Try
            Dim formats As New List(Of String)
            formats.Add("yyyy-MM-dd")
            formats.Add("yyyy-MM-dd HH:mm:ss")
            formats.Add("dd-MM-yyyy")
            formats.Add("dd-MM-yyyy HH:mm:ss")
            formats.Add("dd-MMM-yyyy")
            formats.Add("dd-MMM-yyyy HH:mm:ss")
            formats.Add("dd/MM/yyyy")
            formats.Add("dd/MM/yyyy HH:mm:ss")
            formats.Add("dd/MMM/yyyy")
            formats.Add("dd/MMM/yyyy HH:mm:ss")
            formats.Add("dd.MM.yyyy")
            formats.Add("dd.MM.yyyy HH:mm:ss")
            formats.Add("dd.MMM.yyyy")
            formats.Add("dd.MMM.yyyy HH:mm:ss")
            formats.Add("dd/MM/yyyy HH.mm.ss")
            formats.Add("dd/MMM/yyyy HH.mm.ss")
            formats.Add("dd.MM.yyyy HH.mm.ss")
            formats.Add("dd.MMM.yyyy HH.mm.ss")
            formats.Add("MM-dd-yyyy")
            formats.Add("MM-dd-yyyy HH:mm:ss")
            formats.Add("MMM-dd-yyyy")
            formats.Add("MMM-dd-yyyy HH:mm:ss")
            formats.Add("MM/dd/yyyy")
            formats.Add("MM/dd/yyyy HH:mm:ss")
            formats.Add("MMM/dd/yyyy")
            formats.Add("MMM/dd/yyyy HH:mm:ss")
            formats.Add("MM.dd.yyyy")
            formats.Add("MM.dd.yyyy HH:mm:ss")
            formats.Add("MMM.dd.yyyy")
            formats.Add("MMM.dd.yyyy HH:mm:ss")
            formats.Add("MM/dd/yyyy HH.mm.ss")
            formats.Add("MMM/dd/yyyy HH.mm.ss")
            formats.Add("MM.dd.yyyy HH.mm.ss")
            formats.Add("MMM.dd.yyyy HH.mm.ss")
            Dim dt As DateTime

            'Compute with current date format
            If DateTime.TryParse(strDate, dt) Then
                Return dt
            End If

            'Compute with some usual formats
            If DateTime.TryParseExact(strDate, formats.ToArray, System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dt) Then
                Return dt
            End If

            Return retValWhenDateNotFound
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, False)
            Return retValWhenDateNotFound
        End Try
    End Function

    ''' <summary>
    ''' Combined mode gives one decimal value: 90 s is 1.5 min, giving "1.5 min", while 60 s is
    ''' exactly 1 min, not more, so it gives "60.0 sec". The decimal separator follows the current
    ''' culture.
    ''' </summary>
    Public Function GetTimeMinSecStringGivenSeconds(Seconds As Double, bReturnCombinedDecimalValue As Boolean) As String
        Try
            Dim strResult As String = ""
            If bReturnCombinedDecimalValue Then
                Dim nMin As Double = Seconds / 60
                If nMin > 1 Then
                    strResult = Format(nMin, "0.0") & " min"
                Else
                    strResult = Format(Seconds, "0.0") & " sec"
                End If
            Else
                Dim nDays As Integer = TimeSpan.FromSeconds(Seconds).Days
                Dim nHours As Integer = TimeSpan.FromSeconds(Seconds).Hours
                Dim nMins As Integer = TimeSpan.FromSeconds(Seconds).Minutes
                Dim nSecs As Integer = TimeSpan.FromSeconds(Seconds).Seconds
                ' Here 90125 s gives "1d 1h 2min 5sec", 125 s gives "2min 5sec" and 45 s gives
                ' "45sec"; fractional seconds are dropped by TimeSpan.Seconds.
                If nDays > 0 Then
                    strResult = nDays & "d "
                End If
                If nHours > 0 Then
                    strResult = strResult & nHours & "h "
                End If
                If nMins > 0 Then
                    strResult = strResult & nMins & "min "
                End If
                strResult = strResult & nSecs & "sec"
            End If
            Return strResult
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try
    End Function

    Public Function GetEnumItemName(typeEnum As System.Type, EnumItem As Integer) As String
        Try
            Return System.Enum.GetName(typeEnum, EnumItem)
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Scans every value of the enum and returns the first whose name matches exactly; -1 signals
    ''' no match, which cannot be told apart from a member whose value is -1.
    ''' </summary>
    Public Function GetEnumItemValue(typeEnum As System.Type, EnumName As String) As Integer
        Try
            Dim enums As Array = System.Enum.GetValues(typeEnum)
            For Each eval As Integer In enums
                If EnumName = GetEnumItemName(typeEnum, eval) Then Return eval
            Next
            Return -1
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' ASCII counts one byte per character, while UTF-8 needs two or more bytes for any character
    ''' above 127, so the counts differ only when such a character is present: "é" gives 1 against
    ''' 2. There is no Try here, so a Nothing input throws to the caller.
    ''' </summary>
    Public Function IsUnicode(input As String) As Boolean
        Dim asciiBytesCount As Integer = System.Text.Encoding.ASCII.GetByteCount(input)
        Dim unicodBytesCount As Integer = System.Text.Encoding.UTF8.GetByteCount(input)
        Return asciiBytesCount <> unicodBytesCount
    End Function

    ''' <summary>
    ''' Matches the thread's active window against the open forms; returns Nothing when the active
    ''' window is not one of them or the application is not active.
    ''' </summary>
    Public Function GetActiveForm() As Form
        Try
            Dim hWnd As IntPtr = GetActiveWindow()
            For Each frm As Form In Application.OpenForms
                If frm.Handle = hWnd Then
                    Return frm
                End If
            Next
            Return Nothing
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Matches on the form's Name property, not its caption; with several forms of the same name,
    ''' the first in OpenForms is the one found.
    ''' </summary>
    Public Function FormIsLoaded(frmName As String) As Boolean
        Try
            For Each frm As Form In Application.OpenForms
                If frm.Name = frmName Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return False
        End Try
    End Function
    Public Function GetFormIfLoaded(frmName As String) As Object
        Try
            For Each frm As Form In Application.OpenForms
                If frm.Name = frmName Then
                    Return frm
                End If
            Next
            Return Nothing
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Names are collected first because closing a form removes it from OpenForms, which would
    ''' break the enumeration. A form is closed only if it is not excluded and, when
    ''' FormNamesEndingWith is given, its name ends with that text.
    ''' </summary>
    Public Sub CloseAllOpenForms(Optional lstExclusion As List(Of String) = Nothing, Optional FormNamesEndingWith As String = "")
        Try
            Dim lstFormsToClose As New List(Of String)
            For Each frm As Form In Application.OpenForms
                If lstExclusion Is Nothing OrElse Not lstExclusion.Contains(frm.Name) Then
                    If FormNamesEndingWith = "" OrElse frm.Name.EndsWith(FormNamesEndingWith) Then
                        lstFormsToClose.Add(frm.Name)
                    End If
                End If
            Next
            For Each str As String In lstFormsToClose
                CloseForm(str)
            Next
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub
    ''' <summary>
    ''' Closes only the first open form with this name; CloseAllOpenForms calls it once per
    ''' collected name, so each call reaches the next instance still open with that name.
    ''' </summary>
    Public Sub CloseForm(frmName As String)
        Try
            Dim frm As Form = GetFormIfLoaded(frmName)
            If Not frm Is Nothing Then
                frm.Close()
            End If
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    Public Sub CloseAllApplicationOpenFromsExceptParentForm(frmParentName As String)
        Try
            ' Walks backward because each Close removes the form from OpenForms and shifts the
            ' indexes of the forms after it.
            For i As Integer = Application.OpenForms.Count - 1 To 0 Step -1
                If Not Application.OpenForms(i).Name = frmParentName Then
                    Application.OpenForms(i).Close()
                End If
            Next i
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Removing every occurrence and dividing the lost length by the search length gives the count:
    ''' "abcabc" with "bc" loses 4 characters, 4 / 2 = 2. An empty search text ends in the Catch,
    ''' and the function then returns 0.
    ''' </summary>
    Public Function GetNumSubstringOccurrences(text As String, search As String) As Integer
        Try
            Return (text.Length - text.Replace(search, "").Length) / search.Length
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Function

    Public Function GetScrollbarWidth() As Integer
        Try
            ' The system width is multiplied by the same DPI factor used when sizing combo boxes,
            ' so both are in the same scaled pixels.
            Return System.Windows.Forms.SystemInformation.VerticalScrollBarWidth * WindowsDpiScaleFactor
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Function

    ''' <summary>
    ''' Process.Start on .NET Framework hands the URL to the shell, which opens the default browser;
    ''' any failure returns False without showing an error.
    ''' </summary>
    Public Function LaunchWebSite(url As String) As Boolean
        Try
            If Not url = "" Then
                System.Diagnostics.Process.Start(url)
                Return True
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

End Module
