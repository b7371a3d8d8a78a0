Imports System.ComponentModel
Imports TextBoxCalcControl
''' <summary>
''' Builds and runs a configurable message dialog. A caller fills the DialogRowConfig entries for up
''' to five input rows, calls InitDialog with the title, message, buttons and options, and then
''' shows the form. InitDialog swaps each row's value control inside the tlpInputs grid, sets
''' visibility, button captions and icon, and sizes the form around its upper and lower layout
''' panels. On confirm, OkYesClicked copies each visible row's value into DialogResults.Value and
''' closes with OK, while No and Cancel close with their own results. FormClosing stores the "do not
''' show again" state under the rule chosen at init, and FormClosed then calls InitDialogRows.
''' </summary>
Public Class frmDialog

    ''' <summary>
    ''' False until the first Activated event. It gates the first-focus step and the details
    ''' expand/collapse handler, so the Checked assignment made inside InitDialog does not trigger a
    ''' resize.
    ''' </summary>
    Private bInit As Boolean

    ''' <summary>
    ''' Five-slot arrays, one slot per input row (indices 0–4). InitControlsArrays fills them with
    ''' the designer controls, so index i in every array belongs to the same row.
    ''' </summary>
    Private lblDescription() As Label = New Label(4) {}
    Private lblPrefix() As Label = New Label(4) {}
    ''' <summary>
    ''' The text box is the default value control; the designer places txtValue0–4 in column 2 of
    ''' tlpInputs.
    ''' </summary>
    Private txtValue() As TextBoxCalcControl.TextBoxCalcControl = New TextBoxCalcControl.TextBoxCalcControl(4) {}
    ''' <summary>
    ''' The combo, check and option controls start directly on the form, outside tlpInputs.
    ''' InitDialog moves one of them into a row in place of that row's text box when the row type
    ''' needs it.
    ''' </summary>
    Private cbValue() As System.Windows.Forms.ComboBox = New System.Windows.Forms.ComboBox(4) {}
    Private chkValue() As System.Windows.Forms.CheckBox = New System.Windows.Forms.CheckBox(4) {}
    Private rbValue() As System.Windows.Forms.RadioButton = New System.Windows.Forms.RadioButton(4) {}
    Private lblPostfix() As Label = New Label(4) {}

    ''' <summary>
    ''' When True, the check state of the "do not show again" box is written back only if the dialog
    ''' ends with OK (see FormClosing).
    ''' </summary>
    Private bReturntDoNotShowThisMsgAgainOnlyWhenDialogResultOk As Boolean
    ''' <summary>
    ''' Milliseconds before the dialog confirms itself. Zero or less means it never closes on its
    ''' own.
    ''' </summary>
    Private SplashTimeMsec As Integer
    ''' <summary>
    ''' Topic used by both the title-bar help button and F1. NO_TOPIC_ID hides the help button.
    ''' </summary>
    Private HelpTopicId As eHelpTopicId

    ''' <summary>
    ''' Must run after the constructor and before the form is shown. It reads all five
    ''' DialogRowConfig entries. Only the incoming value of bResultDoNotShowThisMsgAgain is used
    ''' here, to set the initial check state; the final state is written to DialogResults in
    ''' FormClosing.
    ''' </summary>
    Public Sub InitDialog(Optional ByVal Title As String = "",
                          Optional ByVal Message As String = "",
                          Optional ByVal Buttons As eDialogButtons = eDialogButtons.OkOnly,
                          Optional ByVal IconType As eDialogIcon = eDialogIcon.None,
                          Optional ByVal bShowDoNotShowThisMessageAgain As Boolean = False,
                          Optional ByVal DoNotShowThisMessageAgainText As String = "",
                          Optional ByRef bResultDoNotShowThisMsgAgain As Boolean = False,
                          Optional ByVal _bReturntDoNotShowThisMsgAgainOnlyWhenDialogResultOk As Boolean = True,
                          Optional ByVal bShowInTaskbar As Boolean = False,
                          Optional ByVal _SplashTimeMsec As Integer = 0,
                          Optional ByVal MessageBelow As String = "",
                          Optional ByVal _HelpTopicId As eHelpTopicId = eHelpTopicId.NO_TOPIC_ID,
                          Optional ByVal MsgExpandable As String = "",
                          Optional ByVal bMsgExpandableExpanded As Boolean = False)
        Try
            ' Layout is suspended so the many visibility, size and cell changes below are applied
            ' in one pass at ResumeLayout, before SetFormHeight measures the panels.
            tlpMainUpper.SuspendLayout()
            tlpMainLower.SuspendLayout()

            ' Localization runs first, so the explicit texts assigned below replace whatever it
            ' sets.
            LocalizeForm(Me, Nothing)

            'dialog title
            Me.Text = Title

            'message/question for user
            lblMessage.Text = Message
            ' An empty message hides its label, so that row of the AutoSize tlpMsgAndInputs takes
            ' no height.
            lblMessage.Visible = (Message <> "")
            lblMessageBelow.Text = MessageBelow
            lblMessageBelow.Visible = (MessageBelow <> "")

            ' The details block appears only when there is expandable text, and its open state
            ' starts from bMsgExpandableExpanded. Because bInit is still False at this point, the
            ' CheckStateChanged handler ignores this assignment.
            tlpMsgExpandable.Visible = (MsgExpandable <> "")
            chkMsgExpandableShowHide.Checked = bMsgExpandableExpanded
            lblMsgExpandable.Text = MsgExpandable
            lblMsgExpandable.Visible = bMsgExpandableExpanded

            'button configuration: OK, no, cancel, etc.
            SetButtons(Buttons)

            'icon next to message text
            SetIcon(IconType)

            Dim i As Integer
            For i = 0 To 4
                ' Width goes to every value control of the row. Height, multi-line mode and
                ' numeric mode apply only to the text box.
                With DialogRowConfig(i)
                    'local update
                    lblDescription(i).Text = .Description
                    lblPrefix(i).Text = .Prefix
                    lblPostfix(i).Text = .Postfix

                    rbValue(i).Width = .Width
                    cbValue(i).Width = .Width
                    txtValue(i).Width = .Width
                    txtValue(i).Height = .Height
                    txtValue(i).Multiline = .Multiline
                    ' AcceptsReturn follows Multiline so Enter adds a line in a multi-line box
                    ' instead of pressing the form's AcceptButton, btnOKYes.
                    txtValue(i).AcceptsReturn = .Multiline
                    txtValue(i).NumericOnly = .ValueNumericOnly
                    txtValue(i).TextAlign = .ValueHorizAlignment

                    ' Combo, check and option rows replace the text box in column 2. The swap
                    ' happens only while txtValue(i) is still in the grid.
                    Select Case .InputType
                        Case eDialogInputType.ComboBox
                            If Not .ListTable Is Nothing Then
                                With tlpInputs.Controls
                                    If .IndexOf(txtValue(i)) >= 0 Then
                                        .RemoveAt(.IndexOf(txtValue(i)))
                                        ' With neither a description nor a prefix, the control
                                        ' goes to column 0, spans three columns and gets a left
                                        ' margin of 7. Otherwise it takes the text box's cell at
                                        ' column 2. Example: row 1 with Description "Folder" puts
                                        ' the combo at (2, 1).
                                        If lblDescription(i).Text = "" AndAlso lblPrefix(i).Text = "" Then
                                            .Add(cbValue(i), 0, i)
                                            cbValue(i).Margin = New System.Windows.Forms.Padding(7, cbValue(i).Margin.Top, cbValue(i).Margin.Right, cbValue(i).Margin.Bottom)
                                            tlpInputs.SetColumnSpan(cbValue(i), 3)
                                        Else
                                            .Add(cbValue(i), 2, i)
                                        End If
                                    End If
                                End With

                                'populate combobox list
                                LoadComboBoxListFromDataTable(.ListTable, "Id", "Name", cbValue(i), -1, .IncludeFirstBlank, False, "", "", "")

                                'select combobox item based on value
                                cbValue(i).Text = .Value

                                ' OkYesClicked reads a list-only combo through its selected item's
                                ' tag and an editable combo through its typed text.
                                cbValue(i).DropDownStyle = .DropDownStyleList
                            End If

                        Case eDialogInputType.CheckBox
                            chkValue(i).Text = .CheckBoxText
                            ' A value of 1 means checked; any other value means unchecked.
                            ' OkYesClicked writes back 1 or 0.
                            If .Value = 1 Then
                                chkValue(i).Checked = True
                            Else
                                chkValue(i).Checked = False
                            End If

                            With tlpInputs.Controls
                                If .IndexOf(txtValue(i)) >= 0 Then
                                    .RemoveAt(.IndexOf(txtValue(i)))
                                    If lblDescription(i).Text = "" AndAlso lblPrefix(i).Text = "" Then
                                        .Add(chkValue(i), 0, i)
                                        chkValue(i).Margin = New System.Windows.Forms.Padding(7, chkValue(i).Margin.Top, chkValue(i).Margin.Right, chkValue(i).Margin.Bottom)
                                        tlpInputs.SetColumnSpan(chkValue(i), 3)
                                    Else
                                        .Add(chkValue(i), 2, i)
                                    End If
                                End If
                            End With

                        Case eDialogInputType.RadioButton
                            ' Option rows reuse CheckBoxText as their caption. Once moved into
                            ' tlpInputs, the option buttons share one container, so checking one
                            ' clears the others.
                            rbValue(i).Text = .CheckBoxText
                            If .Value = 1 Then
                                rbValue(i).Checked = True
                            Else
                                rbValue(i).Checked = False
                            End If

                            With tlpInputs.Controls
                                If .IndexOf(txtValue(i)) >= 0 Then
                                    .RemoveAt(.IndexOf(txtValue(i)))
                                    If lblDescription(i).Text = "" AndAlso lblPrefix(i).Text = "" Then
                                        .Add(rbValue(i), 0, i)
                                        rbValue(i).Margin = New System.Windows.Forms.Padding(7, rbValue(i).Margin.Top, rbValue(i).Margin.Right, rbValue(i).Margin.Bottom)
                                        tlpInputs.SetColumnSpan(rbValue(i), 3)
                                    Else
                                        .Add(rbValue(i), 2, i)
                                    End If
                                End If
                            End With

                        Case Else
                            txtValue(i).Text = .Value

                            'if the value control was pasted on here, remove it and put back the original
                            With tlpInputs.Controls
                                ' If an earlier InitDialog on this instance put a combo in this
                                ' row, the combo is removed and the text box goes back to column
                                ' 2.
                                If .IndexOf(cbValue(i)) >= 0 Then
                                    .RemoveAt(.IndexOf(cbValue(i)))
                                    .Add(txtValue(i), 2, i)
                                End If
                            End With
                    End Select

                    ' Multi-line rows top-align their labels so the labels line up with the first
                    ' line of the tall text box.
                    If .Multiline Then
                        lblDescription(i).TextAlign = ContentAlignment.TopLeft
                        lblPrefix(i).TextAlign = ContentAlignment.TopRight
                        lblPostfix(i).TextAlign = ContentAlignment.TopLeft
                    Else
                        lblDescription(i).TextAlign = ContentAlignment.MiddleLeft
                        lblPrefix(i).TextAlign = ContentAlignment.MiddleRight
                        lblPostfix(i).TextAlign = ContentAlignment.MiddleLeft
                    End If

                End With
            Next

            ' j counts the visible rows and becomes tlpInputs.RowCount.
            Dim j As Integer = 0
            For i = 0 To 4
                With DialogRowConfig(i)
                    ' A row shows only if .Visible is set and it has a label text or one of the
                    ' four input types. Example: Visible with InputType TextBox and empty labels
                    ' shows a lone text box. The same row with any other input type and empty
                    ' texts stays hidden.
                    Dim bVisible As Boolean = (.Visible AndAlso (.Description <> "" OrElse .Prefix <> "" OrElse .InputType = eDialogInputType.TextBox OrElse .InputType = eDialogInputType.ComboBox OrElse .InputType = eDialogInputType.CheckBox OrElse .InputType = eDialogInputType.RadioButton OrElse .Postfix <> ""))

                    If bVisible Then j = j + 1

                    lblDescription(i).Visible = bVisible AndAlso .Description <> ""
                    lblPrefix(i).Visible = bVisible AndAlso .Prefix <> ""
                    txtValue(i).Visible = bVisible AndAlso .InputType = eDialogInputType.TextBox
                    cbValue(i).Visible = bVisible AndAlso .InputType = eDialogInputType.ComboBox
                    chkValue(i).Visible = bVisible AndAlso .InputType = eDialogInputType.CheckBox
                    rbValue(i).Visible = bVisible AndAlso .InputType = eDialogInputType.RadioButton
                    lblPostfix(i).Visible = bVisible AndAlso .Postfix <> ""

                    ' Enable applies to the labels, the text box and the combo. The check and
                    ' option controls keep their own Enabled state.
                    lblDescription(i).Enabled = .Enable
                    lblPrefix(i).Enabled = .Enable
                    txtValue(i).Enabled = .Enable
                    cbValue(i).Enabled = .Enable
                    lblPostfix(i).Enabled = .Enable
                End With
            Next
            ' Example: with rows 0 and 2 visible, RowCount becomes 2.
            tlpInputs.RowCount = j

            'DO NOT SHOW THIS MESSAGE AGAIN
            chkDoNotShowMessageAgain.Visible = bShowDoNotShowThisMessageAgain

            ' An empty text falls back to the GetMsg 1164 caption.
            If DoNotShowThisMessageAgainText = "" Then
                chkDoNotShowMessageAgain.Text = GetMsg(1164, "", "", eGetMsgForceCase.None, -1, False)
            Else
                chkDoNotShowMessageAgain.Text = DoNotShowThisMessageAgainText
            End If
            chkDoNotShowMessageAgain.Checked = bResultDoNotShowThisMsgAgain
            ' Kept for FormClosing, which decides whether to write the check state back.
            bReturntDoNotShowThisMsgAgainOnlyWhenDialogResultOk = _bReturntDoNotShowThisMsgAgainOnlyWhenDialogResultOk

            Me.ShowInTaskbar = bShowInTaskbar
            ' The program icon is set only when the dialog appears in the taskbar.
            If bShowInTaskbar = True Then
                Me.Icon = My.Resources.Program
            End If

            'test animation
            SplashTimeMsec = _SplashTimeMsec

            'net version: help button
            HelpTopicId = _HelpTopicId
            ' Both this help button and F1 open HelpTopicId.
            Me.HelpButton = (HelpTopicId <> eHelpTopicId.NO_TOPIC_ID)

            tlpMainUpper.ResumeLayout()
            tlpMainLower.ResumeLayout()

            ' Height is set after ResumeLayout so the AutoSize panels report their final sizes.
            SetFormHeight()

            'set width
            If tlpMainUpper.Width > tlpMainLower.Width Then
                ' Form width is the wider panel plus its left offset on both sides plus the border
                ' width (form width minus client width). Example: Left 3, panel 329, border 16
                ' gives 6 + 329 + 16 = 351.
                Me.Width = 2 * tlpMainUpper.Left + tlpMainUpper.Width + (Me.Width - Me.DisplayRectangle.Width)
            Else
                Me.Width = 2 * tlpMainLower.Left + tlpMainLower.Width + (Me.Width - Me.DisplayRectangle.Width)
            End If

            ' Docking is applied only after measuring, so the panels' natural widths decide the
            ' form width. Afterwards the upper panel sticks to the top and the lower one to the
            ' bottom.
            tlpMainUpper.Dock = DockStyle.Top
            tlpMainLower.Dock = DockStyle.Bottom

            ' Runs last, once every control is configured. DialogResults is filled later by
            ' OkYesClicked and FormClosing.
            ResetDialogResults()

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    Private Sub frmDialog_HelpButtonClicked(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        'net version: open to help topic when user click main help button
        ShowHelpTopic(HelpTopicId, False)
    End Sub

    ''' <summary>
    ''' KeyPreview is True in the designer, so F1 reaches this handler even when a child control has
    ''' focus.
    ''' </summary>
    Private Sub frmDialog_KeyDown(sender As Object,
                                e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            ShowHelpTopic(HelpTopicId, False)
        End If
    End Sub

    Private Sub SetButtons(Buttons As eDialogButtons)

        Try
            ' Mnemonics are off by default so an "&" in translated text shows literally. Only the
            ' Yes/No captions get a leading "&": "Yes" becomes "&Yes", which makes Alt+Y press it.
            btnOKYes.UseMnemonic = False
            btnNo.UseMnemonic = False
            btnCancel.UseMnemonic = False
            Select Case Buttons
                Case eDialogButtons.OkCancel
                    btnOKYes.Text = GetMsg(1000, "", "", eGetMsgForceCase.None, -1, False)                'OK
                    btnCancel.Text = GetMsg(1001, "", "", eGetMsgForceCase.None, -1, False)               'Cancel
                    btnOKYes.Visible = True
                    btnNo.Visible = False
                    btnCancel.Visible = True
                Case eDialogButtons.YesNo
                    btnOKYes.Text = GetMsg(1097, "", "", eGetMsgForceCase.None, -1, False)                'Yes
                    btnNo.Text = GetMsg(1098, "", "", eGetMsgForceCase.None, -1, False)                   'No
                    btnOKYes.Visible = True
                    btnNo.Visible = True
                    btnCancel.Visible = False
                    btnOKYes.UseMnemonic = True
                    btnOKYes.Text = "&" & btnOKYes.Text
                    btnNo.UseMnemonic = True
                    btnNo.Text = "&" & btnNo.Text

                Case eDialogButtons.YesNoCancel
                    btnOKYes.Text = GetMsg(1097, "", "", eGetMsgForceCase.None, -1, False)                'Yes
                    btnNo.Text = GetMsg(1098, "", "", eGetMsgForceCase.None, -1, False)                   'No
                    btnCancel.Text = GetMsg(1001, "", "", eGetMsgForceCase.None, -1, False)               'Cancel
                    btnOKYes.Visible = True
                    btnNo.Visible = True
                    btnCancel.Visible = True
                    btnOKYes.UseMnemonic = True
                    btnOKYes.Text = "&" & btnOKYes.Text
                    btnNo.UseMnemonic = True
                    btnNo.Text = "&" & btnNo.Text

                Case eDialogButtons.SaveCancel
                    btnOKYes.Text = GetMsg(4003, "", "", eGetMsgForceCase.None, -1, False)                'Save
                    btnCancel.Text = GetMsg(1001, "", "", eGetMsgForceCase.None, -1, False)               'Cancel
                    btnOKYes.Visible = True
                    btnNo.Visible = False
                    btnCancel.Visible = True

                Case eDialogButtons.DeleteCancel
                    btnOKYes.Text = GetMsg(11009, "", "", eGetMsgForceCase.None, -1, False)               'Delete
                    btnCancel.Text = GetMsg(1001, "", "", eGetMsgForceCase.None, -1, False)               'Cancel
                    btnOKYes.Visible = True
                    btnNo.Visible = False
                    btnCancel.Visible = True


                ' Any other value, OkOnly included, shows a single OK button.
                Case Else   'OK only
                    btnOKYes.Text = GetMsg(1000, "", "", eGetMsgForceCase.None, -1, False)                'OK
                    btnOKYes.Visible = True
                    btnNo.Visible = False
                    btnCancel.Visible = False

            End Select

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try

    End Sub

    Private Sub SetIcon(IconType As eDialogIcon)

        Try
            If IconType = eDialogIcon.None Then
                picIcon.Image = Nothing
            Else
                ' The image is looked up by the enum member's name as the ImageList key. A name
                ' with no matching key yields no image, so picIcon is hidden on the next line.
                picIcon.Image = ImageList1.Images.Item(IconType.ToString)
            End If
            picIcon.Visible = (picIcon.Image IsNot Nothing)

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try

    End Sub

    ''' <summary>
    ''' btnOKYes is the form's AcceptButton, so Enter pressed outside a multi-line box also lands
    ''' here.
    ''' </summary>
    Private Sub btnOkYes_Click(sender As Object, e As EventArgs) Handles btnOKYes.Click   'Enter button not valid on multi-line textboxes
        OkYesClicked()
    End Sub

    ''' <summary>
    ''' Shared by the OK/Yes button and the splash timer. It collects the row values first and
    ''' closes with OK only after every row has been read.
    ''' </summary>
    Private Sub OkYesClicked()

        Try
            With DialogResults
                Dim i As Integer

                For i = 0 To 4
                    ' Only the one visible control per row is read, checked in this order: text,
                    ' combo, check, option. Hidden rows leave Value(i) unchanged.
                    If txtValue(i).Visible Then
                        .Value(i) = txtValue(i).Text
                    ElseIf cbValue(i).Visible Then
                        If cbValue(i).DropDownStyle = ComboBoxStyle.DropDownList Then
                            If cbValue(i).SelectedIndex >= 0 Then
                                ' A list-only combo returns the selected item's tag, with "0"
                                ' passed as the default.
                                .Value(i) = GetComboSelectedItemTag(cbValue(i), "0")
                            Else
                                ' With nothing selected in a list-only combo, the method returns
                                ' before DialogResult is set, so the dialog stays open. Values
                                ' already stored for earlier rows remain.
                                Exit Sub
                            End If
                        Else
                            .Value(i) = cbValue(i).Text                     'if user supports no selection from editable dropdown list
                        End If
                    ElseIf chkValue(i).Visible Then
                        If chkValue(i).Checked Then
                            .Value(i) = 1
                        Else
                            .Value(i) = 0
                        End If
                    ElseIf rbValue(i).Visible Then
                        If rbValue(i).Checked Then
                            .Value(i) = 1
                        Else
                            .Value(i) = 0
                        End If
                    End If

                Next

            End With

            ' DialogResult is set before Close so FormClosing sees OK.
            Me.DialogResult = DialogResult.OK

            Me.Close()

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on every close path, including the title-bar X and Escape, because CancelButton is
    ''' btnCancel.
    ''' </summary>
    Private Sub frmDialog_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'bReturntDoNotShowThisMsgAgainOnlyWhenDialogResultOk
        'if true and dialog result ok -> return value
        'if true and dialog result NOT ok -> do NOT return value
        'if false -> return value
        Try
            ' Example: with the flag True and the user pressing No, the check state is not stored.
            ' With the flag False it is stored on any close.
            If Me.DialogResult = DialogResult.OK OrElse bReturntDoNotShowThisMsgAgainOnlyWhenDialogResultOk = False Then
                DialogResults.DoNotShowThisMessageAgain = chkDoNotShowMessageAgain.Checked
            End If

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    Private Sub btnNo_Click(sender As Object, e As EventArgs) Handles btnNo.Click
        Try
            Me.DialogResult = DialogResult.No

            Me.Close()

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Try
            ' Escape also arrives here, because btnCancel is the form's CancelButton.
            Me.DialogResult = DialogResult.Cancel

            Me.Close()

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Activated fires every time the dialog regains focus; bInit limits this step to the first
    ''' time. Focus always targets txtValue(0).
    ''' </summary>
    Private Sub frmDialog_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            If bInit = False Then
                With txtValue(0)
                    .Focus()
                    ' A selection length of 0 keeps the preset text from being pre-selected.
                    .SelectionLength = 0
                End With

                bInit = True

            End If
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    Private Sub frmDialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            'test animation
            If SplashTimeMsec > 0 Then
                ' While a splash time is set, the form is disabled so the user cannot interact.
                ' Example: 2000 closes the dialog with OK after two seconds.
                Me.Enabled = False
                SplashTimer.Interval = SplashTimeMsec
                SplashTimer.Enabled = True
            End If

            ' Dialog without owner window - bring it to the front.
            Me.BringToFront()
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Confirms once with the current values, exactly as pressing OK would. When that leaves the
    ''' dialog open (a list-only combo without a selection), the user can answer it.
    ''' </summary>
    Private Sub SplashTimer_Tick(sender As Object, e As EventArgs) Handles SplashTimer.Tick
        'test animation
        SplashTimer.Enabled = False
        OkYesClicked()
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' Runs after FormClosing has recorded the check state, whatever the dialog result.
    ''' </summary>
    Private Sub frmDialog_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            InitDialogRows()
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Centers on the owner when there is one, otherwise on the screen.
    ''' </summary>
    Private Sub frmDialog_Load(sender As Object, e As EventArgs) Handles Me.Load

        Try
            bInit = False

            If Me.Owner Is Nothing Then
                Me.CenterToScreen()
            Else
                Me.CenterToParent()
            End If
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Called from the constructor right after InitializeComponent, because the designer controls
    ''' exist only from then on. It also turns off mnemonics so an "&amp;" in caller text shows
    ''' literally.
    ''' </summary>
    Private Sub InitControlsArrays()
        Try
            lblDescription(0) = lblDescription0
            lblDescription(1) = lblDescription1
            lblDescription(2) = lblDescription2
            lblDescription(3) = lblDescription3
            lblDescription(4) = lblDescription4

            lblPrefix(0) = lblPrefix0
            lblPrefix(1) = lblPrefix1
            lblPrefix(2) = lblPrefix2
            lblPrefix(3) = lblPrefix3
            lblPrefix(4) = lblPrefix4

            txtValue(0) = txtValue0
            txtValue(1) = txtValue1
            txtValue(2) = txtValue2
            txtValue(3) = txtValue3
            txtValue(4) = txtValue4

            cbValue(0) = cbValue0
            cbValue(1) = cbValue1
            cbValue(2) = cbValue2
            cbValue(3) = cbValue3
            cbValue(4) = cbValue4

            chkValue(0) = chkValue0
            chkValue(1) = chkValue1
            chkValue(2) = chkValue2
            chkValue(3) = chkValue3
            chkValue(4) = chkValue4

            rbValue(0) = rbValue0
            rbValue(1) = rbValue1
            rbValue(2) = rbValue2
            rbValue(3) = rbValue3
            rbValue(4) = rbValue4

            lblPostfix(0) = lblPostfix0
            lblPostfix(1) = lblPostfix1
            lblPostfix(2) = lblPostfix2
            lblPostfix(3) = lblPostfix3
            lblPostfix(4) = lblPostfix4

            lblMessage.UseMnemonic = False
            lblMessageBelow.UseMnemonic = False
            For i As Integer = 0 To 4
                lblDescription(i).UseMnemonic = False
                lblPrefix(i).UseMnemonic = False
                chkValue(i).UseMnemonic = False
                rbValue(i).UseMnemonic = False
                lblPostfix(i).UseMnemonic = False
            Next

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try

    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        InitControlsArrays()

    End Sub

    ''' <summary>
    ''' Ignored until the first activation. After that, toggling shows or hides the details text and
    ''' recomputes the form height.
    ''' </summary>
    Private Sub chkMsgExpandableShowHide_CheckStateChanged(sender As Object, e As EventArgs) Handles chkMsgExpandableShowHide.CheckStateChanged
        If bInit Then
            lblMsgExpandable.Visible = chkMsgExpandableShowHide.Checked
            SetFormHeight()
        End If


    End Sub

    ''' <summary>
    ''' Height is the non-client height (Height minus DisplayRectangle.Height), plus the bottom of
    ''' tlpMainUpper, plus a 10 px gap, plus the button panel height, plus 4 px; both gaps are
    ''' DPI-scaled. Example: 39 + 0 + 247 + 10 + 34 + 4 = 334 at scale 1.0, and scale 1.5 adds 5 + 2
    ''' more.
    ''' </summary>
    Private Sub SetFormHeight()
        'when initializing size to form using is the maximum top + height
        'PROBLEM: designer is NOT accounting for title bar height AND space between title bar and sizng border
        'prob is the title bar because manually changing form height in designer instead of coding doesn't cause problems
        'so next time validate not that it's taking into ACCOUNT the height, it is.
        'SOLUTION/WORKAROUND is just to subtract the height of the title bar and space between title bar and sizng border
        Me.Height = CInt(Me.Height - Me.DisplayRectangle.Height + tlpMainUpper.Top + tlpMainUpper.Height + 10.0F * WindowsDpiScaleFactor + tlpButtons.Height + 4.0F * WindowsDpiScaleFactor)
    End Sub
End Class
