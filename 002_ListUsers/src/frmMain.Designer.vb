<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.tlpUpper = New System.Windows.Forms.TableLayoutPanel()
        Me.picIcon = New System.Windows.Forms.PictureBox()
        Me.tlpMessageAndGrid = New System.Windows.Forms.TableLayoutPanel()
        Me.ggcList = New Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.gbNwlsSearch = New System.Windows.Forms.GroupBox()
        Me.tlpNwlsSearch = New System.Windows.Forms.TableLayoutPanel()
        Me.chkCmDglNwSearchEnabled = New System.Windows.Forms.CheckBox()
        Me.chkCmActNwSearchEnabled = New System.Windows.Forms.CheckBox()
        Me.lblNwlsNote = New System.Windows.Forms.Label()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpButtons = New System.Windows.Forms.TableLayoutPanel()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.tlpUpper.SuspendLayout()
        CType(Me.picIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpMessageAndGrid.SuspendLayout()
        CType(Me.ggcList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbNwlsSearch.SuspendLayout()
        Me.tlpNwlsSearch.SuspendLayout()
        Me.tlpMain.SuspendLayout()
        Me.tlpButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpUpper
        '
        Me.tlpUpper.AutoSize = True
        Me.tlpUpper.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpUpper.BackColor = System.Drawing.Color.White
        Me.tlpUpper.ColumnCount = 2
        Me.tlpUpper.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpUpper.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpUpper.Controls.Add(Me.picIcon, 0, 0)
        Me.tlpUpper.Controls.Add(Me.tlpMessageAndGrid, 1, 0)
        Me.tlpUpper.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpUpper.Location = New System.Drawing.Point(0, 0)
        Me.tlpUpper.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpUpper.Name = "tlpUpper"
        Me.tlpUpper.RowCount = 1
        Me.tlpUpper.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpUpper.Size = New System.Drawing.Size(528, 326)
        Me.tlpUpper.TabIndex = 1
        '
        'picIcon
        '
        Me.picIcon.Image = CType(resources.GetObject("picIcon.Image"), System.Drawing.Image)
        Me.picIcon.Location = New System.Drawing.Point(10, 10)
        Me.picIcon.Margin = New System.Windows.Forms.Padding(10, 10, 0, 10)
        Me.picIcon.Name = "picIcon"
        Me.picIcon.Size = New System.Drawing.Size(32, 32)
        Me.picIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picIcon.TabIndex = 0
        Me.picIcon.TabStop = False
        '
        'tlpMessageAndGrid
        '
        Me.tlpMessageAndGrid.AutoSize = True
        Me.tlpMessageAndGrid.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpMessageAndGrid.ColumnCount = 1
        Me.tlpMessageAndGrid.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMessageAndGrid.Controls.Add(Me.ggcList, 0, 1)
        Me.tlpMessageAndGrid.Controls.Add(Me.lblMessage, 0, 0)
        Me.tlpMessageAndGrid.Controls.Add(Me.gbNwlsSearch, 0, 2)
        Me.tlpMessageAndGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMessageAndGrid.Location = New System.Drawing.Point(57, 12)
        Me.tlpMessageAndGrid.Margin = New System.Windows.Forms.Padding(15, 12, 15, 10)
        Me.tlpMessageAndGrid.Name = "tlpMessageAndGrid"
        Me.tlpMessageAndGrid.RowCount = 3
        Me.tlpMessageAndGrid.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMessageAndGrid.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMessageAndGrid.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMessageAndGrid.Size = New System.Drawing.Size(456, 304)
        Me.tlpMessageAndGrid.TabIndex = 0
        '
        'ggcList
        '
        Me.ggcList.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.ggcList.BackColor = System.Drawing.SystemColors.Window
        Me.ggcList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ggcList.Location = New System.Drawing.Point(3, 24)
        Me.ggcList.Name = "ggcList"
        Me.ggcList.ShowCurrentCellBorderBehavior = CType(4, Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder)
        Me.ggcList.Size = New System.Drawing.Size(450, 189)
        Me.ggcList.TabIndex = 0
        Me.ggcList.Text = "GridGroupingControl1"
        Me.ggcList.UseRightToLeftCompatibleTextBox = True
        Me.ggcList.VersionInfo = "11.103.0.21"
        '
        'lblMessage
        '
        Me.lblMessage.AutoSize = True
        Me.lblMessage.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Location = New System.Drawing.Point(3, 0)
        Me.lblMessage.Margin = New System.Windows.Forms.Padding(3, 0, 3, 6)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(53, 15)
        Me.lblMessage.TabIndex = 1
        Me.lblMessage.Text = "Message"
        '
        'gbNwlsSearch
        '
        Me.gbNwlsSearch.AutoSize = True
        Me.gbNwlsSearch.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.gbNwlsSearch.Controls.Add(Me.tlpNwlsSearch)
        Me.gbNwlsSearch.Location = New System.Drawing.Point(3, 226)
        Me.gbNwlsSearch.Margin = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me.gbNwlsSearch.MaximumSize = New System.Drawing.Size(450, 0)
        Me.gbNwlsSearch.MinimumSize = New System.Drawing.Size(200, 0)
        Me.gbNwlsSearch.Name = "gbNwlsSearch"
        Me.gbNwlsSearch.Padding = New System.Windows.Forms.Padding(10, 7, 7, 7)
        Me.gbNwlsSearch.Size = New System.Drawing.Size(433, 75)
        Me.gbNwlsSearch.TabIndex = 2
        Me.gbNwlsSearch.TabStop = False
        Me.gbNwlsSearch.Text = "Network License Servers Search"
        '
        'tlpNwlsSearch
        '
        Me.tlpNwlsSearch.AutoSize = True
        Me.tlpNwlsSearch.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpNwlsSearch.ColumnCount = 3
        Me.tlpNwlsSearch.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpNwlsSearch.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpNwlsSearch.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpNwlsSearch.Controls.Add(Me.chkCmDglNwSearchEnabled, 2, 0)
        Me.tlpNwlsSearch.Controls.Add(Me.chkCmActNwSearchEnabled, 0, 0)
        Me.tlpNwlsSearch.Controls.Add(Me.lblNwlsNote, 0, 2)
        Me.tlpNwlsSearch.Dock = System.Windows.Forms.DockStyle.Top
        Me.tlpNwlsSearch.Location = New System.Drawing.Point(10, 20)
        Me.tlpNwlsSearch.Name = "tlpNwlsSearch"
        Me.tlpNwlsSearch.RowCount = 3
        Me.tlpNwlsSearch.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpNwlsSearch.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.tlpNwlsSearch.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpNwlsSearch.Size = New System.Drawing.Size(416, 48)
        Me.tlpNwlsSearch.TabIndex = 9
        '
        'chkCmDglNwSearchEnabled
        '
        Me.chkCmDglNwSearchEnabled.AutoSize = True
        Me.chkCmDglNwSearchEnabled.Location = New System.Drawing.Point(99, 0)
        Me.chkCmDglNwSearchEnabled.Margin = New System.Windows.Forms.Padding(0)
        Me.chkCmDglNwSearchEnabled.Name = "chkCmDglNwSearchEnabled"
        Me.chkCmDglNwSearchEnabled.Size = New System.Drawing.Size(70, 17)
        Me.chkCmDglNwSearchEnabled.TabIndex = 8
        Me.chkCmDglNwSearchEnabled.Text = "DGL NW"
        Me.chkCmDglNwSearchEnabled.UseVisualStyleBackColor = True
        '
        'chkCmActNwSearchEnabled
        '
        Me.chkCmActNwSearchEnabled.AutoSize = True
        Me.chkCmActNwSearchEnabled.Location = New System.Drawing.Point(0, 0)
        Me.chkCmActNwSearchEnabled.Margin = New System.Windows.Forms.Padding(0)
        Me.chkCmActNwSearchEnabled.Name = "chkCmActNwSearchEnabled"
        Me.chkCmActNwSearchEnabled.Size = New System.Drawing.Size(69, 17)
        Me.chkCmActNwSearchEnabled.TabIndex = 7
        Me.chkCmActNwSearchEnabled.Text = "ACT NW"
        Me.chkCmActNwSearchEnabled.UseVisualStyleBackColor = True
        '
        'lblNwlsNote
        '
        Me.lblNwlsNote.AutoSize = True
        Me.tlpNwlsSearch.SetColumnSpan(Me.lblNwlsNote, 3)
        Me.lblNwlsNote.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNwlsNote.ForeColor = System.Drawing.Color.DimGray
        Me.lblNwlsNote.Location = New System.Drawing.Point(0, 22)
        Me.lblNwlsNote.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNwlsNote.Name = "lblNwlsNote"
        Me.lblNwlsNote.Size = New System.Drawing.Size(416, 26)
        Me.lblNwlsNote.TabIndex = 9
        Me.lblNwlsNote.Text = "These settings affect the Network License Servers search when CalvaTro launches." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "When not needed, disabling one " & _
    "or both will decrease the program launch time."
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(417, 10)
        Me.btnOk.Margin = New System.Windows.Forms.Padding(3, 10, 15, 6)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(90, 30)
        Me.btnOk.TabIndex = 5
        Me.btnOk.Tag = "1077"
        Me.btnOk.Text = "Close"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'tlpMain
        '
        Me.tlpMain.AutoSize = True
        Me.tlpMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpMain.ColumnCount = 1
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.Controls.Add(Me.tlpButtons, 0, 1)
        Me.tlpMain.Controls.Add(Me.tlpUpper, 0, 0)
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 2
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.Size = New System.Drawing.Size(528, 378)
        Me.tlpMain.TabIndex = 6
        '
        'tlpButtons
        '
        Me.tlpButtons.AutoSize = True
        Me.tlpButtons.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpButtons.ColumnCount = 2
        Me.tlpButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpButtons.Controls.Add(Me.btnRefresh, 0, 0)
        Me.tlpButtons.Controls.Add(Me.btnOk, 1, 0)
        Me.tlpButtons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpButtons.Location = New System.Drawing.Point(3, 329)
        Me.tlpButtons.Name = "tlpButtons"
        Me.tlpButtons.RowCount = 1
        Me.tlpButtons.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpButtons.Size = New System.Drawing.Size(522, 46)
        Me.tlpButtons.TabIndex = 7
        '
        'btnRefresh
        '
        Me.btnRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRefresh.Location = New System.Drawing.Point(15, 10)
        Me.btnRefresh.Margin = New System.Windows.Forms.Padding(15, 10, 3, 6)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(90, 30)
        Me.btnRefresh.TabIndex = 6
        Me.btnRefresh.Tag = "1246"
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(614, 412)
        Me.Controls.Add(Me.tlpMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmMain"
        Me.tlpUpper.ResumeLayout(False)
        Me.tlpUpper.PerformLayout()
        CType(Me.picIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpMessageAndGrid.ResumeLayout(False)
        Me.tlpMessageAndGrid.PerformLayout()
        CType(Me.ggcList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbNwlsSearch.ResumeLayout(False)
        Me.gbNwlsSearch.PerformLayout()
        Me.tlpNwlsSearch.ResumeLayout(False)
        Me.tlpNwlsSearch.PerformLayout()
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        Me.tlpButtons.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tlpUpper As TableLayoutPanel
    Friend WithEvents btnOk As Button
    Friend WithEvents picIcon As PictureBox
    Friend WithEvents tlpMessageAndGrid As TableLayoutPanel
    Friend WithEvents ggcList As Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl
    Friend WithEvents lblMessage As Label
    Friend WithEvents tlpMain As TableLayoutPanel
    Friend WithEvents tlpButtons As TableLayoutPanel
    Friend WithEvents btnRefresh As Button
    Friend WithEvents chkCmActNwSearchEnabled As CheckBox
    Friend WithEvents gbNwlsSearch As GroupBox
    Friend WithEvents chkCmDglNwSearchEnabled As CheckBox
    Friend WithEvents tlpNwlsSearch As TableLayoutPanel
    Friend WithEvents lblNwlsNote As Label
End Class
