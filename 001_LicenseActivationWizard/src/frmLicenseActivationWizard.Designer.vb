Partial Class frmLicenseActivationWizard
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLicenseActivationWizard))
        Me.tabMain = New Syncfusion.Windows.Forms.Tools.TabControlAdv()
        Me.tpgWelcome = New Syncfusion.Windows.Forms.Tools.TabPageAdv()
        Me.tlpWelcomeMain = New System.Windows.Forms.TableLayoutPanel()
        Me.lblWelcomeMsg = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblWelcomeTitle = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cbLanguage = New System.Windows.Forms.ComboBox()
        Me.tpgSelectAction = New Syncfusion.Windows.Forms.Tools.TabPageAdv()
        Me.tlpSelectActionMain = New System.Windows.Forms.TableLayoutPanel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lblSelectActionTitle = New System.Windows.Forms.Label()
        Me.tlpSelectActionBody = New System.Windows.Forms.TableLayoutPanel()
        Me.rbActivateLicense = New System.Windows.Forms.RadioButton()
        Me.rbCreateLicenseRequest = New System.Windows.Forms.RadioButton()
        Me.lblCreateLicenseRequestDescription = New System.Windows.Forms.Label()
        Me.lblActivateLicenseDescription = New System.Windows.Forms.Label()
        Me.tpgLicenseType = New Syncfusion.Windows.Forms.Tools.TabPageAdv()
        Me.tlpLicenseType = New System.Windows.Forms.TableLayoutPanel()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.lblLicenseTypeTitle = New System.Windows.Forms.Label()
        Me.tlpSelectLicenseType = New System.Windows.Forms.TableLayoutPanel()
        Me.rbLicenseTypeDGL = New System.Windows.Forms.RadioButton()
        Me.rbLicenseTypeACT = New System.Windows.Forms.RadioButton()
        Me.lblLicenseTypeACT = New System.Windows.Forms.Label()
        Me.tlpLicenseTypeDGL = New System.Windows.Forms.TableLayoutPanel()
        Me.lblLicenseTypeDGL = New System.Windows.Forms.Label()
        Me.tpgFeatureSet = New Syncfusion.Windows.Forms.Tools.TabPageAdv()
        Me.tlpSerialMain = New System.Windows.Forms.TableLayoutPanel()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.lblSerialNumberTitle = New System.Windows.Forms.Label()
        Me.tlpProgramVersion = New System.Windows.Forms.TableLayoutPanel()
        Me.rbTrialVersions = New System.Windows.Forms.RadioButton()
        Me.cbManufacturerVersionFeatureSet = New System.Windows.Forms.ComboBox()
        Me.cbStandardVersionFeatureSet = New System.Windows.Forms.ComboBox()
        Me.lblSerialNumberHint = New System.Windows.Forms.Label()
        Me.txtSerialNumber = New System.Windows.Forms.TextBox()
        Me.lblSerialNumber = New System.Windows.Forms.Label()
        Me.rbManufacturerVersions = New System.Windows.Forms.RadioButton()
        Me.cbTrialVersionFeatureSet = New System.Windows.Forms.ComboBox()
        Me.cbEducationVersionFeatureSet = New System.Windows.Forms.ComboBox()
        Me.btnEducationVersionHelp = New System.Windows.Forms.Button()
        Me.rbEducationVersions = New System.Windows.Forms.RadioButton()
        Me.btnStandardVersionHelp = New System.Windows.Forms.Button()
        Me.rbStandardVersions = New System.Windows.Forms.RadioButton()
        Me.tpgLicenseLocation = New Syncfusion.Windows.Forms.Tools.TabPageAdv()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblLicenseLocation = New System.Windows.Forms.Label()
        Me.tlpDglLocation = New System.Windows.Forms.TableLayoutPanel()
        Me.lblDglSnFound = New System.Windows.Forms.Label()
        Me.cbDglLocation = New System.Windows.Forms.ComboBox()
        Me.btnLicenseLocationTestDgl = New System.Windows.Forms.Button()
        Me.tlpNetworkSearchDglSN = New System.Windows.Forms.TableLayoutPanel()
        Me.lblNetworkSearchDglSN = New System.Windows.Forms.Label()
        Me.mebNetworkSearchDglSN = New Syncfusion.Windows.Forms.Tools.MaskedEditBox()
        Me.tlpActLocation = New System.Windows.Forms.TableLayoutPanel()
        Me.cbActLocation = New System.Windows.Forms.ComboBox()
        Me.tlpActServerName = New System.Windows.Forms.TableLayoutPanel()
        Me.lblActServerNameFound = New System.Windows.Forms.Label()
        Me.lblActServerName = New System.Windows.Forms.Label()
        Me.txtActServerName = New System.Windows.Forms.TextBox()
        Me.btnLicenseLocationTestAct = New System.Windows.Forms.Button()
        Me.tpgContactInfo = New Syncfusion.Windows.Forms.Tools.TabPageAdv()
        Me.tlpContactInfoMain = New System.Windows.Forms.TableLayoutPanel()
        Me.picContactInfo = New System.Windows.Forms.PictureBox()
        Me.tlpContactInfo = New System.Windows.Forms.TableLayoutPanel()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cbRole = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFirstName = New System.Windows.Forms.TextBox()
        Me.txtLastName = New System.Windows.Forms.TextBox()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.txtCompany = New System.Windows.Forms.TextBox()
        Me.txtWebSite = New System.Windows.Forms.TextBox()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.txtPhone = New System.Windows.Forms.TextBox()
        Me.txtAddress = New System.Windows.Forms.TextBox()
        Me.txtCityStateProvince = New System.Windows.Forms.TextBox()
        Me.txtZipPostalCode = New System.Windows.Forms.TextBox()
        Me.cbCountry = New System.Windows.Forms.ComboBox()
        Me.cbSalutation = New System.Windows.Forms.ComboBox()
        Me.btnJobTitleHelp = New System.Windows.Forms.Button()
        Me.lblContactInfoTitle = New System.Windows.Forms.Label()
        Me.tpgNewOrUpgrade = New Syncfusion.Windows.Forms.Tools.TabPageAdv()
        Me.tlpCreateOrUpgradeMain = New System.Windows.Forms.TableLayoutPanel()
        Me.lblAddNewOrModifyExistingLicenseTitle = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.tlpCreateUpgradeBody = New System.Windows.Forms.TableLayoutPanel()
        Me.lblOneOrMoreLicensesExist = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rbNewLicense = New System.Windows.Forms.RadioButton()
        Me.rbExistingLicense = New System.Windows.Forms.RadioButton()
        Me.cbExistingLicenses = New System.Windows.Forms.ComboBox()
        Me.tpgCreateLicenseRequest = New Syncfusion.Windows.Forms.Tools.TabPageAdv()
        Me.tlpCreateLicenseRequestMain = New System.Windows.Forms.TableLayoutPanel()
        Me.lblCreateLicenseRequestTitle = New System.Windows.Forms.Label()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.tlpCreateLicenseRequestBody = New System.Windows.Forms.TableLayoutPanel()
        Me.btnWebFormEmail = New System.Windows.Forms.Button()
        Me.lblWebFormEmail = New System.Windows.Forms.Label()
        Me.lblSaveToFile = New System.Windows.Forms.Label()
        Me.btnSaveToFile = New System.Windows.Forms.Button()
        Me.gbCreateLicenseRequestNote = New System.Windows.Forms.GroupBox()
        Me.lblCreateLicenseRequestNote = New System.Windows.Forms.Label()
        Me.lblCopyToClipboard = New System.Windows.Forms.Label()
        Me.btnCopyToClipboard = New System.Windows.Forms.Button()
        Me.btnCreateEmail = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lblCreateEmail = New System.Windows.Forms.Label()
        Me.tpgActivateLicense = New Syncfusion.Windows.Forms.Tools.TabPageAdv()
        Me.tlpActivateLicenseMain = New System.Windows.Forms.TableLayoutPanel()
        Me.lblActivateLicenseTitle = New System.Windows.Forms.Label()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.tlpActivateLicenseBody = New System.Windows.Forms.TableLayoutPanel()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.lblStepActivateLicense = New System.Windows.Forms.Label()
        Me.lblStepsToActivate = New System.Windows.Forms.Label()
        Me.btnActivateLicense = New System.Windows.Forms.Button()
        Me.btnOpenLicenseFolder = New System.Windows.Forms.Button()
        Me.lblStepCopyLicenseFile = New System.Windows.Forms.Label()
        Me.lblStepReceiveLicenseActivation = New System.Windows.Forms.Label()
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpNavigation = New System.Windows.Forms.TableLayoutPanel()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnPrev = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnFinish = New System.Windows.Forms.Button()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMain.SuspendLayout()
        Me.tpgWelcome.SuspendLayout()
        Me.tlpWelcomeMain.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.tpgSelectAction.SuspendLayout()
        Me.tlpSelectActionMain.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpSelectActionBody.SuspendLayout()
        Me.tpgLicenseType.SuspendLayout()
        Me.tlpLicenseType.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpSelectLicenseType.SuspendLayout()
        Me.tlpLicenseTypeDGL.SuspendLayout()
        Me.tpgFeatureSet.SuspendLayout()
        Me.tlpSerialMain.SuspendLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpProgramVersion.SuspendLayout()
        Me.tpgLicenseLocation.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.tlpDglLocation.SuspendLayout()
        Me.tlpNetworkSearchDglSN.SuspendLayout()
        CType(Me.mebNetworkSearchDglSN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpActLocation.SuspendLayout()
        Me.tlpActServerName.SuspendLayout()
        Me.tpgContactInfo.SuspendLayout()
        Me.tlpContactInfoMain.SuspendLayout()
        CType(Me.picContactInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpContactInfo.SuspendLayout()
        Me.tpgNewOrUpgrade.SuspendLayout()
        Me.tlpCreateOrUpgradeMain.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpCreateUpgradeBody.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tpgCreateLicenseRequest.SuspendLayout()
        Me.tlpCreateLicenseRequestMain.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpCreateLicenseRequestBody.SuspendLayout()
        Me.gbCreateLicenseRequestNote.SuspendLayout()
        Me.tpgActivateLicense.SuspendLayout()
        Me.tlpActivateLicenseMain.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpActivateLicenseBody.SuspendLayout()
        Me.tlpMain.SuspendLayout()
        Me.tlpNavigation.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabMain
        '
        Me.tabMain.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.tabMain.BeforeTouchSize = New System.Drawing.Size(560, 430)
        Me.tabMain.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tabMain.Controls.Add(Me.tpgWelcome)
        Me.tabMain.Controls.Add(Me.tpgSelectAction)
        Me.tabMain.Controls.Add(Me.tpgLicenseType)
        Me.tabMain.Controls.Add(Me.tpgFeatureSet)
        Me.tabMain.Controls.Add(Me.tpgLicenseLocation)
        Me.tabMain.Controls.Add(Me.tpgContactInfo)
        Me.tabMain.Controls.Add(Me.tpgNewOrUpgrade)
        Me.tabMain.Controls.Add(Me.tpgCreateLicenseRequest)
        Me.tabMain.Controls.Add(Me.tpgActivateLicense)
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.FocusOnTabClick = False
        Me.tabMain.ItemSize = New System.Drawing.Size(65, 22)
        Me.tabMain.Location = New System.Drawing.Point(0, 0)
        Me.tabMain.Margin = New System.Windows.Forms.Padding(0)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.Size = New System.Drawing.Size(560, 430)
        Me.tabMain.TabIndex = 0
        Me.tabMain.TabStop = False
        '
        'tpgWelcome
        '
        Me.tpgWelcome.Controls.Add(Me.tlpWelcomeMain)
        Me.tpgWelcome.Image = Nothing
        Me.tpgWelcome.ImageSize = New System.Drawing.Size(16, 16)
        Me.tpgWelcome.Location = New System.Drawing.Point(0, 1)
        Me.tpgWelcome.Name = "tpgWelcome"
        Me.tpgWelcome.ShowCloseButton = True
        Me.tpgWelcome.Size = New System.Drawing.Size(560, 406)
        Me.tpgWelcome.TabIndex = 4
        Me.tpgWelcome.Text = "Welcome"
        Me.tpgWelcome.ThemesEnabled = False
        '
        'tlpWelcomeMain
        '
        Me.tlpWelcomeMain.AutoSize = True
        Me.tlpWelcomeMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpWelcomeMain.BackColor = System.Drawing.Color.White
        Me.tlpWelcomeMain.ColumnCount = 2
        Me.tlpWelcomeMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpWelcomeMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpWelcomeMain.Controls.Add(Me.lblWelcomeMsg, 1, 2)
        Me.tlpWelcomeMain.Controls.Add(Me.PictureBox1, 0, 0)
        Me.tlpWelcomeMain.Controls.Add(Me.lblWelcomeTitle, 1, 0)
        Me.tlpWelcomeMain.Controls.Add(Me.TableLayoutPanel1, 1, 3)
        Me.tlpWelcomeMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpWelcomeMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpWelcomeMain.Margin = New System.Windows.Forms.Padding(10)
        Me.tlpWelcomeMain.Name = "tlpWelcomeMain"
        Me.tlpWelcomeMain.Padding = New System.Windows.Forms.Padding(7)
        Me.tlpWelcomeMain.RowCount = 4
        Me.tlpWelcomeMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpWelcomeMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.tlpWelcomeMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpWelcomeMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpWelcomeMain.Size = New System.Drawing.Size(560, 406)
        Me.tlpWelcomeMain.TabIndex = 3
        '
        'lblWelcomeMsg
        '
        Me.lblWelcomeMsg.Location = New System.Drawing.Point(87, 47)
        Me.lblWelcomeMsg.Margin = New System.Windows.Forms.Padding(3)
        Me.lblWelcomeMsg.Name = "lblWelcomeMsg"
        Me.lblWelcomeMsg.Size = New System.Drawing.Size(400, 80)
        Me.lblWelcomeMsg.TabIndex = 1
        Me.lblWelcomeMsg.Text = "With the CalvaTro License Activation Wizard, you can create license requests, wh" &
    "ich you can email to RenlaNex.  Then RenlaNex will send you a license file."
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(10, 10)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.tlpWelcomeMain.SetRowSpan(Me.PictureBox1, 3)
        Me.PictureBox1.Size = New System.Drawing.Size(64, 64)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'lblWelcomeTitle
        '
        Me.lblWelcomeTitle.AutoSize = True
        Me.lblWelcomeTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWelcomeTitle.Location = New System.Drawing.Point(87, 10)
        Me.lblWelcomeTitle.Margin = New System.Windows.Forms.Padding(3)
        Me.lblWelcomeTitle.Name = "lblWelcomeTitle"
        Me.lblWelcomeTitle.Size = New System.Drawing.Size(297, 16)
        Me.lblWelcomeTitle.TabIndex = 0
        Me.lblWelcomeTitle.Tag = "1554"
        Me.lblWelcomeTitle.Text = "Welcome to the License Activation Wizard"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.Label15, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cbLanguage, 2, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(87, 133)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(226, 27)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'Label15
        '
        Me.Label15.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(53, 7)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(55, 13)
        Me.Label15.TabIndex = 0
        Me.Label15.Tag = "3700"
        Me.Label15.Text = "Language"
        '
        'cbLanguage
        '
        Me.cbLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLanguage.FormattingEnabled = True
        Me.cbLanguage.Location = New System.Drawing.Point(133, 3)
        Me.cbLanguage.Name = "cbLanguage"
        Me.cbLanguage.Size = New System.Drawing.Size(90, 21)
        Me.cbLanguage.TabIndex = 1
        '
        'tpgSelectAction
        '
        Me.tpgSelectAction.Controls.Add(Me.tlpSelectActionMain)
        Me.tpgSelectAction.Image = Nothing
        Me.tpgSelectAction.ImageSize = New System.Drawing.Size(16, 16)
        Me.tpgSelectAction.Location = New System.Drawing.Point(0, 1)
        Me.tpgSelectAction.Name = "tpgSelectAction"
        Me.tpgSelectAction.ShowCloseButton = True
        Me.tpgSelectAction.Size = New System.Drawing.Size(560, 406)
        Me.tpgSelectAction.TabIndex = 5
        Me.tpgSelectAction.Text = "Select Action"
        Me.tpgSelectAction.ThemesEnabled = False
        '
        'tlpSelectActionMain
        '
        Me.tlpSelectActionMain.AutoSize = True
        Me.tlpSelectActionMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpSelectActionMain.BackColor = System.Drawing.Color.White
        Me.tlpSelectActionMain.ColumnCount = 2
        Me.tlpSelectActionMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpSelectActionMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpSelectActionMain.Controls.Add(Me.PictureBox2, 0, 0)
        Me.tlpSelectActionMain.Controls.Add(Me.lblSelectActionTitle, 1, 0)
        Me.tlpSelectActionMain.Controls.Add(Me.tlpSelectActionBody, 1, 2)
        Me.tlpSelectActionMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpSelectActionMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpSelectActionMain.Margin = New System.Windows.Forms.Padding(10)
        Me.tlpSelectActionMain.Name = "tlpSelectActionMain"
        Me.tlpSelectActionMain.Padding = New System.Windows.Forms.Padding(7)
        Me.tlpSelectActionMain.RowCount = 3
        Me.tlpSelectActionMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSelectActionMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.tlpSelectActionMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSelectActionMain.Size = New System.Drawing.Size(560, 406)
        Me.tlpSelectActionMain.TabIndex = 4
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(10, 10)
        Me.PictureBox2.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.PictureBox2.Name = "PictureBox2"
        Me.tlpSelectActionMain.SetRowSpan(Me.PictureBox2, 3)
        Me.PictureBox2.Size = New System.Drawing.Size(64, 64)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 2
        Me.PictureBox2.TabStop = False
        '
        'lblSelectActionTitle
        '
        Me.lblSelectActionTitle.AutoSize = True
        Me.lblSelectActionTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectActionTitle.Location = New System.Drawing.Point(87, 10)
        Me.lblSelectActionTitle.Margin = New System.Windows.Forms.Padding(3)
        Me.lblSelectActionTitle.Name = "lblSelectActionTitle"
        Me.lblSelectActionTitle.Size = New System.Drawing.Size(236, 16)
        Me.lblSelectActionTitle.TabIndex = 0
        Me.lblSelectActionTitle.Tag = "1572"
        Me.lblSelectActionTitle.Text = "Please Select the Desired Action"
        '
        'tlpSelectActionBody
        '
        Me.tlpSelectActionBody.AutoSize = True
        Me.tlpSelectActionBody.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpSelectActionBody.ColumnCount = 2
        Me.tlpSelectActionBody.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpSelectActionBody.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpSelectActionBody.Controls.Add(Me.rbActivateLicense, 0, 3)
        Me.tlpSelectActionBody.Controls.Add(Me.rbCreateLicenseRequest, 0, 0)
        Me.tlpSelectActionBody.Controls.Add(Me.lblCreateLicenseRequestDescription, 1, 1)
        Me.tlpSelectActionBody.Controls.Add(Me.lblActivateLicenseDescription, 1, 4)
        Me.tlpSelectActionBody.Location = New System.Drawing.Point(84, 44)
        Me.tlpSelectActionBody.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpSelectActionBody.Name = "tlpSelectActionBody"
        Me.tlpSelectActionBody.Padding = New System.Windows.Forms.Padding(3)
        Me.tlpSelectActionBody.RowCount = 5
        Me.tlpSelectActionBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSelectActionBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSelectActionBody.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.tlpSelectActionBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSelectActionBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSelectActionBody.Size = New System.Drawing.Size(392, 164)
        Me.tlpSelectActionBody.TabIndex = 3
        '
        'rbActivateLicense
        '
        Me.rbActivateLicense.AutoSize = True
        Me.tlpSelectActionBody.SetColumnSpan(Me.rbActivateLicense, 2)
        Me.rbActivateLicense.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbActivateLicense.Location = New System.Drawing.Point(6, 90)
        Me.rbActivateLicense.Name = "rbActivateLicense"
        Me.rbActivateLicense.Size = New System.Drawing.Size(116, 17)
        Me.rbActivateLicense.TabIndex = 2
        Me.rbActivateLicense.Tag = "1575"
        Me.rbActivateLicense.Text = "Activate license"
        Me.rbActivateLicense.UseVisualStyleBackColor = True
        '
        'rbCreateLicenseRequest
        '
        Me.rbCreateLicenseRequest.AutoSize = True
        Me.rbCreateLicenseRequest.Checked = True
        Me.tlpSelectActionBody.SetColumnSpan(Me.rbCreateLicenseRequest, 2)
        Me.rbCreateLicenseRequest.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbCreateLicenseRequest.Location = New System.Drawing.Point(6, 6)
        Me.rbCreateLicenseRequest.Name = "rbCreateLicenseRequest"
        Me.rbCreateLicenseRequest.Size = New System.Drawing.Size(152, 17)
        Me.rbCreateLicenseRequest.TabIndex = 0
        Me.rbCreateLicenseRequest.TabStop = True
        Me.rbCreateLicenseRequest.Tag = "1573"
        Me.rbCreateLicenseRequest.Text = "Create license request"
        Me.rbCreateLicenseRequest.UseVisualStyleBackColor = True
        '
        'lblCreateLicenseRequestDescription
        '
        Me.lblCreateLicenseRequestDescription.Location = New System.Drawing.Point(26, 29)
        Me.lblCreateLicenseRequestDescription.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCreateLicenseRequestDescription.Name = "lblCreateLicenseRequestDescription"
        Me.lblCreateLicenseRequestDescription.Size = New System.Drawing.Size(360, 45)
        Me.lblCreateLicenseRequestDescription.TabIndex = 1
        Me.lblCreateLicenseRequestDescription.Tag = "1574"
        Me.lblCreateLicenseRequestDescription.Text = "Choose this option if you want to create a license request file in order to send " &
    "it to RenlaNex."
        '
        'lblActivateLicenseDescription
        '
        Me.lblActivateLicenseDescription.Location = New System.Drawing.Point(26, 113)
        Me.lblActivateLicenseDescription.Margin = New System.Windows.Forms.Padding(3)
        Me.lblActivateLicenseDescription.Name = "lblActivateLicenseDescription"
        Me.lblActivateLicenseDescription.Size = New System.Drawing.Size(360, 45)
        Me.lblActivateLicenseDescription.TabIndex = 3
        Me.lblActivateLicenseDescription.Tag = "1576"
        Me.lblActivateLicenseDescription.Text = "Choose this option if you received a license update file from RenlaNex and want" &
    " to activate this license."
        '
        'tpgLicenseType
        '
        Me.tpgLicenseType.Controls.Add(Me.tlpLicenseType)
        Me.tpgLicenseType.Image = Nothing
        Me.tpgLicenseType.ImageSize = New System.Drawing.Size(16, 16)
        Me.tpgLicenseType.Location = New System.Drawing.Point(0, 1)
        Me.tpgLicenseType.Name = "tpgLicenseType"
        Me.tpgLicenseType.ShowCloseButton = True
        Me.tpgLicenseType.Size = New System.Drawing.Size(560, 406)
        Me.tpgLicenseType.TabIndex = 8
        Me.tpgLicenseType.Text = "License Type"
        Me.tpgLicenseType.ThemesEnabled = False
        '
        'tlpLicenseType
        '
        Me.tlpLicenseType.AutoSize = True
        Me.tlpLicenseType.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpLicenseType.BackColor = System.Drawing.Color.White
        Me.tlpLicenseType.ColumnCount = 2
        Me.tlpLicenseType.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpLicenseType.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpLicenseType.Controls.Add(Me.PictureBox6, 0, 0)
        Me.tlpLicenseType.Controls.Add(Me.lblLicenseTypeTitle, 1, 0)
        Me.tlpLicenseType.Controls.Add(Me.tlpSelectLicenseType, 1, 2)
        Me.tlpLicenseType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpLicenseType.Location = New System.Drawing.Point(0, 0)
        Me.tlpLicenseType.Margin = New System.Windows.Forms.Padding(10)
        Me.tlpLicenseType.Name = "tlpLicenseType"
        Me.tlpLicenseType.Padding = New System.Windows.Forms.Padding(7)
        Me.tlpLicenseType.RowCount = 3
        Me.tlpLicenseType.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpLicenseType.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.tlpLicenseType.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpLicenseType.Size = New System.Drawing.Size(560, 406)
        Me.tlpLicenseType.TabIndex = 5
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(10, 10)
        Me.PictureBox6.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.PictureBox6.Name = "PictureBox6"
        Me.tlpLicenseType.SetRowSpan(Me.PictureBox6, 3)
        Me.PictureBox6.Size = New System.Drawing.Size(64, 64)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox6.TabIndex = 2
        Me.PictureBox6.TabStop = False
        '
        'lblLicenseTypeTitle
        '
        Me.lblLicenseTypeTitle.AutoSize = True
        Me.lblLicenseTypeTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLicenseTypeTitle.Location = New System.Drawing.Point(87, 10)
        Me.lblLicenseTypeTitle.Margin = New System.Windows.Forms.Padding(3)
        Me.lblLicenseTypeTitle.Name = "lblLicenseTypeTitle"
        Me.lblLicenseTypeTitle.Size = New System.Drawing.Size(228, 16)
        Me.lblLicenseTypeTitle.TabIndex = 0
        Me.lblLicenseTypeTitle.Tag = "1595"
        Me.lblLicenseTypeTitle.Text = "Please Select the License Type"
        '
        'tlpSelectLicenseType
        '
        Me.tlpSelectLicenseType.AutoSize = True
        Me.tlpSelectLicenseType.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpSelectLicenseType.ColumnCount = 2
        Me.tlpSelectLicenseType.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpSelectLicenseType.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpSelectLicenseType.Controls.Add(Me.rbLicenseTypeDGL, 0, 3)
        Me.tlpSelectLicenseType.Controls.Add(Me.rbLicenseTypeACT, 0, 0)
        Me.tlpSelectLicenseType.Controls.Add(Me.lblLicenseTypeACT, 1, 1)
        Me.tlpSelectLicenseType.Controls.Add(Me.tlpLicenseTypeDGL, 1, 4)
        Me.tlpSelectLicenseType.Location = New System.Drawing.Point(84, 44)
        Me.tlpSelectLicenseType.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpSelectLicenseType.Name = "tlpSelectLicenseType"
        Me.tlpSelectLicenseType.Padding = New System.Windows.Forms.Padding(3)
        Me.tlpSelectLicenseType.RowCount = 5
        Me.tlpSelectLicenseType.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSelectLicenseType.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSelectLicenseType.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tlpSelectLicenseType.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSelectLicenseType.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSelectLicenseType.Size = New System.Drawing.Size(325, 219)
        Me.tlpSelectLicenseType.TabIndex = 3
        '
        'rbLicenseTypeDGL
        '
        Me.rbLicenseTypeDGL.AutoSize = True
        Me.tlpSelectLicenseType.SetColumnSpan(Me.rbLicenseTypeDGL, 2)
        Me.rbLicenseTypeDGL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbLicenseTypeDGL.Location = New System.Drawing.Point(6, 138)
        Me.rbLicenseTypeDGL.Name = "rbLicenseTypeDGL"
        Me.rbLicenseTypeDGL.Size = New System.Drawing.Size(98, 17)
        Me.rbLicenseTypeDGL.TabIndex = 2
        Me.rbLicenseTypeDGL.Tag = ""
        Me.rbLicenseTypeDGL.Text = "DGL License"
        Me.rbLicenseTypeDGL.UseVisualStyleBackColor = True
        '
        'rbLicenseTypeACT
        '
        Me.rbLicenseTypeACT.AutoSize = True
        Me.rbLicenseTypeACT.Checked = True
        Me.tlpSelectLicenseType.SetColumnSpan(Me.rbLicenseTypeACT, 2)
        Me.rbLicenseTypeACT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbLicenseTypeACT.Location = New System.Drawing.Point(6, 6)
        Me.rbLicenseTypeACT.Name = "rbLicenseTypeACT"
        Me.rbLicenseTypeACT.Size = New System.Drawing.Size(97, 17)
        Me.rbLicenseTypeACT.TabIndex = 0
        Me.rbLicenseTypeACT.TabStop = True
        Me.rbLicenseTypeACT.Tag = ""
        Me.rbLicenseTypeACT.Text = "ACT License"
        Me.rbLicenseTypeACT.UseVisualStyleBackColor = True
        '
        'lblLicenseTypeACT
        '
        Me.lblLicenseTypeACT.AutoSize = True
        Me.lblLicenseTypeACT.Location = New System.Drawing.Point(26, 29)
        Me.lblLicenseTypeACT.Margin = New System.Windows.Forms.Padding(3)
        Me.lblLicenseTypeACT.Name = "lblLicenseTypeACT"
        Me.lblLicenseTypeACT.Size = New System.Drawing.Size(293, 78)
        Me.lblLicenseTypeACT.TabIndex = 1
        Me.lblLicenseTypeACT.Tag = ""
        Me.lblLicenseTypeACT.Text = resources.GetString("lblLicenseTypeACT.Text")
        '
        'tlpLicenseTypeDGL
        '
        Me.tlpLicenseTypeDGL.AutoSize = True
        Me.tlpLicenseTypeDGL.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpLicenseTypeDGL.ColumnCount = 1
        Me.tlpLicenseTypeDGL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpLicenseTypeDGL.Controls.Add(Me.lblLicenseTypeDGL, 0, 0)
        Me.tlpLicenseTypeDGL.Location = New System.Drawing.Point(23, 158)
        Me.tlpLicenseTypeDGL.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpLicenseTypeDGL.Name = "tlpLicenseTypeDGL"
        Me.tlpLicenseTypeDGL.RowCount = 1
        Me.tlpLicenseTypeDGL.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpLicenseTypeDGL.Size = New System.Drawing.Size(287, 58)
        Me.tlpLicenseTypeDGL.TabIndex = 4
        '
        'lblLicenseTypeDGL
        '
        Me.lblLicenseTypeDGL.AutoSize = True
        Me.lblLicenseTypeDGL.Location = New System.Drawing.Point(3, 3)
        Me.lblLicenseTypeDGL.Margin = New System.Windows.Forms.Padding(3)
        Me.lblLicenseTypeDGL.Name = "lblLicenseTypeDGL"
        Me.lblLicenseTypeDGL.Size = New System.Drawing.Size(281, 52)
        Me.lblLicenseTypeDGL.TabIndex = 3
        Me.lblLicenseTypeDGL.Tag = ""
        Me.lblLicenseTypeDGL.Text = "The USB license dongle must be plugged into a USB port." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Choose this option if:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " • You purchased a DGL license / maintenance"
        '
        'tpgFeatureSet
        '
        Me.tpgFeatureSet.Controls.Add(Me.tlpSerialMain)
        Me.tpgFeatureSet.Image = Nothing
        Me.tpgFeatureSet.ImageSize = New System.Drawing.Size(16, 16)
        Me.tpgFeatureSet.Location = New System.Drawing.Point(0, 1)
        Me.tpgFeatureSet.Name = "tpgFeatureSet"
        Me.tpgFeatureSet.ShowCloseButton = True
        Me.tpgFeatureSet.Size = New System.Drawing.Size(560, 406)
        Me.tpgFeatureSet.TabIndex = 7
        Me.tpgFeatureSet.Text = "Feature Set"
        Me.tpgFeatureSet.ThemesEnabled = False
        '
        'tlpSerialMain
        '
        Me.tlpSerialMain.AutoSize = True
        Me.tlpSerialMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpSerialMain.BackColor = System.Drawing.Color.White
        Me.tlpSerialMain.ColumnCount = 2
        Me.tlpSerialMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpSerialMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpSerialMain.Controls.Add(Me.PictureBox7, 0, 0)
        Me.tlpSerialMain.Controls.Add(Me.lblSerialNumberTitle, 1, 0)
        Me.tlpSerialMain.Controls.Add(Me.tlpProgramVersion, 1, 2)
        Me.tlpSerialMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpSerialMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpSerialMain.Margin = New System.Windows.Forms.Padding(10)
        Me.tlpSerialMain.Name = "tlpSerialMain"
        Me.tlpSerialMain.Padding = New System.Windows.Forms.Padding(7)
        Me.tlpSerialMain.RowCount = 3
        Me.tlpSerialMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSerialMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.tlpSerialMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSerialMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpSerialMain.Size = New System.Drawing.Size(560, 406)
        Me.tlpSerialMain.TabIndex = 5
        '
        'PictureBox7
        '
        Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        Me.PictureBox7.Location = New System.Drawing.Point(10, 10)
        Me.PictureBox7.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.PictureBox7.Name = "PictureBox7"
        Me.tlpSerialMain.SetRowSpan(Me.PictureBox7, 3)
        Me.PictureBox7.Size = New System.Drawing.Size(64, 64)
        Me.PictureBox7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox7.TabIndex = 2
        Me.PictureBox7.TabStop = False
        '
        'lblSerialNumberTitle
        '
        Me.lblSerialNumberTitle.AutoSize = True
        Me.lblSerialNumberTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSerialNumberTitle.Location = New System.Drawing.Point(87, 10)
        Me.lblSerialNumberTitle.Margin = New System.Windows.Forms.Padding(3)
        Me.lblSerialNumberTitle.Name = "lblSerialNumberTitle"
        Me.lblSerialNumberTitle.Size = New System.Drawing.Size(261, 16)
        Me.lblSerialNumberTitle.TabIndex = 0
        Me.lblSerialNumberTitle.Tag = "1577"
        Me.lblSerialNumberTitle.Text = "Please Select Your Program Version"
        '
        'tlpProgramVersion
        '
        Me.tlpProgramVersion.AutoSize = True
        Me.tlpProgramVersion.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpProgramVersion.ColumnCount = 5
        Me.tlpProgramVersion.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 3.0!))
        Me.tlpProgramVersion.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 16.0!))
        Me.tlpProgramVersion.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 160.0!))
        Me.tlpProgramVersion.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpProgramVersion.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpProgramVersion.Controls.Add(Me.rbTrialVersions, 1, 1)
        Me.tlpProgramVersion.Controls.Add(Me.cbManufacturerVersionFeatureSet, 3, 8)
        Me.tlpProgramVersion.Controls.Add(Me.cbStandardVersionFeatureSet, 3, 6)
        Me.tlpProgramVersion.Controls.Add(Me.lblSerialNumberHint, 2, 11)
        Me.tlpProgramVersion.Controls.Add(Me.txtSerialNumber, 3, 10)
        Me.tlpProgramVersion.Controls.Add(Me.lblSerialNumber, 2, 10)
        Me.tlpProgramVersion.Controls.Add(Me.rbManufacturerVersions, 1, 8)
        Me.tlpProgramVersion.Controls.Add(Me.cbTrialVersionFeatureSet, 3, 1)
        Me.tlpProgramVersion.Controls.Add(Me.cbEducationVersionFeatureSet, 3, 3)
        Me.tlpProgramVersion.Controls.Add(Me.rbEducationVersions, 1, 3)
        Me.tlpProgramVersion.Controls.Add(Me.rbStandardVersions, 1, 6)
        Me.tlpProgramVersion.Controls.Add(Me.btnEducationVersionHelp, 4, 3)
        Me.tlpProgramVersion.Controls.Add(Me.btnStandardVersionHelp, 4, 6)
        Me.tlpProgramVersion.Location = New System.Drawing.Point(84, 44)
        Me.tlpProgramVersion.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpProgramVersion.Name = "tlpProgramVersion"
        Me.tlpProgramVersion.RowCount = 12
        Me.tlpProgramVersion.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.tlpProgramVersion.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpProgramVersion.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpProgramVersion.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpProgramVersion.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpProgramVersion.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpProgramVersion.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpProgramVersion.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpProgramVersion.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpProgramVersion.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 12.0!))
        Me.tlpProgramVersion.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpProgramVersion.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpProgramVersion.Size = New System.Drawing.Size(381, 286)
        Me.tlpProgramVersion.TabIndex = 0
        '
        'rbTrialVersions
        '
        Me.rbTrialVersions.AutoSize = True
        Me.tlpProgramVersion.SetColumnSpan(Me.rbTrialVersions, 2)
        Me.rbTrialVersions.Location = New System.Drawing.Point(6, 18)
        Me.rbTrialVersions.Name = "rbTrialVersions"
        Me.rbTrialVersions.Size = New System.Drawing.Size(88, 17)
        Me.rbTrialVersions.TabIndex = 0
        Me.rbTrialVersions.Tag = "1591"
        Me.rbTrialVersions.Text = "Trial Versions"
        Me.rbTrialVersions.UseVisualStyleBackColor = True
        '
        'cbManufacturerVersionFeatureSet
        '
        Me.cbManufacturerVersionFeatureSet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbManufacturerVersionFeatureSet.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbManufacturerVersionFeatureSet.FormattingEnabled = True
        Me.cbManufacturerVersionFeatureSet.Location = New System.Drawing.Point(180, 190)
        Me.cbManufacturerVersionFeatureSet.Margin = New System.Windows.Forms.Padding(1)
        Me.cbManufacturerVersionFeatureSet.Name = "cbManufacturerVersionFeatureSet"
        Me.cbManufacturerVersionFeatureSet.Size = New System.Drawing.Size(160, 21)
        Me.cbManufacturerVersionFeatureSet.TabIndex = 7
        '
        'cbStandardVersionFeatureSet
        '
        Me.cbStandardVersionFeatureSet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbStandardVersionFeatureSet.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbStandardVersionFeatureSet.FormattingEnabled = True
        Me.cbStandardVersionFeatureSet.Location = New System.Drawing.Point(180, 132)
        Me.cbStandardVersionFeatureSet.Margin = New System.Windows.Forms.Padding(1)
        Me.cbStandardVersionFeatureSet.Name = "cbStandardVersionFeatureSet"
        Me.cbStandardVersionFeatureSet.Size = New System.Drawing.Size(160, 21)
        Me.cbStandardVersionFeatureSet.TabIndex = 5
        '
        'lblSerialNumberHint
        '
        Me.lblSerialNumberHint.AutoSize = True
        Me.lblSerialNumberHint.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblSerialNumberHint.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblSerialNumberHint.Location = New System.Drawing.Point(22, 246)
        Me.lblSerialNumberHint.Margin = New System.Windows.Forms.Padding(3)
        Me.lblSerialNumberHint.Name = "lblSerialNumberHint"
        Me.lblSerialNumberHint.Size = New System.Drawing.Size(143, 37)
        Me.lblSerialNumberHint.TabIndex = 85
        Me.lblSerialNumberHint.Tag = "2713"
        Me.lblSerialNumberHint.Text = "(leave blank for Trial version)"
        '
        'txtSerialNumber
        '
        Me.tlpProgramVersion.SetColumnSpan(Me.txtSerialNumber, 2)
        Me.txtSerialNumber.Location = New System.Drawing.Point(180, 225)
        Me.txtSerialNumber.Margin = New System.Windows.Forms.Padding(1)
        Me.txtSerialNumber.Multiline = True
        Me.txtSerialNumber.Name = "txtSerialNumber"
        Me.tlpProgramVersion.SetRowSpan(Me.txtSerialNumber, 2)
        Me.txtSerialNumber.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSerialNumber.Size = New System.Drawing.Size(200, 60)
        Me.txtSerialNumber.TabIndex = 8
        '
        'lblSerialNumber
        '
        Me.lblSerialNumber.AutoSize = True
        Me.lblSerialNumber.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblSerialNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSerialNumber.Location = New System.Drawing.Point(22, 227)
        Me.lblSerialNumber.Margin = New System.Windows.Forms.Padding(3)
        Me.lblSerialNumber.Name = "lblSerialNumber"
        Me.lblSerialNumber.Size = New System.Drawing.Size(73, 13)
        Me.lblSerialNumber.TabIndex = 69
        Me.lblSerialNumber.Tag = "2712"
        Me.lblSerialNumber.Text = "Serial Number"
        Me.lblSerialNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rbManufacturerVersions
        '
        Me.rbManufacturerVersions.AutoSize = True
        Me.tlpProgramVersion.SetColumnSpan(Me.rbManufacturerVersions, 2)
        Me.rbManufacturerVersions.Location = New System.Drawing.Point(6, 192)
        Me.rbManufacturerVersions.Name = "rbManufacturerVersions"
        Me.rbManufacturerVersions.Size = New System.Drawing.Size(131, 17)
        Me.rbManufacturerVersions.TabIndex = 6
        Me.rbManufacturerVersions.Tag = "1590"
        Me.rbManufacturerVersions.Text = "Manufacturer Versions"
        Me.rbManufacturerVersions.UseVisualStyleBackColor = True
        '
        'cbTrialVersionFeatureSet
        '
        Me.cbTrialVersionFeatureSet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTrialVersionFeatureSet.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbTrialVersionFeatureSet.FormattingEnabled = True
        Me.cbTrialVersionFeatureSet.Location = New System.Drawing.Point(180, 16)
        Me.cbTrialVersionFeatureSet.Margin = New System.Windows.Forms.Padding(1)
        Me.cbTrialVersionFeatureSet.Name = "cbTrialVersionFeatureSet"
        Me.cbTrialVersionFeatureSet.Size = New System.Drawing.Size(160, 21)
        Me.cbTrialVersionFeatureSet.TabIndex = 1
        '
        'cbEducationVersionFeatureSet
        '
        Me.cbEducationVersionFeatureSet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbEducationVersionFeatureSet.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbEducationVersionFeatureSet.FormattingEnabled = True
        Me.cbEducationVersionFeatureSet.Location = New System.Drawing.Point(180, 74)
        Me.cbEducationVersionFeatureSet.Margin = New System.Windows.Forms.Padding(1)
        Me.cbEducationVersionFeatureSet.Name = "cbEducationVersionFeatureSet"
        Me.cbEducationVersionFeatureSet.Size = New System.Drawing.Size(160, 21)
        Me.cbEducationVersionFeatureSet.TabIndex = 3
        '
        'btnEducationVersionHelp
        '
        Me.btnEducationVersionHelp.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnEducationVersionHelp.Image = CType(resources.GetObject("btnEducationVersionHelp.Image"), System.Drawing.Image)
        Me.btnEducationVersionHelp.Location = New System.Drawing.Point(351, 74)
        Me.btnEducationVersionHelp.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnEducationVersionHelp.Name = "btnEducationVersionHelp"
        Me.btnEducationVersionHelp.Size = New System.Drawing.Size(20, 20)
        Me.btnEducationVersionHelp.TabIndex = 94
        Me.btnEducationVersionHelp.UseVisualStyleBackColor = True
        '
        'rbEducationVersions
        '
        Me.rbEducationVersions.AutoSize = True
        Me.tlpProgramVersion.SetColumnSpan(Me.rbEducationVersions, 2)
        Me.rbEducationVersions.Location = New System.Drawing.Point(6, 76)
        Me.rbEducationVersions.Name = "rbEducationVersions"
        Me.rbEducationVersions.Size = New System.Drawing.Size(116, 17)
        Me.rbEducationVersions.TabIndex = 2
        Me.rbEducationVersions.Tag = "2732"
        Me.rbEducationVersions.Text = "Education Versions"
        Me.rbEducationVersions.UseVisualStyleBackColor = True
        '
        'btnStandardVersionHelp
        '
        Me.btnStandardVersionHelp.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnStandardVersionHelp.Image = CType(resources.GetObject("btnStandardVersionHelp.Image"), System.Drawing.Image)
        Me.btnStandardVersionHelp.Location = New System.Drawing.Point(351, 132)
        Me.btnStandardVersionHelp.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnStandardVersionHelp.Name = "btnStandardVersionHelp"
        Me.btnStandardVersionHelp.Size = New System.Drawing.Size(20, 20)
        Me.btnStandardVersionHelp.TabIndex = 95
        Me.btnStandardVersionHelp.UseVisualStyleBackColor = True
        '
        'rbStandardVersions
        '
        Me.rbStandardVersions.AutoSize = True
        Me.rbStandardVersions.Checked = True
        Me.tlpProgramVersion.SetColumnSpan(Me.rbStandardVersions, 2)
        Me.rbStandardVersions.Location = New System.Drawing.Point(6, 134)
        Me.rbStandardVersions.Name = "rbStandardVersions"
        Me.rbStandardVersions.Size = New System.Drawing.Size(111, 17)
        Me.rbStandardVersions.TabIndex = 4
        Me.rbStandardVersions.TabStop = True
        Me.rbStandardVersions.Tag = "1589"
        Me.rbStandardVersions.Text = "Standard Versions"
        Me.rbStandardVersions.UseVisualStyleBackColor = True
        '
        'tpgLicenseLocation
        '
        Me.tpgLicenseLocation.Controls.Add(Me.TableLayoutPanel2)
        Me.tpgLicenseLocation.Image = Nothing
        Me.tpgLicenseLocation.ImageSize = New System.Drawing.Size(16, 16)
        Me.tpgLicenseLocation.Location = New System.Drawing.Point(0, 1)
        Me.tpgLicenseLocation.Name = "tpgLicenseLocation"
        Me.tpgLicenseLocation.ShowCloseButton = True
        Me.tpgLicenseLocation.Size = New System.Drawing.Size(560, 406)
        Me.tpgLicenseLocation.TabIndex = 9
        Me.tpgLicenseLocation.Text = "License Location"
        Me.tpgLicenseLocation.ThemesEnabled = False
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel2.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.PictureBox8, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label18, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel3, 1, 2)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(10)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.Padding = New System.Windows.Forms.Padding(7)
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(560, 406)
        Me.TableLayoutPanel2.TabIndex = 6
        '
        'PictureBox8
        '
        Me.PictureBox8.Image = CType(resources.GetObject("PictureBox8.Image"), System.Drawing.Image)
        Me.PictureBox8.Location = New System.Drawing.Point(10, 10)
        Me.PictureBox8.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.PictureBox8.Name = "PictureBox8"
        Me.TableLayoutPanel2.SetRowSpan(Me.PictureBox8, 3)
        Me.PictureBox8.Size = New System.Drawing.Size(64, 64)
        Me.PictureBox8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox8.TabIndex = 2
        Me.PictureBox8.TabStop = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(87, 10)
        Me.Label18.Margin = New System.Windows.Forms.Padding(3)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(125, 16)
        Me.Label18.TabIndex = 0
        Me.Label18.Tag = "1508"
        Me.Label18.Text = "License Location"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.AutoSize = True
        Me.TableLayoutPanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.Controls.Add(Me.lblLicenseLocation, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.tlpDglLocation, 1, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.tlpActLocation, 1, 2)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(84, 44)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.Padding = New System.Windows.Forms.Padding(3)
        Me.TableLayoutPanel3.RowCount = 5
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(272, 198)
        Me.TableLayoutPanel3.TabIndex = 3
        '
        'lblLicenseLocation
        '
        Me.lblLicenseLocation.AutoSize = True
        Me.TableLayoutPanel3.SetColumnSpan(Me.lblLicenseLocation, 2)
        Me.lblLicenseLocation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblLicenseLocation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLicenseLocation.Location = New System.Drawing.Point(6, 6)
        Me.lblLicenseLocation.Margin = New System.Windows.Forms.Padding(3)
        Me.lblLicenseLocation.Name = "lblLicenseLocation"
        Me.lblLicenseLocation.Size = New System.Drawing.Size(260, 14)
        Me.lblLicenseLocation.TabIndex = 65
        Me.lblLicenseLocation.Tag = "1509"
        Me.lblLicenseLocation.Text = "Specify if license is local or on another machine"
        '
        'tlpDglLocation
        '
        Me.tlpDglLocation.AutoSize = True
        Me.tlpDglLocation.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpDglLocation.ColumnCount = 2
        Me.tlpDglLocation.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpDglLocation.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpDglLocation.Controls.Add(Me.lblDglSnFound, 0, 2)
        Me.tlpDglLocation.Controls.Add(Me.cbDglLocation, 0, 0)
        Me.tlpDglLocation.Controls.Add(Me.btnLicenseLocationTestDgl, 1, 1)
        Me.tlpDglLocation.Controls.Add(Me.tlpNetworkSearchDglSN, 0, 1)
        Me.tlpDglLocation.Location = New System.Drawing.Point(43, 119)
        Me.tlpDglLocation.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpDglLocation.Name = "tlpDglLocation"
        Me.tlpDglLocation.RowCount = 4
        Me.tlpDglLocation.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpDglLocation.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpDglLocation.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpDglLocation.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpDglLocation.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDglLocation.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDglLocation.Size = New System.Drawing.Size(226, 76)
        Me.tlpDglLocation.TabIndex = 4
        '
        'lblDglSnFound
        '
        Me.lblDglSnFound.AutoSize = True
        Me.lblDglSnFound.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDglSnFound.Location = New System.Drawing.Point(3, 56)
        Me.lblDglSnFound.Margin = New System.Windows.Forms.Padding(3)
        Me.lblDglSnFound.Name = "lblDglSnFound"
        Me.lblDglSnFound.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.lblDglSnFound.Size = New System.Drawing.Size(150, 17)
        Me.lblDglSnFound.TabIndex = 94
        Me.lblDglSnFound.Tag = ""
        Me.lblDglSnFound.Text = "DGL SN 2-1234567 (Network)"
        Me.lblDglSnFound.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbDglLocation
        '
        Me.tlpDglLocation.SetColumnSpan(Me.cbDglLocation, 2)
        Me.cbDglLocation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDglLocation.FormattingEnabled = True
        Me.cbDglLocation.Location = New System.Drawing.Point(3, 3)
        Me.cbDglLocation.Name = "cbDglLocation"
        Me.cbDglLocation.Size = New System.Drawing.Size(220, 21)
        Me.cbDglLocation.TabIndex = 0
        '
        'btnLicenseLocationTestDgl
        '
        Me.btnLicenseLocationTestDgl.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLicenseLocationTestDgl.Image = CType(resources.GetObject("btnLicenseLocationTestDgl.Image"), System.Drawing.Image)
        Me.btnLicenseLocationTestDgl.Location = New System.Drawing.Point(196, 27)
        Me.btnLicenseLocationTestDgl.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnLicenseLocationTestDgl.Name = "btnLicenseLocationTestDgl"
        Me.tlpDglLocation.SetRowSpan(Me.btnLicenseLocationTestDgl, 2)
        Me.btnLicenseLocationTestDgl.Size = New System.Drawing.Size(30, 24)
        Me.btnLicenseLocationTestDgl.TabIndex = 95
        Me.btnLicenseLocationTestDgl.Tag = ",1246"
        Me.btnLicenseLocationTestDgl.UseVisualStyleBackColor = True
        '
        'tlpNetworkSearchDglSN
        '
        Me.tlpNetworkSearchDglSN.AutoSize = True
        Me.tlpNetworkSearchDglSN.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpNetworkSearchDglSN.ColumnCount = 2
        Me.tlpNetworkSearchDglSN.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpNetworkSearchDglSN.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpNetworkSearchDglSN.Controls.Add(Me.lblNetworkSearchDglSN, 0, 0)
        Me.tlpNetworkSearchDglSN.Controls.Add(Me.mebNetworkSearchDglSN, 1, 0)
        Me.tlpNetworkSearchDglSN.Location = New System.Drawing.Point(0, 27)
        Me.tlpNetworkSearchDglSN.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpNetworkSearchDglSN.Name = "tlpNetworkSearchDglSN"
        Me.tlpNetworkSearchDglSN.RowCount = 1
        Me.tlpNetworkSearchDglSN.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpNetworkSearchDglSN.Size = New System.Drawing.Size(152, 26)
        Me.tlpNetworkSearchDglSN.TabIndex = 5
        '
        'lblNetworkSearchDglSN
        '
        Me.lblNetworkSearchDglSN.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblNetworkSearchDglSN.AutoSize = True
        Me.lblNetworkSearchDglSN.Location = New System.Drawing.Point(3, 6)
        Me.lblNetworkSearchDglSN.Margin = New System.Windows.Forms.Padding(3)
        Me.lblNetworkSearchDglSN.Name = "lblNetworkSearchDglSN"
        Me.lblNetworkSearchDglSN.Size = New System.Drawing.Size(47, 13)
        Me.lblNetworkSearchDglSN.TabIndex = 5
        Me.lblNetworkSearchDglSN.Tag = "1518"
        Me.lblNetworkSearchDglSN.Text = "DGL SN"
        '
        'mebNetworkSearchDglSN
        '
        Me.mebNetworkSearchDglSN.BeforeTouchSize = New System.Drawing.Size(90, 20)
        Me.mebNetworkSearchDglSN.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.mebNetworkSearchDglSN.Location = New System.Drawing.Point(59, 3)
        Me.mebNetworkSearchDglSN.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.mebNetworkSearchDglSN.Mask = "#-#######"
        Me.mebNetworkSearchDglSN.MaxLength = 9
        Me.mebNetworkSearchDglSN.Name = "mebNetworkSearchDglSN"
        Me.mebNetworkSearchDglSN.PaddingCharacterInt = 35
        Me.mebNetworkSearchDglSN.PassivePromptCharacterInt = 35
        Me.mebNetworkSearchDglSN.PromptCharacterInt = 35
        Me.mebNetworkSearchDglSN.Size = New System.Drawing.Size(90, 20)
        Me.mebNetworkSearchDglSN.TabIndex = 3
        Me.mebNetworkSearchDglSN.ThemeName = "Default"
        '
        'tlpActLocation
        '
        Me.tlpActLocation.AutoSize = True
        Me.tlpActLocation.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpActLocation.ColumnCount = 1
        Me.tlpActLocation.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpActLocation.Controls.Add(Me.cbActLocation, 0, 0)
        Me.tlpActLocation.Controls.Add(Me.tlpActServerName, 0, 1)
        Me.tlpActLocation.Location = New System.Drawing.Point(43, 43)
        Me.tlpActLocation.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpActLocation.Name = "tlpActLocation"
        Me.tlpActLocation.RowCount = 2
        Me.tlpActLocation.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpActLocation.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpActLocation.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpActLocation.Size = New System.Drawing.Size(226, 76)
        Me.tlpActLocation.TabIndex = 5
        '
        'cbActLocation
        '
        Me.cbActLocation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbActLocation.FormattingEnabled = True
        Me.cbActLocation.Location = New System.Drawing.Point(3, 3)
        Me.cbActLocation.Name = "cbActLocation"
        Me.cbActLocation.Size = New System.Drawing.Size(220, 21)
        Me.cbActLocation.TabIndex = 0
        '
        'tlpActServerName
        '
        Me.tlpActServerName.AutoSize = True
        Me.tlpActServerName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpActServerName.ColumnCount = 3
        Me.tlpActServerName.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpActServerName.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpActServerName.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpActServerName.Controls.Add(Me.lblActServerNameFound, 0, 1)
        Me.tlpActServerName.Controls.Add(Me.lblActServerName, 0, 0)
        Me.tlpActServerName.Controls.Add(Me.txtActServerName, 1, 0)
        Me.tlpActServerName.Controls.Add(Me.btnLicenseLocationTestAct, 2, 0)
        Me.tlpActServerName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpActServerName.Location = New System.Drawing.Point(0, 27)
        Me.tlpActServerName.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpActServerName.Name = "tlpActServerName"
        Me.tlpActServerName.RowCount = 2
        Me.tlpActServerName.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpActServerName.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpActServerName.Size = New System.Drawing.Size(226, 49)
        Me.tlpActServerName.TabIndex = 5
        '
        'lblActServerNameFound
        '
        Me.lblActServerNameFound.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblActServerNameFound.AutoSize = True
        Me.tlpActServerName.SetColumnSpan(Me.lblActServerNameFound, 3)
        Me.lblActServerNameFound.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblActServerNameFound.Location = New System.Drawing.Point(70, 29)
        Me.lblActServerNameFound.Margin = New System.Windows.Forms.Padding(3)
        Me.lblActServerNameFound.Name = "lblActServerNameFound"
        Me.lblActServerNameFound.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.lblActServerNameFound.Size = New System.Drawing.Size(86, 17)
        Me.lblActServerNameFound.TabIndex = 97
        Me.lblActServerNameFound.Tag = ""
        Me.lblActServerNameFound.Text = "Found (Network)"
        Me.lblActServerNameFound.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblActServerName
        '
        Me.lblActServerName.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblActServerName.AutoSize = True
        Me.lblActServerName.Location = New System.Drawing.Point(3, 6)
        Me.lblActServerName.Margin = New System.Windows.Forms.Padding(3)
        Me.lblActServerName.Name = "lblActServerName"
        Me.lblActServerName.Size = New System.Drawing.Size(69, 13)
        Me.lblActServerName.TabIndex = 5
        Me.lblActServerName.Tag = "1507"
        Me.lblActServerName.Text = "Server Name"
        '
        'txtActServerName
        '
        Me.txtActServerName.Location = New System.Drawing.Point(78, 3)
        Me.txtActServerName.Name = "txtActServerName"
        Me.txtActServerName.Size = New System.Drawing.Size(100, 20)
        Me.txtActServerName.TabIndex = 6
        '
        'btnLicenseLocationTestAct
        '
        Me.btnLicenseLocationTestAct.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLicenseLocationTestAct.Image = CType(resources.GetObject("btnLicenseLocationTestAct.Image"), System.Drawing.Image)
        Me.btnLicenseLocationTestAct.Location = New System.Drawing.Point(196, 0)
        Me.btnLicenseLocationTestAct.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnLicenseLocationTestAct.Name = "btnLicenseLocationTestAct"
        Me.btnLicenseLocationTestAct.Size = New System.Drawing.Size(30, 24)
        Me.btnLicenseLocationTestAct.TabIndex = 96
        Me.btnLicenseLocationTestAct.Tag = ",1246"
        Me.btnLicenseLocationTestAct.UseVisualStyleBackColor = True
        '
        'tpgContactInfo
        '
        Me.tpgContactInfo.Controls.Add(Me.tlpContactInfoMain)
        Me.tpgContactInfo.Image = Nothing
        Me.tpgContactInfo.ImageSize = New System.Drawing.Size(16, 16)
        Me.tpgContactInfo.Location = New System.Drawing.Point(0, 1)
        Me.tpgContactInfo.Name = "tpgContactInfo"
        Me.tpgContactInfo.ShowCloseButton = True
        Me.tpgContactInfo.Size = New System.Drawing.Size(560, 406)
        Me.tpgContactInfo.TabIndex = 1
        Me.tpgContactInfo.Text = "Contact Info"
        Me.tpgContactInfo.ThemesEnabled = False
        '
        'tlpContactInfoMain
        '
        Me.tlpContactInfoMain.AutoSize = True
        Me.tlpContactInfoMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpContactInfoMain.BackColor = System.Drawing.Color.White
        Me.tlpContactInfoMain.ColumnCount = 2
        Me.tlpContactInfoMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpContactInfoMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpContactInfoMain.Controls.Add(Me.picContactInfo, 0, 0)
        Me.tlpContactInfoMain.Controls.Add(Me.tlpContactInfo, 1, 2)
        Me.tlpContactInfoMain.Controls.Add(Me.lblContactInfoTitle, 1, 0)
        Me.tlpContactInfoMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpContactInfoMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpContactInfoMain.Margin = New System.Windows.Forms.Padding(10)
        Me.tlpContactInfoMain.Name = "tlpContactInfoMain"
        Me.tlpContactInfoMain.Padding = New System.Windows.Forms.Padding(7)
        Me.tlpContactInfoMain.RowCount = 3
        Me.tlpContactInfoMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpContactInfoMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.tlpContactInfoMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpContactInfoMain.Size = New System.Drawing.Size(560, 406)
        Me.tlpContactInfoMain.TabIndex = 4
        '
        'picContactInfo
        '
        Me.picContactInfo.Image = CType(resources.GetObject("picContactInfo.Image"), System.Drawing.Image)
        Me.picContactInfo.Location = New System.Drawing.Point(10, 10)
        Me.picContactInfo.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.picContactInfo.Name = "picContactInfo"
        Me.tlpContactInfoMain.SetRowSpan(Me.picContactInfo, 3)
        Me.picContactInfo.Size = New System.Drawing.Size(64, 64)
        Me.picContactInfo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picContactInfo.TabIndex = 2
        Me.picContactInfo.TabStop = False
        '
        'tlpContactInfo
        '
        Me.tlpContactInfo.AutoSize = True
        Me.tlpContactInfo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpContactInfo.ColumnCount = 4
        Me.tlpContactInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpContactInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpContactInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpContactInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpContactInfo.Controls.Add(Me.Label14, 0, 4)
        Me.tlpContactInfo.Controls.Add(Me.cbRole, 2, 4)
        Me.tlpContactInfo.Controls.Add(Me.Label13, 0, 12)
        Me.tlpContactInfo.Controls.Add(Me.Label11, 0, 10)
        Me.tlpContactInfo.Controls.Add(Me.Label10, 0, 11)
        Me.tlpContactInfo.Controls.Add(Me.Label9, 0, 8)
        Me.tlpContactInfo.Controls.Add(Me.Label8, 0, 9)
        Me.tlpContactInfo.Controls.Add(Me.Label7, 0, 6)
        Me.tlpContactInfo.Controls.Add(Me.Label6, 0, 7)
        Me.tlpContactInfo.Controls.Add(Me.Label5, 0, 3)
        Me.tlpContactInfo.Controls.Add(Me.Label4, 0, 5)
        Me.tlpContactInfo.Controls.Add(Me.Label3, 0, 0)
        Me.tlpContactInfo.Controls.Add(Me.Label2, 0, 1)
        Me.tlpContactInfo.Controls.Add(Me.Label1, 0, 2)
        Me.tlpContactInfo.Controls.Add(Me.txtFirstName, 2, 1)
        Me.tlpContactInfo.Controls.Add(Me.txtLastName, 2, 2)
        Me.tlpContactInfo.Controls.Add(Me.txtTitle, 2, 3)
        Me.tlpContactInfo.Controls.Add(Me.txtCompany, 2, 5)
        Me.tlpContactInfo.Controls.Add(Me.txtWebSite, 2, 6)
        Me.tlpContactInfo.Controls.Add(Me.txtEmail, 2, 7)
        Me.tlpContactInfo.Controls.Add(Me.txtPhone, 2, 8)
        Me.tlpContactInfo.Controls.Add(Me.txtAddress, 2, 9)
        Me.tlpContactInfo.Controls.Add(Me.txtCityStateProvince, 2, 10)
        Me.tlpContactInfo.Controls.Add(Me.txtZipPostalCode, 2, 11)
        Me.tlpContactInfo.Controls.Add(Me.cbCountry, 2, 12)
        Me.tlpContactInfo.Controls.Add(Me.cbSalutation, 2, 0)
        Me.tlpContactInfo.Controls.Add(Me.btnJobTitleHelp, 3, 3)
        Me.tlpContactInfo.Location = New System.Drawing.Point(84, 44)
        Me.tlpContactInfo.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpContactInfo.Name = "tlpContactInfo"
        Me.tlpContactInfo.RowCount = 14
        Me.tlpContactInfo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpContactInfo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpContactInfo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpContactInfo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpContactInfo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpContactInfo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpContactInfo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpContactInfo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpContactInfo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpContactInfo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpContactInfo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpContactInfo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpContactInfo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpContactInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpContactInfo.Size = New System.Drawing.Size(370, 319)
        Me.tlpContactInfo.TabIndex = 0
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(3, 89)
        Me.Label14.Margin = New System.Windows.Forms.Padding(3, 0, 7, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(29, 23)
        Me.Label14.TabIndex = 72
        Me.Label14.Tag = "2721"
        Me.Label14.Text = "Role"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbRole
        '
        Me.cbRole.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRole.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbRole.FormattingEnabled = True
        Me.cbRole.Location = New System.Drawing.Point(149, 90)
        Me.cbRole.Margin = New System.Windows.Forms.Padding(1)
        Me.cbRole.Name = "cbRole"
        Me.cbRole.Size = New System.Drawing.Size(200, 21)
        Me.cbRole.TabIndex = 4
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(3, 266)
        Me.Label13.Margin = New System.Windows.Forms.Padding(3, 0, 7, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(43, 23)
        Me.Label13.TabIndex = 70
        Me.Label13.Tag = "2710"
        Me.Label13.Text = "Country"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(3, 222)
        Me.Label11.Margin = New System.Windows.Forms.Padding(3, 0, 7, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(108, 22)
        Me.Label11.TabIndex = 68
        Me.Label11.Tag = "2708"
        Me.Label11.Text = "City, State / Province"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(3, 244)
        Me.Label10.Margin = New System.Windows.Forms.Padding(3, 0, 7, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(90, 22)
        Me.Label10.TabIndex = 67
        Me.Label10.Tag = "2709"
        Me.Label10.Text = "Zip / Postal Code"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(3, 178)
        Me.Label9.Margin = New System.Windows.Forms.Padding(3, 0, 7, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(38, 22)
        Me.Label9.TabIndex = 66
        Me.Label9.Tag = "2706"
        Me.Label9.Text = "Phone"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(3, 200)
        Me.Label8.Margin = New System.Windows.Forms.Padding(3, 0, 7, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(45, 22)
        Me.Label8.TabIndex = 65
        Me.Label8.Tag = "2707"
        Me.Label8.Text = "Address"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(3, 134)
        Me.Label7.Margin = New System.Windows.Forms.Padding(3, 0, 7, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(49, 22)
        Me.Label7.TabIndex = 64
        Me.Label7.Tag = "2705"
        Me.Label7.Text = "Web site"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(3, 156)
        Me.Label6.Margin = New System.Windows.Forms.Padding(3, 0, 7, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 22)
        Me.Label6.TabIndex = 63
        Me.Label6.Tag = "2716"
        Me.Label6.Text = "Email"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(3, 67)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3, 0, 7, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(47, 22)
        Me.Label5.TabIndex = 62
        Me.Label5.Tag = "2703"
        Me.Label5.Text = "Job Title"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(3, 112)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3, 0, 7, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 22)
        Me.Label4.TabIndex = 61
        Me.Label4.Tag = "2704"
        Me.Label4.Text = "Company"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(3, 0)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 0, 7, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 23)
        Me.Label3.TabIndex = 60
        Me.Label3.Tag = "2700"
        Me.Label3.Text = "Salutation"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(3, 23)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 0, 7, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 22)
        Me.Label2.TabIndex = 59
        Me.Label2.Tag = "2701"
        Me.Label2.Text = "First Name"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(3, 45)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 0, 7, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 22)
        Me.Label1.TabIndex = 58
        Me.Label1.Tag = "2702"
        Me.Label1.Text = "Last Name"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFirstName
        '
        Me.txtFirstName.Location = New System.Drawing.Point(149, 24)
        Me.txtFirstName.Margin = New System.Windows.Forms.Padding(1)
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.Size = New System.Drawing.Size(200, 20)
        Me.txtFirstName.TabIndex = 1
        Me.txtFirstName.WordWrap = False
        '
        'txtLastName
        '
        Me.txtLastName.Location = New System.Drawing.Point(149, 46)
        Me.txtLastName.Margin = New System.Windows.Forms.Padding(1)
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.Size = New System.Drawing.Size(200, 20)
        Me.txtLastName.TabIndex = 2
        Me.txtLastName.WordWrap = False
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(149, 68)
        Me.txtTitle.Margin = New System.Windows.Forms.Padding(1)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(200, 20)
        Me.txtTitle.TabIndex = 3
        Me.txtTitle.Tag = ""
        Me.txtTitle.WordWrap = False
        '
        'txtCompany
        '
        Me.txtCompany.Location = New System.Drawing.Point(149, 113)
        Me.txtCompany.Margin = New System.Windows.Forms.Padding(1)
        Me.txtCompany.Name = "txtCompany"
        Me.txtCompany.Size = New System.Drawing.Size(200, 20)
        Me.txtCompany.TabIndex = 5
        Me.txtCompany.WordWrap = False
        '
        'txtWebSite
        '
        Me.txtWebSite.Location = New System.Drawing.Point(149, 135)
        Me.txtWebSite.Margin = New System.Windows.Forms.Padding(1)
        Me.txtWebSite.Name = "txtWebSite"
        Me.txtWebSite.Size = New System.Drawing.Size(200, 20)
        Me.txtWebSite.TabIndex = 6
        Me.txtWebSite.WordWrap = False
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(149, 157)
        Me.txtEmail.Margin = New System.Windows.Forms.Padding(1)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(200, 20)
        Me.txtEmail.TabIndex = 7
        Me.txtEmail.WordWrap = False
        '
        'txtPhone
        '
        Me.txtPhone.Location = New System.Drawing.Point(149, 179)
        Me.txtPhone.Margin = New System.Windows.Forms.Padding(1)
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Size = New System.Drawing.Size(200, 20)
        Me.txtPhone.TabIndex = 8
        Me.txtPhone.WordWrap = False
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(149, 201)
        Me.txtAddress.Margin = New System.Windows.Forms.Padding(1)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(200, 20)
        Me.txtAddress.TabIndex = 9
        Me.txtAddress.WordWrap = False
        '
        'txtCityStateProvince
        '
        Me.txtCityStateProvince.Location = New System.Drawing.Point(149, 223)
        Me.txtCityStateProvince.Margin = New System.Windows.Forms.Padding(1)
        Me.txtCityStateProvince.Name = "txtCityStateProvince"
        Me.txtCityStateProvince.Size = New System.Drawing.Size(200, 20)
        Me.txtCityStateProvince.TabIndex = 10
        Me.txtCityStateProvince.WordWrap = False
        '
        'txtZipPostalCode
        '
        Me.txtZipPostalCode.Location = New System.Drawing.Point(149, 245)
        Me.txtZipPostalCode.Margin = New System.Windows.Forms.Padding(1)
        Me.txtZipPostalCode.Name = "txtZipPostalCode"
        Me.txtZipPostalCode.Size = New System.Drawing.Size(200, 20)
        Me.txtZipPostalCode.TabIndex = 11
        Me.txtZipPostalCode.WordWrap = False
        '
        'cbCountry
        '
        Me.cbCountry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCountry.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbCountry.FormattingEnabled = True
        Me.cbCountry.Location = New System.Drawing.Point(149, 267)
        Me.cbCountry.Margin = New System.Windows.Forms.Padding(1)
        Me.cbCountry.Name = "cbCountry"
        Me.cbCountry.Size = New System.Drawing.Size(200, 21)
        Me.cbCountry.TabIndex = 12
        '
        'cbSalutation
        '
        Me.cbSalutation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSalutation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbSalutation.FormattingEnabled = True
        Me.cbSalutation.Location = New System.Drawing.Point(149, 1)
        Me.cbSalutation.Margin = New System.Windows.Forms.Padding(1)
        Me.cbSalutation.Name = "cbSalutation"
        Me.cbSalutation.Size = New System.Drawing.Size(80, 21)
        Me.cbSalutation.TabIndex = 0
        '
        'btnJobTitleHelp
        '
        Me.btnJobTitleHelp.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnJobTitleHelp.Image = CType(resources.GetObject("btnJobTitleHelp.Image"), System.Drawing.Image)
        Me.btnJobTitleHelp.Location = New System.Drawing.Point(350, 68)
        Me.btnJobTitleHelp.Margin = New System.Windows.Forms.Padding(0)
        Me.btnJobTitleHelp.Name = "btnJobTitleHelp"
        Me.btnJobTitleHelp.Size = New System.Drawing.Size(20, 20)
        Me.btnJobTitleHelp.TabIndex = 4
        Me.btnJobTitleHelp.UseVisualStyleBackColor = True
        '
        'lblContactInfoTitle
        '
        Me.lblContactInfoTitle.AutoSize = True
        Me.lblContactInfoTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContactInfoTitle.Location = New System.Drawing.Point(87, 10)
        Me.lblContactInfoTitle.Margin = New System.Windows.Forms.Padding(3)
        Me.lblContactInfoTitle.Name = "lblContactInfoTitle"
        Me.lblContactInfoTitle.Size = New System.Drawing.Size(269, 16)
        Me.lblContactInfoTitle.TabIndex = 0
        Me.lblContactInfoTitle.Tag = "1578"
        Me.lblContactInfoTitle.Text = "Please Enter Your Contact Information"
        '
        'tpgNewOrUpgrade
        '
        Me.tpgNewOrUpgrade.Controls.Add(Me.tlpCreateOrUpgradeMain)
        Me.tpgNewOrUpgrade.Image = Nothing
        Me.tpgNewOrUpgrade.ImageSize = New System.Drawing.Size(16, 16)
        Me.tpgNewOrUpgrade.Location = New System.Drawing.Point(0, 1)
        Me.tpgNewOrUpgrade.Name = "tpgNewOrUpgrade"
        Me.tpgNewOrUpgrade.ShowCloseButton = True
        Me.tpgNewOrUpgrade.Size = New System.Drawing.Size(560, 406)
        Me.tpgNewOrUpgrade.TabIndex = 3
        Me.tpgNewOrUpgrade.Text = "New/Ex'g"
        Me.tpgNewOrUpgrade.ThemesEnabled = False
        '
        'tlpCreateOrUpgradeMain
        '
        Me.tlpCreateOrUpgradeMain.AutoSize = True
        Me.tlpCreateOrUpgradeMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpCreateOrUpgradeMain.BackColor = System.Drawing.Color.White
        Me.tlpCreateOrUpgradeMain.ColumnCount = 2
        Me.tlpCreateOrUpgradeMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpCreateOrUpgradeMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpCreateOrUpgradeMain.Controls.Add(Me.lblAddNewOrModifyExistingLicenseTitle, 0, 0)
        Me.tlpCreateOrUpgradeMain.Controls.Add(Me.PictureBox3, 0, 0)
        Me.tlpCreateOrUpgradeMain.Controls.Add(Me.tlpCreateUpgradeBody, 1, 2)
        Me.tlpCreateOrUpgradeMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpCreateOrUpgradeMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpCreateOrUpgradeMain.Margin = New System.Windows.Forms.Padding(10)
        Me.tlpCreateOrUpgradeMain.Name = "tlpCreateOrUpgradeMain"
        Me.tlpCreateOrUpgradeMain.Padding = New System.Windows.Forms.Padding(7)
        Me.tlpCreateOrUpgradeMain.RowCount = 3
        Me.tlpCreateOrUpgradeMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpCreateOrUpgradeMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.tlpCreateOrUpgradeMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpCreateOrUpgradeMain.Size = New System.Drawing.Size(560, 406)
        Me.tlpCreateOrUpgradeMain.TabIndex = 68
        '
        'lblAddNewOrModifyExistingLicenseTitle
        '
        Me.lblAddNewOrModifyExistingLicenseTitle.AutoSize = True
        Me.lblAddNewOrModifyExistingLicenseTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAddNewOrModifyExistingLicenseTitle.Location = New System.Drawing.Point(87, 10)
        Me.lblAddNewOrModifyExistingLicenseTitle.Margin = New System.Windows.Forms.Padding(3)
        Me.lblAddNewOrModifyExistingLicenseTitle.Name = "lblAddNewOrModifyExistingLicenseTitle"
        Me.lblAddNewOrModifyExistingLicenseTitle.Size = New System.Drawing.Size(254, 16)
        Me.lblAddNewOrModifyExistingLicenseTitle.TabIndex = 69
        Me.lblAddNewOrModifyExistingLicenseTitle.Tag = "1579"
        Me.lblAddNewOrModifyExistingLicenseTitle.Text = "Add New or Modify Existing License"
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(10, 10)
        Me.PictureBox3.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.PictureBox3.Name = "PictureBox3"
        Me.tlpCreateOrUpgradeMain.SetRowSpan(Me.PictureBox3, 3)
        Me.PictureBox3.Size = New System.Drawing.Size(64, 64)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox3.TabIndex = 2
        Me.PictureBox3.TabStop = False
        '
        'tlpCreateUpgradeBody
        '
        Me.tlpCreateUpgradeBody.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpCreateUpgradeBody.ColumnCount = 1
        Me.tlpCreateUpgradeBody.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpCreateUpgradeBody.Controls.Add(Me.lblOneOrMoreLicensesExist, 0, 0)
        Me.tlpCreateUpgradeBody.Controls.Add(Me.Label16, 0, 2)
        Me.tlpCreateUpgradeBody.Controls.Add(Me.Panel1, 0, 3)
        Me.tlpCreateUpgradeBody.Location = New System.Drawing.Point(84, 44)
        Me.tlpCreateUpgradeBody.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpCreateUpgradeBody.Name = "tlpCreateUpgradeBody"
        Me.tlpCreateUpgradeBody.RowCount = 4
        Me.tlpCreateUpgradeBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpCreateUpgradeBody.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpCreateUpgradeBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpCreateUpgradeBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpCreateUpgradeBody.Size = New System.Drawing.Size(400, 243)
        Me.tlpCreateUpgradeBody.TabIndex = 66
        '
        'lblOneOrMoreLicensesExist
        '
        Me.lblOneOrMoreLicensesExist.AutoSize = True
        Me.lblOneOrMoreLicensesExist.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblOneOrMoreLicensesExist.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOneOrMoreLicensesExist.Location = New System.Drawing.Point(3, 3)
        Me.lblOneOrMoreLicensesExist.Margin = New System.Windows.Forms.Padding(3)
        Me.lblOneOrMoreLicensesExist.Name = "lblOneOrMoreLicensesExist"
        Me.lblOneOrMoreLicensesExist.Size = New System.Drawing.Size(394, 13)
        Me.lblOneOrMoreLicensesExist.TabIndex = 64
        Me.lblOneOrMoreLicensesExist.Tag = ""
        Me.lblOneOrMoreLicensesExist.Text = "One or more CalvaTro ACT license exists."
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(3, 42)
        Me.Label16.Margin = New System.Windows.Forms.Padding(3)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(394, 13)
        Me.Label16.TabIndex = 65
        Me.Label16.Tag = "1560"
        Me.Label16.Text = "Please select if you want to upgrade an existing license or create a new license." &
    ""
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.rbNewLicense)
        Me.Panel1.Controls.Add(Me.rbExistingLicense)
        Me.Panel1.Controls.Add(Me.cbExistingLicenses)
        Me.Panel1.Location = New System.Drawing.Point(0, 58)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(370, 123)
        Me.Panel1.TabIndex = 66
        '
        'rbNewLicense
        '
        Me.rbNewLicense.AutoSize = True
        Me.rbNewLicense.Location = New System.Drawing.Point(18, 14)
        Me.rbNewLicense.Name = "rbNewLicense"
        Me.rbNewLicense.Size = New System.Drawing.Size(109, 17)
        Me.rbNewLicense.TabIndex = 2
        Me.rbNewLicense.TabStop = True
        Me.rbNewLicense.Tag = "1561"
        Me.rbNewLicense.Text = "Add New License"
        Me.rbNewLicense.UseVisualStyleBackColor = True
        '
        'rbExistingLicense
        '
        Me.rbExistingLicense.AutoSize = True
        Me.rbExistingLicense.Location = New System.Drawing.Point(18, 51)
        Me.rbExistingLicense.Name = "rbExistingLicense"
        Me.rbExistingLicense.Size = New System.Drawing.Size(135, 17)
        Me.rbExistingLicense.TabIndex = 1
        Me.rbExistingLicense.TabStop = True
        Me.rbExistingLicense.Tag = "1562"
        Me.rbExistingLicense.Text = "Modify Existing License"
        Me.rbExistingLicense.UseVisualStyleBackColor = True
        '
        'cbExistingLicenses
        '
        Me.cbExistingLicenses.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbExistingLicenses.FormattingEnabled = True
        Me.cbExistingLicenses.Location = New System.Drawing.Point(18, 74)
        Me.cbExistingLicenses.Name = "cbExistingLicenses"
        Me.cbExistingLicenses.Size = New System.Drawing.Size(320, 21)
        Me.cbExistingLicenses.TabIndex = 0
        '
        'tpgCreateLicenseRequest
        '
        Me.tpgCreateLicenseRequest.Controls.Add(Me.tlpCreateLicenseRequestMain)
        Me.tpgCreateLicenseRequest.Image = Nothing
        Me.tpgCreateLicenseRequest.ImageSize = New System.Drawing.Size(16, 16)
        Me.tpgCreateLicenseRequest.Location = New System.Drawing.Point(0, 1)
        Me.tpgCreateLicenseRequest.Name = "tpgCreateLicenseRequest"
        Me.tpgCreateLicenseRequest.ShowCloseButton = True
        Me.tpgCreateLicenseRequest.Size = New System.Drawing.Size(560, 406)
        Me.tpgCreateLicenseRequest.TabIndex = 2
        Me.tpgCreateLicenseRequest.Text = "Create Req"
        Me.tpgCreateLicenseRequest.ThemesEnabled = False
        '
        'tlpCreateLicenseRequestMain
        '
        Me.tlpCreateLicenseRequestMain.AutoSize = True
        Me.tlpCreateLicenseRequestMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpCreateLicenseRequestMain.BackColor = System.Drawing.Color.White
        Me.tlpCreateLicenseRequestMain.ColumnCount = 2
        Me.tlpCreateLicenseRequestMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpCreateLicenseRequestMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpCreateLicenseRequestMain.Controls.Add(Me.lblCreateLicenseRequestTitle, 0, 0)
        Me.tlpCreateLicenseRequestMain.Controls.Add(Me.PictureBox4, 0, 0)
        Me.tlpCreateLicenseRequestMain.Controls.Add(Me.tlpCreateLicenseRequestBody, 1, 2)
        Me.tlpCreateLicenseRequestMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpCreateLicenseRequestMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpCreateLicenseRequestMain.Margin = New System.Windows.Forms.Padding(10)
        Me.tlpCreateLicenseRequestMain.Name = "tlpCreateLicenseRequestMain"
        Me.tlpCreateLicenseRequestMain.Padding = New System.Windows.Forms.Padding(7)
        Me.tlpCreateLicenseRequestMain.RowCount = 3
        Me.tlpCreateLicenseRequestMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpCreateLicenseRequestMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.tlpCreateLicenseRequestMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpCreateLicenseRequestMain.Size = New System.Drawing.Size(560, 406)
        Me.tlpCreateLicenseRequestMain.TabIndex = 74
        '
        'lblCreateLicenseRequestTitle
        '
        Me.lblCreateLicenseRequestTitle.AutoSize = True
        Me.lblCreateLicenseRequestTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCreateLicenseRequestTitle.Location = New System.Drawing.Point(87, 10)
        Me.lblCreateLicenseRequestTitle.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCreateLicenseRequestTitle.Name = "lblCreateLicenseRequestTitle"
        Me.lblCreateLicenseRequestTitle.Size = New System.Drawing.Size(341, 16)
        Me.lblCreateLicenseRequestTitle.TabIndex = 68
        Me.lblCreateLicenseRequestTitle.Tag = "1580"
        Me.lblCreateLicenseRequestTitle.Text = "Create License Request and Send to RenlaNex"
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(10, 10)
        Me.PictureBox4.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.PictureBox4.Name = "PictureBox4"
        Me.tlpCreateLicenseRequestMain.SetRowSpan(Me.PictureBox4, 3)
        Me.PictureBox4.Size = New System.Drawing.Size(64, 64)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox4.TabIndex = 2
        Me.PictureBox4.TabStop = False
        '
        'tlpCreateLicenseRequestBody
        '
        Me.tlpCreateLicenseRequestBody.AutoSize = True
        Me.tlpCreateLicenseRequestBody.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpCreateLicenseRequestBody.ColumnCount = 2
        Me.tlpCreateLicenseRequestBody.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpCreateLicenseRequestBody.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpCreateLicenseRequestBody.Controls.Add(Me.btnWebFormEmail, 0, 0)
        Me.tlpCreateLicenseRequestBody.Controls.Add(Me.lblWebFormEmail, 1, 1)
        Me.tlpCreateLicenseRequestBody.Controls.Add(Me.lblSaveToFile, 1, 2)
        Me.tlpCreateLicenseRequestBody.Controls.Add(Me.btnSaveToFile, 0, 2)
        Me.tlpCreateLicenseRequestBody.Controls.Add(Me.gbCreateLicenseRequestNote, 0, 5)
        Me.tlpCreateLicenseRequestBody.Controls.Add(Me.lblCopyToClipboard, 1, 3)
        Me.tlpCreateLicenseRequestBody.Controls.Add(Me.btnCopyToClipboard, 0, 3)
        Me.tlpCreateLicenseRequestBody.Controls.Add(Me.btnCreateEmail, 0, 4)
        Me.tlpCreateLicenseRequestBody.Controls.Add(Me.Label19, 0, 0)
        Me.tlpCreateLicenseRequestBody.Controls.Add(Me.lblCreateEmail, 1, 4)
        Me.tlpCreateLicenseRequestBody.Location = New System.Drawing.Point(84, 44)
        Me.tlpCreateLicenseRequestBody.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpCreateLicenseRequestBody.Name = "tlpCreateLicenseRequestBody"
        Me.tlpCreateLicenseRequestBody.RowCount = 6
        Me.tlpCreateLicenseRequestBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpCreateLicenseRequestBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpCreateLicenseRequestBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpCreateLicenseRequestBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpCreateLicenseRequestBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpCreateLicenseRequestBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpCreateLicenseRequestBody.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpCreateLicenseRequestBody.Size = New System.Drawing.Size(432, 398)
        Me.tlpCreateLicenseRequestBody.TabIndex = 74
        '
        'btnWebFormEmail
        '
        Me.btnWebFormEmail.Image = CType(resources.GetObject("btnWebFormEmail.Image"), System.Drawing.Image)
        Me.btnWebFormEmail.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnWebFormEmail.Location = New System.Drawing.Point(3, 40)
        Me.btnWebFormEmail.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        Me.btnWebFormEmail.Name = "btnWebFormEmail"
        Me.btnWebFormEmail.Size = New System.Drawing.Size(130, 36)
        Me.btnWebFormEmail.TabIndex = 81
        Me.btnWebFormEmail.Tag = "1100"
        Me.btnWebFormEmail.Text = "Create Email"
        Me.btnWebFormEmail.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnWebFormEmail.UseVisualStyleBackColor = True
        '
        'lblWebFormEmail
        '
        Me.lblWebFormEmail.Location = New System.Drawing.Point(139, 41)
        Me.lblWebFormEmail.Margin = New System.Windows.Forms.Padding(3)
        Me.lblWebFormEmail.Name = "lblWebFormEmail"
        Me.lblWebFormEmail.Size = New System.Drawing.Size(290, 70)
        Me.lblWebFormEmail.TabIndex = 80
        Me.lblWebFormEmail.Tag = ""
        Me.lblWebFormEmail.Text = "Populate web form then click Submit to send your license request to the license s" &
    "erver."
        '
        'lblSaveToFile
        '
        Me.lblSaveToFile.Location = New System.Drawing.Point(139, 117)
        Me.lblSaveToFile.Margin = New System.Windows.Forms.Padding(3)
        Me.lblSaveToFile.Name = "lblSaveToFile"
        Me.lblSaveToFile.Size = New System.Drawing.Size(290, 70)
        Me.lblSaveToFile.TabIndex = 78
        Me.lblSaveToFile.Tag = "1506"
        Me.lblSaveToFile.Text = "Save the license request to file. Then you can email your license request file to " &
    "the license server. The target email address and subject are also included at th" &
    "e top of the file."
        '
        'btnSaveToFile
        '
        Me.btnSaveToFile.Image = CType(resources.GetObject("btnSaveToFile.Image"), System.Drawing.Image)
        Me.btnSaveToFile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveToFile.Location = New System.Drawing.Point(3, 116)
        Me.btnSaveToFile.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        Me.btnSaveToFile.Name = "btnSaveToFile"
        Me.btnSaveToFile.Size = New System.Drawing.Size(130, 36)
        Me.btnSaveToFile.TabIndex = 77
        Me.btnSaveToFile.Tag = "18101"
        Me.btnSaveToFile.Text = "Save to File"
        Me.btnSaveToFile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSaveToFile.UseVisualStyleBackColor = True
        '
        'gbCreateLicenseRequestNote
        '
        Me.tlpCreateLicenseRequestBody.SetColumnSpan(Me.gbCreateLicenseRequestNote, 2)
        Me.gbCreateLicenseRequestNote.Controls.Add(Me.lblCreateLicenseRequestNote)
        Me.gbCreateLicenseRequestNote.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbCreateLicenseRequestNote.Location = New System.Drawing.Point(3, 310)
        Me.gbCreateLicenseRequestNote.Name = "gbCreateLicenseRequestNote"
        Me.gbCreateLicenseRequestNote.Padding = New System.Windows.Forms.Padding(7, 0, 7, 7)
        Me.gbCreateLicenseRequestNote.Size = New System.Drawing.Size(426, 85)
        Me.gbCreateLicenseRequestNote.TabIndex = 4
        Me.gbCreateLicenseRequestNote.TabStop = False
        '
        'lblCreateLicenseRequestNote
        '
        Me.lblCreateLicenseRequestNote.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCreateLicenseRequestNote.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblCreateLicenseRequestNote.Location = New System.Drawing.Point(7, 13)
        Me.lblCreateLicenseRequestNote.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCreateLicenseRequestNote.Name = "lblCreateLicenseRequestNote"
        Me.lblCreateLicenseRequestNote.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.lblCreateLicenseRequestNote.Size = New System.Drawing.Size(412, 65)
        Me.lblCreateLicenseRequestNote.TabIndex = 71
        Me.lblCreateLicenseRequestNote.Tag = "1544"
        Me.lblCreateLicenseRequestNote.Text = "Please note we require a valid business email and web site.  Webmail accounts suc" &
    "h as Hotmail, GMail, Yahoo, etc., as well as ISP emails will not be accepted."
        Me.lblCreateLicenseRequestNote.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCopyToClipboard
        '
        Me.lblCopyToClipboard.Location = New System.Drawing.Point(139, 193)
        Me.lblCopyToClipboard.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCopyToClipboard.Name = "lblCopyToClipboard"
        Me.lblCopyToClipboard.Size = New System.Drawing.Size(290, 70)
        Me.lblCopyToClipboard.TabIndex = 76
        Me.lblCopyToClipboard.Tag = "1583"
        Me.lblCopyToClipboard.Text = "Copy the email contents to the clipboard.  Then you can paste it into your own em" &
    "ail message body.  The target email address and subject are also included at the" &
    " top."
        '
        'btnCopyToClipboard
        '
        Me.btnCopyToClipboard.Image = CType(resources.GetObject("btnCopyToClipboard.Image"), System.Drawing.Image)
        Me.btnCopyToClipboard.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCopyToClipboard.Location = New System.Drawing.Point(3, 192)
        Me.btnCopyToClipboard.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        Me.btnCopyToClipboard.Name = "btnCopyToClipboard"
        Me.btnCopyToClipboard.Size = New System.Drawing.Size(130, 36)
        Me.btnCopyToClipboard.TabIndex = 70
        Me.btnCopyToClipboard.Tag = "1099"
        Me.btnCopyToClipboard.Text = "Copy to Clipboard"
        Me.btnCopyToClipboard.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCopyToClipboard.UseVisualStyleBackColor = True
        '
        'btnCreateEmail
        '
        Me.btnCreateEmail.Image = CType(resources.GetObject("btnCreateEmail.Image"), System.Drawing.Image)
        Me.btnCreateEmail.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCreateEmail.Location = New System.Drawing.Point(3, 268)
        Me.btnCreateEmail.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        Me.btnCreateEmail.Name = "btnCreateEmail"
        Me.btnCreateEmail.Size = New System.Drawing.Size(130, 36)
        Me.btnCreateEmail.TabIndex = 69
        Me.btnCreateEmail.Tag = "1100"
        Me.btnCreateEmail.Text = "Create Email"
        Me.btnCreateEmail.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCreateEmail.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.tlpCreateLicenseRequestBody.SetColumnSpan(Me.Label19, 2)
        Me.Label19.Location = New System.Drawing.Point(3, 3)
        Me.Label19.Margin = New System.Windows.Forms.Padding(3)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(357, 32)
        Me.Label19.TabIndex = 74
        Me.Label19.Tag = "1581"
        Me.Label19.Text = "You have three options to create a license request email."
        '
        'lblCreateEmail
        '
        Me.lblCreateEmail.Location = New System.Drawing.Point(139, 269)
        Me.lblCreateEmail.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCreateEmail.Name = "lblCreateEmail"
        Me.lblCreateEmail.Size = New System.Drawing.Size(290, 35)
        Me.lblCreateEmail.TabIndex = 75
        Me.lblCreateEmail.Tag = "1582"
        Me.lblCreateEmail.Text = "Create a new email using your default email program."
        '
        'tpgActivateLicense
        '
        Me.tpgActivateLicense.Controls.Add(Me.tlpActivateLicenseMain)
        Me.tpgActivateLicense.Image = Nothing
        Me.tpgActivateLicense.ImageSize = New System.Drawing.Size(16, 16)
        Me.tpgActivateLicense.Location = New System.Drawing.Point(0, 1)
        Me.tpgActivateLicense.Name = "tpgActivateLicense"
        Me.tpgActivateLicense.ShowCloseButton = True
        Me.tpgActivateLicense.Size = New System.Drawing.Size(560, 406)
        Me.tpgActivateLicense.TabIndex = 6
        Me.tpgActivateLicense.Text = "Activate"
        Me.tpgActivateLicense.ThemesEnabled = False
        '
        'tlpActivateLicenseMain
        '
        Me.tlpActivateLicenseMain.AutoSize = True
        Me.tlpActivateLicenseMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpActivateLicenseMain.BackColor = System.Drawing.Color.White
        Me.tlpActivateLicenseMain.ColumnCount = 2
        Me.tlpActivateLicenseMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpActivateLicenseMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpActivateLicenseMain.Controls.Add(Me.lblActivateLicenseTitle, 1, 0)
        Me.tlpActivateLicenseMain.Controls.Add(Me.PictureBox5, 0, 0)
        Me.tlpActivateLicenseMain.Controls.Add(Me.tlpActivateLicenseBody, 1, 2)
        Me.tlpActivateLicenseMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpActivateLicenseMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpActivateLicenseMain.Margin = New System.Windows.Forms.Padding(10)
        Me.tlpActivateLicenseMain.Name = "tlpActivateLicenseMain"
        Me.tlpActivateLicenseMain.Padding = New System.Windows.Forms.Padding(7)
        Me.tlpActivateLicenseMain.RowCount = 3
        Me.tlpActivateLicenseMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpActivateLicenseMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.tlpActivateLicenseMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpActivateLicenseMain.Size = New System.Drawing.Size(560, 406)
        Me.tlpActivateLicenseMain.TabIndex = 69
        '
        'lblActivateLicenseTitle
        '
        Me.lblActivateLicenseTitle.AutoSize = True
        Me.lblActivateLicenseTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActivateLicenseTitle.Location = New System.Drawing.Point(87, 10)
        Me.lblActivateLicenseTitle.Margin = New System.Windows.Forms.Padding(3)
        Me.lblActivateLicenseTitle.Name = "lblActivateLicenseTitle"
        Me.lblActivateLicenseTitle.Size = New System.Drawing.Size(122, 16)
        Me.lblActivateLicenseTitle.TabIndex = 69
        Me.lblActivateLicenseTitle.Tag = "1526"
        Me.lblActivateLicenseTitle.Text = "Activate License"
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(10, 10)
        Me.PictureBox5.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.PictureBox5.Name = "PictureBox5"
        Me.tlpActivateLicenseMain.SetRowSpan(Me.PictureBox5, 3)
        Me.PictureBox5.Size = New System.Drawing.Size(64, 64)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox5.TabIndex = 2
        Me.PictureBox5.TabStop = False
        '
        'tlpActivateLicenseBody
        '
        Me.tlpActivateLicenseBody.AutoSize = True
        Me.tlpActivateLicenseBody.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpActivateLicenseBody.ColumnCount = 3
        Me.tlpActivateLicenseBody.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpActivateLicenseBody.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpActivateLicenseBody.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpActivateLicenseBody.Controls.Add(Me.Label25, 0, 4)
        Me.tlpActivateLicenseBody.Controls.Add(Me.Label24, 0, 2)
        Me.tlpActivateLicenseBody.Controls.Add(Me.lblStepActivateLicense, 0, 6)
        Me.tlpActivateLicenseBody.Controls.Add(Me.lblStepsToActivate, 0, 0)
        Me.tlpActivateLicenseBody.Controls.Add(Me.btnActivateLicense, 1, 6)
        Me.tlpActivateLicenseBody.Controls.Add(Me.btnOpenLicenseFolder, 2, 4)
        Me.tlpActivateLicenseBody.Controls.Add(Me.lblStepCopyLicenseFile, 1, 4)
        Me.tlpActivateLicenseBody.Controls.Add(Me.lblStepReceiveLicenseActivation, 1, 2)
        Me.tlpActivateLicenseBody.Location = New System.Drawing.Point(84, 44)
        Me.tlpActivateLicenseBody.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpActivateLicenseBody.Name = "tlpActivateLicenseBody"
        Me.tlpActivateLicenseBody.RowCount = 7
        Me.tlpActivateLicenseBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpActivateLicenseBody.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpActivateLicenseBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpActivateLicenseBody.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpActivateLicenseBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpActivateLicenseBody.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpActivateLicenseBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpActivateLicenseBody.Size = New System.Drawing.Size(242, 162)
        Me.tlpActivateLicenseBody.TabIndex = 79
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(3, 81)
        Me.Label25.Margin = New System.Windows.Forms.Padding(3)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(16, 26)
        Me.Label25.TabIndex = 80
        Me.Label25.Tag = ""
        Me.Label25.Text = "2."
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(3, 42)
        Me.Label24.Margin = New System.Windows.Forms.Padding(3)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(16, 13)
        Me.Label24.TabIndex = 79
        Me.Label24.Tag = ""
        Me.Label24.Text = "1."
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStepActivateLicense
        '
        Me.lblStepActivateLicense.AutoSize = True
        Me.lblStepActivateLicense.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblStepActivateLicense.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStepActivateLicense.Location = New System.Drawing.Point(3, 133)
        Me.lblStepActivateLicense.Margin = New System.Windows.Forms.Padding(3)
        Me.lblStepActivateLicense.Name = "lblStepActivateLicense"
        Me.lblStepActivateLicense.Size = New System.Drawing.Size(16, 26)
        Me.lblStepActivateLicense.TabIndex = 76
        Me.lblStepActivateLicense.Tag = ""
        Me.lblStepActivateLicense.Text = "3."
        Me.lblStepActivateLicense.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStepsToActivate
        '
        Me.lblStepsToActivate.AutoSize = True
        Me.tlpActivateLicenseBody.SetColumnSpan(Me.lblStepsToActivate, 3)
        Me.lblStepsToActivate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStepsToActivate.Location = New System.Drawing.Point(3, 3)
        Me.lblStepsToActivate.Margin = New System.Windows.Forms.Padding(3)
        Me.lblStepsToActivate.Name = "lblStepsToActivate"
        Me.lblStepsToActivate.Size = New System.Drawing.Size(206, 13)
        Me.lblStepsToActivate.TabIndex = 73
        Me.lblStepsToActivate.Tag = "1521"
        Me.lblStepsToActivate.Text = "Steps to activate your CalvaTro license:"
        Me.lblStepsToActivate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnActivateLicense
        '
        Me.tlpActivateLicenseBody.SetColumnSpan(Me.btnActivateLicense, 2)
        Me.btnActivateLicense.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnActivateLicense.Location = New System.Drawing.Point(25, 133)
        Me.btnActivateLicense.Name = "btnActivateLicense"
        Me.btnActivateLicense.Size = New System.Drawing.Size(185, 26)
        Me.btnActivateLicense.TabIndex = 77
        Me.btnActivateLicense.Tag = "1526"
        Me.btnActivateLicense.Text = "Activate License"
        Me.btnActivateLicense.UseVisualStyleBackColor = True
        '
        'btnOpenLicenseFolder
        '
        Me.btnOpenLicenseFolder.Image = CType(resources.GetObject("btnOpenLicenseFolder.Image"), System.Drawing.Image)
        Me.btnOpenLicenseFolder.Location = New System.Drawing.Point(209, 81)
        Me.btnOpenLicenseFolder.Name = "btnOpenLicenseFolder"
        Me.btnOpenLicenseFolder.Size = New System.Drawing.Size(30, 26)
        Me.btnOpenLicenseFolder.TabIndex = 78
        Me.btnOpenLicenseFolder.Tag = ""
        Me.btnOpenLicenseFolder.UseVisualStyleBackColor = True
        '
        'lblStepCopyLicenseFile
        '
        Me.lblStepCopyLicenseFile.AutoSize = True
        Me.lblStepCopyLicenseFile.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblStepCopyLicenseFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStepCopyLicenseFile.Location = New System.Drawing.Point(25, 81)
        Me.lblStepCopyLicenseFile.Margin = New System.Windows.Forms.Padding(3)
        Me.lblStepCopyLicenseFile.Name = "lblStepCopyLicenseFile"
        Me.lblStepCopyLicenseFile.Size = New System.Drawing.Size(178, 26)
        Me.lblStepCopyLicenseFile.TabIndex = 75
        Me.lblStepCopyLicenseFile.Tag = "1567"
        Me.lblStepCopyLicenseFile.Text = "Copy license file to the license folder"
        Me.lblStepCopyLicenseFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStepReceiveLicenseActivation
        '
        Me.lblStepReceiveLicenseActivation.AutoSize = True
        Me.tlpActivateLicenseBody.SetColumnSpan(Me.lblStepReceiveLicenseActivation, 2)
        Me.lblStepReceiveLicenseActivation.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblStepReceiveLicenseActivation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStepReceiveLicenseActivation.Location = New System.Drawing.Point(25, 42)
        Me.lblStepReceiveLicenseActivation.Margin = New System.Windows.Forms.Padding(3)
        Me.lblStepReceiveLicenseActivation.Name = "lblStepReceiveLicenseActivation"
        Me.lblStepReceiveLicenseActivation.Size = New System.Drawing.Size(177, 13)
        Me.lblStepReceiveLicenseActivation.TabIndex = 74
        Me.lblStepReceiveLicenseActivation.Tag = "1566"
        Me.lblStepReceiveLicenseActivation.Text = "Receive license file from RenlaNex"
        Me.lblStepReceiveLicenseActivation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tlpMain
        '
        Me.tlpMain.AutoSize = True
        Me.tlpMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpMain.ColumnCount = 1
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.Controls.Add(Me.tlpNavigation, 0, 1)
        Me.tlpMain.Controls.Add(Me.tabMain, 0, 0)
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 2
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.Size = New System.Drawing.Size(560, 482)
        Me.tlpMain.TabIndex = 1
        '
        'tlpNavigation
        '
        Me.tlpNavigation.AutoSize = True
        Me.tlpNavigation.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpNavigation.ColumnCount = 5
        Me.tlpNavigation.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpNavigation.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpNavigation.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpNavigation.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpNavigation.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpNavigation.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpNavigation.Controls.Add(Me.btnNext, 0, 0)
        Me.tlpNavigation.Controls.Add(Me.btnPrev, 0, 0)
        Me.tlpNavigation.Controls.Add(Me.btnClose, 4, 0)
        Me.tlpNavigation.Controls.Add(Me.btnFinish, 3, 0)
        Me.tlpNavigation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpNavigation.Location = New System.Drawing.Point(3, 433)
        Me.tlpNavigation.Name = "tlpNavigation"
        Me.tlpNavigation.RowCount = 1
        Me.tlpNavigation.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpNavigation.Size = New System.Drawing.Size(554, 46)
        Me.tlpNavigation.TabIndex = 1
        '
        'btnNext
        '
        Me.btnNext.AutoSize = True
        Me.btnNext.Image = CType(resources.GetObject("btnNext.Image"), System.Drawing.Image)
        Me.btnNext.Location = New System.Drawing.Point(101, 3)
        Me.btnNext.Margin = New System.Windows.Forms.Padding(7, 3, 7, 3)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(80, 40)
        Me.btnNext.TabIndex = 1
        Me.btnNext.Tag = "17002"
        Me.btnNext.Text = "Next"
        Me.btnNext.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnPrev
        '
        Me.btnPrev.AutoSize = True
        Me.btnPrev.Image = CType(resources.GetObject("btnPrev.Image"), System.Drawing.Image)
        Me.btnPrev.Location = New System.Drawing.Point(7, 3)
        Me.btnPrev.Margin = New System.Windows.Forms.Padding(7, 3, 7, 3)
        Me.btnPrev.Name = "btnPrev"
        Me.btnPrev.Size = New System.Drawing.Size(80, 40)
        Me.btnPrev.TabIndex = 0
        Me.btnPrev.Tag = "17001"
        Me.btnPrev.Text = "Previous"
        Me.btnPrev.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnPrev.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.AutoSize = True
        Me.btnClose.Image = CType(resources.GetObject("btnClose.Image"), System.Drawing.Image)
        Me.btnClose.Location = New System.Drawing.Point(467, 3)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(7, 3, 7, 3)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(80, 40)
        Me.btnClose.TabIndex = 2
        Me.btnClose.Tag = "1077"
        Me.btnClose.Text = "Close"
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnFinish
        '
        Me.btnFinish.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFinish.AutoSize = True
        Me.btnFinish.Image = CType(resources.GetObject("btnFinish.Image"), System.Drawing.Image)
        Me.btnFinish.Location = New System.Drawing.Point(373, 3)
        Me.btnFinish.Margin = New System.Windows.Forms.Padding(7, 3, 7, 3)
        Me.btnFinish.Name = "btnFinish"
        Me.btnFinish.Size = New System.Drawing.Size(80, 40)
        Me.btnFinish.TabIndex = 3
        Me.btnFinish.Tag = "1173"
        Me.btnFinish.Text = "Finish"
        Me.btnFinish.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnFinish.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
        Me.btnUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUpdate.AutoSize = True
        Me.btnUpdate.Location = New System.Drawing.Point(7, 492)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(52, 23)
        Me.btnUpdate.TabIndex = 3
        Me.btnUpdate.Text = "Update"
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'frmLicenseActivationWizard
        '
        Me.AcceptButton = Me.btnUpdate
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(589, 521)
        Me.Controls.Add(Me.tlpMain)
        Me.Controls.Add(Me.btnUpdate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLicenseActivationWizard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "CalvaTro License Activation"
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMain.ResumeLayout(False)
        Me.tpgWelcome.ResumeLayout(False)
        Me.tpgWelcome.PerformLayout()
        Me.tlpWelcomeMain.ResumeLayout(False)
        Me.tlpWelcomeMain.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.tpgSelectAction.ResumeLayout(False)
        Me.tpgSelectAction.PerformLayout()
        Me.tlpSelectActionMain.ResumeLayout(False)
        Me.tlpSelectActionMain.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpSelectActionBody.ResumeLayout(False)
        Me.tlpSelectActionBody.PerformLayout()
        Me.tpgLicenseType.ResumeLayout(False)
        Me.tpgLicenseType.PerformLayout()
        Me.tlpLicenseType.ResumeLayout(False)
        Me.tlpLicenseType.PerformLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpSelectLicenseType.ResumeLayout(False)
        Me.tlpSelectLicenseType.PerformLayout()
        Me.tlpLicenseTypeDGL.ResumeLayout(False)
        Me.tlpLicenseTypeDGL.PerformLayout()
        Me.tpgFeatureSet.ResumeLayout(False)
        Me.tpgFeatureSet.PerformLayout()
        Me.tlpSerialMain.ResumeLayout(False)
        Me.tlpSerialMain.PerformLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpProgramVersion.ResumeLayout(False)
        Me.tlpProgramVersion.PerformLayout()
        Me.tpgLicenseLocation.ResumeLayout(False)
        Me.tpgLicenseLocation.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.tlpDglLocation.ResumeLayout(False)
        Me.tlpDglLocation.PerformLayout()
        Me.tlpNetworkSearchDglSN.ResumeLayout(False)
        Me.tlpNetworkSearchDglSN.PerformLayout()
        CType(Me.mebNetworkSearchDglSN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpActLocation.ResumeLayout(False)
        Me.tlpActLocation.PerformLayout()
        Me.tlpActServerName.ResumeLayout(False)
        Me.tlpActServerName.PerformLayout()
        Me.tpgContactInfo.ResumeLayout(False)
        Me.tpgContactInfo.PerformLayout()
        Me.tlpContactInfoMain.ResumeLayout(False)
        Me.tlpContactInfoMain.PerformLayout()
        CType(Me.picContactInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpContactInfo.ResumeLayout(False)
        Me.tlpContactInfo.PerformLayout()
        Me.tpgNewOrUpgrade.ResumeLayout(False)
        Me.tpgNewOrUpgrade.PerformLayout()
        Me.tlpCreateOrUpgradeMain.ResumeLayout(False)
        Me.tlpCreateOrUpgradeMain.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpCreateUpgradeBody.ResumeLayout(False)
        Me.tlpCreateUpgradeBody.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.tpgCreateLicenseRequest.ResumeLayout(False)
        Me.tpgCreateLicenseRequest.PerformLayout()
        Me.tlpCreateLicenseRequestMain.ResumeLayout(False)
        Me.tlpCreateLicenseRequestMain.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpCreateLicenseRequestBody.ResumeLayout(False)
        Me.gbCreateLicenseRequestNote.ResumeLayout(False)
        Me.tpgActivateLicense.ResumeLayout(False)
        Me.tpgActivateLicense.PerformLayout()
        Me.tlpActivateLicenseMain.ResumeLayout(False)
        Me.tlpActivateLicenseMain.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpActivateLicenseBody.ResumeLayout(False)
        Me.tlpActivateLicenseBody.PerformLayout()
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        Me.tlpNavigation.ResumeLayout(False)
        Me.tlpNavigation.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
