' Stand-in for the web view control (Microsoft.Web.WebView2.WinForms.WebView2) and the Core types the
' programs name. The real control needs a Windows DLL; this one loads nothing off this machine. It
' shows the address of the page it was sent to and, for each page field that ExecuteScriptAsync sets
' ("document.getElementById('id').value = '...';"), the field's id and its decoded value. It raises
' CoreWebView2InitializationCompleted and NavigationCompleted as the real control does.

Imports System.ComponentModel
Imports System.Linq
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading.Tasks

Namespace Microsoft.Web.WebView2.Core

    ''' <summary>The browser environment; the stand-in has no settings.</summary>
    Public Class CoreWebView2Environment
    End Class

    Public Class CoreWebView2InitializationCompletedEventArgs
        Inherits EventArgs

        Public ReadOnly Property IsSuccess As Boolean
        Public ReadOnly Property InitializationException As Exception

        Public Sub New(bSuccess As Boolean, ex As Exception)
            IsSuccess = bSuccess
            InitializationException = ex
        End Sub
    End Class

    Public Class CoreWebView2NavigationCompletedEventArgs
        Inherits EventArgs

        Public ReadOnly Property IsSuccess As Boolean

        Public Sub New(bSuccess As Boolean)
            IsSuccess = bSuccess
        End Sub
    End Class

End Namespace

Namespace Microsoft.Web.WebView2.WinForms

    Public Class CoreWebView2CreationProperties
    End Class

    ''' <summary>
    ''' A panel showing the page address and the page fields set by script. Navigation starts once
    ''' EnsureCoreWebView2Async has run (to the Source set before, if any) and on each new Source.
    ''' </summary>
    Public Class WebView2
        Inherits UserControl
        Implements ISupportInitialize

        Private ReadOnly m_Address As New Label With {.Dock = DockStyle.Top, .Name = "lblAddress", .AutoSize = False, .Height = 24}
        Private ReadOnly m_Page As New TextBox With {.Dock = DockStyle.Fill, .Name = "txtPage", .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False}
        Private ReadOnly m_Fields As New Dictionary(Of String, String)
        Private m_Source As Uri
        Private m_Navigated As Uri
        Private m_bCoreReady As Boolean

        Public Event CoreWebView2InitializationCompleted As EventHandler(Of Core.CoreWebView2InitializationCompletedEventArgs)
        Public Event NavigationCompleted As EventHandler(Of Core.CoreWebView2NavigationCompletedEventArgs)

        Public Property AllowExternalDrop As Boolean = True
        Public Property CreationProperties As CoreWebView2CreationProperties
        Public Property DefaultBackgroundColor As Color = Color.White
        Public Property ZoomFactor As Double = 1.0R

        Public Sub New()
            Controls.Add(m_Page)
            Controls.Add(m_Address)
        End Sub

        Public Property Source As Uri
            Get
                Return m_Source
            End Get
            Set(value As Uri)
                m_Source = value
                If m_bCoreReady Then Navigate()
            End Set
        End Property

        Public Function EnsureCoreWebView2Async(Optional environment As Core.CoreWebView2Environment = Nothing) As Task
            If Not m_bCoreReady Then
                m_bCoreReady = True
                RaiseEvent CoreWebView2InitializationCompleted(Me, New Core.CoreWebView2InitializationCompletedEventArgs(True, Nothing))
                Navigate()
            End If
            Return Task.FromResult(True)
        End Function

        ''' <summary>Shows the new address and raises NavigationCompleted once the caller has returned.</summary>
        Private Sub Navigate()
            If m_Source Is Nothing OrElse m_Source.Equals(m_Navigated) Then Exit Sub
            m_Navigated = m_Source
            m_Fields.Clear()
            m_Address.Text = m_Source.AbsoluteUri
            ShowPage()
            Dim raiseCompleted As Action = Sub() RaiseEvent NavigationCompleted(Me, New Core.CoreWebView2NavigationCompletedEventArgs(True))
            If IsHandleCreated Then BeginInvoke(raiseCompleted) Else raiseCompleted()
        End Sub

        ''' <summary>Carries out the field assignments of the script; returns "null" as the real control does for no result.</summary>
        Public Function ExecuteScriptAsync(script As String) As Task(Of String)
            For Each m As Match In Regex.Matches(script, "getElementById\('([^']*)'\)\.value\s*=\s*'((?:[^'\\]|\\.)*)'")
                m_Fields(m.Groups(1).Value) = JsDecode(m.Groups(2).Value)
            Next
            ShowPage()
            Return Task.FromResult("null")
        End Function

        ''' <summary>Each field as "id: value"; a line longer than MaxShownLine shows its start and its length.</summary>
        Private Sub ShowPage()
            Dim sb As New StringBuilder
            For Each kv As KeyValuePair(Of String, String) In m_Fields
                Dim lines As IEnumerable(Of String) = kv.Value.Replace(vbCrLf, vbLf).Split(ChrW(10)).Select(
                    Function(l) If(l.Length > MaxShownLine, l.Substring(0, MaxShownLine) & " ... (" & l.Length & " characters)", l))
                sb.Append(kv.Key).Append(": ").Append(String.Join(vbCrLf, lines)).Append(vbCrLf)
            Next
            m_Page.Text = sb.ToString()
        End Sub

        Private Const MaxShownLine As Integer = 1000

        Private Shared Function JsDecode(s As String) As String
            Return Regex.Replace(s, "\\(x[0-9A-Fa-f]{2}|u[0-9A-Fa-f]{4}|.)",
                                 Function(m As Match)
                                     Dim t As String = m.Groups(1).Value
                                     Select Case t(0)
                                         Case "n"c : Return vbLf
                                         Case "r"c : Return vbCr
                                         Case "t"c : Return vbTab
                                         Case "x"c, "u"c
                                             If t.Length > 1 Then Return ChrW(Convert.ToInt32(t.Substring(1), 16))
                                             Return t
                                         Case Else : Return t
                                     End Select
                                 End Function)
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace
