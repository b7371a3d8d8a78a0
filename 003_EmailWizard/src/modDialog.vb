Option Explicit On

''' <summary>
''' Holds dialog setup and answers as module-level state shared by every helper, so only one
''' dialog's rows and answers exist at a time. Each helper fills DialogRowConfig, creates a
''' frmDialog, shows it modally and then reads DialogResults.
''' </summary>
Module modDialog
    ''' <summary>
    ''' Upper bound for both DialogRowConfig and DialogResults.Value, so a dialog built here has at
    ''' most five input rows. Index i of one array pairs with index i of the other.
    ''' </summary>
    Public Const MAX_NUM_DIALOG_INPUTS As Integer = 5

    ''' <summary>
    ''' Kind of control a row carries. None leaves the row without input, which the
    ''' combo-and-options dialog uses for its spacer row.
    ''' </summary>
    Public Enum eDialogInputType
        None
        TextBox
        ComboBox
        CheckBox
        RadioButton
    End Enum

    ''' <summary>
    ''' Unchecked is 0 and Checked is 1. The checkbox dialog copies these to and from a row's Value
    ''' string.
    ''' </summary>
    Public Enum eDialogCheckBoxChecked
        [Unchecked]
        Checked
    End Enum

    ''' <summary>
    ''' One input row of the dialog. Value is a String for every input type, so radio and checkbox
    ''' rows keep their state as numeric text that callers convert back.
    ''' </summary>
    Public Structure stDialogRowConfig
        Public Description As String
        Public Prefix As String
        Public InputType As eDialogInputType
        'Textbox as well as Combo style
        Public Value As String
        Public ValueNumericOnly As Boolean  'When TextBox is used
        Public ValueHorizAlignment As HorizontalAlignment
        ''' <summary>
        ''' Rows offered by a combo row. Every helper in this module builds these tables with an
        ''' Int32 "Id" column and a String "Name" column.
        ''' </summary>
        Public ListTable As DataTable
        Public DropDownStyleList As ComboBoxStyle
        'Checkboxes
        Public CheckBoxText As String
        'Combo
        Public IncludeFirstBlank As Boolean
        Public Postfix As String
        'When combobox or TextBox style
        Public Width As Integer
        Public Height As Integer        'When TextBox is used
        Public Multiline As Boolean     'When TextBox is used (Height has then to be > 20)
        Public Visible As Boolean                        'default value=True
        Public Enable As Boolean                        'default value=True (when False, Forecolor is grayed)
    End Structure
    ''' <summary>
    ''' Shared row setup with indexes 0 to 4. Helpers call InitDialogRows before filling it, so rows
    ''' left over from an earlier dialog fall back to InputType None.
    ''' </summary>
    Public DialogRowConfig(MAX_NUM_DIALOG_INPUTS - 1) As stDialogRowConfig

    ''' <summary>
    ''' Answers of the last dialog shown, where Value(i) belongs to DialogRowConfig(i).
    ''' </summary>
    Public Structure stDialogResults
        Public Value() As String
        Public DoNotShowThisMessageAgain As Boolean
    End Structure

    ''' <summary>
    ''' Single shared instance that every helper reads after ShowDialog returns. None of the helpers
    ''' resets it themselves; that is left to ResetDialogResults.
    ''' </summary>
    Public DialogResults As stDialogResults

    ''' <summary>
    ''' Puts all five rows back to defaults: no input, empty texts, a 61 by 20 size, drop-down-list
    ''' style, visible and enabled. ValueNumericOnly and ValueHorizAlignment are not assigned here,
    ''' so they keep whatever an earlier setup gave them.
    ''' </summary>
    Public Sub InitDialogRows()

        Try
            Dim i As Integer

            For i = 0 To MAX_NUM_DIALOG_INPUTS - 1
                With DialogRowConfig(i)
                    .Description = vbNullString
                    .Prefix = vbNullString
                    .InputType = eDialogInputType.None
                    .Value = vbNullString
                    .ListTable = Nothing
                    .DropDownStyleList = ComboBoxStyle.DropDownList
                    .CheckBoxText = vbNullString
                    .IncludeFirstBlank = False
                    .Postfix = vbNullString
                    .Width = 61
                    .Height = 20
                    .Multiline = False
                    .Visible = True
                    .Enable = True
                End With
            Next
        Catch ex As Exception
            ' An error goes to ErrorHandler and ends the loop, so the later rows are left as they
            ' were.
            ErrorHandler()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a two-row Id/Name table for a combo row offering Yes and No. Id holds the
    ''' DialogResult value itself (Yes = 6, No = 7). Returns Nothing if building fails.
    ''' </summary>
    Public Function GetDialogYesNoTableList() As DataTable

        Try
            Dim dt As DataTable
            Dim dr As DataRow

            dt = New DataTable
            With dt
                ' Uses the same Id/Name layout as the tables the dialog helpers build, so the
                ' result can be set as a row's ListTable.
                .Columns.Add("Id", System.Type.GetType("System.Int32"))
                .Columns.Add("Name", System.Type.GetType("System.String"))
            End With

            dr = dt.NewRow
            dr("Id") = DialogResult.Yes
            dr("Name") = GetMsg(1097) 'Yes
            dt.Rows.Add(dr)

            dr = dt.NewRow
            dr("Id") = DialogResult.No
            dr("Name") = GetMsg(1098)  'No
            dt.Rows.Add(dr)

            Return dt
        Catch ex As Exception
            ErrorHandler()
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Allocates Value anew with five empty entries and clears the do-not-show flag. ReDim without
    ''' Preserve drops any answers from an earlier dialog.
    ''' </summary>
    Public Sub ResetDialogResults()

        Try
            Dim i As Integer

            With DialogResults
                ReDim .Value(MAX_NUM_DIALOG_INPUTS - 1)

                For i = 0 To MAX_NUM_DIALOG_INPUTS - 1
                    .Value(i) = vbNullString
                Next

                .DoNotShowThisMessageAgain = False
            End With

        Catch ex As Exception
            ErrorHandler()
        End Try
    End Sub

    ''' <summary>
    ''' Shows a plain message box through frmDialog after wrapping Msg to MaxCharactersWide
    ''' characters per line. Owner is ByRef, so when the caller passes Nothing, its own variable is
    ''' set to the active form. bResultDoNotShowThisMsgAgain is handed to InitDialog on the way in
    ''' and overwritten from DialogResults on the way out. Unlike the list helpers, this one passes
    ''' bShowInTaskBar, the help topic and the expandable text through.
    ''' </summary>
    Public Function DialogMsgBox(ByVal Msg As String,
                                 ByVal DialogButtons As eDialogButtons,
                                 ByVal DialogIcon As eDialogIcon,
                                 ByVal Title As String,
                                 Optional ByVal bShowDoNotShowThisMessageAgain As Boolean = False,
                                 Optional ByVal DoNotShowThisMessageAgainText As String = vbNullString,
                                 Optional ByRef bResultDoNotShowThisMsgAgain As Boolean = False,
                                 Optional ByVal bReturntDoNotShowThisMsgAgainOnlyWhenDialogResultOk As Boolean = True,
                                 Optional ByVal MaxCharactersWide As Integer = 80,
                                 Optional ByVal bShowInTaskBar As Boolean = False,
                                 Optional ByRef Owner As Form = Nothing,
                                 Optional ByVal HelpTopicId As eHelpTopicId = eHelpTopicId.NO_TOPIC_ID,
                                 Optional ByVal MsgExpandable As String = vbNullString,
                                 Optional ByVal bMsgExpandableExpanded As Boolean = False) As DialogResult

        Try
            If Owner Is Nothing Then Owner = GetActiveForm()

            Msg = SplitStringToLinesUpToCharsWide(Msg, MaxCharactersWide)

            Using f As New frmDialog
                ' Arguments are positional. vbNullString fills the slot where the list helpers pass
                ' the text shown below their list.
                f.InitDialog(Title, Msg, DialogButtons, DialogIcon,
                             bShowDoNotShowThisMessageAgain, DoNotShowThisMessageAgainText,
                             bResultDoNotShowThisMsgAgain, bReturntDoNotShowThisMsgAgainOnlyWhenDialogResultOk,
                             bShowInTaskBar, 0, vbNullString, HelpTopicId, MsgExpandable, bMsgExpandableExpanded)

                ' ShowDialog blocks until the form closes and does not dispose it, so f.DialogResult
                ' can still be read below.
                f.ShowDialog(Owner)

                ' Copied whatever button closed the form. The OK-only choice is passed to the form
                ' rather than checked here.
                bResultDoNotShowThisMsgAgain = DialogResults.DoNotShowThisMessageAgain

                Return f.DialogResult
            End Using
        Catch ex As Exception
            ErrorHandler()
            Return DialogResult.Cancel
        End Try
    End Function

    ''' <summary>
    ''' Offers List as radio buttons, one row each, with the first item preselected. Items become an
    ''' Id/Name table whose Id is the list index. ResultOption is written only when the user
    ''' confirms with OK; otherwise it keeps the caller's value. More than MAX_NUM_DIALOG_INPUTS
    ''' items push the row index out of range, so the Catch calls ErrorHandler and Cancel is
    ''' returned before the dialog is shown.
    ''' </summary>
    Public Function DialogMsgBoxSelectOneOfListRadioButtons(ByVal Title As String,
                                                            ByVal Msg As String,
                                                            ByVal List() As String,
                                                            ByVal ListPostFix() As String,
                                                            ByVal DialogButtons As eDialogButtons,
                                                            ByVal DialogIcon As eDialogIcon,
                                                            ByRef ResultOption As Integer,
                                                            Optional ByVal bShowDoNotShowThisMessageAgain As Boolean = False,
                                                            Optional ByVal DoNotShowThisMessageAgainText As String = vbNullString,
                                                            Optional ByRef bResultDoNotShowThisMsgAgain As Boolean = False,
                                                            Optional ByVal bReturntDoNotShowThisMsgAgainOnlyWhenDialogResultOk As Boolean = True,
                                                            Optional ByVal MaxCharactersWide As Integer = 80,
                                                            Optional ByVal MsgBelow As String = vbNullString) As DialogResult
        Try
            Dim i As Integer
            Dim ListTable As DataTable
            Dim dr As DataRow

            Msg = SplitStringToLinesUpToCharsWide(Msg, MaxCharactersWide)

            ListTable = New DataTable
            With ListTable
                .Columns.Add("Id", System.Type.GetType("System.Int32"))
                .Columns.Add("Name", System.Type.GetType("System.String"))
            End With

            For i = 0 To List.Count - 1
                dr = ListTable.NewRow
                dr("Id") = i
                dr("Name") = List(i)
                ListTable.Rows.Add(dr)
            Next

            ' Clears all five rows first, so rows beyond the list's length stay without input.
            InitDialogRows()

            For i = 0 To ListTable.Rows.Count - 1
                With DialogRowConfig(i)
                    .Description = vbNullString
                    .InputType = eDialogInputType.RadioButton
                    .CheckBoxText = ListTable.Rows(i)("Name")
                    ' ListPostFix may be Nothing or shorter than List. Rows without a matching
                    ' entry keep the empty Postfix from InitDialogRows.
                    If Not ListPostFix Is Nothing AndAlso i <= ListPostFix.GetUpperBound(0) Then .Postfix = ListPostFix(i)
                    .Width = 400

                    ' Value is a String, so 1 and 0 are stored as "1" and "0", and the first
                    ' option starts selected.
                    If i = 0 Then
                        .Value = 1
                    Else
                        .Value = 0
                    End If
                End With
            Next

            Using f As New frmDialog
                f.InitDialog(Title, Msg, DialogButtons, DialogIcon,
                             bShowDoNotShowThisMessageAgain, DoNotShowThisMessageAgainText,
                             bResultDoNotShowThisMsgAgain, bReturntDoNotShowThisMsgAgainOnlyWhenDialogResultOk, False, 0, MsgBelow)

                ' Shown without an owner, unlike DialogMsgBox.
                f.ShowDialog()

                If f.DialogResult = DialogResult.OK Then
                    For i = 0 To ListTable.Rows.Count - 1
                        ' The text is converted to Boolean, so "1" counts as selected and the first
                        ' selected row wins. For example, answers "0", "1", "0" give ResultOption = 1.
                        If DialogResults.Value(i) Then
                            ResultOption = i
                            Exit For
                        End If
                    Next
                End If

                bResultDoNotShowThisMsgAgain = DialogResults.DoNotShowThisMessageAgain

                Return f.DialogResult
            End Using
        Catch ex As Exception
            ErrorHandler()
            Return DialogResult.Cancel
        End Try
    End Function

    ''' <summary>
    ''' Shows List as checkboxes whose starting states come from ResultChecked, and writes the new
    ''' states back into the same array only on OK. ResultChecked needs at least as many entries as
    ''' List, since every row reads ResultChecked(i). MsgBelowCheckboxes goes to the form in the
    ''' below-list text slot. As in DialogMsgBox, a Nothing Owner is replaced by the active form in
    ''' the caller's variable.
    ''' </summary>
    Public Function DialogMsgBoxListCheckboxes(ByVal Title As String,
                                               ByVal Msg As String,
                                               ByVal List() As String,
                                               ByVal ListPostFix() As String,
                                               ByVal MsgBelowCheckboxes As String,
                                               ByVal DialogButtons As eDialogButtons,
                                               ByVal DialogIcon As eDialogIcon,
                                               ByRef ResultChecked() As eDialogCheckBoxChecked,
                                               Optional ByVal bShowDoNotShowThisMessageAgain As Boolean = False,
                                               Optional ByVal DoNotShowThisMessageAgainText As String = vbNullString,
                                               Optional ByRef bResultDoNotShowThisMsgAgain As Boolean = False,
                                               Optional ByVal bReturntDoNotShowThisMsgAgainOnlyWhenDialogResultOk As Boolean = True,
                                               Optional ByVal MaxCharactersWide As Integer = 80,
                                               Optional ByRef Owner As Form = Nothing) As DialogResult

        Try
            Dim i As Integer
            Dim ListTable As DataTable
            Dim dr As DataRow

            If Owner Is Nothing Then Owner = GetActiveForm()

            Msg = SplitStringToLinesUpToCharsWide(Msg, MaxCharactersWide)

            ListTable = New DataTable
            With ListTable
                .Columns.Add("Id", System.Type.GetType("System.Int32"))
                .Columns.Add("Name", System.Type.GetType("System.String"))
            End With

            For i = 0 To List.Count - 1
                dr = ListTable.NewRow
                dr("Id") = i
                dr("Name") = List(i)
                ListTable.Rows.Add(dr)
            Next

            ' Rows past the end of the list stay at None after this reset.
            InitDialogRows()

            For i = 0 To ListTable.Rows.Count - 1
                With DialogRowConfig(i)
                    .Description = vbNullString
                    .InputType = eDialogInputType.CheckBox
                    .CheckBoxText = ListTable.Rows(i)("Name")
                    If Not ListPostFix Is Nothing AndAlso i <= ListPostFix.GetUpperBound(0) Then .Postfix = ListPostFix(i)
                    .Width = 400
                    ' The enum is converted into the row's Value string; Unchecked and Checked
                    ' carry the numbers 0 and 1.
                    .Value = ResultChecked(i)
                End With
            Next

            Using f As New frmDialog
                f.InitDialog(Title, Msg, DialogButtons, DialogIcon,
                             bShowDoNotShowThisMessageAgain, DoNotShowThisMessageAgainText,
                             bResultDoNotShowThisMsgAgain, bReturntDoNotShowThisMsgAgainOnlyWhenDialogResultOk, False, 0, MsgBelowCheckboxes)

                ' Shown modally over Owner.
                f.ShowDialog(Owner)

                If f.DialogResult = DialogResult.OK Then
                    For i = 0 To ListTable.Rows.Count - 1
                        ' Each answer string is converted back to eDialogCheckBoxChecked through its
                        ' number, so "1" becomes Checked and "0" becomes Unchecked.
                        ResultChecked(i) = DialogResults.Value(i)
                    Next
                End If

                bResultDoNotShowThisMsgAgain = DialogResults.DoNotShowThisMessageAgain

                Return f.DialogResult
            End Using
        Catch ex As Exception
            ErrorHandler()
            ' Any failure before ShowDialog, such as a ResultChecked array shorter than List, ends
            ' here without the dialog being shown.
            Return DialogResult.Cancel
        End Try

    End Function

    ''' <summary>
    ''' Offers one combo row filled from dictValues, with Key as Id and Value as the visible Name,
    ''' and ResultValue as the starting value. On OK, ResultValue gets row 0's answer from
    ''' DialogResults; any other result leaves it unchanged. The do-not-show flag is copied back
    ''' whatever the result.
    ''' </summary>
    Public Function DialogMsgBoxComboList(ByVal Title As String,
                                          ByVal Msg As String,
                                          ByVal dictValues As Dictionary(Of Integer, String),
                                          ByVal Description As String,
                                          ByVal Prefix As String,
                                          ByVal Postfix As String,
                                          ByVal ComboWidth As Integer,
                                          ByVal MsgBelowList As String,
                                          ByVal DialogButtons As eDialogButtons,
                                          ByVal DialogIcon As eDialogIcon,
                                          ByRef ResultValue As String,
                                          Optional ByVal bShowDoNotShowThisMessageAgain As Boolean = False,
                                          Optional ByVal DoNotShowThisMessageAgainText As String = vbNullString,
                                          Optional ByRef bResultDoNotShowThisMsgAgain As Boolean = False,
                                          Optional ByVal bReturntDoNotShowThisMsgAgainOnlyWhenDialogResultOk As Boolean = True,
                                          Optional ByVal MaxCharactersWide As Integer = 80) As DialogResult

        Try
            Dim ListTable As DataTable
            Dim dr As DataRow

            Msg = SplitStringToLinesUpToCharsWide(Msg, MaxCharactersWide)

            ListTable = New DataTable
            With ListTable
                .Columns.Add("Id", System.Type.GetType("System.Int32"))
                .Columns.Add("Name", System.Type.GetType("System.String"))
            End With
            ' Rows follow the dictionary's enumeration order, and because keys are unique, the Ids
            ' are too.
            For Each element In dictValues
                dr = ListTable.NewRow
                dr("Id") = element.Key
                dr("Name") = element.Value
                ListTable.Rows.Add(dr)
            Next

            ' Resets all rows, so only row 0 carries an input.
            InitDialogRows()

            With DialogRowConfig(0)
                .InputType = eDialogInputType.ComboBox
                .Description = Description
                .Prefix = Prefix
                .Postfix = Postfix
                ' The width is scaled by WindowsDpiScaleFactor and stored as an Integer; for
                ' example, 150 with a factor of 1.5 gives 225.
                .Width = ComboWidth * WindowsDpiScaleFactor
                .ListTable = ListTable
                .Value = ResultValue
            End With

            Using f As New frmDialog
                f.InitDialog(Title, Msg, DialogButtons, DialogIcon,
                             bShowDoNotShowThisMessageAgain, DoNotShowThisMessageAgainText,
                             bResultDoNotShowThisMsgAgain, bReturntDoNotShowThisMsgAgainOnlyWhenDialogResultOk, False, 0, MsgBelowList)

                f.ShowDialog()

                If f.DialogResult = DialogResult.OK Then
                    ResultValue = DialogResults.Value(0)
                End If

                bResultDoNotShowThisMsgAgain = DialogResults.DoNotShowThisMessageAgain

                Return f.DialogResult
            End Using
        Catch ex As Exception
            ErrorHandler()
            Return DialogResult.Cancel
        End Try
    End Function

    ''' <summary>
    ''' Shows a combo row, a spacer row and up to three radio options below them. ListValues and
    ''' ListString are parallel lists giving each combo entry's Id and visible Name, so ListString
    ''' needs at least ListValues.Count items. ResultValueList and ResultValueOption supply the
    ''' starting combo value and selected option, and are overwritten only on OK. The help topic is
    ''' passed to the form, and no owner is given.
    ''' </summary>
    Public Function DialogMsgBoxComboListAndRadioOptions(ByVal Title As String,
                                                         ByVal Msg As String,
                                                         ByVal ListValues As List(Of String),
                                                         ByVal ListString As List(Of String),
                                                         ByVal ListDescription As String,
                                                         ByVal ListPrefix As String,
                                                         ByVal ListPostfix As String,
                                                         ByVal ListComboWidth As Integer,
                                                         ByVal OptionsString As List(Of String),
                                                         ByVal OptionsDescription As List(Of String),
                                                         ByVal MsgBelowList As String,
                                                         ByVal DialogButtons As eDialogButtons,
                                                         ByVal DialogIcon As eDialogIcon,
                                                         ByRef ResultValueList As String,
                                                         ByRef ResultValueOption As Integer,
                                                         Optional ByVal bShowDoNotShowThisMessageAgain As Boolean = False,
                                                         Optional ByVal DoNotShowThisMessageAgainText As String = vbNullString,
                                                         Optional ByRef bResultDoNotShowThisMsgAgain As Boolean = False,
                                                         Optional ByVal bReturntDoNotShowThisMsgAgainOnlyWhenDialogResultOk As Boolean = True,
                                                         Optional ByVal MaxCharactersWide As Integer = 80,
                                                         Optional ByVal _HelpTopicId As eHelpTopicId = eHelpTopicId.NO_TOPIC_ID) As DialogResult

        Try
            Dim ListTable As DataTable
            Dim dr As DataRow

            Msg = SplitStringToLinesUpToCharsWide(Msg, MaxCharactersWide)

            ListTable = New DataTable
            With ListTable
                .Columns.Add("Id", System.Type.GetType("System.Int32"))
                .Columns.Add("Name", System.Type.GetType("System.String"))
            End With
            ' Each ListValues entry is stored in the Int32 Id column, so it must be convertible to
            ' a number. Text that is not makes the assignment throw, and the method returns
            ' Cancel.
            For i = 0 To ListValues.Count - 1
                dr = ListTable.NewRow
                dr("Id") = ListValues(i)
                dr("Name") = ListString(i)
                ListTable.Rows.Add(dr)
            Next

            InitDialogRows()

            With DialogRowConfig(0)
                .InputType = eDialogInputType.ComboBox
                .Description = ListDescription
                .Prefix = ListPrefix
                .Postfix = ListPostfix
                .Width = ListComboWidth * WindowsDpiScaleFactor
                .ListTable = ListTable
                .Value = ResultValueList
            End With
            ' Row 1 carries no input, only a one-space Description, and separates the combo row
            ' from the options.
            With DialogRowConfig(1)
                .InputType = eDialogInputType.None
                .Description = " "
            End With

            ' Options occupy rows 2 to 4. For example, four options give iOptEnd = 2 + 4 - 1 = 5,
            ' which is clipped to 4, so only the first three are shown. With zero options, iOptEnd
            ' = 1 and the loop does not run.
            Dim iOptStart As Integer = 2
            Dim iOptEnd As Integer = iOptStart + OptionsString.Count - 1
            If iOptEnd > DialogRowConfig.Count - 1 Then iOptEnd = DialogRowConfig.Count - 1

            For i = iOptStart To iOptEnd
                With DialogRowConfig(i)
                    .InputType = eDialogInputType.RadioButton
                    ' OptionsDescription is indexed like OptionsString and needs at least as many
                    ' entries as there are options shown.
                    .Description = OptionsDescription(i - iOptStart)
                    .CheckBoxText = OptionsString(i - iOptStart)
                    ' A ResultValueOption outside 0 to the last shown option leaves every option
                    ' at "0", so none starts selected.
                    If i - iOptStart = ResultValueOption Then
                        .Value = 1
                    Else
                        .Value = 0
                    End If
                End With
            Next

            Using f As New frmDialog
                f.InitDialog(Title, Msg, DialogButtons, DialogIcon,
                             bShowDoNotShowThisMessageAgain, DoNotShowThisMessageAgainText,
                             bResultDoNotShowThisMsgAgain, bReturntDoNotShowThisMsgAgainOnlyWhenDialogResultOk, False, 0, MsgBelowList,
                             _HelpTopicId)

                f.ShowDialog()

                If f.DialogResult = DialogResult.OK Then
                    ' Row 0 holds the combo answer. Option answers are then searched from row 2, and
                    ' the found row index is shifted back by iOptStart, so row 3 selected gives
                    ' ResultValueOption = 1. If none is selected, ResultValueOption keeps its starting
                    ' value.
                    ResultValueList = DialogResults.Value(0)
                    For i = iOptStart To iOptEnd
                        If DialogResults.Value(i) Then
                            ResultValueOption = i - iOptStart
                            Exit For
                        End If
                    Next
                End If

                bResultDoNotShowThisMsgAgain = DialogResults.DoNotShowThisMessageAgain

                Return f.DialogResult
            End Using
        Catch ex As Exception
            ErrorHandler()
            Return DialogResult.Cancel
        End Try
    End Function

End Module
