Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmLicenseActivationWizard
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tlpDglLocation As System.Windows.Forms.TableLayoutPanel
    ''' <summary>
    ''' cbDglLocation and tlpNetworkSearchDglSN belong together: the panel holds the label and
    ''' masked box used for the network serial search.
    ''' </summary>
    Friend WithEvents cbDglLocation As System.Windows.Forms.ComboBox
    Friend WithEvents tlpNetworkSearchDglSN As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblNetworkSearchDglSN As System.Windows.Forms.Label
    Friend WithEvents lblSaveToFile As System.Windows.Forms.Label
    Friend WithEvents btnSaveToFile As System.Windows.Forms.Button
    Friend WithEvents tlpActLocation As System.Windows.Forms.TableLayoutPanel
    ''' <summary>
    ''' cbActLocation and tlpActServerName belong together, in the same way as the DGL location
    ''' controls: the panel holds the server name label and text box.
    ''' </summary>
    Friend WithEvents cbActLocation As System.Windows.Forms.ComboBox
    Friend WithEvents tlpActServerName As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblActServerName As System.Windows.Forms.Label
    Friend WithEvents txtActServerName As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The licence-location page has one test button for each licence type, and each button has a
    ''' matching "found" label. That lets the page show the outcome of the DGL test and the ACT test
    ''' independently.
    ''' </summary>
    Friend WithEvents tpgLicenseLocation As Syncfusion.Windows.Forms.Tools.TabPageAdv
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblLicenseLocation As System.Windows.Forms.Label
    Friend WithEvents lblDglSnFound As System.Windows.Forms.Label
    Friend WithEvents btnLicenseLocationTestDgl As System.Windows.Forms.Button
    Friend WithEvents btnLicenseLocationTestAct As System.Windows.Forms.Button
    Friend WithEvents lblActServerNameFound As System.Windows.Forms.Label
    ''' <summary>
    ''' btnWebFormEmail is a further way to send the request, with its own caption label, alongside
    ''' the copy-to-clipboard, create-email and save-to-file buttons.
    ''' </summary>
    Friend WithEvents btnWebFormEmail As System.Windows.Forms.Button
    Friend WithEvents lblWebFormEmail As System.Windows.Forms.Label
    Friend WithEvents rbEducationVersions As System.Windows.Forms.RadioButton
    Friend WithEvents cbEducationVersionFeatureSet As System.Windows.Forms.ComboBox
    Friend WithEvents btnEducationVersionHelp As System.Windows.Forms.Button
    Friend WithEvents btnStandardVersionHelp As System.Windows.Forms.Button

    ' ****** frmLicenseActivationWizard module level variables ***********
    ''' <summary>
    ''' Because this is a Const, the limit is fixed at compile time and cannot be changed while the
    ''' wizard is running. iNumActivationTries is the counter that gets compared against it.
    ''' </summary>
    Private Const MAX_ACTIVATION_TRIES As Integer = 3   ' Maximum number of times an automated license activation can be tried
    ''' <summary>
    ''' As an Integer field it starts at 0 when the form is created, so a new instance of the wizard
    ''' begins with no tries counted.
    ''' </summary>
    Private iNumActivationTries As Integer           ' Number of times this license activation has been tried
    Private ProgramNameFromSerial As String         ' Name of program name to be activated.  Obtained from serial number selected from drop down list
    ''' <summary>
    ''' Boolean fields start as False, so this stays False until code sets it after every
    ''' feature-set ComboBox has been filled.
    ''' </summary>
    Private bFeatureSetListsLoaded As Boolean       ' True when all feature set dropdown lists have been loaded with items
    ''' <summary>
    ''' It defaults to False, so a form closed any other way is treated as not closed by Finish.
    ''' </summary>
    Private bFinishButtonClosedForm As Boolean      ' True when the Finish button was used to close the form so the log file is not written
    ''' <summary>
    ''' It defaults to False until code finds an existing licence for the product. It relates to the
    ''' new-or-existing choice offered by rbNewLicense, rbExistingLicense and cbExistingLicenses.
    ''' </summary>
    Private bExistingLicenses As Boolean            ' True if there are existing licenses for this product
    ''' <summary>
    ''' This acts as a guard flag: code sets it while filling the language list, so that the handler
    ''' can tell the change came from the load and not from the user.
    ''' </summary>
    Private bLoadingLangList As Boolean             ' Used to prevent recursive locationchanged event handelr
    ' ****** end of frmLicenseActivationWizard module level variable declarations ********

    ' Constants used in validity checks on content of the LicenseRequestFile.xml file.
    Private Const FEATURE_SET_ID_NONE As Integer = 0
    ''' <summary>
    ''' FEATURE_SET_ID_SEPARATOR (-999) differs from FEATURE_SET_ID_NONE (0). A check can therefore
    ''' tell these two special IDs apart from each other.
    ''' </summary>
    Private Const FEATURE_SET_ID_SEPARATOR As Integer = -999

End Class
