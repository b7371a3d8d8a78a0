<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEmailMapiOcx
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEmailMapiOcx))
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpNavigation = New System.Windows.Forms.TableLayoutPanel()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnPrev = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnFinish = New System.Windows.Forms.Button()
        Me.TabControlAdv1 = New Syncfusion.Windows.Forms.Tools.TabControlAdv()
        Me.tpgWelcome = New Syncfusion.Windows.Forms.Tools.TabPageAdv()
        Me.tlpWelcomeMain = New System.Windows.Forms.TableLayoutPanel()
        Me.lblWelcomeMsg = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblWelcomeTitle = New System.Windows.Forms.Label()
        Me.tpgSelectAction = New Syncfusion.Windows.Forms.Tools.TabPageAdv()
        Me.tlpSelectActionMain = New System.Windows.Forms.TableLayoutPanel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lblSelectActionTitle = New System.Windows.Forms.Label()
        Me.tlpSelectActionBody = New System.Windows.Forms.TableLayoutPanel()
        Me.rbOtherClientUsingClipboard = New System.Windows.Forms.RadioButton()
        Me.rbDefaultClient = New System.Windows.Forms.RadioButton()
        Me.lblCreateLicenseRequestDescription = New System.Windows.Forms.Label()
        Me.lblActivateLicenseDescription = New System.Windows.Forms.Label()
        Me.tpgDefaultClient = New Syncfusion.Windows.Forms.Tools.TabPageAdv()
        Me.tlpSerialMain = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpDefaultClientBody = New System.Windows.Forms.TableLayoutPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btnCreateEmail = New System.Windows.Forms.Button()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.lblDefaultClientTitle = New System.Windows.Forms.Label()
        Me.tpgOtherClientUsingClipboard = New Syncfusion.Windows.Forms.Tools.TabPageAdv()
        Me.tlpCreateLicenseRequestMain = New System.Windows.Forms.TableLayoutPanel()
        Me.lblCreateLicenseRequestTitle = New System.Windows.Forms.Label()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.tlpOtherClientUsingClipboardBody = New System.Windows.Forms.TableLayoutPanel()
        Me.lblCopyToClipboardAttachmentsStep = New System.Windows.Forms.Label()
        Me.lblCopyToClipboardMsgBodyStep = New System.Windows.Forms.Label()
        Me.lblCopyToClipboardSubjectStep = New System.Windows.Forms.Label()
        Me.lblCopyToClipboardCcRecipientsStep = New System.Windows.Forms.Label()
        Me.lblCopyToClipboardToRecipientsStep = New System.Windows.Forms.Label()
        Me.lblCopyToClipboardSubject = New System.Windows.Forms.Label()
        Me.btnCopyToClipboardSubject = New System.Windows.Forms.Button()
        Me.lblCopyToClipboardAttachments = New System.Windows.Forms.Label()
        Me.btnCopyToClipboardAttachments = New System.Windows.Forms.Button()
        Me.lblCopyToClipboardMsgBody = New System.Windows.Forms.Label()
        Me.btnCopyToClipboardMsgBody = New System.Windows.Forms.Button()
        Me.btnCopyToClipboardToRecipients = New System.Windows.Forms.Button()
        Me.lblCopyToClipboardCcRecipients = New System.Windows.Forms.Label()
        Me.btnCopyToClipboardCcRecipients = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lblCopyToClipboardToRecipients = New System.Windows.Forms.Label()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.tlpMain.SuspendLayout()
        Me.tlpNavigation.SuspendLayout()
        CType(Me.TabControlAdv1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControlAdv1.SuspendLayout()
        Me.tpgWelcome.SuspendLayout()
        Me.tlpWelcomeMain.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgSelectAction.SuspendLayout()
        Me.tlpSelectActionMain.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpSelectActionBody.SuspendLayout()
        Me.tpgDefaultClient.SuspendLayout()
        Me.tlpSerialMain.SuspendLayout()
        Me.tlpDefaultClientBody.SuspendLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgOtherClientUsingClipboard.SuspendLayout()
        Me.tlpCreateLicenseRequestMain.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpOtherClientUsingClipboardBody.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        Me.tlpMain.AutoSize = True
        Me.tlpMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpMain.ColumnCount = 1
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.Controls.Add(Me.tlpNavigation, 0, 1)
        Me.tlpMain.Controls.Add(Me.TabControlAdv1, 0, 0)
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 2
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.Size = New System.Drawing.Size(464, 362)
        Me.tlpMain.TabIndex = 3
        '
        'tlpNavigation
        '
        Me.tlpNavigation.AutoSize = True
        Me.tlpNavigation.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpNavigation.ColumnCount = 6
        Me.tlpNavigation.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpNavigation.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpNavigation.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpNavigation.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpNavigation.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpNavigation.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.tlpNavigation.Controls.Add(Me.btnNext, 0, 0)
        Me.tlpNavigation.Controls.Add(Me.btnPrev, 0, 0)
        Me.tlpNavigation.Controls.Add(Me.btnClose, 3, 0)
        Me.tlpNavigation.Controls.Add(Me.btnFinish, 4, 0)
        Me.tlpNavigation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpNavigation.Location = New System.Drawing.Point(3, 313)
        Me.tlpNavigation.Name = "tlpNavigation"
        Me.tlpNavigation.RowCount = 1
        Me.tlpNavigation.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpNavigation.Size = New System.Drawing.Size(458, 46)
        Me.tlpNavigation.TabIndex = 0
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
        Me.btnClose.Location = New System.Drawing.Point(262, 3)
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
        Me.btnFinish.Location = New System.Drawing.Point(356, 3)
        Me.btnFinish.Margin = New System.Windows.Forms.Padding(7, 3, 7, 3)
        Me.btnFinish.Name = "btnFinish"
        Me.btnFinish.Size = New System.Drawing.Size(80, 40)
        Me.btnFinish.TabIndex = 3
        Me.btnFinish.Tag = "1173"
        Me.btnFinish.Text = "Finish"
        Me.btnFinish.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnFinish.UseVisualStyleBackColor = True
        '
        'TabControlAdv1
        '
        Me.TabControlAdv1.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TabControlAdv1.BeforeTouchSize = New System.Drawing.Size(464, 310)
        Me.TabControlAdv1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TabControlAdv1.Controls.Add(Me.tpgWelcome)
        Me.TabControlAdv1.Controls.Add(Me.tpgSelectAction)
        Me.TabControlAdv1.Controls.Add(Me.tpgDefaultClient)
        Me.TabControlAdv1.Controls.Add(Me.tpgOtherClientUsingClipboard)
        Me.TabControlAdv1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlAdv1.FocusOnTabClick = False
        Me.TabControlAdv1.ItemSize = New System.Drawing.Size(65, 22)
        Me.TabControlAdv1.Location = New System.Drawing.Point(0, 0)
        Me.TabControlAdv1.Margin = New System.Windows.Forms.Padding(0)
        Me.TabControlAdv1.Name = "TabControlAdv1"
        Me.TabControlAdv1.Size = New System.Drawing.Size(464, 310)
        Me.TabControlAdv1.TabIndex = 0
        Me.TabControlAdv1.TabStop = False
        '
        'tpgWelcome
        '
        Me.tpgWelcome.Controls.Add(Me.tlpWelcomeMain)
        Me.tpgWelcome.Image = Nothing
        Me.tpgWelcome.ImageSize = New System.Drawing.Size(16, 16)
        Me.tpgWelcome.Location = New System.Drawing.Point(0, 1)
        Me.tpgWelcome.Name = "tpgWelcome"
        Me.tpgWelcome.ShowCloseButton = True
        Me.tpgWelcome.Size = New System.Drawing.Size(464, 286)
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
        Me.tlpWelcomeMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpWelcomeMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpWelcomeMain.Margin = New System.Windows.Forms.Padding(10)
        Me.tlpWelcomeMain.Name = "tlpWelcomeMain"
        Me.tlpWelcomeMain.Padding = New System.Windows.Forms.Padding(7)
        Me.tlpWelcomeMain.RowCount = 3
        Me.tlpWelcomeMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpWelcomeMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.tlpWelcomeMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpWelcomeMain.Size = New System.Drawing.Size(464, 286)
        Me.tlpWelcomeMain.TabIndex = 3
        '
        'lblWelcomeMsg
        '
        Me.lblWelcomeMsg.Location = New System.Drawing.Point(71, 47)
        Me.lblWelcomeMsg.Margin = New System.Windows.Forms.Padding(3)
        Me.lblWelcomeMsg.Name = "lblWelcomeMsg"
        Me.lblWelcomeMsg.Size = New System.Drawing.Size(360, 200)
        Me.lblWelcomeMsg.TabIndex = 1
        Me.lblWelcomeMsg.Text = resources.GetString("lblWelcomeMsg.Text")
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(10, 10)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.tlpWelcomeMain.SetRowSpan(Me.PictureBox1, 3)
        Me.PictureBox1.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'lblWelcomeTitle
        '
        Me.lblWelcomeTitle.AutoSize = True
        Me.lblWelcomeTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWelcomeTitle.Location = New System.Drawing.Point(71, 10)
        Me.lblWelcomeTitle.Margin = New System.Windows.Forms.Padding(3)
        Me.lblWelcomeTitle.Name = "lblWelcomeTitle"
        Me.lblWelcomeTitle.Size = New System.Drawing.Size(210, 16)
        Me.lblWelcomeTitle.TabIndex = 0
        Me.lblWelcomeTitle.Tag = ""
        Me.lblWelcomeTitle.Text = "Welcome to the Email Wizard"
        '
        'tpgSelectAction
        '
        Me.tpgSelectAction.Controls.Add(Me.tlpSelectActionMain)
        Me.tpgSelectAction.Image = Nothing
        Me.tpgSelectAction.ImageSize = New System.Drawing.Size(16, 16)
        Me.tpgSelectAction.Location = New System.Drawing.Point(0, 1)
        Me.tpgSelectAction.Name = "tpgSelectAction"
        Me.tpgSelectAction.ShowCloseButton = True
        Me.tpgSelectAction.Size = New System.Drawing.Size(464, 286)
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
        Me.tlpSelectActionMain.Size = New System.Drawing.Size(464, 286)
        Me.tlpSelectActionMain.TabIndex = 4
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(10, 10)
        Me.PictureBox2.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.PictureBox2.Name = "PictureBox2"
        Me.tlpSelectActionMain.SetRowSpan(Me.PictureBox2, 3)
        Me.PictureBox2.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 2
        Me.PictureBox2.TabStop = False
        '
        'lblSelectActionTitle
        '
        Me.lblSelectActionTitle.AutoSize = True
        Me.lblSelectActionTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectActionTitle.Location = New System.Drawing.Point(71, 10)
        Me.lblSelectActionTitle.Margin = New System.Windows.Forms.Padding(3)
        Me.lblSelectActionTitle.Name = "lblSelectActionTitle"
        Me.lblSelectActionTitle.Size = New System.Drawing.Size(159, 16)
        Me.lblSelectActionTitle.TabIndex = 0
        Me.lblSelectActionTitle.Tag = ""
        Me.lblSelectActionTitle.Text = "Select an Email Client"
        '
        'tlpSelectActionBody
        '
        Me.tlpSelectActionBody.ColumnCount = 2
        Me.tlpSelectActionBody.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpSelectActionBody.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpSelectActionBody.Controls.Add(Me.rbOtherClientUsingClipboard, 0, 3)
        Me.tlpSelectActionBody.Controls.Add(Me.rbDefaultClient, 0, 0)
        Me.tlpSelectActionBody.Controls.Add(Me.lblCreateLicenseRequestDescription, 1, 1)
        Me.tlpSelectActionBody.Controls.Add(Me.lblActivateLicenseDescription, 1, 4)
        Me.tlpSelectActionBody.Location = New System.Drawing.Point(68, 44)
        Me.tlpSelectActionBody.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpSelectActionBody.Name = "tlpSelectActionBody"
        Me.tlpSelectActionBody.Padding = New System.Windows.Forms.Padding(3)
        Me.tlpSelectActionBody.RowCount = 5
        Me.tlpSelectActionBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSelectActionBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSelectActionBody.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.tlpSelectActionBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSelectActionBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSelectActionBody.Size = New System.Drawing.Size(360, 200)
        Me.tlpSelectActionBody.TabIndex = 3
        '
        'rbOtherClientUsingClipboard
        '
        Me.rbOtherClientUsingClipboard.AutoSize = True
        Me.tlpSelectActionBody.SetColumnSpan(Me.rbOtherClientUsingClipboard, 2)
        Me.rbOtherClientUsingClipboard.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbOtherClientUsingClipboard.Location = New System.Drawing.Point(6, 90)
        Me.rbOtherClientUsingClipboard.Name = "rbOtherClientUsingClipboard"
        Me.rbOtherClientUsingClipboard.Size = New System.Drawing.Size(237, 17)
        Me.rbOtherClientUsingClipboard.TabIndex = 1
        Me.rbOtherClientUsingClipboard.Tag = ""
        Me.rbOtherClientUsingClipboard.Text = "Other email client using the Clipboard"
        Me.rbOtherClientUsingClipboard.UseVisualStyleBackColor = True
        '
        'rbDefaultClient
        '
        Me.rbDefaultClient.AutoSize = True
        Me.rbDefaultClient.Checked = True
        Me.tlpSelectActionBody.SetColumnSpan(Me.rbDefaultClient, 2)
        Me.rbDefaultClient.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbDefaultClient.Location = New System.Drawing.Point(6, 6)
        Me.rbDefaultClient.Name = "rbDefaultClient"
        Me.rbDefaultClient.Size = New System.Drawing.Size(185, 17)
        Me.rbDefaultClient.TabIndex = 0
        Me.rbDefaultClient.TabStop = True
        Me.rbDefaultClient.Tag = ""
        Me.rbDefaultClient.Text = "Default installed email client"
        Me.rbDefaultClient.UseVisualStyleBackColor = True
        '
        'lblCreateLicenseRequestDescription
        '
        Me.lblCreateLicenseRequestDescription.Location = New System.Drawing.Point(26, 29)
        Me.lblCreateLicenseRequestDescription.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCreateLicenseRequestDescription.Name = "lblCreateLicenseRequestDescription"
        Me.lblCreateLicenseRequestDescription.Size = New System.Drawing.Size(326, 45)
        Me.lblCreateLicenseRequestDescription.TabIndex = 1
        Me.lblCreateLicenseRequestDescription.Tag = ""
        Me.lblCreateLicenseRequestDescription.Text = "Choose this option if you want to create an email using your default email client " &
    "installed on your PC such as Outlook or Lotus Notes."
        '
        'lblActivateLicenseDescription
        '
        Me.lblActivateLicenseDescription.Location = New System.Drawing.Point(26, 113)
        Me.lblActivateLicenseDescription.Margin = New System.Windows.Forms.Padding(3)
        Me.lblActivateLicenseDescription.Name = "lblActivateLicenseDescription"
        Me.lblActivateLicenseDescription.Size = New System.Drawing.Size(326, 45)
        Me.lblActivateLicenseDescription.TabIndex = 3
        Me.lblActivateLicenseDescription.Tag = ""
        Me.lblActivateLicenseDescription.Text = "Choose this option if you want to create an email yourself, and then use the Clip" &
    "board to copy and paste elements into your email."
        '
        'tpgDefaultClient
        '
        Me.tpgDefaultClient.Controls.Add(Me.tlpSerialMain)
        Me.tpgDefaultClient.Image = Nothing
        Me.tpgDefaultClient.ImageSize = New System.Drawing.Size(16, 16)
        Me.tpgDefaultClient.Location = New System.Drawing.Point(0, 1)
        Me.tpgDefaultClient.Name = "tpgDefaultClient"
        Me.tpgDefaultClient.ShowCloseButton = True
        Me.tpgDefaultClient.Size = New System.Drawing.Size(464, 286)
        Me.tpgDefaultClient.TabIndex = 7
        Me.tpgDefaultClient.Text = "Default Client"
        Me.tpgDefaultClient.ThemesEnabled = False
        '
        'tlpSerialMain
        '
        Me.tlpSerialMain.AutoSize = True
        Me.tlpSerialMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpSerialMain.BackColor = System.Drawing.Color.White
        Me.tlpSerialMain.ColumnCount = 2
        Me.tlpSerialMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpSerialMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpSerialMain.Controls.Add(Me.tlpDefaultClientBody, 0, 2)
        Me.tlpSerialMain.Controls.Add(Me.PictureBox7, 0, 0)
        Me.tlpSerialMain.Controls.Add(Me.lblDefaultClientTitle, 1, 0)
        Me.tlpSerialMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpSerialMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpSerialMain.Margin = New System.Windows.Forms.Padding(10)
        Me.tlpSerialMain.Name = "tlpSerialMain"
        Me.tlpSerialMain.Padding = New System.Windows.Forms.Padding(7)
        Me.tlpSerialMain.RowCount = 3
        Me.tlpSerialMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSerialMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.tlpSerialMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSerialMain.Size = New System.Drawing.Size(464, 286)
        Me.tlpSerialMain.TabIndex = 5
        '
        'tlpDefaultClientBody
        '
        Me.tlpDefaultClientBody.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpDefaultClientBody.ColumnCount = 1
        Me.tlpDefaultClientBody.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpDefaultClientBody.Controls.Add(Me.Label3, 0, 4)
        Me.tlpDefaultClientBody.Controls.Add(Me.Label15, 0, 7)
        Me.tlpDefaultClientBody.Controls.Add(Me.Label14, 0, 0)
        Me.tlpDefaultClientBody.Controls.Add(Me.btnCreateEmail, 0, 2)
        Me.tlpDefaultClientBody.Location = New System.Drawing.Point(68, 44)
        Me.tlpDefaultClientBody.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpDefaultClientBody.Name = "tlpDefaultClientBody"
        Me.tlpDefaultClientBody.RowCount = 8
        Me.tlpDefaultClientBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpDefaultClientBody.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 7.0!))
        Me.tlpDefaultClientBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpDefaultClientBody.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 7.0!))
        Me.tlpDefaultClientBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpDefaultClientBody.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.tlpDefaultClientBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpDefaultClientBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpDefaultClientBody.Size = New System.Drawing.Size(360, 200)
        Me.tlpDefaultClientBody.TabIndex = 67
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(3, 91)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(354, 26)
        Me.Label3.TabIndex = 71
        Me.Label3.Tag = ""
        Me.Label3.Text = "When the new email appears, review it, add any additional comments or questions a" &
    "nd then send it.  Then click 'Finish' to close this wizard."
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(3, 138)
        Me.Label15.Margin = New System.Windows.Forms.Padding(3)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(354, 59)
        Me.Label15.TabIndex = 65
        Me.Label15.Tag = ""
        Me.Label15.Text = "If the new email does not appear, click 'Previous' and try the Clipboard method."
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(3, 3)
        Me.Label14.Margin = New System.Windows.Forms.Padding(3)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(354, 26)
        Me.Label14.TabIndex = 64
        Me.Label14.Tag = ""
        Me.Label14.Text = "Click on the 'Create Email' button to create a new email using your default emai" &
    "l client."
        '
        'btnCreateEmail
        '
        Me.btnCreateEmail.Image = CType(resources.GetObject("btnCreateEmail.Image"), System.Drawing.Image)
        Me.btnCreateEmail.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCreateEmail.Location = New System.Drawing.Point(3, 42)
        Me.btnCreateEmail.Name = "btnCreateEmail"
        Me.btnCreateEmail.Size = New System.Drawing.Size(130, 36)
        Me.btnCreateEmail.TabIndex = 70
        Me.btnCreateEmail.Tag = "1100"
        Me.btnCreateEmail.Text = "Create Email"
        Me.btnCreateEmail.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCreateEmail.UseVisualStyleBackColor = True
        '
        'PictureBox7
        '
        Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        Me.PictureBox7.Location = New System.Drawing.Point(10, 10)
        Me.PictureBox7.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.PictureBox7.Name = "PictureBox7"
        Me.tlpSerialMain.SetRowSpan(Me.PictureBox7, 3)
        Me.PictureBox7.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox7.TabIndex = 2
        Me.PictureBox7.TabStop = False
        '
        'lblDefaultClientTitle
        '
        Me.lblDefaultClientTitle.AutoSize = True
        Me.lblDefaultClientTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDefaultClientTitle.Location = New System.Drawing.Point(71, 10)
        Me.lblDefaultClientTitle.Margin = New System.Windows.Forms.Padding(3)
        Me.lblDefaultClientTitle.Name = "lblDefaultClientTitle"
        Me.lblDefaultClientTitle.Size = New System.Drawing.Size(143, 16)
        Me.lblDefaultClientTitle.TabIndex = 0
        Me.lblDefaultClientTitle.Tag = ""
        Me.lblDefaultClientTitle.Text = "Default Email Client"
        '
        'tpgOtherClientUsingClipboard
        '
        Me.tpgOtherClientUsingClipboard.Controls.Add(Me.tlpCreateLicenseRequestMain)
        Me.tpgOtherClientUsingClipboard.Image = Nothing
        Me.tpgOtherClientUsingClipboard.ImageSize = New System.Drawing.Size(16, 16)
        Me.tpgOtherClientUsingClipboard.Location = New System.Drawing.Point(0, 1)
        Me.tpgOtherClientUsingClipboard.Name = "tpgOtherClientUsingClipboard"
        Me.tpgOtherClientUsingClipboard.ShowCloseButton = True
        Me.tpgOtherClientUsingClipboard.Size = New System.Drawing.Size(464, 286)
        Me.tpgOtherClientUsingClipboard.TabIndex = 2
        Me.tpgOtherClientUsingClipboard.Text = "Other Using Clipboard"
        Me.tpgOtherClientUsingClipboard.ThemesEnabled = False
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
        Me.tlpCreateLicenseRequestMain.Controls.Add(Me.tlpOtherClientUsingClipboardBody, 1, 2)
        Me.tlpCreateLicenseRequestMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpCreateLicenseRequestMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpCreateLicenseRequestMain.Margin = New System.Windows.Forms.Padding(10)
        Me.tlpCreateLicenseRequestMain.Name = "tlpCreateLicenseRequestMain"
        Me.tlpCreateLicenseRequestMain.Padding = New System.Windows.Forms.Padding(7)
        Me.tlpCreateLicenseRequestMain.RowCount = 3
        Me.tlpCreateLicenseRequestMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpCreateLicenseRequestMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.tlpCreateLicenseRequestMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpCreateLicenseRequestMain.Size = New System.Drawing.Size(464, 286)
        Me.tlpCreateLicenseRequestMain.TabIndex = 74
        '
        'lblCreateLicenseRequestTitle
        '
        Me.lblCreateLicenseRequestTitle.AutoSize = True
        Me.lblCreateLicenseRequestTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCreateLicenseRequestTitle.Location = New System.Drawing.Point(71, 10)
        Me.lblCreateLicenseRequestTitle.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCreateLicenseRequestTitle.Name = "lblCreateLicenseRequestTitle"
        Me.lblCreateLicenseRequestTitle.Size = New System.Drawing.Size(272, 16)
        Me.lblCreateLicenseRequestTitle.TabIndex = 68
        Me.lblCreateLicenseRequestTitle.Tag = ""
        Me.lblCreateLicenseRequestTitle.Text = "Other Email Client Using the Clipboard"
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(10, 10)
        Me.PictureBox4.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.PictureBox4.Name = "PictureBox4"
        Me.tlpCreateLicenseRequestMain.SetRowSpan(Me.PictureBox4, 3)
        Me.PictureBox4.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox4.TabIndex = 2
        Me.PictureBox4.TabStop = False
        '
        'tlpOtherClientUsingClipboardBody
        '
        Me.tlpOtherClientUsingClipboardBody.AutoSize = True
        Me.tlpOtherClientUsingClipboardBody.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpOtherClientUsingClipboardBody.ColumnCount = 3
        Me.tlpOtherClientUsingClipboardBody.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpOtherClientUsingClipboardBody.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpOtherClientUsingClipboardBody.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpOtherClientUsingClipboardBody.Controls.Add(Me.lblCopyToClipboardAttachmentsStep, 0, 5)
        Me.tlpOtherClientUsingClipboardBody.Controls.Add(Me.lblCopyToClipboardMsgBodyStep, 0, 4)
        Me.tlpOtherClientUsingClipboardBody.Controls.Add(Me.lblCopyToClipboardSubjectStep, 0, 3)
        Me.tlpOtherClientUsingClipboardBody.Controls.Add(Me.lblCopyToClipboardCcRecipientsStep, 0, 2)
        Me.tlpOtherClientUsingClipboardBody.Controls.Add(Me.lblCopyToClipboardToRecipientsStep, 0, 1)
        Me.tlpOtherClientUsingClipboardBody.Controls.Add(Me.lblCopyToClipboardSubject, 2, 3)
        Me.tlpOtherClientUsingClipboardBody.Controls.Add(Me.btnCopyToClipboardSubject, 1, 3)
        Me.tlpOtherClientUsingClipboardBody.Controls.Add(Me.lblCopyToClipboardAttachments, 2, 5)
        Me.tlpOtherClientUsingClipboardBody.Controls.Add(Me.btnCopyToClipboardAttachments, 1, 5)
        Me.tlpOtherClientUsingClipboardBody.Controls.Add(Me.lblCopyToClipboardMsgBody, 2, 4)
        Me.tlpOtherClientUsingClipboardBody.Controls.Add(Me.btnCopyToClipboardMsgBody, 1, 4)
        Me.tlpOtherClientUsingClipboardBody.Controls.Add(Me.btnCopyToClipboardToRecipients, 1, 1)
        Me.tlpOtherClientUsingClipboardBody.Controls.Add(Me.lblCopyToClipboardCcRecipients, 2, 2)
        Me.tlpOtherClientUsingClipboardBody.Controls.Add(Me.btnCopyToClipboardCcRecipients, 1, 2)
        Me.tlpOtherClientUsingClipboardBody.Controls.Add(Me.Label19, 0, 0)
        Me.tlpOtherClientUsingClipboardBody.Controls.Add(Me.lblCopyToClipboardToRecipients, 2, 1)
        Me.tlpOtherClientUsingClipboardBody.Location = New System.Drawing.Point(68, 44)
        Me.tlpOtherClientUsingClipboardBody.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpOtherClientUsingClipboardBody.Name = "tlpOtherClientUsingClipboardBody"
        Me.tlpOtherClientUsingClipboardBody.RowCount = 6
        Me.tlpOtherClientUsingClipboardBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpOtherClientUsingClipboardBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpOtherClientUsingClipboardBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpOtherClientUsingClipboardBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpOtherClientUsingClipboardBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpOtherClientUsingClipboardBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpOtherClientUsingClipboardBody.Size = New System.Drawing.Size(379, 230)
        Me.tlpOtherClientUsingClipboardBody.TabIndex = 74
        '
        'lblCopyToClipboardAttachmentsStep
        '
        Me.lblCopyToClipboardAttachmentsStep.AutoSize = True
        Me.lblCopyToClipboardAttachmentsStep.Location = New System.Drawing.Point(3, 198)
        Me.lblCopyToClipboardAttachmentsStep.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCopyToClipboardAttachmentsStep.Name = "lblCopyToClipboardAttachmentsStep"
        Me.lblCopyToClipboardAttachmentsStep.Size = New System.Drawing.Size(16, 13)
        Me.lblCopyToClipboardAttachmentsStep.TabIndex = 88
        Me.lblCopyToClipboardAttachmentsStep.Tag = ""
        Me.lblCopyToClipboardAttachmentsStep.Text = "5."
        '
        'lblCopyToClipboardMsgBodyStep
        '
        Me.lblCopyToClipboardMsgBodyStep.AutoSize = True
        Me.lblCopyToClipboardMsgBodyStep.Location = New System.Drawing.Point(3, 162)
        Me.lblCopyToClipboardMsgBodyStep.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCopyToClipboardMsgBodyStep.Name = "lblCopyToClipboardMsgBodyStep"
        Me.lblCopyToClipboardMsgBodyStep.Size = New System.Drawing.Size(16, 13)
        Me.lblCopyToClipboardMsgBodyStep.TabIndex = 87
        Me.lblCopyToClipboardMsgBodyStep.Tag = ""
        Me.lblCopyToClipboardMsgBodyStep.Text = "4."
        '
        'lblCopyToClipboardSubjectStep
        '
        Me.lblCopyToClipboardSubjectStep.AutoSize = True
        Me.lblCopyToClipboardSubjectStep.Location = New System.Drawing.Point(3, 126)
        Me.lblCopyToClipboardSubjectStep.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCopyToClipboardSubjectStep.Name = "lblCopyToClipboardSubjectStep"
        Me.lblCopyToClipboardSubjectStep.Size = New System.Drawing.Size(16, 13)
        Me.lblCopyToClipboardSubjectStep.TabIndex = 86
        Me.lblCopyToClipboardSubjectStep.Tag = ""
        Me.lblCopyToClipboardSubjectStep.Text = "3."
        '
        'lblCopyToClipboardCcRecipientsStep
        '
        Me.lblCopyToClipboardCcRecipientsStep.AutoSize = True
        Me.lblCopyToClipboardCcRecipientsStep.Location = New System.Drawing.Point(3, 90)
        Me.lblCopyToClipboardCcRecipientsStep.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCopyToClipboardCcRecipientsStep.Name = "lblCopyToClipboardCcRecipientsStep"
        Me.lblCopyToClipboardCcRecipientsStep.Size = New System.Drawing.Size(16, 13)
        Me.lblCopyToClipboardCcRecipientsStep.TabIndex = 85
        Me.lblCopyToClipboardCcRecipientsStep.Tag = ""
        Me.lblCopyToClipboardCcRecipientsStep.Text = "2."
        '
        'lblCopyToClipboardToRecipientsStep
        '
        Me.lblCopyToClipboardToRecipientsStep.AutoSize = True
        Me.lblCopyToClipboardToRecipientsStep.Location = New System.Drawing.Point(3, 54)
        Me.lblCopyToClipboardToRecipientsStep.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCopyToClipboardToRecipientsStep.Name = "lblCopyToClipboardToRecipientsStep"
        Me.lblCopyToClipboardToRecipientsStep.Size = New System.Drawing.Size(16, 13)
        Me.lblCopyToClipboardToRecipientsStep.TabIndex = 84
        Me.lblCopyToClipboardToRecipientsStep.Tag = ""
        Me.lblCopyToClipboardToRecipientsStep.Text = "1."
        '
        'lblCopyToClipboardSubject
        '
        Me.lblCopyToClipboardSubject.Location = New System.Drawing.Point(161, 126)
        Me.lblCopyToClipboardSubject.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCopyToClipboardSubject.Name = "lblCopyToClipboardSubject"
        Me.lblCopyToClipboardSubject.Size = New System.Drawing.Size(215, 30)
        Me.lblCopyToClipboardSubject.TabIndex = 83
        Me.lblCopyToClipboardSubject.Tag = ""
        Me.lblCopyToClipboardSubject.Text = "Copy 'Subject' to the Clipboard"
        '
        'btnCopyToClipboardSubject
        '
        Me.btnCopyToClipboardSubject.Image = CType(resources.GetObject("btnCopyToClipboardSubject.Image"), System.Drawing.Image)
        Me.btnCopyToClipboardSubject.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCopyToClipboardSubject.Location = New System.Drawing.Point(25, 123)
        Me.btnCopyToClipboardSubject.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.btnCopyToClipboardSubject.Name = "btnCopyToClipboardSubject"
        Me.btnCopyToClipboardSubject.Size = New System.Drawing.Size(130, 32)
        Me.btnCopyToClipboardSubject.TabIndex = 2
        Me.btnCopyToClipboardSubject.Tag = ""
        Me.btnCopyToClipboardSubject.Text = "Subject"
        Me.btnCopyToClipboardSubject.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCopyToClipboardSubject.UseVisualStyleBackColor = True
        '
        'lblCopyToClipboardAttachments
        '
        Me.lblCopyToClipboardAttachments.Location = New System.Drawing.Point(161, 198)
        Me.lblCopyToClipboardAttachments.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCopyToClipboardAttachments.Name = "lblCopyToClipboardAttachments"
        Me.lblCopyToClipboardAttachments.Size = New System.Drawing.Size(215, 29)
        Me.lblCopyToClipboardAttachments.TabIndex = 81
        Me.lblCopyToClipboardAttachments.Tag = ""
        Me.lblCopyToClipboardAttachments.Text = "Copy 'Attachments' to the Clipboard"
        '
        'btnCopyToClipboardAttachments
        '
        Me.btnCopyToClipboardAttachments.Image = CType(resources.GetObject("btnCopyToClipboardAttachments.Image"), System.Drawing.Image)
        Me.btnCopyToClipboardAttachments.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCopyToClipboardAttachments.Location = New System.Drawing.Point(25, 195)
        Me.btnCopyToClipboardAttachments.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.btnCopyToClipboardAttachments.Name = "btnCopyToClipboardAttachments"
        Me.btnCopyToClipboardAttachments.Size = New System.Drawing.Size(130, 32)
        Me.btnCopyToClipboardAttachments.TabIndex = 4
        Me.btnCopyToClipboardAttachments.Tag = ""
        Me.btnCopyToClipboardAttachments.Text = "Attachments"
        Me.btnCopyToClipboardAttachments.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCopyToClipboardAttachments.UseVisualStyleBackColor = True
        '
        'lblCopyToClipboardMsgBody
        '
        Me.lblCopyToClipboardMsgBody.Location = New System.Drawing.Point(161, 162)
        Me.lblCopyToClipboardMsgBody.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCopyToClipboardMsgBody.Name = "lblCopyToClipboardMsgBody"
        Me.lblCopyToClipboardMsgBody.Size = New System.Drawing.Size(215, 30)
        Me.lblCopyToClipboardMsgBody.TabIndex = 79
        Me.lblCopyToClipboardMsgBody.Tag = ""
        Me.lblCopyToClipboardMsgBody.Text = "Copy 'Message Body' to the Clipboard"
        '
        'btnCopyToClipboardMsgBody
        '
        Me.btnCopyToClipboardMsgBody.Image = CType(resources.GetObject("btnCopyToClipboardMsgBody.Image"), System.Drawing.Image)
        Me.btnCopyToClipboardMsgBody.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCopyToClipboardMsgBody.Location = New System.Drawing.Point(25, 159)
        Me.btnCopyToClipboardMsgBody.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.btnCopyToClipboardMsgBody.Name = "btnCopyToClipboardMsgBody"
        Me.btnCopyToClipboardMsgBody.Size = New System.Drawing.Size(130, 32)
        Me.btnCopyToClipboardMsgBody.TabIndex = 3
        Me.btnCopyToClipboardMsgBody.Tag = ""
        Me.btnCopyToClipboardMsgBody.Text = "Message Body"
        Me.btnCopyToClipboardMsgBody.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCopyToClipboardMsgBody.UseVisualStyleBackColor = True
        '
        'btnCopyToClipboardToRecipients
        '
        Me.btnCopyToClipboardToRecipients.Image = CType(resources.GetObject("btnCopyToClipboardToRecipients.Image"), System.Drawing.Image)
        Me.btnCopyToClipboardToRecipients.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCopyToClipboardToRecipients.Location = New System.Drawing.Point(25, 51)
        Me.btnCopyToClipboardToRecipients.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.btnCopyToClipboardToRecipients.Name = "btnCopyToClipboardToRecipients"
        Me.btnCopyToClipboardToRecipients.Size = New System.Drawing.Size(130, 32)
        Me.btnCopyToClipboardToRecipients.TabIndex = 0
        Me.btnCopyToClipboardToRecipients.Tag = ""
        Me.btnCopyToClipboardToRecipients.Text = "To Recipients"
        Me.btnCopyToClipboardToRecipients.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCopyToClipboardToRecipients.UseVisualStyleBackColor = True
        '
        'lblCopyToClipboardCcRecipients
        '
        Me.lblCopyToClipboardCcRecipients.Location = New System.Drawing.Point(161, 90)
        Me.lblCopyToClipboardCcRecipients.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCopyToClipboardCcRecipients.Name = "lblCopyToClipboardCcRecipients"
        Me.lblCopyToClipboardCcRecipients.Size = New System.Drawing.Size(215, 30)
        Me.lblCopyToClipboardCcRecipients.TabIndex = 76
        Me.lblCopyToClipboardCcRecipients.Tag = ""
        Me.lblCopyToClipboardCcRecipients.Text = "Copy 'CC Recipients' to the Clipboard"
        '
        'btnCopyToClipboardCcRecipients
        '
        Me.btnCopyToClipboardCcRecipients.Image = CType(resources.GetObject("btnCopyToClipboardCcRecipients.Image"), System.Drawing.Image)
        Me.btnCopyToClipboardCcRecipients.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCopyToClipboardCcRecipients.Location = New System.Drawing.Point(25, 87)
        Me.btnCopyToClipboardCcRecipients.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.btnCopyToClipboardCcRecipients.Name = "btnCopyToClipboardCcRecipients"
        Me.btnCopyToClipboardCcRecipients.Size = New System.Drawing.Size(130, 32)
        Me.btnCopyToClipboardCcRecipients.TabIndex = 1
        Me.btnCopyToClipboardCcRecipients.Tag = ""
        Me.btnCopyToClipboardCcRecipients.Text = "CC Recipients"
        Me.btnCopyToClipboardCcRecipients.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCopyToClipboardCcRecipients.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.tlpOtherClientUsingClipboardBody.SetColumnSpan(Me.Label19, 3)
        Me.Label19.Location = New System.Drawing.Point(3, 3)
        Me.Label19.Margin = New System.Windows.Forms.Padding(3)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(370, 45)
        Me.Label19.TabIndex = 74
        Me.Label19.Tag = ""
        Me.Label19.Text = "Create an email using your email client, and then click on each button below to c" &
    "opy the desired element to the Clipboard so you can then paste it into your emai" &
    "l."
        '
        'lblCopyToClipboardToRecipients
        '
        Me.lblCopyToClipboardToRecipients.Location = New System.Drawing.Point(161, 54)
        Me.lblCopyToClipboardToRecipients.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCopyToClipboardToRecipients.Name = "lblCopyToClipboardToRecipients"
        Me.lblCopyToClipboardToRecipients.Size = New System.Drawing.Size(215, 30)
        Me.lblCopyToClipboardToRecipients.TabIndex = 75
        Me.lblCopyToClipboardToRecipients.Tag = ""
        Me.lblCopyToClipboardToRecipients.Text = "Copy 'To Recipients' to the Clipboard"
        '
        'frmEmailMapiOcx
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(505, 422)
        Me.Controls.Add(Me.tlpMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEmailMapiOcx"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "CalvaTro Send Email"
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        Me.tlpNavigation.ResumeLayout(False)
        Me.tlpNavigation.PerformLayout()
        CType(Me.TabControlAdv1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControlAdv1.ResumeLayout(False)
        Me.tpgWelcome.ResumeLayout(False)
        Me.tpgWelcome.PerformLayout()
        Me.tlpWelcomeMain.ResumeLayout(False)
        Me.tlpWelcomeMain.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpgSelectAction.ResumeLayout(False)
        Me.tpgSelectAction.PerformLayout()
        Me.tlpSelectActionMain.ResumeLayout(False)
        Me.tlpSelectActionMain.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpSelectActionBody.ResumeLayout(False)
        Me.tlpSelectActionBody.PerformLayout()
        Me.tpgDefaultClient.ResumeLayout(False)
        Me.tpgDefaultClient.PerformLayout()
        Me.tlpSerialMain.ResumeLayout(False)
        Me.tlpSerialMain.PerformLayout()
        Me.tlpDefaultClientBody.ResumeLayout(False)
        Me.tlpDefaultClientBody.PerformLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpgOtherClientUsingClipboard.ResumeLayout(False)
        Me.tpgOtherClientUsingClipboard.PerformLayout()
        Me.tlpCreateLicenseRequestMain.ResumeLayout(False)
        Me.tlpCreateLicenseRequestMain.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpOtherClientUsingClipboardBody.ResumeLayout(False)
        Me.tlpOtherClientUsingClipboardBody.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tlpMain As TableLayoutPanel
    Friend WithEvents tlpNavigation As TableLayoutPanel
    Friend WithEvents btnNext As Button
    Friend WithEvents btnPrev As Button
    Friend WithEvents btnClose As Button
    Friend WithEvents btnFinish As Button
    Friend WithEvents TabControlAdv1 As Syncfusion.Windows.Forms.Tools.TabControlAdv
    Friend WithEvents tpgWelcome As Syncfusion.Windows.Forms.Tools.TabPageAdv
    Friend WithEvents tlpWelcomeMain As TableLayoutPanel
    Friend WithEvents lblWelcomeMsg As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents lblWelcomeTitle As Label
    Friend WithEvents tpgSelectAction As Syncfusion.Windows.Forms.Tools.TabPageAdv
    Friend WithEvents tlpSelectActionMain As TableLayoutPanel
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents lblSelectActionTitle As Label
    Friend WithEvents tlpSelectActionBody As TableLayoutPanel
    Friend WithEvents rbOtherClientUsingClipboard As RadioButton
    Friend WithEvents rbDefaultClient As RadioButton
    Friend WithEvents lblCreateLicenseRequestDescription As Label
    Friend WithEvents lblActivateLicenseDescription As Label
    Friend WithEvents tpgDefaultClient As Syncfusion.Windows.Forms.Tools.TabPageAdv
    Friend WithEvents tlpSerialMain As TableLayoutPanel
    Friend WithEvents PictureBox7 As PictureBox
    Friend WithEvents lblDefaultClientTitle As Label
    Friend WithEvents tpgOtherClientUsingClipboard As Syncfusion.Windows.Forms.Tools.TabPageAdv
    Friend WithEvents tlpCreateLicenseRequestMain As TableLayoutPanel
    Friend WithEvents lblCreateLicenseRequestTitle As Label
    Friend WithEvents PictureBox4 As PictureBox
    Friend WithEvents tlpOtherClientUsingClipboardBody As TableLayoutPanel
    Friend WithEvents lblCopyToClipboardCcRecipients As Label
    Friend WithEvents btnCopyToClipboardCcRecipients As Button
    Friend WithEvents Label19 As Label
    Friend WithEvents lblCopyToClipboardToRecipients As Label
    Friend WithEvents tlpDefaultClientBody As TableLayoutPanel
    Friend WithEvents Label14 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents lblCopyToClipboardMsgBody As Label
    Friend WithEvents btnCopyToClipboardMsgBody As Button
    Friend WithEvents btnCopyToClipboardToRecipients As Button
    Friend WithEvents lblCopyToClipboardAttachments As Label
    Friend WithEvents btnCopyToClipboardAttachments As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents btnCreateEmail As Button
    Friend WithEvents btnCopyToClipboardSubject As Button
    Friend WithEvents lblCopyToClipboardSubject As Label
    Friend WithEvents lblCopyToClipboardToRecipientsStep As Label
    Friend WithEvents lblCopyToClipboardAttachmentsStep As Label
    Friend WithEvents lblCopyToClipboardMsgBodyStep As Label
    Friend WithEvents lblCopyToClipboardSubjectStep As Label
    Friend WithEvents lblCopyToClipboardCcRecipientsStep As Label
    Friend WithEvents HelpProvider1 As HelpProvider
End Class
