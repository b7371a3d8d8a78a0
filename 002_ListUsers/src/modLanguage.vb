Imports ListUsers.modGlobalVars.ProgramFolders
Module modLanguage
#Region "Language Variables"
    ''' <summary>
    ''' Text casing that GetMsg can apply after the placeholders are filled. None leaves the text as
    ''' stored in the table.
    ''' </summary>
    Enum eGetMsgForceCase
        None
        UpperCase
        LowerCase
        ProperCase
    End Enum
    ''' <summary>
    ''' Holds every message in one shared table, filled by LoadLanguageTable. GetMsg reads an Id
    ''' column and one text column per language, named "Lang" followed by the language number.
    ''' </summary>
    Public tblLang As New DataTable
    ''' <summary>
    ''' Message ids that the shared file routines pass to GetMsg; _0_ shows its first variable alone.
    ''' </summary>
    Enum eMsg
        _0_ = 19000
        Could_Not_Open = 19001
        Could_Not_Rename = 19002
        File_In_Use = 19003
        Filename_contains_invalid_characters = 19004
        Folderpath_contains_invalid_characters = 19005
        Invalid_Characters_Used = 19006
    End Enum
#End Region

    ''' <summary>
    ''' Must run before GetMsg or LocalizeForm, since both read tblLang. A failure here ends the
    ''' program rather than leaving it running with no texts.
    ''' </summary>
    Public Sub LoadLanguageTable()
        ' The file name is appended directly to LanguageLocation, so that folder path must already
        ' end with a path separator.
        Dim strFile As String = ProgramFolders.LanguageLocation & "LangTableUE.xml"
        Try
            tblLang.ReadXml(strFile)
            ' Making Id the primary key is what lets GetMsg use Rows.Find. Without it, Find throws
            ' and every GetMsg call falls back to returning the bare message number.
            Dim pks(0) As DataColumn
            pks(0) = tblLang.Columns("Id")
            tblLang.PrimaryKey = pks
        Catch ex As Exception
            ' The message shows the full path that was tried, so a missing or misplaced file can
            ' be recognised.
            ErrorHandler("Error loading Language table at " & vbCrLf & vbCrLf _
                         & strFile & "     " & vbCrLf & vbCrLf _
                         & "Error: " & ex.Message, MsgBoxStyle.Critical, True, True)
            ' Exit Sub only matters if EndProgramAbruptly returns; no code after it in this method
            ' expects a loaded table.
            EndProgramAbruptly()
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Returns the text for MsgId in the chosen language, with %NL%, %1% and %2% replaced, then
    ''' optional casing and ampersand doubling. It never returns an empty string. An unknown id, an
    ''' empty cell or any error yields the id itself, e.g. GetMsg(123) gives "123" when row 123 is
    ''' missing.
    ''' </summary>
    Public Function GetMsg(ByVal MsgId As Integer, Optional ByVal strVar1 As String = "", Optional ByVal strVar2 As String = "", Optional ForceCase As eGetMsgForceCase = eGetMsgForceCase.None, Optional ByVal LanguageId As Integer = -1, Optional ByVal bAddedExtraAmpersandForMnumonic As Boolean = False) As String
        GetMsg = ""
        Try
            Dim strVarHolder As String
            Dim lngLangID As Long
            ' -1 means "use the program's current language", taken from ProgramOptions.LangaugeID.
            ' Any other value selects that language's column directly.
            If LanguageId = -1 Then
                lngLangID = modGlobalVars.ProgramOptions.LangaugeID
            Else
                lngLangID = LanguageId
            End If
            Dim myRow As DataRow
            ' Looks the message up by the Id primary key. If no row matches, GetMsg stays empty
            ' and the Finally block turns it into the id.
            myRow = tblLang.Rows.Find(CStr(MsgId))
            If myRow Is Nothing = False Then
                ' Picks the column for the language, e.g. language 2 reads column "Lang2". A
                ' number with no such column throws, and the id is returned instead.
                GetMsg = myRow("Lang" & lngLangID).ToString
                ' %NL% in the stored text marks a line break, so one table cell can hold
                ' multi-line messages.
                GetMsg = Replace(GetMsg, "%NL%", vbNewLine)

                ' When no value is supplied, the placeholder is removed together with one
                ' neighbouring space so no double space is left. For example, "Delete %1% now"
                ' becomes "Delete now", and "Count: %1%" becomes "Count:". Only the first matching
                ' form is removed each time, but Replace removes every occurrence of that form.
                If strVar1 = "" Then
                    If InStr(GetMsg, " %1% ") Or InStr(GetMsg, "%1% ") Then
                        strVarHolder = "%1% "
                    ElseIf InStr(GetMsg, " %1%") Then
                        strVarHolder = " %1%"
                    Else
                        strVarHolder = "%1%"
                    End If
                    GetMsg = Replace(GetMsg, strVarHolder, strVar1)
                Else
                    ' With a value, only the bare %1% token is replaced and surrounding spaces
                    ' stay, e.g. "Count: %1%" with "5" gives "Count: 5".
                    GetMsg = Replace(GetMsg, "%1%", strVar1)
                End If
                ' Same space-trimming rule as for %1%, applied to %2% after %1% has been filled. A
                ' value passed as strVar1 that itself contains %2% would therefore also be
                ' replaced.
                If strVar2 = "" Then
                    If InStr(GetMsg, " %2% ") Or InStr(GetMsg, "%2% ") Then
                        strVarHolder = "%2% "
                    ElseIf InStr(GetMsg, " %2%") Then
                        strVarHolder = " %2%"
                    Else
                        strVarHolder = "%2%"
                    End If
                    GetMsg = Replace(GetMsg, strVarHolder, strVar2)
                Else
                    GetMsg = Replace(GetMsg, "%2%", strVar2)
                End If
                ' Casing runs after substitution, so the inserted values are cased too. ProperCase
                ' capitalises the first letter of each word, e.g. "open file" becomes "Open File".
                Select Case ForceCase
                    Case eGetMsgForceCase.UpperCase
                        GetMsg = UCase(GetMsg)
                    Case eGetMsgForceCase.LowerCase
                        GetMsg = LCase(GetMsg)
                    Case eGetMsgForceCase.ProperCase
                        GetMsg = StrConv(GetMsg, VbStrConv.ProperCase)
                End Select
                ' Windows Forms treats a single & as a mnemonic marker. Doubling it makes "Save &
                ' Close" display a literal ampersand instead of underlining the next letter.
                If bAddedExtraAmpersandForMnumonic = True Then
                    GetMsg = Replace(GetMsg, "&", "&&")
                End If
            End If
        Catch ex As Exception
            ' Any failure is reported and GetMsg keeps whatever it had built so far. The Finally
            ' block still runs, so an empty result becomes the id.
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        Finally
            ' This guarantees a visible, non-empty text. The number shown on screen identifies the
            ' message that is missing or blank in the table.
            If GetMsg = "" Then
                GetMsg = CStr(MsgId)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Sets texts and tooltips on a control tree from message numbers stored in Tag properties.
    ''' Most tags have the form "id-var1-var2,ttid-var1-var2": the part before the comma gives the
    ''' text and the part after gives the tooltip. For example, "120-5,121" sets Text to GetMsg(120,
    ''' "5") and the tooltip to GetMsg(121). Child controls that have children of their own are
    ''' handled by recursion.
    ''' </summary>
    Public Sub LocalizeForm(ByRef objContainer As Control, Optional ByRef ttToolTip As ToolTip = Nothing)
        Try
            Dim objOject As Control
            Dim i As Integer
            Dim j As Integer
            Dim k As Integer

            Dim strTagHolder As String
            Dim lngBracket As Integer
            Dim MsgId As Integer
            Dim strMsgVar1 As String
            Dim strMsgVar2 As String

            Dim MsgIdtt As Integer
            Dim strMsgVar1tt As String
            Dim strMsgVar2tt As String

            Dim strTmp, strTmptt As String

            Dim cm As ContextMenuStrip
            Dim tbWork As ToolStrip
            Dim sb As StatusBar
            Dim ToolStripSplitButtonWork As ToolStripSplitButton
            Dim ToolStripMenuItemWork As ToolStripDropDownItem
            Dim ttt As ToolStripButton
            Dim MnusXpWork As Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
            Dim tcWork As Syncfusion.Windows.Forms.Tools.TabControlAdv


            strMsgVar1 = ""
            strMsgVar2 = ""
            strMsgVar1tt = ""
            strMsgVar2tt = ""
            ' The container's own tag is parsed whole, without splitting at a comma, so only a
            ' plain "id-var1-var2" form is meaningful here. This also runs for every child that
            ' has children, through the recursion below.
            If objContainer.Tag Is Nothing = False And objContainer.Tag <> "" Then
                MsgId = 0
                MsgIdtt = 0
                strTmp = CStr(objContainer.Tag)
                strTmptt = ""
                GetTagVars(strTmp, MsgId, strMsgVar1, strMsgVar2)
                objContainer.Text = GetMsg(MsgId, strMsgVar1, strMsgVar2)
            End If

            ' When the container itself is a context menu, its items are localized here. Item tags
            ' get text only, and no tooltip part is split off.
            If TypeOf objContainer Is ContextMenuStrip Then
                cm = CType(objContainer, ContextMenuStrip)
                For i = 0 To cm.Items.Count - 1
                    MsgId = 0
                    MsgIdtt = 0
                    strTmp = ""
                    strTmptt = ""
                    If cm.Items(i).Tag <> "" Then
                        strTagHolder = cm.Items(i).Tag
                        strTmp = strTagHolder
                        GetTagVars(strTmp, MsgId, strMsgVar1, strMsgVar2)
                        If MsgId > 0 Then cm.Items(i).Text = GetMsg(MsgId, strMsgVar1, strMsgVar2)
                    End If
                Next
                cm = Nothing
            End If


            ' Each child is dispatched by type. Only the first matching branch runs, so a control
            ' fits exactly one of these cases.
            For Each objOject In objContainer.Controls
                ' Recursion runs first, so a child with children also has its own tag applied at
                ' the container step of that call. It may then be applied again by the type
                ' branches below.
                If objOject.HasChildren = True Then
                    LocalizeForm(objOject, ttToolTip)
                End If
                ' A context menu hosted as a child is handled like the container case: item text
                ' only, whole tag, no tooltip.
                If TypeOf objOject Is ContextMenuStrip Then
                    cm = CType(objOject, ContextMenuStrip)
                    For i = 0 To cm.Items.Count - 1
                        MsgId = 0
                        MsgIdtt = 0
                        strTmp = ""
                        strTmptt = ""
                        If cm.Items(i).Tag <> "" Then
                            strTagHolder = cm.Items(i).Tag
                            strTmp = strTagHolder
                            GetTagVars(strTmp, MsgId, strMsgVar1, strMsgVar2)
                            If MsgId > 0 Then cm.Items(i).Text = GetMsg(MsgId, strMsgVar1, strMsgVar2)
                        End If
                    Next
                    cm = Nothing
                ElseIf TypeOf objOject Is StatusBar Then
                    ' Legacy status bar panels carry their own tags. Each panel gets its text and,
                    ' after the comma, its tooltip.
                    sb = CType(objOject, StatusBar)
                    For i = 0 To sb.Panels.Count - 1
                        ' These resets matter because GetTagVars leaves MsgId unchanged for an
                        ' empty tag part. Without them, a panel with no tooltip part would reuse
                        ' the previous panel's tooltip id.
                        MsgId = 0
                        MsgIdtt = 0
                        strTmp = ""
                        strTmptt = ""
                        If sb.Panels(i).Tag <> "" Then
                            strTagHolder = sb.Panels(i).Tag
                            ' The first comma separates the text part from the tooltip part. Any
                            ' later commas stay in the tooltip part.
                            lngBracket = InStr(strTagHolder, ",")
                            If lngBracket > 0 Then
                                strTmp = Mid(strTagHolder, 1, lngBracket - 1)
                                strTmptt = Mid(strTagHolder, lngBracket + 1)

                            Else
                                strTmp = strTagHolder
                            End If
                            ' An empty tooltip part leaves MsgIdtt at 0, so the tooltip is not
                            ' touched.
                            GetTagVars(strTmp, MsgId, strMsgVar1, strMsgVar2)
                            GetTagVars(strTmptt, MsgIdtt, strMsgVar1tt, strMsgVar2tt)
                            If MsgId > 0 Then sb.Panels(i).Text = GetMsg(MsgId, strMsgVar1, strMsgVar2)
                            If MsgIdtt > 0 Then sb.Panels(i).ToolTipText = GetMsg(MsgIdtt, strMsgVar1tt, strMsgVar2tt)
                        End If
                    Next
                    sb = Nothing
                ElseIf TypeOf objOject Is ToolStrip Then
                    ' For a tool strip or menu strip, every top-level item first gets its own text
                    ' and tooltip. Split buttons and menu items then have their drop-down entries
                    ' visited.
                    tbWork = CType(objOject, ToolStrip)
                    With tbWork
                        For i = 0 To .Items.Count - 1
                            MsgId = 0
                            MsgIdtt = 0
                            strTmp = ""
                            strTmptt = ""
                            If .Items(i).Tag <> "" Then
                                strTagHolder = .Items(i).Tag
                                lngBracket = InStr(strTagHolder, ",")
                                If lngBracket > 0 Then
                                    strTmp = Mid(strTagHolder, 1, lngBracket - 1)
                                    strTmptt = Mid(strTagHolder, lngBracket + 1)

                                Else
                                    strTmp = strTagHolder
                                End If
                                GetTagVars(strTmp, MsgId, strMsgVar1, strMsgVar2)
                                GetTagVars(strTmptt, MsgIdtt, strMsgVar1tt, strMsgVar2tt)
                                If MsgId > 0 Then .Items(i).Text = GetMsg(MsgId, strMsgVar1, strMsgVar2)
                                If MsgIdtt > 0 Then .Items(i).ToolTipText = GetMsg(MsgIdtt, strMsgVar1tt, strMsgVar2tt)
                            End If

                            ' A split button's drop-down entries are set here. The drop-down
                            ' control is then passed back into LocalizeForm for its own tag and
                            ' any controls it hosts.
                            If TypeOf tbWork.Items(i) Is ToolStripSplitButton Then
                                ToolStripSplitButtonWork = CType(tbWork.Items(i), ToolStripSplitButton)
                                With ToolStripSplitButtonWork
                                    For j = 0 To .DropDownItems.Count - 1
                                        MsgId = 0
                                        MsgIdtt = 0
                                        strTmp = ""
                                        strTmptt = ""
                                        ' Here a tag that is not Nothing is enough. An empty
                                        ' string still yields MsgId 0 from GetTagVars, so nothing
                                        ' is set.
                                        If .DropDownItems(j).Tag IsNot Nothing Then
                                            strTagHolder = .DropDownItems(j).Tag
                                            lngBracket = InStr(strTagHolder, ",")
                                            If lngBracket > 0 Then
                                                strTmp = Mid(strTagHolder, 1, lngBracket - 1)
                                                strTmptt = Mid(strTagHolder, lngBracket + 1)

                                            Else
                                                strTmp = strTagHolder
                                            End If
                                            GetTagVars(strTmp, MsgId, strMsgVar1, strMsgVar2)
                                            GetTagVars(strTmptt, MsgIdtt, strMsgVar1tt, strMsgVar2tt)
                                            If MsgId > 0 Then .DropDownItems(j).Text = GetMsg(MsgId, strMsgVar1, strMsgVar2)
                                            If MsgIdtt > 0 Then .DropDownItems(j).ToolTipText = GetMsg(MsgIdtt, strMsgVar1tt, strMsgVar2tt)
                                        End If
                                    Next
                                End With
                                If ToolStripSplitButtonWork.DropDown Is Nothing = False Then
                                    LocalizeForm(ToolStripSplitButtonWork.DropDown, ttToolTip)
                                End If
                            Else
                                ' Split buttons never reach this branch. Their top-level text was
                                ' already set above, and their entries were handled in the
                                ' split-button block.
                                If tbWork.Items.Count > 0 Then
                                    ' Menu items are walked two levels down: their drop-down
                                    ' entries and those entries' own sub-entries. Anything deeper
                                    ' is not visited.
                                    If TypeOf tbWork.Items(i) Is ToolStripMenuItem Then
                                        ToolStripMenuItemWork = CType(tbWork.Items(i), ToolStripDropDownItem)
                                        With ToolStripMenuItemWork
                                            For j = 0 To .DropDownItems.Count - 1
                                                MsgId = 0
                                                MsgIdtt = 0
                                                strTmp = ""
                                                strTmptt = ""
                                                If .DropDownItems(j).Tag IsNot Nothing Then
                                                    strTagHolder = .DropDownItems(j).Tag
                                                    lngBracket = InStr(strTagHolder, ",")
                                                    If lngBracket > 0 Then
                                                        strTmp = Mid(strTagHolder, 1, lngBracket - 1)
                                                        strTmptt = Mid(strTagHolder, lngBracket + 1)

                                                    Else
                                                        strTmp = strTagHolder
                                                    End If
                                                    GetTagVars(strTmp, MsgId, strMsgVar1, strMsgVar2)
                                                    GetTagVars(strTmptt, MsgIdtt, strMsgVar1tt, strMsgVar2tt)
                                                    If MsgId > 0 Then .DropDownItems(j).Text = GetMsg(MsgId, strMsgVar1, strMsgVar2)
                                                    If MsgIdtt > 0 Then .DropDownItems(j).ToolTipText = GetMsg(MsgIdtt, strMsgVar1tt, strMsgVar2tt)

                                                    ' Sub-entries are only reached when the parent
                                                    ' entry's tag is not Nothing, because this block
                                                    ' sits inside that test, and when the entry is a
                                                    ' drop-down item (not a text box, combo box or
                                                    ' separator).
                                                    If ToolStripMenuItemWork.DropDownItems.Count > 0 AndAlso TypeOf ToolStripMenuItemWork.DropDownItems(j) Is ToolStripDropDownItem Then
                                                        With CType(ToolStripMenuItemWork.DropDownItems(j), ToolStripDropDownItem)
                                                            For k = 0 To .DropDownItems.Count - 1
                                                                MsgId = 0
                                                                MsgIdtt = 0
                                                                strTmp = ""
                                                                strTmptt = ""
                                                                If .DropDownItems(k).Tag <> "" Then
                                                                    strTagHolder = .DropDownItems(k).Tag
                                                                    lngBracket = InStr(strTagHolder, ",")
                                                                    If lngBracket > 0 Then
                                                                        strTmp = Mid(strTagHolder, 1, lngBracket - 1)
                                                                        strTmptt = Mid(strTagHolder, lngBracket + 1)

                                                                    Else
                                                                        strTmp = strTagHolder
                                                                    End If
                                                                    GetTagVars(strTmp, MsgId, strMsgVar1, strMsgVar2)
                                                                    GetTagVars(strTmptt, MsgIdtt, strMsgVar1tt, strMsgVar2tt)
                                                                    If MsgId > 0 Then .DropDownItems(k).Text = GetMsg(MsgId, strMsgVar1, strMsgVar2)
                                                                    If MsgIdtt > 0 Then .DropDownItems(k).ToolTipText = GetMsg(MsgIdtt, strMsgVar1tt, strMsgVar2tt)
                                                                End If
                                                            Next
                                                        End With
                                                    End If
                                                End If
                                            Next
                                        End With
                                    ElseIf TypeOf tbWork.Items(i) Is ToolStripButton Then
                                        ' Plain tool strip buttons have their tag applied again
                                        ' here with the same parsing. The result matches what the
                                        ' top-level pass already set.
                                        ttt = CType(tbWork.Items(i), ToolStripButton)
                                        MsgId = 0
                                        MsgIdtt = 0
                                        strTmp = ""
                                        strTmptt = ""
                                        If ttt.Tag <> "" Then
                                            strTagHolder = ttt.Tag
                                            lngBracket = InStr(strTagHolder, ",")
                                            If lngBracket > 0 Then
                                                strTmp = Mid(strTagHolder, 1, lngBracket - 1)
                                                strTmptt = Mid(strTagHolder, lngBracket + 1)

                                            Else
                                                strTmp = strTagHolder
                                            End If
                                            GetTagVars(strTmp, MsgId, strMsgVar1, strMsgVar2)
                                            GetTagVars(strTmptt, MsgIdtt, strMsgVar1tt, strMsgVar2tt)
                                            If MsgId > 0 Then ttt.Text = GetMsg(MsgId, strMsgVar1, strMsgVar2)
                                            If MsgIdtt > 0 Then ttt.ToolTipText = GetMsg(MsgIdtt, strMsgVar1tt, strMsgVar2tt)
                                        End If
                                        ttt = Nothing
                                    End If
                                End If
                            End If
                        Next
                    End With

                ElseIf TypeOf objOject Is TabControl Then
                    ' Standard tab pages get text and tooltip from their tags. The page contents
                    ' are reached through the recursion above, since the tab control has the pages
                    ' as children.
                    With CType(objOject, TabControl)

                        For i = 0 To .TabCount - 1
                            MsgId = 0
                            MsgIdtt = 0
                            strTmp = ""
                            strTmptt = ""
                            If .TabPages(i).Tag <> "" Then
                                strTagHolder = .TabPages(i).Tag

                                lngBracket = InStr(strTagHolder, ",")
                                If lngBracket > 0 Then
                                    strTmp = Mid(strTagHolder, 1, lngBracket - 1)
                                    strTmptt = Mid(strTagHolder, lngBracket + 1)

                                Else
                                    strTmp = strTagHolder
                                End If
                                GetTagVars(strTmp, MsgId, strMsgVar1, strMsgVar2)
                                GetTagVars(strTmptt, MsgIdtt, strMsgVar1tt, strMsgVar2tt)
                                If MsgId > 0 Then .TabPages(i).Text = GetMsg(MsgId, strMsgVar1, strMsgVar2)
                                If MsgIdtt > 0 Then .TabPages(i).ToolTipText = GetMsg(MsgIdtt, strMsgVar1tt, strMsgVar2tt)

                            End If
                        Next
                    End With
                ElseIf TypeOf objOject Is Syncfusion.Windows.Forms.Tools.TabControlAdv Then
                    ' The third-party tab control is handled the same way as the standard one,
                    ' through its own TabPages collection.
                    tcWork = CType(objOject, Syncfusion.Windows.Forms.Tools.TabControlAdv)
                    With tcWork

                        For i = 0 To .TabCount - 1
                            MsgId = 0
                            MsgIdtt = 0
                            strTmp = ""
                            strTmptt = ""
                            If .TabPages(i).Tag <> "" Then
                                strTagHolder = .TabPages(i).Tag
                                lngBracket = InStr(strTagHolder, ",")
                                If lngBracket > 0 Then
                                    strTmp = Mid(strTagHolder, 1, lngBracket - 1)
                                    strTmptt = Mid(strTagHolder, lngBracket + 1)

                                Else
                                    strTmp = strTagHolder
                                End If
                                GetTagVars(strTmp, MsgId, strMsgVar1, strMsgVar2)
                                GetTagVars(strTmptt, MsgIdtt, strMsgVar1tt, strMsgVar2tt)
                                If MsgId > 0 Then .TabPages(i).Text = GetMsg(MsgId, strMsgVar1, strMsgVar2)
                                If MsgIdtt > 0 Then .TabPages(i).ToolTipText = GetMsg(MsgIdtt, strMsgVar1tt, strMsgVar2tt)

                            End If
                        Next
                    End With
                ElseIf TypeOf objOject Is Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar Then
                    ' Items on this third-party toolbar are not Windows Forms controls, so they
                    ' are reached through the toolbar's Items collection.
                    MnusXpWork = CType(objOject, Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar)
                    With MnusXpWork
                        For i = 0 To .Items.Count - 1
                            MsgId = 0
                            MsgIdtt = 0
                            strTmp = ""
                            strTmptt = ""
                            If .Items(i).Tag <> "" Then
                                strTagHolder = CStr(.Items(i).Tag)
                                lngBracket = InStr(strTagHolder, ",")
                                If lngBracket > 0 Then
                                    strTmp = Mid(strTagHolder, 1, lngBracket - 1)
                                    strTmptt = Mid(strTagHolder, lngBracket + 1)

                                Else
                                    strTmp = strTagHolder
                                End If
                                GetTagVars(strTmp, MsgId, strMsgVar1, strMsgVar2)
                                GetTagVars(strTmptt, MsgIdtt, strMsgVar1tt, strMsgVar2tt)
                                If MsgId > 0 Then .Items(i).Text = GetMsg(MsgId, strMsgVar1, strMsgVar2)
                                ' This toolbar item exposes its tooltip as Tooltip rather than
                                ' ToolTipText.
                                If MsgIdtt > 0 Then .Items(i).Tooltip = GetMsg(MsgIdtt, strMsgVar1tt, strMsgVar2tt)

                            End If
                        Next
                    End With
                ElseIf TypeOf objOject Is Syncfusion.Windows.Forms.Tools.DateTimePickerAdv Then
                    ' The date picker's tag is not read. Its display culture is replaced with one
                    ' built from GetCultureInfoString(-1).
                    Dim dtPicker As Syncfusion.Windows.Forms.Tools.DateTimePickerAdv
                    dtPicker = CType(objOject, Syncfusion.Windows.Forms.Tools.DateTimePickerAdv)
                    dtPicker.Culture = New System.Globalization.CultureInfo(GetCultureInfoString(-1))
                ElseIf TypeOf objOject IsNot ComboBox Then
                    ' Combo boxes are excluded, so their tags are never used for text or tooltips.
                    ' Every other remaining control with a tag falls through to here.
                    If objOject.Tag <> "" Then
                        MsgId = 0
                        MsgIdtt = 0
                        strTmp = ""
                        strTmptt = ""
                        strTagHolder = CStr(objOject.Tag)
                        lngBracket = InStr(strTagHolder, ",")
                        If lngBracket > 0 Then
                            strTmp = Mid(strTagHolder, 1, lngBracket - 1)
                            strTmptt = Mid(strTagHolder, lngBracket + 1)

                        Else
                            strTmp = strTagHolder
                        End If
                        GetTagVars(strTmp, MsgId, strMsgVar1, strMsgVar2)
                        GetTagVars(strTmptt, MsgIdtt, strMsgVar1tt, strMsgVar2tt)
                        If MsgId > 0 Then
                            ' Only these control types receive text. Other controls with a tag can
                            ' still get a tooltip but keep their designer text.
                            If TypeOf objOject Is TextBox Or TypeOf objOject Is Label Or TypeOf objOject Is Button Or
                                TypeOf objOject Is RadioButton Or TypeOf objOject Is CheckBox Or TypeOf objOject Is GroupBox Then
                                objOject.Text = GetMsg(MsgId, strMsgVar1, strMsgVar2)
                            End If
                        End If
                        ' Tooltips for ordinary controls need a ToolTip component from the caller.
                        ' Without one, the tooltip part of the tag is parsed but ignored.
                        If MsgIdtt > 0 And ttToolTip Is Nothing = False Then ttToolTip.SetToolTip(objOject, GetMsg(MsgIdtt, strMsgVar1tt, strMsgVar2tt))
                    End If
                End If
            Next
        Catch ex As Exception
            ' An error ends the walk for this container only. In a recursive call, the caller's
            ' loop carries on with its next child.
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Splits a tag part on "-" into a message number and up to two values, all returned through
    ''' ByRef. For example, "120-5-abc" gives MsgId 120, strVar1 "5" and strVar2 "abc". A
    ''' non-numeric first segment gives MsgId 0, which callers treat as "do nothing". Values cannot
    ''' contain "-", and segments after the third are ignored.
    ''' </summary>
    Private Sub GetTagVars(ByRef strTag As String, ByRef MsgId As Integer, ByRef strVar1 As String, ByRef strVar2 As String)
        Dim i As Integer

        Dim strMsgIdHolder As String
        Try
            Dim intCounter As Integer
            Dim arrBounds() As Integer
            ' arrBounds holds the position just before each segment's start, beginning with 0 for the
            ' first segment. For an empty tag it is not set up here, and MsgId is never assigned.
            If strTag <> "" Then
                intCounter = 1
                ReDim arrBounds(intCounter - 1)
                arrBounds(intCounter - 1) = 0
            End If
            ' Records each dash position, e.g. "120-5-abc" gives arrBounds = 0, 4, 6 and intCounter 3.
            For i = 1 To Len(strTag)
                If Mid(strTag, i, 1) = "-" Then
                    intCounter = intCounter + 1
                    ReDim Preserve arrBounds(intCounter - 1)
                    arrBounds(intCounter - 1) = i
                End If
            Next
            ' A final entry at length + 1 closes the last segment, giving 0, 4, 6, 10 in the
            ' example. Each segment is the text between two neighbouring entries.
            ReDim Preserve arrBounds(intCounter)
            arrBounds(intCounter) = Len(strTag) + 1
            ' Both values are always cleared, so values from a previous tag part never carry over.
            ' MsgId is not cleared.
            strVar1 = ""
            strVar2 = ""
            ' Segment i runs from arrBounds(i) + 1 with length arrBounds(i + 1) - arrBounds(i) - 1, e.g. segment 1
            ' is Mid(tag, 5, 1) = "5". The UBound tests stop at the last real segment.
            For i = 0 To intCounter
                If i > Len(strTag) Then Exit For
                If i = 0 And (i + 1) <= UBound(arrBounds) Then
                    strMsgIdHolder = Mid(strTag, arrBounds(i) + 1, arrBounds(i + 1) - arrBounds(i) - 1)
                    If IsNumeric(strMsgIdHolder) Then
                        MsgId = CInt(strMsgIdHolder)
                    Else
                        MsgId = 0
                    End If
                ElseIf i = 1 And (i + 1) <= UBound(arrBounds) Then
                    strVar1 = Mid(strTag, arrBounds(i) + 1, arrBounds(i + 1) - arrBounds(i) - 1)
                ElseIf i = 2 And (i + 1) <= UBound(arrBounds) Then
                    strVar2 = Mid(strTag, arrBounds(i) + 1, arrBounds(i + 1) - arrBounds(i) - 1)
                End If
            Next
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Every language id is reported as enabled. The argument is not examined.
    ''' </summary>
    Public Function IsLanguageOptionEnabled(LangId As Integer) As Boolean
        Return True
    End Function

End Module
