Imports Syncfusion.Windows.Forms.Tools

Partial Class frmLicenseActivationWizard
    Inherits System.Windows.Forms.Form

    Friend WithEvents tabMain As Syncfusion.Windows.Forms.Tools.TabControlAdv
    Friend WithEvents tpgContactInfo As Syncfusion.Windows.Forms.Tools.TabPageAdv
    Friend WithEvents tpgCreateLicenseRequest As Syncfusion.Windows.Forms.Tools.TabPageAdv
    Friend WithEvents tlpMain As TableLayoutPanel
    Friend WithEvents tlpNavigation As TableLayoutPanel
    Friend WithEvents btnNext As Button
    Friend WithEvents btnPrev As Button
    Friend WithEvents btnClose As Button
    Friend WithEvents tlpContactInfo As TableLayoutPanel
    Friend WithEvents Label13 As Label
    Friend WithEvents lblSerialNumber As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents txtCompany As TextBox
    Friend WithEvents txtFirstName As TextBox
    Friend WithEvents txtLastName As TextBox
    Friend WithEvents txtTitle As TextBox
    Friend WithEvents txtWebSite As TextBox
    Friend WithEvents txtEmail As TextBox
    Friend WithEvents txtPhone As TextBox
    Friend WithEvents txtAddress As TextBox
    Friend WithEvents txtCityStateProvince As TextBox
    Friend WithEvents txtZipPostalCode As TextBox
    Friend WithEvents cbCountry As ComboBox
    Friend WithEvents lblSerialNumberHint As Label
    Friend WithEvents txtSerialNumber As TextBox
    Friend WithEvents cbSalutation As ComboBox
    Friend WithEvents lblCreateLicenseRequestNote As Label
    Friend WithEvents btnCopyToClipboard As Button
    Friend WithEvents btnCreateEmail As Button
    Friend WithEvents btnUpdate As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents tpgNewOrUpgrade As Syncfusion.Windows.Forms.Tools.TabPageAdv
    Friend WithEvents lblOneOrMoreLicensesExist As Label
    Friend WithEvents tlpCreateUpgradeBody As TableLayoutPanel
    Friend WithEvents Label16 As Label
    Friend WithEvents rbNewLicense As RadioButton
    Friend WithEvents rbExistingLicense As RadioButton
    Friend WithEvents cbExistingLicenses As ComboBox
    Friend WithEvents tpgWelcome As Syncfusion.Windows.Forms.Tools.TabPageAdv
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents lblWelcomeMsg As Label
    Friend WithEvents lblWelcomeTitle As Label
    Friend WithEvents tlpWelcomeMain As TableLayoutPanel
    Friend WithEvents tpgSelectAction As Syncfusion.Windows.Forms.Tools.TabPageAdv
    Friend WithEvents tlpSelectActionMain As TableLayoutPanel
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents lblSelectActionTitle As Label
    Friend WithEvents tlpSelectActionBody As TableLayoutPanel
    Friend WithEvents rbCreateLicenseRequest As RadioButton
    Friend WithEvents lblCreateLicenseRequestDescription As Label
    Friend WithEvents rbActivateLicense As RadioButton
End Class
