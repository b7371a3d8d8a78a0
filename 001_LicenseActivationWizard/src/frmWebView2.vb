Imports Microsoft.Web.WebView2.WinForms
Imports System.Threading.Tasks
Imports Microsoft.Web.WebView2.Core
''' <summary>
''' Init must run before the page finishes loading. The load handler starts WebView2 and sets the
''' page address, and each successful navigation then writes these six fields into the page. Any
''' field that Init never set is still Nothing and is filled as an empty string.
''' </summary>
Public Class frmWebView2
    Public strUserName As String
    Public strEmail As String
    Public strCcEmail As String
    Public strBusiness As String
    Public strLicenseDescription As String
    Public strLicenseRequest As String

    ''' <summary>
    ''' Copies the six values into the public fields. If the copy throws, every field is reset to an
    ''' empty string, so a later fill clears the page fields rather than leaving some of them half
    ''' set.
    ''' </summary>
    Public Sub Init(_UserName As String, _Email As String, _CcEmail As String, _Business As String, _LicenseDescription As String, _LicenseRequest As String)
        Try
            strUserName = _UserName
            strEmail = _Email
            strCcEmail = _CcEmail
            strBusiness = _Business
            strLicenseDescription = _LicenseDescription
            strLicenseRequest = _LicenseRequest
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            strUserName = ""
            strEmail = ""
            strCcEmail = ""
            strBusiness = ""
            strLicenseDescription = ""
            strLicenseRequest = ""
        End Try
    End Sub

    ' FrmWebView_Load
    Private Sub frmWebView2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = VerConfig.DisplayName
        InitializeWebView()
    End Sub

    ' InitializeWebView
    Private Async Sub InitializeWebView()
        ' Waiting here makes sure the core is ready before Source is set. Otherwise the navigation
        ' could start before the browser exists.
        Await WebView21.EnsureCoreWebView2Async(Nothing)
        WebView21.Source = New Uri("https://www.licensing-vendor.example/servosoft/license_request.php")
    End Sub

    ' WebView21_CoreWebView2InitializationCompleted
    Private Async Sub WebView21_CoreWebView2InitializationCompleted(sender As Object, e As CoreWebView2InitializationCompletedEventArgs) Handles WebView21.CoreWebView2InitializationCompleted
        ' Only a failure is reported here. A successful start is carried on by the navigation
        ' handler.
        If Not e.IsSuccess Then
            MessageBox.Show("WebView2 initialization failed.")
        End If
    End Sub

    ' WebView21_NavigationCompleted
    Private Async Sub WebView21_NavigationCompleted(sender As Object, e As CoreWebView2NavigationCompletedEventArgs) Handles WebView21.NavigationCompleted
        ' This runs after every successful navigation, including reloads and pages reached by
        ' submitting the form. Each of those pages is filled again with the same values.
        If e.IsSuccess Then
            Await FillFormFields()
        End If
    End Sub

    ' FillFormFields
    Private Async Function FillFormFields() As Task
        ' Update the JavaScript snippet with the actual variable names
        Dim script As String = $"
            document.getElementById('sender_name').value = '{JsEncode(strUserName)}';
            document.getElementById('sender_email').value = '{JsEncode(strEmail)}';
            document.getElementById('cc_email').value = '{JsEncode(strCcEmail)}';
            document.getElementById('business').value = '{JsEncode(strBusiness)}';          
            document.getElementById('license_description').value = '{JsEncode(strLicenseDescription)}';          
            document.getElementById('license_request').value = '{JsEncode(strLicenseRequest)}';          
        "
        ' If the page has no element with one of these ids, getElementById returns null and
        ' setting its value throws. That stops the assignments that follow it in the script.
        Await WebView21.ExecuteScriptAsync(script)
    End Function

    ' Escapes a value for use inside a single-quoted JavaScript string
    Private Shared Function JsEncode(value As String) As String
        ' A Nothing value becomes an empty string, so the page field is cleared instead of
        ' receiving the text null.
        If value Is Nothing Then Return ""
        ' Backslash must be replaced first, or the backslashes added by the later replacements
        ' would be doubled. For example, O'Brien becomes O\'Brien. A less-than sign becomes \x3C,
        ' so a closing script tag never appears literally. U+2028 and U+2029 are escaped because
        ' they act as line breaks in older JavaScript string literals.
        Return value.Replace("\", "\\").Replace("'", "\'").Replace(vbCr, "\r").Replace(vbLf, "\n").Replace("<", "\x3C").Replace(ChrW(&H2028), "\u2028").Replace(ChrW(&H2029), "\u2029")
    End Function

End Class
