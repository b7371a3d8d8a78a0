Option Explicit On
Imports System.Data.Common
Imports WUP
Imports WUPI
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms
Imports CodeMeter
Imports System.Net
Imports System.Linq

''' <summary>
''' Lists, for each license container and product, the network users holding a seat, and lets the
''' two network-search options be switched. On load the form copies the saved options into the check
''' boxes, calls WibuListUsers with initialisation on, sizes itself from the returned row count and
''' only then sets bInit. Refresh and either check box call WibuListUsers again without
''' initialisation. WibuListUsers builds an empty DataTable schema, LoadTableOfLicenses fills it
''' from CodeMeter queries, and LoadGrid binds it to ggcList grouped by a hidden caption column.
''' QueryCellStyleInfo then rewrites those group captions and highlights the group of the container
''' in use.
''' </summary>
Public Class frmMain
    ''' <summary>
    ''' Set only at the end of frmMain_Load. Until then the check box handler ignores changes and
    ''' the caption restyling is skipped. WibuListUsers and LoadGrid have a parameter of the same
    ''' name, which hides this field inside them.
    ''' </summary>
    Dim bInit As Boolean = False
    ''' <summary>
    ''' Column names shared by the DataTable and the grid. The GroupBy column holds the full group
    ''' caption text; the grid groups on it and hides it, and it also hides DGLSN and ID.
    ''' </summary>
    Private Const COL_GROUP_BY As String = "GroupBy"
    Private Const COL_DGL_SN As String = "DGLSN"
    Private Const COL_NUM As String = "No."
    Private Const COL_ID As String = "ID"
    Private Const COL_MACHINE As String = "Machine"
    Private Const COL_ADDRESS As String = "Address"
    Private Const COL_USER_NAME As String = "UserName"
    Private Const COL_LAST_ACCESS As String = "LastAccess"

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LocalizeForm(Me)
            Text = VerConfig.DisplayName

            ' Checked is set while bInit is still False, so the CheckedChanged handler returns
            ' without saving or relisting.
            chkCmActNwSearchEnabled.Checked = ProgramOptions.CmActNwSearchEnabled
            chkCmDglNwSearchEnabled.Checked = ProgramOptions.CmDglNwSearchEnabled

            gbNwlsSearch.Visible = True

            ' The returned count includes placeholder rows for containers without users, and is 0
            ' if listing failed.
            Dim nRecords As Integer = WibuListUsers(True)

            ' Width is the table panel's auto-sized width, plus its left offset on both sides,
            ' plus the window's non-client border (Width minus DisplayRectangle.Width). It is
            ' measured before tlpMain is docked to Fill, while the panel still has its content
            ' size.
            Dim nWidth As Integer = 2 * tlpMain.Left + tlpMain.Width + (Width - DisplayRectangle.Width)
            ' Heights scale with DPI; at a factor of 1.5, 450 becomes 675 for the minimum, and 600
            ' becomes 900 when more than five rows are listed.
            Dim nHeight As Integer = CInt(450 * WindowsDpiScaleFactor)
            MinimumSize = New Size(nWidth, nHeight)

            If nRecords > 5 Then
                nHeight = CInt(600 * WindowsDpiScaleFactor)
            End If
            Size = New Size(nWidth, nHeight)

            ' Docking comes after the size is fixed, so from here on the panel stretches with the
            ' window instead of setting its size.
            tlpMain.Dock = DockStyle.Fill

            CenterToScreen()

            ' Set last, so that only check box changes made by the user and later caption paints
            ' act on it.
            bInit = True
        Catch ex As Exception
            ErrorHandler()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the whole list and returns its row count, or 0 when an exception is handled. A
    ''' bInit of True, passed only on first load, lets LoadGrid reset the grid's appearance,
    ''' grouping and size. Refreshes pass False and only rebind the new table.
    ''' </summary>
    Private Function WibuListUsers(bInit As Boolean) As Integer
        WibuListUsers = 0
        Try

            ' Widths are keyed by column name. DGLSN and ID have no entry because they are hidden
            ' on initialisation.
            Dim dctColWidths As New Dictionary(Of String, Integer)
            dctColWidths.Add(COL_GROUP_BY, CInt(25 * WindowsDpiScaleFactor))
            dctColWidths.Add(COL_NUM, CInt(45 * WindowsDpiScaleFactor))
            dctColWidths.Add(COL_USER_NAME, CInt(120 * WindowsDpiScaleFactor))
            dctColWidths.Add(COL_MACHINE, CInt(120 * WindowsDpiScaleFactor))
            dctColWidths.Add(COL_ADDRESS, CInt(100 * WindowsDpiScaleFactor))
            dctColWidths.Add(COL_LAST_ACCESS, CInt(165 * WindowsDpiScaleFactor))

            ' populate data table first
            '=======================================================================================

            Dim tbl As New DataTable
            With tbl
                Dim col As DataColumn
                ' Every column is string-typed, including the row number and the last access time,
                ' so all the value comparisons below compare text.
                col = .Columns.Add(COL_GROUP_BY, Type.GetType("System.String"))
                col = .Columns.Add(COL_DGL_SN, Type.GetType("System.String"))
                col = .Columns.Add(COL_NUM, Type.GetType("System.String"))
                col = .Columns.Add(COL_ID, Type.GetType("System.String"))
                col = .Columns.Add(COL_USER_NAME, Type.GetType("System.String"))
                col = .Columns.Add(COL_MACHINE, Type.GetType("System.String"))
                col = .Columns.Add(COL_ADDRESS, Type.GetType("System.String"))

                col = .Columns.Add(COL_LAST_ACCESS, Type.GetType("System.String"))

                .Columns(COL_GROUP_BY).Caption = COL_GROUP_BY
                .Columns(COL_DGL_SN).Caption = COL_DGL_SN
                ' Visible captions come from the message catalogue by id; the hidden columns keep
                ' their internal names.
                .Columns(COL_NUM).Caption = GetMsg(1053)
                .Columns(COL_ID).Caption = COL_ID
                .Columns(COL_MACHINE).Caption = GetMsg(1247)
                .Columns(COL_ADDRESS).Caption = GetMsg(2851)
                .Columns(COL_USER_NAME).Caption = GetMsg(3709)
                .Columns(COL_LAST_ACCESS).Caption = GetMsg(1204)
            End With

            Dim cmL As New stCloudLicense
            InitCloudLicense(cmL)

            If True Then

                ' get the list of users
                LoadTableOfLicenses(tbl)

            End If

            ' LoadGrid runs after the fill, so the row count it uses for the height reflects the
            ' loaded data.
            LoadGrid(ggcList, tbl, dctColWidths, bInit)

            If True Then
                ' Selects the first user row of the container recorded in WibuUsedBoxInfo, if that
                ' container is in the list.
                SelectRecordInGrid(GetDglSnString(WibuUsedBoxInfo.BoxMask, WibuUsedBoxInfo.SerialNumber))
            End If

            lblMessage.Text = ""
            lblMessage.Visible = False

            WibuListUsers = tbl.Rows.Count

        Catch ex As Exception
            ErrorHandler()
        End Try
    End Function

    ''' <summary>
    ''' Queries CodeMeter for each firm code and access option in the search list built from the two
    ''' saved options. It appends one row per distinct user, address and container, plus one
    ''' placeholder row for each container product with no listed users. A wait cursor shows for the
    ''' duration and is restored in Finally, even on error.
    ''' </summary>
    Private Sub LoadTableOfLicenses(ByRef tbl As DataTable)
        Try
            Cursor = Cursors.WaitCursor

            Dim lstCm As New List(Of CodeMeter.CmBoxInfo)
            Dim lstCmBox As New List(Of CodeMeter.CmBoxEntry2)
            Dim lstAddresses As New List(Of String)

            Dim lstLicenseSearchList As List(Of Tuple(Of UInt32, CodeMeter.CmAccessOption))
            ' The options are read from ProgramOptions, not from the check boxes, so the check box
            ' handler must save them before calling WibuListUsers.
            lstLicenseSearchList = GetCmLicenseSearchList(ProgramOptions.CmActNwSearchEnabled, ProgramOptions.CmDglNwSearchEnabled)

            For Each licSearchItem As Tuple(Of UInt32, CodeMeter.CmAccessOption) In lstLicenseSearchList
                ' Pumps pending window messages between searches, each of which can wait on the
                ' network, so the form keeps repainting.
                My.Application.DoEvents()

                Dim nFirmCode As UInt32 = licSearchItem.Item1
                Dim cmAccOpt As CodeMeter.CmAccessOption = licSearchItem.Item2

                'Calculate the product code corresponding to the firm code
                Dim CmGBPrCode As UInteger
                Dim CmGBOptions As CodeMeter.CmGetBoxesOption
                ' The product code and box enumeration option depend on which kind of firm code
                ' this is. Both are then used to filter the boxes, box entries and users below.
                If IsCmActFirmCode(nFirmCode) Then
                    CmGBPrCode = PRODUCT_CODE_ACT
                    CmGBOptions = CType(4, CodeMeter.CmGetBoxesOption)
                Else
                    CmGBPrCode = PRODUCT_CODE_DGL
                    CmGBOptions = CType(1, CodeMeter.CmGetBoxesOption)
                End If

                Dim cmAccFirm As New CodeMeter.CmAccess2

                ' This first access uses product code 0 and serves only as the handle for
                ' enumerating the boxes that carry this firm code.
                cmAccFirm.Ctrl = CType(&H100000, CodeMeter.CmAccess.[Option])

                cmAccFirm.FirmCode = nFirmCode
                cmAccFirm.ProductCode = 0
                'Try to obtain a handle to the first DongleBox accessible with the 
                'above CmAccess2 structure
                hcmse = cmApi.CmAccess2(cmAccOpt, cmAccFirm)

                If hcmse IsNot Nothing Then
                    Dim arrBoxInfo() As CodeMeter.CmBoxInfo = cmApi.CmGetBoxes(hcmse, CmGBOptions)
                    Dim nBox As Integer
                    If arrBoxInfo IsNot Nothing Then
                        ' For each box, the previous handle (the firm-level one on the first pass)
                        ' is released, and a new access is opened to the product on that box by
                        ' its mask and serial.
                        For nBox = 0 To arrBoxInfo.GetUpperBound(0)
                            If hcmse IsNot Nothing Then
                                cmApi.CmRelease(hcmse)
                                hcmse = Nothing
                            End If

                            If hcmse Is Nothing Then
                                cmAcc.Ctrl = CType(&H100, CodeMeter.CmAccess.[Option])

                                cmAcc.FirmCode = nFirmCode
                                cmAcc.ProductCode = CmGBPrCode
                                cmAcc.FeatureCode = 0
                                cmAcc.BoxMask = arrBoxInfo(nBox).BoxMask
                                cmAcc.SerialNumber = arrBoxInfo(nBox).SerialNumber

                                hcmse = cmApi.CmAccess2(cmAccOpt, cmAcc)
                            End If

                            If hcmse IsNot Nothing Then
                                ' Box contents and network user info come from the same per-box
                                ' handle. If either is Nothing, the box adds no rows, not even a
                                ' placeholder.
                                Dim arrBoxEntries() As CodeMeter.CmBoxEntry2 = cmApi.CmGetBoxContents2(hcmse, CType(3, CodeMeter.CmGetBoxContentsOption), nFirmCode, arrBoxInfo(nBox))
                                Dim arrNetUsers() As CodeMeter.CmNetInfoUserExt = cmApi.CmGetInfo(hcmse, CType(22, CodeMeter.CmGetInfoOption))

                                If arrBoxEntries IsNot Nothing AndAlso arrNetUsers IsNot Nothing Then
                                    Dim strDglSn As String = GetDglSnString(arrBoxInfo(nBox).BoxMask, arrBoxInfo(nBox).SerialNumber)

                                    For nEntry As Integer = 0 To arrBoxEntries.GetUpperBound(0)
                                        ' Only entries of the chosen product with a positive
                                        ' network seat count produce a group.
                                        Dim MaxUserCount As Integer = GetCmStickNetworkMaxUsers(arrBoxEntries(nEntry))

                                        If arrBoxEntries(nEntry).ProductCode = CmGBPrCode AndAlso MaxUserCount > 0 Then
                                            Dim FreeUserCount As Integer = GetCmStickNetworkFreeUsers(arrBoxInfo(nBox).BoxMask, arrBoxInfo(nBox).SerialNumber, nFirmCode, CmGBPrCode)
                                            Dim nUsers As Integer = 0
                                            Dim FeatureMap As UInt32 = arrBoxEntries(nEntry).FeatureMap
                                            Dim strFsName As String = ""
                                            For Each itm In arrNetUsers
                                                ' A user belongs to this group only if the box mask,
                                                ' serial and product code all match, and becomes a
                                                ' row only if its AccessMode equals the value
                                                ' tested.
                                                If itm.Mask = arrBoxInfo(nBox).BoxMask AndAlso itm.Serial = arrBoxInfo(nBox).SerialNumber AndAlso itm.ProductCode = CmGBPrCode Then
                                                    FeatureMap = itm.FeatureMap

                                                    If itm.AccessMode = 768UL Then
                                                        Dim ClientAddress As String = itm.ClientAddress

                                                        ' The client address is resolved by DNS twice: once
                                                        ' for the host name, from which ".local" is removed,
                                                        ' and once for its address list. Example:
                                                        ' "pc7.local" shows as "pc7". A failed lookup
                                                        ' throws, and the single handler for the whole
                                                        ' search then ends it, so no further rows are added.
                                                        Dim MachineName As String = Net.Dns.GetHostEntry(itm.ClientAddress).HostName.Replace(".local", "")
                                                        Dim IpAddresses As List(Of Net.IPAddress) = Net.Dns.GetHostEntry(itm.ClientAddress).AddressList.ToList
                                                        If IpAddresses IsNot Nothing AndAlso IpAddresses.Count > 0 Then
                                                            ' With two or more addresses, the second one is
                                                            ' shown; with exactly one, that one is shown; with
                                                            ' none, the address reported by CodeMeter stays.
                                                            If IpAddresses.Count > 1 Then
                                                                ClientAddress = IpAddresses.Item(1).ToString
                                                            ElseIf IpAddresses.Count = 1 Then
                                                                ClientAddress = IpAddresses.Item(0).ToString 'Return first IP if that is the only IP 
                                                            End If
                                                        End If

                                                        Dim row As DataRow = tbl.NewRow
                                                        ' The caption is built from this user's feature map,
                                                        ' so users of one container with different feature
                                                        ' sets land in separate groups.
                                                        row(COL_GROUP_BY) = GetTableGroupBy(nFirmCode, CmGBPrCode, FeatureMap, strDglSn, strFsName, MaxUserCount, FreeUserCount)
                                                        row(COL_DGL_SN) = strDglSn
                                                        row(COL_NUM) = ""
                                                        row(COL_ID) = CStr(itm.ID)
                                                        row(COL_MACHINE) = MachineName
                                                        row(COL_ADDRESS) = ClientAddress
                                                        row(COL_USER_NAME) = itm.Credential.Username

                                                        Dim dtDateTime As Date
                                                        ' LastAccessTime counts seconds from 2000-01-01.
                                                        ' ToLocalTime treats this unspecified-kind date as
                                                        ' UTC. Example: 86400 gives 2000-01-02 00:00 UTC,
                                                        ' shown in local time.
                                                        dtDateTime = New DateTime(2000, 1, 1)
                                                        dtDateTime = dtDateTime.AddSeconds(itm.LastAccessTime)
                                                        dtDateTime = dtDateTime.ToLocalTime()

                                                        ' Two spaces separate date and time, which uses a
                                                        ' 12-hour clock with an AM/PM marker.
                                                        row(COL_LAST_ACCESS) = dtDateTime.ToString("yyyy-MM-dd  hh:mm:ss tt")

                                                        Dim bSameUserAndComputer As Boolean = False
                                                        ' A user already listed on the same container with
                                                        ' the same name and address is merged into the
                                                        ' existing row. The new ID is appended to its
                                                        ' comma-separated ID text unless that text already
                                                        ' lists it, and the last access takes the value
                                                        ' of the entry processed last. Example: IDs 4 then 9
                                                        ' give "4,9". Only newly added rows count toward
                                                        ' nUsers.
                                                        For nRow As Integer = 0 To tbl.Rows.Count - 1
                                                            If tbl.Rows(nRow)(COL_DGL_SN) = row(COL_DGL_SN) AndAlso tbl.Rows(nRow)(COL_USER_NAME) = row(COL_USER_NAME) AndAlso tbl.Rows(nRow)(COL_ADDRESS) = row(COL_ADDRESS) Then
                                                                bSameUserAndComputer = True
                                                                If Not tbl.Rows(nRow)(COL_ID).ToString.Split(","c).Contains(CStr(row(COL_ID))) Then tbl.Rows(nRow)(COL_ID) += "," + row(COL_ID)
                                                                tbl.Rows(nRow)(COL_LAST_ACCESS) = row(COL_LAST_ACCESS)
                                                            End If
                                                        Next
                                                        If bSameUserAndComputer = False Then
                                                            tbl.Rows.Add(row)
                                                            nUsers += 1
                                                        End If

                                                    End If
                                                End If
                                            Next

                                            Dim n As Integer = 0
                                            ' Numbers run 1, 2, 3 over all rows of this container
                                            ' that have an address, in table order, so the
                                            ' placeholder row stays unnumbered. This runs again
                                            ' for each qualifying box entry and renumbers the same
                                            ' rows.
                                            For nRow As Integer = 0 To tbl.Rows.Count - 1
                                                If tbl.Rows(nRow)(COL_DGL_SN) = strDglSn Then
                                                    If tbl.Rows(nRow)(COL_ADDRESS) <> "" Then
                                                        n += 1
                                                        tbl.Rows(nRow)(COL_NUM) = CStr(n)
                                                    End If
                                                End If
                                            Next

                                            ' When no new user rows were added, an empty row
                                            ' carrying only the caption and serial keeps the
                                            ' container visible as a group with its maximum and
                                            ' free counts.
                                            If nUsers = 0 Then
                                                Dim row As DataRow = tbl.NewRow
                                                row(COL_GROUP_BY) = GetTableGroupBy(nFirmCode, CmGBPrCode, FeatureMap, strDglSn, strFsName, MaxUserCount, FreeUserCount)
                                                row(COL_DGL_SN) = strDglSn
                                                row(COL_NUM) = ""
                                                row(COL_ID) = ""
                                                row(COL_MACHINE) = ""
                                                row(COL_ADDRESS) = ""
                                                row(COL_USER_NAME) = ""
                                                row(COL_LAST_ACCESS) = ""
                                                tbl.Rows.Add(row)
                                            End If

                                        End If
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If
                ' The last handle of this search (per box, or the firm-level one) is released
                ' before the next search opens its own.
                If hcmse IsNot Nothing Then
                    cmApi.CmRelease(hcmse)
                    hcmse = Nothing
                End If
            Next

        Catch ex As Exception
            ErrorHandler()
        Finally
            If hcmse IsNot Nothing Then cmApi.CmRelease(hcmse)
            hcmse = Nothing
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Builds the group caption: the product name and feature set name with no separator between
    ''' them, then the container text and serial in brackets, then the maximum and free seat counts.
    ''' Example with serial "3-1234567", 10 maximum and 7 free: "&lt;product&gt;&lt;feature set&gt;
    ''' [&lt;container&gt; SN: 3-1234567]     &lt;max label&gt;: 10   &lt;free label&gt;: 7".
    ''' Returns "" after handling an exception, which puts such rows in a group with an empty
    ''' caption.
    ''' </summary>
    Private Function GetTableGroupBy(FirmCode As UInt32, ProductCode As UInt32, FeatureMap As UInt32, strDglSn As String, ServerName As String, MaxUsers As Integer, FreeUsers As Integer) As String
        Try
            'Get ProductName
            Dim strProdName = GetProductNameGivenProductId(GetProductIdGivenWibuProductCode(CStr(ProductCode)), VerConfig.ProgramVersion.Major)

            'Get Feature SetName
            Dim featureId = GetCmStickProgramFeatureSet(FeatureMap)
            Dim strFeatureSet = GetFeatureSetNameGivenId(featureId)

            'Get Dongle Name
            Dim strDongle = GetLicenseControlTextGivenProductId(GetProductIdGivenFirmCode(FirmCode))

            'Get Server Name
            Dim strServer = ""
            ' Both callers here pass an empty server name, so the " | " part is never added.
            If ServerName <> "" Then
                strServer = " | " + ServerName
            End If

            Dim strUsers As String = Space(5) + GetMsg(1085) + ": " + CStr(MaxUsers)
            strUsers += Space(3) + GetMsg(1086) + ": " + CStr(FreeUsers)

            Return strProdName + strFeatureSet + Space(3) + "[" + strDongle + " SN: " + strDglSn + strServer + "]" + strUsers

        Catch ex As Exception
            ErrorHandler()
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Formats a container id as the mask, a hyphen and the serial, all in decimal: mask 3 and
    ''' serial 1234567 give "3-1234567". This string is the key used to merge users, number rows,
    ''' select the container in use and match its caption.
    ''' </summary>
    Private Function GetDglSnString(BoxMask As UInt16, SerialNumber As UInt32) As String
        Try
            Return BoxMask.ToString + "-" + SerialNumber.ToString
        Catch ex As Exception
            ErrorHandler()
            Return "0-0000000"
        End Try
    End Function

    ''' <summary>
    ''' Picks the first grid record for the given container that has an address, so a placeholder
    ''' row is never chosen. It makes that record current, adds it to the selection and scrolls it
    ''' into view. Returns True on a hit, and the default False when nothing matches or an exception
    ''' is handled.
    ''' </summary>
    Private Function SelectRecordInGrid(DnglSN As String) As Boolean
        Try
            Dim ggc As GridGroupingControl = ggcList
            For Each rec As Record In ggc.Table.Records
                If rec.GetValue(COL_DGL_SN) = DnglSN AndAlso rec(COL_ADDRESS) <> "" Then
                    ggc.Table.CurrentRecord = rec
                    ggc.Table.SelectedRecords.Add(rec)
                    ggc.TableControl.ScrollInView(rec)
                    Return True
                End If
            Next
        Catch ex As Exception
            ErrorHandler()
        End Try
    End Function

    ''' <summary>
    ''' Binds the table to ggcList and sets the column widths and the grid's minimum width on every
    ''' call. The one-time appearance reset, grouping, hidden columns, group expansion and height
    ''' apply only when bInit is True. Layout stays suspended throughout, so all these changes end
    ''' in one relayout.
    ''' </summary>
    Private Sub LoadGrid(ByRef ggc As GridGroupingControl, tbl As DataTable, dictColWidths As Dictionary(Of String, Integer), bInit As Boolean)
        Try
            Const bGridStyleStandsOut As Boolean = True

            If tbl Is Nothing Then Return

            With ggcList
                .SuspendLayout()

                If bInit Then
                    InitGrid(ggcList, bGridStyleStandsOut)
                End If

                .DataSource = tbl

                With .TableDescriptor

                    For Each item In dictColWidths
                        ' A width of 0 hides a column instead of sizing it.
                        If item.Value = 0 AndAlso .VisibleColumns.Contains(item.Key) Then
                            .VisibleColumns.Remove(item.Key)
                        End If
                    Next
                End With

                ' The minimum width sums every column width (already scaled by the caller), then
                ' adds the row header when it is shown, and a scrollbar plus a small margin.
                Dim szGridMinimumSize As New Size(0, 0)
                With .TableDescriptor
                    For Each item In dictColWidths
                        .Columns(item.Key).Width = item.Value
                        szGridMinimumSize.Width += item.Value
                    Next
                End With

                If .TableOptions.ShowRowHeader Then
                    szGridMinimumSize.Width += .TableOptions.RowHeaderWidth
                End If
                szGridMinimumSize.Width += CInt(GetScrollbarWidth() + 3 * WindowsDpiScaleFactor) ' Give room for extra column

                If bInit Then

                    With .TableDescriptor
                        ' Grouping on the caption column makes each container product one group.
                        ' That column and the DGLSN and ID columns are then hidden.
                        If Not .GroupedColumns.Contains(COL_GROUP_BY) Then
                            .GroupedColumns.Add(COL_GROUP_BY)
                        End If

                        If .VisibleColumns.Contains(COL_GROUP_BY) Then
                            .VisibleColumns.Remove(COL_GROUP_BY)
                        End If
                        If .VisibleColumns.Contains(COL_DGL_SN) Then
                            .VisibleColumns.Remove(COL_DGL_SN)
                        End If
                        If .VisibleColumns.Contains(COL_ID) Then
                            .VisibleColumns.Remove(COL_ID)
                        End If

                    End With
                    ' All groups are expanded only when no container is recorded as in use.
                    If WibuUsedBoxInfo.SerialNumber = 0 Then
                        .TableModel.Table.ExpandAllGroups()
                    End If

                    Dim nMaxHeight As Integer = CInt(360 * WindowsDpiScaleFactor)
                    ' The desired height is the header, plus one row height per table row, plus a
                    ' 20-unit margin, capped at 360, all DPI-scaled. At factor 1 with 10 rows: 35
                    ' + 220 + 20 = 275, kept; with 20 rows, 495 is cut to 360.
                    Dim nDesiredHeight As Integer = .TableOptions.ColumnHeaderRowHeight + (tbl.Rows.Count * .TableOptions.RecordRowHeight) + CInt(20 * WindowsDpiScaleFactor)
                    If nDesiredHeight > nMaxHeight Then
                        szGridMinimumSize.Height = nMaxHeight
                    Else
                        szGridMinimumSize.Height = nDesiredHeight
                    End If

                    .Size = szGridMinimumSize
                End If

                .ResumeLayout(True)
            End With
        Catch ex As Exception
            ErrorHandler()
        End Try
    End Sub

    ''' <summary>
    ''' Clears the appearance, descriptor and data source, then applies this form's look and
    ''' behaviour. With bGridStyleStandsOut, the grid takes the form's back colour with a border,
    ''' alternating light yellow rows, a selection colour, sortable columns and row headers.
    ''' Otherwise it is white and borderless, with no sorting and no row header.
    ''' </summary>
    Private Sub InitGrid(ByRef ggc As GridGroupingControl, bGridStyleStandsOut As Boolean)
        Try
            With ggc
                .ResetAppearance()
                .ResetTableDescriptor()
                .DataSource = Nothing
                If bGridStyleStandsOut Then
                    .BackColor = BackColor
                    .BorderStyle = BorderStyle.FixedSingle
                Else
                    .BackColor = Color.White
                    .BorderStyle = BorderStyle.None
                End If
                .ShowGroupDropArea = False
                .AllowSetCurrentRecordOnFocus = False
                .BrowseOnly = True

                'Modify the grid appearance to our requirements
                With .Appearance
                    .AnyCell.ShowButtons = GridShowButtons.Hide

                    .AnyGroupCell.VerticalAlignment = GridVerticalAlignment.Middle
                    .AnyHeaderCell.VerticalAlignment = GridVerticalAlignment.Middle
                    .AnyCell.VerticalAlignment = GridVerticalAlignment.Middle
                    .AnyCell.HorizontalAlignment = GridHorizontalAlignment.Left

                    .AnyRecordFieldCell.WrapText = False
                    .AnyRecordFieldCell.BackColor = Color.White
                    If bGridStyleStandsOut Then
                        .AlternateRecordFieldCell.BackColor = Color.LightYellow
                    End If
                    .GroupCaptionCell.Themed = False
                End With

                ' The top-level caption is hidden and child group captions are shown, since those
                ' captions carry the GroupBy text that QueryCellStyleInfo restyles.
                With .TopLevelGroupOptions
                    .ShowAddNewRecordAfterDetails = False
                    .ShowAddNewRecordBeforeDetails = False
                    .ShowCaption = False
                End With

                With .ChildGroupOptions
                    .ShowAddNewRecordAfterDetails = False
                    .ShowAddNewRecordBeforeDetails = False
                    .ShowCaption = True
                End With

                .AlphaBlendSelectionColor = Color.FromArgb(0, 0, 0, 0)

                ' Cell selection by the user is switched off, while list box mode with one record
                ' lets SelectRecordInGrid highlight a single row.
                With .TableOptions
                    .ListBoxSelectionMode = SelectionMode.One
                    .AllowSelection = GridSelectionFlags.None
                    .ListBoxSelectionCurrentCellOptions = GridListBoxSelectionCurrentCellOptions.HideCurrentCell
                    If bGridStyleStandsOut Then
                        .SelectionBackColor = GRID_ALPHA_BLEND_SELECTION_COLOR
                    Else
                        .SelectionBackColor = Nothing
                    End If
                    .SelectionTextColor = Color.Black

                    ' These heights feed LoadGrid's height calculation; the row header is made as
                    ' wide as a record row is high.
                    .ColumnHeaderRowHeight = CInt(35 * WindowsDpiScaleFactor)
                    .RecordRowHeight = CInt(22 * WindowsDpiScaleFactor)
                    .RowHeaderWidth = .RecordRowHeight
                    .CaptionRowHeight = CInt(30 * WindowsDpiScaleFactor)
                    .AllowDragColumns = False ' Dragging a column onto the group drop area can create a child group. Don't want that so disable it.
                    .AllowSortColumns = bGridStyleStandsOut
                    .ShowRowHeader = bGridStyleStandsOut
                End With
            End With
        Catch ex As Exception
            ErrorHandler()
        End Try
    End Sub

    ''' <summary>
    ''' Runs for every cell being styled, but acts only after load and only on group caption cells
    ''' of the GroupBy column.
    ''' </summary>
    Private Sub ggcList_QueryCellStyleInfo(sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfoEventArgs) Handles ggcList.QueryCellStyleInfo
        Try
            If bInit AndAlso e.TableCellIdentity.DisplayElement.Kind = DisplayElementKind.Caption AndAlso e.TableCellIdentity.GroupedColumn IsNot Nothing _
                AndAlso e.TableCellIdentity.GroupedColumn.Name = COL_GROUP_BY Then
                ' Strips the column-name prefix and the trailing item count the grid adds.
                ' Example: "GroupBy: X [C SN: 3-1234567] - 2 Items" becomes "X [C SN: 3-1234567]".
                e.Style.Text = e.Style.Text.Replace("GroupBy: ", "")
                If e.Style.Text.EndsWith("Items") Then e.Style.Text = e.Style.Text.Substring(0, e.Style.Text.LastIndexOf(" - "))

                ' The caption of the container in use is drawn white on steel blue; it is found by
                ' looking for its whole serial text, " SN: 3-1234567]", inside the caption.
                If WibuUsedBoxInfo.SerialNumber <> 0 AndAlso e.Style.Text.Contains(" SN: " + GetDglSnString(WibuUsedBoxInfo.BoxMask, WibuUsedBoxInfo.SerialNumber) + "]") Then
                    e.Style.BackColor = Color.SteelBlue
                    e.Style.TextColor = Color.White
                End If
            End If
        Catch ex As Exception
            ErrorHandler()
        End Try
    End Sub

    ''' <summary>
    ''' End stops the whole program at once rather than closing only this form.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        End
    End Sub

    ''' <summary>
    ''' Rebuilds the list with the current options, without resetting the grid's appearance or
    ''' height.
    ''' </summary>
    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        WibuListUsers(False)
    End Sub

    ''' <summary>
    ''' Shared by both check boxes. Both values are written on every change, so the saved options
    ''' always match the boxes. They are saved before relisting because LoadTableOfLicenses reads
    ''' them from ProgramOptions.
    ''' </summary>
    Private Sub chkCmNwSearchEnabled_CheckedChanged(sender As Object, e As EventArgs) Handles chkCmActNwSearchEnabled.CheckedChanged, chkCmDglNwSearchEnabled.CheckedChanged
        If Not bInit Then Return

        ProgramOptions.CmActNwSearchEnabled = chkCmActNwSearchEnabled.Checked
        ProgramOptions.CmDglNwSearchEnabled = chkCmDglNwSearchEnabled.Checked
        SaveOptions()

        WibuListUsers(False)
    End Sub
End Class
