<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDialog
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDialog))
		Me.tlpButtons = New System.Windows.Forms.TableLayoutPanel()
		Me.btnNo = New System.Windows.Forms.Button()
		Me.btnOKYes = New System.Windows.Forms.Button()
		Me.btnCancel = New System.Windows.Forms.Button()
		Me.lblMessage = New System.Windows.Forms.Label()
		Me.txtValue0 = New TextBoxCalcControl.TextBoxCalcControl()
		Me.lblDescription0 = New System.Windows.Forms.Label()
		Me.lblPostfix0 = New System.Windows.Forms.Label()
		Me.lblPostfix1 = New System.Windows.Forms.Label()
		Me.lblDescription1 = New System.Windows.Forms.Label()
		Me.txtValue1 = New TextBoxCalcControl.TextBoxCalcControl()
		Me.lblPostfix2 = New System.Windows.Forms.Label()
		Me.lblDescription2 = New System.Windows.Forms.Label()
		Me.txtValue2 = New TextBoxCalcControl.TextBoxCalcControl()
		Me.tlpInputs = New System.Windows.Forms.TableLayoutPanel()
		Me.lblPostfix4 = New System.Windows.Forms.Label()
		Me.txtValue4 = New TextBoxCalcControl.TextBoxCalcControl()
		Me.lblPrefix4 = New System.Windows.Forms.Label()
		Me.lblDescription4 = New System.Windows.Forms.Label()
		Me.lblPostfix3 = New System.Windows.Forms.Label()
		Me.txtValue3 = New TextBoxCalcControl.TextBoxCalcControl()
		Me.lblPrefix2 = New System.Windows.Forms.Label()
		Me.lblPrefix1 = New System.Windows.Forms.Label()
		Me.lblPrefix0 = New System.Windows.Forms.Label()
		Me.lblPrefix3 = New System.Windows.Forms.Label()
		Me.lblDescription3 = New System.Windows.Forms.Label()
		Me.lblMessageBelow = New System.Windows.Forms.Label()
		Me.cbValue0 = New System.Windows.Forms.ComboBox()
		Me.cbValue1 = New System.Windows.Forms.ComboBox()
		Me.cbValue2 = New System.Windows.Forms.ComboBox()
		Me.cbValue3 = New System.Windows.Forms.ComboBox()
		Me.cbValue4 = New System.Windows.Forms.ComboBox()
		Me.tlpMainUpper = New System.Windows.Forms.TableLayoutPanel()
		Me.tlpMsgAndInputs = New System.Windows.Forms.TableLayoutPanel()
		Me.lblMsgExpandable = New System.Windows.Forms.Label()
		Me.tlpMsgExpandable = New System.Windows.Forms.TableLayoutPanel()
		Me.chkMsgExpandableShowHide = New Syncfusion.Windows.Forms.Tools.CheckBoxAdv()
		Me.lblMsgExpandableHeader = New System.Windows.Forms.Label()
		Me.pnlTransLine = New System.Windows.Forms.Panel()
		Me.picIcon = New System.Windows.Forms.PictureBox()
		Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.chkDoNotShowMessageAgain = New System.Windows.Forms.CheckBox()
		Me.tlpMainLower = New System.Windows.Forms.TableLayoutPanel()
		Me.chkValue0 = New System.Windows.Forms.CheckBox()
		Me.chkValue1 = New System.Windows.Forms.CheckBox()
		Me.chkValue2 = New System.Windows.Forms.CheckBox()
		Me.chkValue3 = New System.Windows.Forms.CheckBox()
		Me.chkValue4 = New System.Windows.Forms.CheckBox()
		Me.rbValue0 = New System.Windows.Forms.RadioButton()
		Me.rbValue1 = New System.Windows.Forms.RadioButton()
		Me.rbValue2 = New System.Windows.Forms.RadioButton()
		Me.rbValue3 = New System.Windows.Forms.RadioButton()
		Me.rbValue4 = New System.Windows.Forms.RadioButton()
		Me.SplashTimer = New System.Windows.Forms.Timer(Me.components)
		Me.tlpButtons.SuspendLayout()
		Me.tlpInputs.SuspendLayout()
		Me.tlpMainUpper.SuspendLayout()
		Me.tlpMsgAndInputs.SuspendLayout()
		Me.tlpMsgExpandable.SuspendLayout()
		CType(Me.chkMsgExpandableShowHide, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.picIcon, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.tlpMainLower.SuspendLayout()
		Me.SuspendLayout()
		'
		'tlpButtons
		'
		Me.tlpButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.tlpButtons.AutoSize = True
		Me.tlpButtons.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.tlpButtons.ColumnCount = 3
		Me.tlpButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.tlpButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.tlpButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.tlpButtons.Controls.Add(Me.btnNo, 0, 0)
		Me.tlpButtons.Controls.Add(Me.btnOKYes, 0, 0)
		Me.tlpButtons.Controls.Add(Me.btnCancel, 2, 0)
		Me.tlpButtons.Location = New System.Drawing.Point(202, 3)
		Me.tlpButtons.Name = "tlpButtons"
		Me.tlpButtons.RowCount = 1
		Me.tlpButtons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.tlpButtons.Size = New System.Drawing.Size(282, 34)
		Me.tlpButtons.TabIndex = 1
		'
		'btnNo
		'
		Me.btnNo.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.btnNo.Location = New System.Drawing.Point(101, 3)
		Me.btnNo.Margin = New System.Windows.Forms.Padding(7, 3, 7, 3)
		Me.btnNo.Name = "btnNo"
		Me.btnNo.Size = New System.Drawing.Size(80, 28)
		Me.btnNo.TabIndex = 2
		Me.btnNo.Text = "No"
		'
		'btnOKYes
		'
		Me.btnOKYes.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.btnOKYes.Location = New System.Drawing.Point(7, 3)
		Me.btnOKYes.Margin = New System.Windows.Forms.Padding(7, 3, 7, 3)
		Me.btnOKYes.Name = "btnOKYes"
		Me.btnOKYes.Size = New System.Drawing.Size(80, 28)
		Me.btnOKYes.TabIndex = 0
		Me.btnOKYes.Text = "OK / Yes"
		'
		'btnCancel
		'
		Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.Location = New System.Drawing.Point(195, 3)
		Me.btnCancel.Margin = New System.Windows.Forms.Padding(7, 3, 7, 3)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(80, 28)
		Me.btnCancel.TabIndex = 1
		Me.btnCancel.Text = "Cancel"
		'
		'lblMessage
		'
		Me.lblMessage.AutoSize = True
		Me.lblMessage.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblMessage.Location = New System.Drawing.Point(3, 0)
		Me.lblMessage.Name = "lblMessage"
		Me.lblMessage.Size = New System.Drawing.Size(53, 15)
		Me.lblMessage.TabIndex = 1
		Me.lblMessage.Text = "Message"
		'
		'txtValue0
		'
		Me.txtValue0.DialogEnabled = True
		Me.txtValue0.DropDownMenuText_Copy = "&Copy"
		Me.txtValue0.DropDownMenuText_Cut = "Cu&t"
		Me.txtValue0.DropDownMenuText_Paste = "&Paste"
		Me.txtValue0.DropDownMenuText_SelectAll = "Select All"
		Me.txtValue0.ErrMsgBoxTitle = Nothing
		Me.txtValue0.ErrMsgInvalidEntry = Nothing
		Me.txtValue0.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.txtValue0.LicenseKey = Nothing
		Me.txtValue0.Location = New System.Drawing.Point(131, 3)
		Me.txtValue0.Name = "txtValue0"
		Me.txtValue0.NumericOnly = True
		Me.txtValue0.Size = New System.Drawing.Size(61, 23)
		Me.txtValue0.TabIndex = 0
		Me.txtValue0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblDescription0
		'
		Me.lblDescription0.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblDescription0.AutoSize = True
		Me.lblDescription0.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.lblDescription0.Location = New System.Drawing.Point(3, 0)
		Me.lblDescription0.Margin = New System.Windows.Forms.Padding(3, 0, 3, 2)
		Me.lblDescription0.Name = "lblDescription0"
		Me.lblDescription0.Size = New System.Drawing.Size(76, 27)
		Me.lblDescription0.TabIndex = 3
		Me.lblDescription0.Text = "Description 0"
		Me.lblDescription0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblDescription0.UseMnemonic = False
		'
		'lblPostfix0
		'
		Me.lblPostfix0.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblPostfix0.AutoSize = True
		Me.lblPostfix0.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.lblPostfix0.Location = New System.Drawing.Point(195, 0)
		Me.lblPostfix0.Margin = New System.Windows.Forms.Padding(0, 0, 0, 2)
		Me.lblPostfix0.Name = "lblPostfix0"
		Me.lblPostfix0.Size = New System.Drawing.Size(52, 27)
		Me.lblPostfix0.TabIndex = 4
		Me.lblPostfix0.Text = "Postfix 0"
		Me.lblPostfix0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblPostfix0.UseMnemonic = False
		'
		'lblPostfix1
		'
		Me.lblPostfix1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblPostfix1.AutoSize = True
		Me.lblPostfix1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.lblPostfix1.Location = New System.Drawing.Point(195, 29)
		Me.lblPostfix1.Margin = New System.Windows.Forms.Padding(0, 0, 0, 2)
		Me.lblPostfix1.Name = "lblPostfix1"
		Me.lblPostfix1.Size = New System.Drawing.Size(52, 27)
		Me.lblPostfix1.TabIndex = 7
		Me.lblPostfix1.Text = "Postfix 1"
		Me.lblPostfix1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblPostfix1.UseMnemonic = False
		'
		'lblDescription1
		'
		Me.lblDescription1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblDescription1.AutoSize = True
		Me.lblDescription1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.lblDescription1.Location = New System.Drawing.Point(3, 29)
		Me.lblDescription1.Margin = New System.Windows.Forms.Padding(3, 0, 3, 2)
		Me.lblDescription1.Name = "lblDescription1"
		Me.lblDescription1.Size = New System.Drawing.Size(76, 27)
		Me.lblDescription1.TabIndex = 6
		Me.lblDescription1.Text = "Description 1"
		Me.lblDescription1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblDescription1.UseMnemonic = False
		'
		'txtValue1
		'
		Me.txtValue1.DialogEnabled = True
		Me.txtValue1.DropDownMenuText_Copy = "&Copy"
		Me.txtValue1.DropDownMenuText_Cut = "Cu&t"
		Me.txtValue1.DropDownMenuText_Paste = "&Paste"
		Me.txtValue1.DropDownMenuText_SelectAll = "Select All"
		Me.txtValue1.ErrMsgBoxTitle = Nothing
		Me.txtValue1.ErrMsgInvalidEntry = Nothing
		Me.txtValue1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.txtValue1.LicenseKey = Nothing
		Me.txtValue1.Location = New System.Drawing.Point(131, 32)
		Me.txtValue1.Name = "txtValue1"
		Me.txtValue1.NumericOnly = True
		Me.txtValue1.Size = New System.Drawing.Size(61, 23)
		Me.txtValue1.TabIndex = 2
		Me.txtValue1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblPostfix2
		'
		Me.lblPostfix2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblPostfix2.AutoSize = True
		Me.lblPostfix2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.lblPostfix2.Location = New System.Drawing.Point(195, 58)
		Me.lblPostfix2.Margin = New System.Windows.Forms.Padding(0, 0, 0, 2)
		Me.lblPostfix2.Name = "lblPostfix2"
		Me.lblPostfix2.Size = New System.Drawing.Size(52, 27)
		Me.lblPostfix2.TabIndex = 10
		Me.lblPostfix2.Text = "Postfix 2"
		Me.lblPostfix2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblPostfix2.UseMnemonic = False
		'
		'lblDescription2
		'
		Me.lblDescription2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblDescription2.AutoSize = True
		Me.lblDescription2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.lblDescription2.Location = New System.Drawing.Point(3, 58)
		Me.lblDescription2.Margin = New System.Windows.Forms.Padding(3, 0, 3, 2)
		Me.lblDescription2.Name = "lblDescription2"
		Me.lblDescription2.Size = New System.Drawing.Size(76, 27)
		Me.lblDescription2.TabIndex = 9
		Me.lblDescription2.Text = "Description 2"
		Me.lblDescription2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblDescription2.UseMnemonic = False
		'
		'txtValue2
		'
		Me.txtValue2.DialogEnabled = True
		Me.txtValue2.DropDownMenuText_Copy = "&Copy"
		Me.txtValue2.DropDownMenuText_Cut = "Cu&t"
		Me.txtValue2.DropDownMenuText_Paste = "&Paste"
		Me.txtValue2.DropDownMenuText_SelectAll = "Select All"
		Me.txtValue2.ErrMsgBoxTitle = Nothing
		Me.txtValue2.ErrMsgInvalidEntry = Nothing
		Me.txtValue2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.txtValue2.LicenseKey = Nothing
		Me.txtValue2.Location = New System.Drawing.Point(131, 61)
		Me.txtValue2.Name = "txtValue2"
		Me.txtValue2.NumericOnly = True
		Me.txtValue2.Size = New System.Drawing.Size(61, 23)
		Me.txtValue2.TabIndex = 4
		Me.txtValue2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'tlpInputs
		'
		Me.tlpInputs.AutoSize = True
		Me.tlpInputs.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.tlpInputs.BackColor = System.Drawing.Color.Transparent
		Me.tlpInputs.ColumnCount = 4
		Me.tlpInputs.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.tlpInputs.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.tlpInputs.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.tlpInputs.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.tlpInputs.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
		Me.tlpInputs.Controls.Add(Me.lblPostfix4, 3, 4)
		Me.tlpInputs.Controls.Add(Me.txtValue4, 2, 4)
		Me.tlpInputs.Controls.Add(Me.lblPrefix4, 1, 4)
		Me.tlpInputs.Controls.Add(Me.lblDescription4, 0, 4)
		Me.tlpInputs.Controls.Add(Me.lblPostfix3, 3, 3)
		Me.tlpInputs.Controls.Add(Me.txtValue3, 2, 3)
		Me.tlpInputs.Controls.Add(Me.lblDescription0, 0, 0)
		Me.tlpInputs.Controls.Add(Me.lblPostfix2, 3, 2)
		Me.tlpInputs.Controls.Add(Me.lblPrefix2, 1, 2)
		Me.tlpInputs.Controls.Add(Me.lblPostfix1, 3, 1)
		Me.tlpInputs.Controls.Add(Me.lblDescription1, 0, 1)
		Me.tlpInputs.Controls.Add(Me.lblPostfix0, 3, 0)
		Me.tlpInputs.Controls.Add(Me.lblPrefix1, 1, 1)
		Me.tlpInputs.Controls.Add(Me.txtValue2, 2, 2)
		Me.tlpInputs.Controls.Add(Me.lblPrefix0, 1, 0)
		Me.tlpInputs.Controls.Add(Me.txtValue1, 2, 1)
		Me.tlpInputs.Controls.Add(Me.txtValue0, 2, 0)
		Me.tlpInputs.Controls.Add(Me.lblDescription2, 0, 2)
		Me.tlpInputs.Controls.Add(Me.lblPrefix3, 1, 3)
		Me.tlpInputs.Controls.Add(Me.lblDescription3, 0, 3)
		Me.tlpInputs.Dock = System.Windows.Forms.DockStyle.Fill
		Me.tlpInputs.Location = New System.Drawing.Point(0, 15)
		Me.tlpInputs.Margin = New System.Windows.Forms.Padding(0)
		Me.tlpInputs.Name = "tlpInputs"
		Me.tlpInputs.RowCount = 5
		Me.tlpInputs.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.tlpInputs.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.tlpInputs.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.tlpInputs.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.tlpInputs.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.tlpInputs.Size = New System.Drawing.Size(247, 145)
		Me.tlpInputs.TabIndex = 0
		'
		'lblPostfix4
		'
		Me.lblPostfix4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblPostfix4.AutoSize = True
		Me.lblPostfix4.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.lblPostfix4.Location = New System.Drawing.Point(195, 116)
		Me.lblPostfix4.Margin = New System.Windows.Forms.Padding(0, 0, 0, 2)
		Me.lblPostfix4.Name = "lblPostfix4"
		Me.lblPostfix4.Size = New System.Drawing.Size(52, 27)
		Me.lblPostfix4.TabIndex = 12
		Me.lblPostfix4.Text = "Postfix 4"
		Me.lblPostfix4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblPostfix4.UseMnemonic = False
		'
		'txtValue4
		'
		Me.txtValue4.DialogEnabled = True
		Me.txtValue4.DropDownMenuText_Copy = "&Copy"
		Me.txtValue4.DropDownMenuText_Cut = "Cu&t"
		Me.txtValue4.DropDownMenuText_Paste = "&Paste"
		Me.txtValue4.DropDownMenuText_SelectAll = "Select All"
		Me.txtValue4.ErrMsgBoxTitle = Nothing
		Me.txtValue4.ErrMsgInvalidEntry = Nothing
		Me.txtValue4.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.txtValue4.LicenseKey = Nothing
		Me.txtValue4.Location = New System.Drawing.Point(131, 119)
		Me.txtValue4.Name = "txtValue4"
		Me.txtValue4.NumericOnly = True
		Me.txtValue4.Size = New System.Drawing.Size(61, 23)
		Me.txtValue4.TabIndex = 9
		Me.txtValue4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblPrefix4
		'
		Me.lblPrefix4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblPrefix4.AutoSize = True
		Me.lblPrefix4.BackColor = System.Drawing.Color.Transparent
		Me.lblPrefix4.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.lblPrefix4.Location = New System.Drawing.Point(82, 116)
		Me.lblPrefix4.Margin = New System.Windows.Forms.Padding(0, 0, 0, 2)
		Me.lblPrefix4.Name = "lblPrefix4"
		Me.lblPrefix4.Size = New System.Drawing.Size(46, 27)
		Me.lblPrefix4.TabIndex = 16
		Me.lblPrefix4.Text = "Prefix 4"
		Me.lblPrefix4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.lblPrefix4.UseMnemonic = False
		'
		'lblDescription4
		'
		Me.lblDescription4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblDescription4.AutoSize = True
		Me.lblDescription4.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.lblDescription4.Location = New System.Drawing.Point(3, 116)
		Me.lblDescription4.Margin = New System.Windows.Forms.Padding(3, 0, 3, 2)
		Me.lblDescription4.Name = "lblDescription4"
		Me.lblDescription4.Size = New System.Drawing.Size(76, 27)
		Me.lblDescription4.TabIndex = 16
		Me.lblDescription4.Text = "Description 4"
		Me.lblDescription4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblDescription4.UseMnemonic = False
		'
		'lblPostfix3
		'
		Me.lblPostfix3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblPostfix3.AutoSize = True
		Me.lblPostfix3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.lblPostfix3.Location = New System.Drawing.Point(195, 87)
		Me.lblPostfix3.Margin = New System.Windows.Forms.Padding(0, 0, 0, 2)
		Me.lblPostfix3.Name = "lblPostfix3"
		Me.lblPostfix3.Size = New System.Drawing.Size(52, 27)
		Me.lblPostfix3.TabIndex = 11
		Me.lblPostfix3.Text = "Postfix 3"
		Me.lblPostfix3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblPostfix3.UseMnemonic = False
		'
		'txtValue3
		'
		Me.txtValue3.DialogEnabled = True
		Me.txtValue3.DropDownMenuText_Copy = "&Copy"
		Me.txtValue3.DropDownMenuText_Cut = "Cu&t"
		Me.txtValue3.DropDownMenuText_Paste = "&Paste"
		Me.txtValue3.DropDownMenuText_SelectAll = "Select All"
		Me.txtValue3.ErrMsgBoxTitle = Nothing
		Me.txtValue3.ErrMsgInvalidEntry = Nothing
		Me.txtValue3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.txtValue3.LicenseKey = Nothing
		Me.txtValue3.Location = New System.Drawing.Point(131, 90)
		Me.txtValue3.Name = "txtValue3"
		Me.txtValue3.NumericOnly = True
		Me.txtValue3.Size = New System.Drawing.Size(61, 23)
		Me.txtValue3.TabIndex = 6
		Me.txtValue3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblPrefix2
		'
		Me.lblPrefix2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblPrefix2.AutoSize = True
		Me.lblPrefix2.BackColor = System.Drawing.Color.Transparent
		Me.lblPrefix2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.lblPrefix2.Location = New System.Drawing.Point(82, 58)
		Me.lblPrefix2.Margin = New System.Windows.Forms.Padding(0, 0, 0, 2)
		Me.lblPrefix2.Name = "lblPrefix2"
		Me.lblPrefix2.Size = New System.Drawing.Size(46, 27)
		Me.lblPrefix2.TabIndex = 13
		Me.lblPrefix2.Text = "Prefix 2"
		Me.lblPrefix2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.lblPrefix2.UseMnemonic = False
		'
		'lblPrefix1
		'
		Me.lblPrefix1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblPrefix1.AutoSize = True
		Me.lblPrefix1.BackColor = System.Drawing.Color.Transparent
		Me.lblPrefix1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.lblPrefix1.Location = New System.Drawing.Point(82, 29)
		Me.lblPrefix1.Margin = New System.Windows.Forms.Padding(0, 0, 0, 2)
		Me.lblPrefix1.Name = "lblPrefix1"
		Me.lblPrefix1.Size = New System.Drawing.Size(46, 27)
		Me.lblPrefix1.TabIndex = 12
		Me.lblPrefix1.Text = "Prefix 1"
		Me.lblPrefix1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.lblPrefix1.UseMnemonic = False
		'
		'lblPrefix0
		'
		Me.lblPrefix0.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblPrefix0.AutoSize = True
		Me.lblPrefix0.BackColor = System.Drawing.Color.Transparent
		Me.lblPrefix0.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.lblPrefix0.Location = New System.Drawing.Point(82, 0)
		Me.lblPrefix0.Margin = New System.Windows.Forms.Padding(0, 0, 0, 2)
		Me.lblPrefix0.Name = "lblPrefix0"
		Me.lblPrefix0.Size = New System.Drawing.Size(46, 27)
		Me.lblPrefix0.TabIndex = 11
		Me.lblPrefix0.Text = "Prefix 0"
		Me.lblPrefix0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.lblPrefix0.UseMnemonic = False
		'
		'lblPrefix3
		'
		Me.lblPrefix3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblPrefix3.AutoSize = True
		Me.lblPrefix3.BackColor = System.Drawing.Color.Transparent
		Me.lblPrefix3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.lblPrefix3.Location = New System.Drawing.Point(82, 87)
		Me.lblPrefix3.Margin = New System.Windows.Forms.Padding(0, 0, 0, 2)
		Me.lblPrefix3.Name = "lblPrefix3"
		Me.lblPrefix3.Size = New System.Drawing.Size(46, 27)
		Me.lblPrefix3.TabIndex = 15
		Me.lblPrefix3.Text = "Prefix 3"
		Me.lblPrefix3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.lblPrefix3.UseMnemonic = False
		'
		'lblDescription3
		'
		Me.lblDescription3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblDescription3.AutoSize = True
		Me.lblDescription3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.lblDescription3.Location = New System.Drawing.Point(3, 87)
		Me.lblDescription3.Margin = New System.Windows.Forms.Padding(3, 0, 3, 2)
		Me.lblDescription3.Name = "lblDescription3"
		Me.lblDescription3.Size = New System.Drawing.Size(76, 27)
		Me.lblDescription3.TabIndex = 14
		Me.lblDescription3.Text = "Description 3"
		Me.lblDescription3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblDescription3.UseMnemonic = False
		'
		'lblMessageBelow
		'
		Me.lblMessageBelow.AutoSize = True
		Me.lblMessageBelow.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblMessageBelow.Location = New System.Drawing.Point(3, 160)
		Me.lblMessageBelow.Name = "lblMessageBelow"
		Me.lblMessageBelow.Size = New System.Drawing.Size(88, 15)
		Me.lblMessageBelow.TabIndex = 17
		Me.lblMessageBelow.Text = "Message Below"
		'
		'cbValue0
		'
		Me.cbValue0.DisplayMember = "0"
		Me.cbValue0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbValue0.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.cbValue0.FormattingEnabled = True
		Me.cbValue0.Location = New System.Drawing.Point(5, 262)
		Me.cbValue0.MaxDropDownItems = 30
		Me.cbValue0.Name = "cbValue0"
		Me.cbValue0.Size = New System.Drawing.Size(61, 23)
		Me.cbValue0.TabIndex = 1
		'
		'cbValue1
		'
		Me.cbValue1.DisplayMember = "0"
		Me.cbValue1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbValue1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.cbValue1.FormattingEnabled = True
		Me.cbValue1.Location = New System.Drawing.Point(72, 262)
		Me.cbValue1.MaxDropDownItems = 30
		Me.cbValue1.Name = "cbValue1"
		Me.cbValue1.Size = New System.Drawing.Size(61, 23)
		Me.cbValue1.TabIndex = 3
		'
		'cbValue2
		'
		Me.cbValue2.DisplayMember = "0"
		Me.cbValue2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbValue2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.cbValue2.FormattingEnabled = True
		Me.cbValue2.Location = New System.Drawing.Point(139, 262)
		Me.cbValue2.MaxDropDownItems = 30
		Me.cbValue2.Name = "cbValue2"
		Me.cbValue2.Size = New System.Drawing.Size(61, 23)
		Me.cbValue2.TabIndex = 5
		'
		'cbValue3
		'
		Me.cbValue3.DisplayMember = "0"
		Me.cbValue3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbValue3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.cbValue3.FormattingEnabled = True
		Me.cbValue3.Location = New System.Drawing.Point(206, 262)
		Me.cbValue3.MaxDropDownItems = 30
		Me.cbValue3.Name = "cbValue3"
		Me.cbValue3.Size = New System.Drawing.Size(61, 23)
		Me.cbValue3.TabIndex = 7
		'
		'cbValue4
		'
		Me.cbValue4.DisplayMember = "0"
		Me.cbValue4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbValue4.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.cbValue4.FormattingEnabled = True
		Me.cbValue4.Location = New System.Drawing.Point(273, 262)
		Me.cbValue4.MaxDropDownItems = 30
		Me.cbValue4.Name = "cbValue4"
		Me.cbValue4.Size = New System.Drawing.Size(61, 23)
		Me.cbValue4.TabIndex = 8
		'
		'tlpMainUpper
		'
		Me.tlpMainUpper.AutoSize = True
		Me.tlpMainUpper.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.tlpMainUpper.BackColor = System.Drawing.Color.White
		Me.tlpMainUpper.ColumnCount = 2
		Me.tlpMainUpper.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.tlpMainUpper.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.tlpMainUpper.Controls.Add(Me.tlpMsgAndInputs, 1, 0)
		Me.tlpMainUpper.Controls.Add(Me.picIcon, 0, 0)
		Me.tlpMainUpper.Location = New System.Drawing.Point(0, 0)
		Me.tlpMainUpper.Name = "tlpMainUpper"
		Me.tlpMainUpper.RowCount = 1
		Me.tlpMainUpper.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.tlpMainUpper.Size = New System.Drawing.Size(329, 247)
		Me.tlpMainUpper.TabIndex = 9
		'
		'tlpMsgAndInputs
		'
		Me.tlpMsgAndInputs.AutoSize = True
		Me.tlpMsgAndInputs.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.tlpMsgAndInputs.ColumnCount = 1
		Me.tlpMsgAndInputs.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.tlpMsgAndInputs.Controls.Add(Me.lblMsgExpandable, 0, 4)
		Me.tlpMsgAndInputs.Controls.Add(Me.tlpMsgExpandable, 0, 3)
		Me.tlpMsgAndInputs.Controls.Add(Me.lblMessageBelow, 0, 2)
		Me.tlpMsgAndInputs.Controls.Add(Me.lblMessage, 0, 0)
		Me.tlpMsgAndInputs.Controls.Add(Me.tlpInputs, 0, 1)
		Me.tlpMsgAndInputs.Dock = System.Windows.Forms.DockStyle.Fill
		Me.tlpMsgAndInputs.Location = New System.Drawing.Point(52, 15)
		Me.tlpMsgAndInputs.Margin = New System.Windows.Forms.Padding(5, 15, 30, 15)
		Me.tlpMsgAndInputs.Name = "tlpMsgAndInputs"
		Me.tlpMsgAndInputs.RowCount = 5
		Me.tlpMsgAndInputs.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.tlpMsgAndInputs.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.tlpMsgAndInputs.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.tlpMsgAndInputs.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.tlpMsgAndInputs.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.tlpMsgAndInputs.Size = New System.Drawing.Size(247, 217)
		Me.tlpMsgAndInputs.TabIndex = 22
		'
		'lblMsgExpandable
		'
		Me.lblMsgExpandable.AutoSize = True
		Me.lblMsgExpandable.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblMsgExpandable.Location = New System.Drawing.Point(3, 202)
		Me.lblMsgExpandable.Name = "lblMsgExpandable"
		Me.lblMsgExpandable.Size = New System.Drawing.Size(117, 15)
		Me.lblMsgExpandable.TabIndex = 19
		Me.lblMsgExpandable.Text = "Message Expandable"
		'
		'tlpMsgExpandable
		'
		Me.tlpMsgExpandable.AutoSize = True
		Me.tlpMsgExpandable.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.tlpMsgExpandable.ColumnCount = 3
		Me.tlpMsgExpandable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.tlpMsgExpandable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.tlpMsgExpandable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.tlpMsgExpandable.Controls.Add(Me.chkMsgExpandableShowHide, 2, 0)
		Me.tlpMsgExpandable.Controls.Add(Me.lblMsgExpandableHeader, 0, 0)
		Me.tlpMsgExpandable.Controls.Add(Me.pnlTransLine, 1, 1)
		Me.tlpMsgExpandable.Dock = System.Windows.Forms.DockStyle.Top
		Me.tlpMsgExpandable.Location = New System.Drawing.Point(0, 182)
		Me.tlpMsgExpandable.Margin = New System.Windows.Forms.Padding(0, 7, 0, 0)
		Me.tlpMsgExpandable.Name = "tlpMsgExpandable"
		Me.tlpMsgExpandable.RowCount = 3
		Me.tlpMsgExpandable.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.tlpMsgExpandable.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 1.0!))
		Me.tlpMsgExpandable.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.tlpMsgExpandable.Size = New System.Drawing.Size(247, 20)
		Me.tlpMsgExpandable.TabIndex = 114
		'
		'chkMsgExpandableShowHide
		'
		Me.chkMsgExpandableShowHide.Anchor = System.Windows.Forms.AnchorStyles.Right
		Me.chkMsgExpandableShowHide.BeforeTouchSize = New System.Drawing.Size(23, 20)
		Me.chkMsgExpandableShowHide.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.chkMsgExpandableShowHide.CheckedImage = My.Resources.Resources.List_Down_20x16_Gray
		Me.chkMsgExpandableShowHide.ImageCheckBox = True
		Me.chkMsgExpandableShowHide.ImageCheckBoxSize = New System.Drawing.Size(20, 16)
		Me.chkMsgExpandableShowHide.Location = New System.Drawing.Point(222, 0)
		Me.chkMsgExpandableShowHide.Margin = New System.Windows.Forms.Padding(0, 0, 2, 0)
		Me.chkMsgExpandableShowHide.MouseOverCheckedImage = My.Resources.Resources.List_Down_20x16_Gray_Border
		Me.chkMsgExpandableShowHide.MouseOverUncheckedImage = My.Resources.Resources.List_Left_20x16_Gray_Border
		Me.chkMsgExpandableShowHide.Name = "chkMsgExpandableShowHide"
		Me.tlpMsgExpandable.SetRowSpan(Me.chkMsgExpandableShowHide, 3)
		Me.chkMsgExpandableShowHide.Size = New System.Drawing.Size(23, 20)
		Me.chkMsgExpandableShowHide.StretchImage = False
		Me.chkMsgExpandableShowHide.TabIndex = 5
		Me.chkMsgExpandableShowHide.Tag = ",1050"
		Me.chkMsgExpandableShowHide.UncheckedImage = My.Resources.Resources.List_Left_20x16_Gray
		'
		'lblMsgExpandableHeader
		'
		Me.lblMsgExpandableHeader.AutoSize = True
		Me.lblMsgExpandableHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblMsgExpandableHeader.ForeColor = System.Drawing.Color.Gray
		Me.lblMsgExpandableHeader.Location = New System.Drawing.Point(3, 3)
		Me.lblMsgExpandableHeader.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
		Me.lblMsgExpandableHeader.Name = "lblMsgExpandableHeader"
		Me.tlpMsgExpandable.SetRowSpan(Me.lblMsgExpandableHeader, 3)
		Me.lblMsgExpandableHeader.Size = New System.Drawing.Size(39, 13)
		Me.lblMsgExpandableHeader.TabIndex = 1
		Me.lblMsgExpandableHeader.Tag = "12211"
		Me.lblMsgExpandableHeader.Text = "Details"
		Me.lblMsgExpandableHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'pnlTransLine
		'
		Me.pnlTransLine.AutoSize = True
		Me.pnlTransLine.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.pnlTransLine.BackColor = System.Drawing.Color.Gray
		Me.pnlTransLine.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pnlTransLine.Location = New System.Drawing.Point(45, 9)
		Me.pnlTransLine.Margin = New System.Windows.Forms.Padding(0, 2, 4, 0)
		Me.pnlTransLine.Name = "pnlTransLine"
		Me.pnlTransLine.Size = New System.Drawing.Size(173, 1)
		Me.pnlTransLine.TabIndex = 2
		'
		'picIcon
		'
		Me.picIcon.Image = CType(resources.GetObject("picIcon.Image"), System.Drawing.Image)
		Me.picIcon.Location = New System.Drawing.Point(10, 10)
		Me.picIcon.Margin = New System.Windows.Forms.Padding(10, 10, 5, 10)
		Me.picIcon.Name = "picIcon"
		Me.picIcon.Size = New System.Drawing.Size(32, 32)
		Me.picIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		Me.picIcon.TabIndex = 0
		Me.picIcon.TabStop = False
		'
		'ImageList1
		'
		Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
		Me.ImageList1.Images.SetKeyName(0, "Info")
		Me.ImageList1.Images.SetKeyName(1, "Exclamation")
		Me.ImageList1.Images.SetKeyName(2, "Critical")
		Me.ImageList1.Images.SetKeyName(3, "Question")
		Me.ImageList1.Images.SetKeyName(4, "Save")
		Me.ImageList1.Images.SetKeyName(5, "SaveAs")
		Me.ImageList1.Images.SetKeyName(6, "Ok")
		Me.ImageList1.Images.SetKeyName(7, "LicenseSelection")
		Me.ImageList1.Images.SetKeyName(8, "Information")
		Me.ImageList1.Images.SetKeyName(9, "Success")
		'
		'chkDoNotShowMessageAgain
		'
		Me.chkDoNotShowMessageAgain.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.chkDoNotShowMessageAgain.AutoSize = True
		Me.chkDoNotShowMessageAgain.Location = New System.Drawing.Point(10, 11)
		Me.chkDoNotShowMessageAgain.Margin = New System.Windows.Forms.Padding(10, 3, 10, 3)
		Me.chkDoNotShowMessageAgain.Name = "chkDoNotShowMessageAgain"
		Me.chkDoNotShowMessageAgain.Size = New System.Drawing.Size(179, 17)
		Me.chkDoNotShowMessageAgain.TabIndex = 10
		Me.chkDoNotShowMessageAgain.Tag = ""
		Me.chkDoNotShowMessageAgain.Text = "Do not show this message again"
		Me.chkDoNotShowMessageAgain.UseVisualStyleBackColor = True
		Me.chkDoNotShowMessageAgain.Visible = False
		'
		'tlpMainLower
		'
		Me.tlpMainLower.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.tlpMainLower.AutoSize = True
		Me.tlpMainLower.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.tlpMainLower.ColumnCount = 2
		Me.tlpMainLower.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.tlpMainLower.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.tlpMainLower.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
		Me.tlpMainLower.Controls.Add(Me.chkDoNotShowMessageAgain, 0, 0)
		Me.tlpMainLower.Controls.Add(Me.tlpButtons, 1, 0)
		Me.tlpMainLower.Location = New System.Drawing.Point(0, 338)
		Me.tlpMainLower.Name = "tlpMainLower"
		Me.tlpMainLower.RowCount = 1
		Me.tlpMainLower.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.tlpMainLower.Size = New System.Drawing.Size(487, 40)
		Me.tlpMainLower.TabIndex = 11
		'
		'chkValue0
		'
		Me.chkValue0.AutoSize = True
		Me.chkValue0.CheckAlign = System.Drawing.ContentAlignment.TopLeft
		Me.chkValue0.Location = New System.Drawing.Point(5, 291)
		Me.chkValue0.Name = "chkValue0"
		Me.chkValue0.Size = New System.Drawing.Size(50, 17)
		Me.chkValue0.TabIndex = 12
		Me.chkValue0.Text = "chk0"
		Me.chkValue0.UseVisualStyleBackColor = True
		'
		'chkValue1
		'
		Me.chkValue1.AutoSize = True
		Me.chkValue1.CheckAlign = System.Drawing.ContentAlignment.TopLeft
		Me.chkValue1.Location = New System.Drawing.Point(72, 291)
		Me.chkValue1.Name = "chkValue1"
		Me.chkValue1.Size = New System.Drawing.Size(50, 17)
		Me.chkValue1.TabIndex = 13
		Me.chkValue1.Text = "chk1"
		Me.chkValue1.UseVisualStyleBackColor = True
		'
		'chkValue2
		'
		Me.chkValue2.AutoSize = True
		Me.chkValue2.CheckAlign = System.Drawing.ContentAlignment.TopLeft
		Me.chkValue2.Location = New System.Drawing.Point(139, 291)
		Me.chkValue2.Name = "chkValue2"
		Me.chkValue2.Size = New System.Drawing.Size(50, 17)
		Me.chkValue2.TabIndex = 14
		Me.chkValue2.Text = "chk2"
		Me.chkValue2.UseVisualStyleBackColor = True
		'
		'chkValue3
		'
		Me.chkValue3.AutoSize = True
		Me.chkValue3.CheckAlign = System.Drawing.ContentAlignment.TopLeft
		Me.chkValue3.Location = New System.Drawing.Point(206, 291)
		Me.chkValue3.Name = "chkValue3"
		Me.chkValue3.Size = New System.Drawing.Size(50, 17)
		Me.chkValue3.TabIndex = 15
		Me.chkValue3.Text = "chk3"
		Me.chkValue3.UseVisualStyleBackColor = True
		'
		'chkValue4
		'
		Me.chkValue4.AutoSize = True
		Me.chkValue4.CheckAlign = System.Drawing.ContentAlignment.TopLeft
		Me.chkValue4.Location = New System.Drawing.Point(273, 291)
		Me.chkValue4.Name = "chkValue4"
		Me.chkValue4.Size = New System.Drawing.Size(50, 17)
		Me.chkValue4.TabIndex = 16
		Me.chkValue4.Text = "chk4" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
		Me.chkValue4.UseVisualStyleBackColor = True
		'
		'rbValue0
		'
		Me.rbValue0.AutoSize = True
		Me.rbValue0.Location = New System.Drawing.Point(5, 314)
		Me.rbValue0.Name = "rbValue0"
		Me.rbValue0.Size = New System.Drawing.Size(40, 17)
		Me.rbValue0.TabIndex = 17
		Me.rbValue0.TabStop = True
		Me.rbValue0.Text = "rb0"
		Me.rbValue0.UseVisualStyleBackColor = True
		'
		'rbValue1
		'
		Me.rbValue1.AutoSize = True
		Me.rbValue1.Location = New System.Drawing.Point(72, 314)
		Me.rbValue1.Name = "rbValue1"
		Me.rbValue1.Size = New System.Drawing.Size(40, 17)
		Me.rbValue1.TabIndex = 18
		Me.rbValue1.TabStop = True
		Me.rbValue1.Text = "rb1"
		Me.rbValue1.UseVisualStyleBackColor = True
		'
		'rbValue2
		'
		Me.rbValue2.AutoSize = True
		Me.rbValue2.Location = New System.Drawing.Point(139, 314)
		Me.rbValue2.Name = "rbValue2"
		Me.rbValue2.Size = New System.Drawing.Size(40, 17)
		Me.rbValue2.TabIndex = 19
		Me.rbValue2.TabStop = True
		Me.rbValue2.Text = "rb2"
		Me.rbValue2.UseVisualStyleBackColor = True
		'
		'rbValue3
		'
		Me.rbValue3.AutoSize = True
		Me.rbValue3.Location = New System.Drawing.Point(206, 314)
		Me.rbValue3.Name = "rbValue3"
		Me.rbValue3.Size = New System.Drawing.Size(40, 17)
		Me.rbValue3.TabIndex = 20
		Me.rbValue3.TabStop = True
		Me.rbValue3.Text = "rb3"
		Me.rbValue3.UseVisualStyleBackColor = True
		'
		'rbValue4
		'
		Me.rbValue4.AutoSize = True
		Me.rbValue4.Location = New System.Drawing.Point(273, 314)
		Me.rbValue4.Name = "rbValue4"
		Me.rbValue4.Size = New System.Drawing.Size(40, 17)
		Me.rbValue4.TabIndex = 21
		Me.rbValue4.TabStop = True
		Me.rbValue4.Text = "rb4"
		Me.rbValue4.UseVisualStyleBackColor = True
		'
		'SplashTimer
		'
		'
		'frmDialog
		'
		Me.AcceptButton = Me.btnOKYes
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CancelButton = Me.btnCancel
		Me.ClientSize = New System.Drawing.Size(507, 381)
		Me.Controls.Add(Me.rbValue4)
		Me.Controls.Add(Me.rbValue3)
		Me.Controls.Add(Me.rbValue2)
		Me.Controls.Add(Me.rbValue1)
		Me.Controls.Add(Me.rbValue0)
		Me.Controls.Add(Me.chkValue4)
		Me.Controls.Add(Me.chkValue3)
		Me.Controls.Add(Me.chkValue2)
		Me.Controls.Add(Me.chkValue1)
		Me.Controls.Add(Me.chkValue0)
		Me.Controls.Add(Me.tlpMainLower)
		Me.Controls.Add(Me.tlpMainUpper)
		Me.Controls.Add(Me.cbValue4)
		Me.Controls.Add(Me.cbValue3)
		Me.Controls.Add(Me.cbValue2)
		Me.Controls.Add(Me.cbValue1)
		Me.Controls.Add(Me.cbValue0)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.MinimumSize = New System.Drawing.Size(250, 140)
		Me.Name = "frmDialog"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Title"
		Me.tlpButtons.ResumeLayout(False)
		Me.tlpInputs.ResumeLayout(False)
		Me.tlpInputs.PerformLayout()
		Me.tlpMainUpper.ResumeLayout(False)
		Me.tlpMainUpper.PerformLayout()
		Me.tlpMsgAndInputs.ResumeLayout(False)
		Me.tlpMsgAndInputs.PerformLayout()
		Me.tlpMsgExpandable.ResumeLayout(False)
		Me.tlpMsgExpandable.PerformLayout()
		CType(Me.chkMsgExpandableShowHide, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picIcon, System.ComponentModel.ISupportInitialize).EndInit()
		Me.tlpMainLower.ResumeLayout(False)
		Me.tlpMainLower.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

	Friend WithEvents tlpButtons As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents btnOKYes As System.Windows.Forms.Button
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents lblMessage As System.Windows.Forms.Label
	Friend WithEvents txtValue0 As TextBoxCalcControl.TextBoxCalcControl
	Friend WithEvents lblDescription0 As System.Windows.Forms.Label
	Friend WithEvents lblPostfix0 As System.Windows.Forms.Label
	Friend WithEvents lblPostfix1 As System.Windows.Forms.Label
	Friend WithEvents lblDescription1 As System.Windows.Forms.Label
	Friend WithEvents txtValue1 As TextBoxCalcControl.TextBoxCalcControl
	Friend WithEvents lblPostfix2 As System.Windows.Forms.Label
	Friend WithEvents lblDescription2 As System.Windows.Forms.Label
	Friend WithEvents txtValue2 As TextBoxCalcControl.TextBoxCalcControl
	Friend WithEvents tlpInputs As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents cbValue0 As System.Windows.Forms.ComboBox
	Friend WithEvents cbValue1 As System.Windows.Forms.ComboBox
	Friend WithEvents cbValue2 As System.Windows.Forms.ComboBox
	Friend WithEvents lblPostfix3 As System.Windows.Forms.Label
	Friend WithEvents txtValue3 As TextBoxCalcControl.TextBoxCalcControl
	Friend WithEvents lblDescription3 As System.Windows.Forms.Label
	Friend WithEvents cbValue3 As System.Windows.Forms.ComboBox
	Friend WithEvents lblPostfix4 As System.Windows.Forms.Label
	Friend WithEvents txtValue4 As TextBoxCalcControl.TextBoxCalcControl
	Friend WithEvents lblDescription4 As System.Windows.Forms.Label
	Friend WithEvents cbValue4 As System.Windows.Forms.ComboBox
	Friend WithEvents tlpMainUpper As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents picIcon As System.Windows.Forms.PictureBox
	Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
	Friend WithEvents btnNo As System.Windows.Forms.Button
	Friend WithEvents chkDoNotShowMessageAgain As System.Windows.Forms.CheckBox
	Friend WithEvents tlpMainLower As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents chkValue0 As System.Windows.Forms.CheckBox
	Friend WithEvents chkValue1 As System.Windows.Forms.CheckBox
	Friend WithEvents chkValue2 As System.Windows.Forms.CheckBox
	Friend WithEvents chkValue3 As System.Windows.Forms.CheckBox
	Friend WithEvents chkValue4 As System.Windows.Forms.CheckBox
	Friend WithEvents rbValue0 As System.Windows.Forms.RadioButton
	Friend WithEvents rbValue1 As System.Windows.Forms.RadioButton
	Friend WithEvents rbValue2 As System.Windows.Forms.RadioButton
	Friend WithEvents rbValue3 As System.Windows.Forms.RadioButton
	Friend WithEvents rbValue4 As System.Windows.Forms.RadioButton
	Friend WithEvents SplashTimer As System.Windows.Forms.Timer
	Friend WithEvents lblMessageBelow As System.Windows.Forms.Label
	Friend WithEvents lblPrefix4 As System.Windows.Forms.Label
	Friend WithEvents lblPrefix2 As System.Windows.Forms.Label
	Friend WithEvents lblPrefix1 As System.Windows.Forms.Label
	Friend WithEvents lblPrefix0 As System.Windows.Forms.Label
	Friend WithEvents lblPrefix3 As System.Windows.Forms.Label
	Friend WithEvents tlpMsgAndInputs As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents tlpMsgExpandable As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents chkMsgExpandableShowHide As Syncfusion.Windows.Forms.Tools.CheckBoxAdv
	Friend WithEvents lblMsgExpandableHeader As System.Windows.Forms.Label
	Friend WithEvents pnlTransLine As System.Windows.Forms.Panel
	Friend WithEvents lblMsgExpandable As Label
End Class
