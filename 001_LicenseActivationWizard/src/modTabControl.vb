Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Tools

Module modTabControl

    ''' <summary>
    ''' Gives every visible tab the same fixed width. The control width minus 22 pixels is shared
    ''' among the visible tabs and scaled by PercentOfFullWidth, and the height is kept. For
    ''' example, with Width 622 and 4 visible tabs, 100 percent gives 600/4 = 150, and 50 percent
    ''' gives 75.
    ''' </summary>
    Public Sub StretchTabsToFullWidth(ByRef tabCtrl As TabControlAdv, Optional PercentOfFullWidth As Double = 100)

        Try

            With tabCtrl

                ' When SizeMode = Fixed and tabs are too wide for entire width of control, the tabs don;t respond to mouse wheel, resulting in right hand tabs not visible.

                Dim iNumTabsVisible As Integer
                ' Hidden tabs are not counted, so they take no share of the width.
                For iTab = 0 To .TabPages.Count - 1
                    ' Double-check which tabs are visible
                    If .TabPages(iTab).TabVisible Then iNumTabsVisible += 1
                Next

                ' With no visible tabs the control is left untouched, which also avoids dividing
                ' by zero.
                If iNumTabsVisible > 0 Then
                    .SizeMode = TabSizeMode.Fixed
                    .ShowScroll = False
                    Dim szItem As New Size(((.Width - 22) / iNumTabsVisible) * PercentOfFullWidth / 100, .ItemSize.Height)
                    ' A control narrower than 22 pixels produces a negative width, which is not
                    ' applied.
                    If szItem.Width >= 0 AndAlso szItem.Height >= 0 Then .ItemSize = szItem
                End If

            End With

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try

    End Sub

    ''' <summary>
    ''' Works the same way for a standard TabControl, but every page is counted and 8 pixels are
    ''' subtracted. For example, Width 408 with 5 tabs gives 80.
    ''' </summary>
    Public Sub StretchStandardTabControlTabsToFullWidth(ByRef tabCtrl As TabControl)

        Try

            With tabCtrl

                Dim iNumTabs As Integer = .TabPages.Count

                If iNumTabs > 0 Then
                    .SizeMode = System.Windows.Forms.TabSizeMode.Fixed
                    Dim szItem As New Size((.Width - 8) / iNumTabs, .ItemSize.Height)
                    If szItem.Width >= 0 AndAlso szItem.Height >= 0 Then .ItemSize = szItem
                End If

            End With

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try

    End Sub

    ''' <summary>
    ''' Collapses the tab strip by removing the border, using the 2D renderer and setting a fixed
    ''' item size of zero, so the tab headers take no space.
    ''' </summary>
    Public Sub TabControlHideTabs(ByRef tabCtrl As TabControlAdv)

        ' Note: tab control BorderStyle is set to None in design tim

        Try

            With tabCtrl
                .BorderStyle = BorderStyle.None
                .TabStyle = GetType(TabRenderer2D)
                .SizeMode = TabSizeMode.Fixed
                .ItemSize = New Size(0, 0)
            End With

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try

    End Sub

    ''' <summary>
    ''' Counts the visible tabs and, when lstVisibleTabs is given, appends each visible tab's text
    ''' to it. The list is never cleared, so reusing it accumulates entries. On an exception the
    ''' function returns 0 even if part of the count was done.
    ''' </summary>
    Public Function GetNumTabsVisible(ByRef tabCtrl As TabControlAdv, Optional ByRef lstVisibleTabs As List(Of String) = Nothing) As Integer

        Try

            GetNumTabsVisible = 0
            With tabCtrl
                For iTab = 0 To .TabCount - 1
                    If .TabPages(iTab).TabVisible Then
                        GetNumTabsVisible += 1
                        If Not lstVisibleTabs Is Nothing Then lstVisibleTabs.Add(.TabPages(iTab).Text)
                    End If
                Next
            End With

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' A tabPage that is not in the control gives an IndexOf of -1, which matches only when
    ''' SelectedIndex is also -1.
    ''' </summary>
    Public Function IsTabPageSelected(ByRef tabCtrl As TabControlAdv, ByRef tabPage As TabPageAdv) As Boolean

        Try

            With tabCtrl
                Return (.SelectedIndex = .TabPages.IndexOf(tabPage))
            End With

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' For each visible tab whose text overflows its space, sets a font 0.88 times the page font.
    ''' It then shortens the text one character at a time, adding "..", until it fits. When
    ''' bAddToolTipWhenTextIsTooLong is set, the full text moves to the tooltip.
    ''' </summary>
    Public Sub DecreaseTabFontSizeForLongerText(ByRef tabCtrl As TabControlAdv, bAddToolTipWhenTextIsTooLong As Boolean)

        Try

            ' Each time this sub is called (always on form chenge of focus or resize, so always recalculated based on current form size)
            Dim sngDecreaseRate As Single = 0.88

            ' Note: When TabPage.TabFont is not populated, calculated font size comes from TabControlAdv.ActiveTabFont

            For iTab = 0 To tabCtrl.TabCount - 1

                With tabCtrl.TabPages(iTab)

                    If .TabVisible Then

                        ' Calculate available pixels width for .tabpage.Text. This is the total tab width after subtracting padding on left, right and middle, less image width if an image is present
                        Dim iTextMaxAvailableWidth As Integer = (tabCtrl.ItemSize.Width - (2 * tabCtrl.Padding.X))
                        If .Image IsNot Nothing Then If .ImageSize.Width > 0 Then iTextMaxAvailableWidth -= .ImageSize.Width
                        If iTextMaxAvailableWidth > 0 Then

                            ' A title shortened by an earlier call keeps its full text in the tooltip;
                            ' it is measured and shortened from that full text again.
                            If bAddToolTipWhenTextIsTooLong AndAlso .Text.EndsWith("..") AndAlso .ToolTipText.StartsWith(.Text.Substring(0, .Text.Length - 2)) Then .Text = .ToolTipText

                            ' Overflow is judged against ActiveTabFont, while the smaller font is
                            ' derived from the page's own Font.
                            If TextRenderer.MeasureText(.Text, tabCtrl.ActiveTabFont).Width > iTextMaxAvailableWidth Then

                                ' Font is too large and we need to shrink the text until we find a font size the can accomodate the entire text string

                                Dim strOriginalText As String = .Text
                                Dim fontNew As New Font(.Font.Name, .Font.Size * sngDecreaseRate, .Font.Style, .Font.Unit)

                                ' Trim text, one character at a time, until text fits within pixel width of .tabpage
                                ' Start by assuming no trimming of text is required

                                Dim strText As String = strOriginalText
                                Dim iLenText As Integer = strOriginalText.Count
                                ' The length never goes below 3, so if even three characters plus
                                ' ".." do not fit, that version is kept anyway. Text shorter than
                                ' 3 characters skips the loop and stays whole.
                                While iLenText >= 3
                                    strText = strOriginalText.Substring(0, iLenText)
                                    ' If text has been trimmed, add ".." to indicate more text
                                    If iLenText < strOriginalText.Count Then strText += ".."
                                    ' If trimmed text fits within width of .tabpage, we have our 
                                    If TextRenderer.MeasureText(strText, fontNew).Width <= iTextMaxAvailableWidth Then Exit While
                                    iLenText -= 1
                                End While

                                ' The smaller font of an earlier call is released before it is replaced.
                                If .TabFont IsNot Nothing Then .TabFont.Dispose()
                                .TabFont = fontNew
                                ' Without the tooltip, later calls measure this shortened text, not the original.
                                .Text = strText

                                If bAddToolTipWhenTextIsTooLong Then
                                    ' A length below the original means trimming happened, so the
                                    ' tooltip holds the full text and the control's tooltips are
                                    ' switched on.
                                    If iLenText < strOriginalText.Length Then
                                        .ToolTipText = strOriginalText
                                        tabCtrl.ShowToolTips = True
                                    Else
                                        .ToolTipText = ""
                                    End If
                                End If

                            Else

                                ' The text fits, so any earlier tooltip is cleared.
                                If bAddToolTipWhenTextIsTooLong Then
                                    .ToolTipText = ""
                                End If

                            End If

                        End If

                    End If

                End With

            Next

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try

    End Sub

    ''' <summary>
    ''' Sets Enabled on every page, visible or hidden, while the control itself keeps its own
    ''' Enabled state.
    ''' </summary>
    Public Sub TabControlEnableDisableAllTabs(ByRef tabCtrl As TabControlAdv, bEnable As Boolean)

        ' Note when tab control is disabled, all controls are disabled, except the hyperlink (HelpLabel). So that means we have to disable the hyper- (or lump-) link in order to disable it

        Try

            With tabCtrl
                For Each tabPage As TabPageAdv In .TabPages
                    tabPage.Enabled = bEnable
                Next
            End With

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try

    End Sub

End Module
