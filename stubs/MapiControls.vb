' Stand-in for the Simple MAPI controls (ProgIds MSMAPI.MAPISession and MSMAPI.MAPIMessages) and the
' default mail client behind them. Each message handed to Send is written as a standard .eml file
' into the folder named by the environment variable MAIL_CLIENT_OUTBOX; with no such folder set there
' is no mail client and SignOn fails. Errors are raised with the controls' MAPI error numbers.

Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

Namespace MSMAPI

    Friend Module MapiErrors
        Public Const mapLoginFail As Integer = 32003
        Public Const mapAttachmentNotFound As Integer = 32011
        Public Const mapInvalidSession As Integer = 32019
        Public Const mapInvalidRecips As Integer = 32025

        Public Function OutboxFolder() As String
            Return Environment.GetEnvironmentVariable("MAIL_CLIENT_OUTBOX")
        End Function
    End Module

    ''' <summary>A session with the default mail client.</summary>
    <ProgId("MSMAPI.MAPISession")>
    Public Class MAPISession
        Private Shared s_LastSessionId As Integer

        Public Property SessionID As Integer
        Public Property DownLoadMail As Boolean = True
        Public Property UserName As String = ""

        ''' <summary>
        ''' UserName and DownLoadMail are kept but never read in this stub. The real control passes
        ''' the name to the mail system at sign-on and, when DownLoadMail is set, fetches new mail
        ''' there.
        ''' </summary>
        Public Sub SignOn()
            If String.IsNullOrEmpty(OutboxFolder()) Then
                Err.Raise(mapLoginFail, "MAPISession", "Login has failed: no default mail client")
            End If
            s_LastSessionId += 1
            SessionID = s_LastSessionId
        End Sub

        Public Sub SignOff()
            If SessionID = 0 Then Err.Raise(mapInvalidSession, "MAPISession", "Invalid session")
            SessionID = 0
        End Sub
    End Class

    ''' <summary>
    ''' The message being composed: recipients and attachments are addressed by RecipIndex and
    ''' AttachmentIndex, and an index one past the last adds a new one.
    ''' </summary>
    <ProgId("MSMAPI.MAPIMessages")>
    Public Class MAPIMessages
        Private Class Recipient
            Public RecipType As Integer = 1
            Public Address As String = ""
            Public DisplayName As String = ""
        End Class

        Private Class Attachment
            Public Position As Integer
            Public PathName As String = ""
            Public Name As String = ""
        End Class

        Private ReadOnly m_Recips As New List(Of Recipient)
        Private ReadOnly m_Attachments As New List(Of Attachment)
        Private m_RecipIndex As Integer
        Private m_AttachmentIndex As Integer

        Public Property SessionID As Integer
        Public Property MsgSubject As String = ""
        Public Property MsgNoteText As String = ""

        Public Sub Compose()
            m_Recips.Clear()
            m_Attachments.Clear()
            m_RecipIndex = 0
            m_AttachmentIndex = 0
            MsgSubject = ""
            MsgNoteText = ""
        End Sub

        Public ReadOnly Property RecipCount As Integer
            Get
                Return m_Recips.Count
            End Get
        End Property

        Public ReadOnly Property AttachmentCount As Integer
            Get
                Return m_Attachments.Count
            End Get
        End Property

        Public Property RecipIndex As Integer
            Get
                Return m_RecipIndex
            End Get
            Set(value As Integer)
                If value = m_Recips.Count Then m_Recips.Add(New Recipient)
                m_RecipIndex = value
            End Set
        End Property

        Public Property RecipType As Integer
            Get
                Return m_Recips(m_RecipIndex).RecipType
            End Get
            Set(value As Integer)
                m_Recips(m_RecipIndex).RecipType = value
            End Set
        End Property

        Public Property RecipAddress As String
            Get
                Return m_Recips(m_RecipIndex).Address
            End Get
            Set(value As String)
                m_Recips(m_RecipIndex).Address = value
            End Set
        End Property

        Public Property RecipDisplayName As String
            Get
                Return m_Recips(m_RecipIndex).DisplayName
            End Get
            Set(value As String)
                m_Recips(m_RecipIndex).DisplayName = value
            End Set
        End Property

        Public Property AttachmentIndex As Integer
            Get
                Return m_AttachmentIndex
            End Get
            Set(value As Integer)
                If value = m_Attachments.Count Then m_Attachments.Add(New Attachment)
                m_AttachmentIndex = value
            End Set
        End Property

        Public Property AttachmentPosition As Integer
            Get
                Return m_Attachments(m_AttachmentIndex).Position
            End Get
            Set(value As Integer)
                m_Attachments(m_AttachmentIndex).Position = value
            End Set
        End Property

        Public Property AttachmentPathName As String
            Get
                Return m_Attachments(m_AttachmentIndex).PathName
            End Get
            Set(value As String)
                m_Attachments(m_AttachmentIndex).PathName = value
            End Set
        End Property

        Public Property AttachmentName As String
            Get
                Return m_Attachments(m_AttachmentIndex).Name
            End Get
            Set(value As String)
                m_Attachments(m_AttachmentIndex).Name = value
            End Set
        End Property

        ''' <summary>
        ''' Hands the message to the mail client, which keeps it as an .eml file in its outbox folder.
        ''' </summary>
        Public Sub Send(Optional vDialog As Boolean = False)
            ' vDialog is ignored here and no window opens, whereas the real control shows the mail
            ' client's compose window when it is True. Any non-zero SessionID passes this check,
            ' even one whose session has signed off; the real control accepts only a session that
            ' is signed on.
            If SessionID = 0 Then Err.Raise(mapInvalidSession, "MAPIMessages", "Invalid session")
            If m_Recips.Count = 0 Then Err.Raise(mapInvalidRecips, "MAPIMessages", "Invalid recipients: the message has no recipient")
            For Each att In m_Attachments
                If Not File.Exists(att.PathName) Then Err.Raise(mapAttachmentNotFound, "MAPIMessages", "Attachment not found: " & att.PathName)
            Next

            Dim sb As New StringBuilder()
            Dim boundary As String = "----=_Part_" & Guid.NewGuid().ToString("N")
            sb.Append("Date: ").Append(DateTime.Now.ToString("ddd, dd MMM yyyy HH:mm:ss zz00", Globalization.CultureInfo.InvariantCulture)).Append(vbCrLf)
            AppendRecipients(sb, "To", 1)
            AppendRecipients(sb, "Cc", 2)
            AppendRecipients(sb, "Bcc", 3)
            sb.Append("Subject: ").Append(EncodeWord(MsgSubject)).Append(vbCrLf)
            sb.Append("MIME-Version: 1.0").Append(vbCrLf)
            sb.Append("Content-Type: multipart/mixed; boundary=""").Append(boundary).Append("""").Append(vbCrLf).Append(vbCrLf)
            sb.Append("--").Append(boundary).Append(vbCrLf)
            sb.Append("Content-Type: text/plain; charset=utf-8").Append(vbCrLf)
            sb.Append("Content-Transfer-Encoding: base64").Append(vbCrLf).Append(vbCrLf)
            sb.Append(Convert.ToBase64String(Encoding.UTF8.GetBytes(MsgNoteText), Base64FormattingOptions.InsertLineBreaks)).Append(vbCrLf)
            For Each att In m_Attachments
                Dim sName As String = If(att.Name <> "", att.Name, Path.GetFileName(att.PathName))
                sb.Append("--").Append(boundary).Append(vbCrLf)
                sb.Append("Content-Type: application/octet-stream; name=""").Append(EncodeWord(sName)).Append("""").Append(vbCrLf)
                sb.Append("Content-Transfer-Encoding: base64").Append(vbCrLf)
                sb.Append("Content-Disposition: attachment; filename=""").Append(EncodeWord(sName)).Append("""").Append(vbCrLf).Append(vbCrLf)
                sb.Append(Convert.ToBase64String(File.ReadAllBytes(att.PathName), Base64FormattingOptions.InsertLineBreaks)).Append(vbCrLf)
            Next
            sb.Append("--").Append(boundary).Append("--").Append(vbCrLf)

            Directory.CreateDirectory(OutboxFolder())
            File.WriteAllText(Path.Combine(OutboxFolder(), DateTime.Now.ToString("yyyyMMdd-HHmmss-fff") & "-" & Guid.NewGuid().ToString("N").Substring(0, 8) & ".eml"), sb.ToString(), New UTF8Encoding(False))
        End Sub

        Private Sub AppendRecipients(sb As StringBuilder, sHeader As String, iRecipType As Integer)
            Dim lst As New List(Of String)
            For Each r In m_Recips
                If r.RecipType = iRecipType Then
                    lst.Add(If(r.DisplayName <> "" AndAlso r.DisplayName <> r.Address, """" & EncodeWord(r.DisplayName) & """ <" & r.Address & ">", "<" & r.Address & ">"))
                End If
            Next
            If lst.Count > 0 Then sb.Append(sHeader).Append(": ").Append(String.Join(", ", lst)).Append(vbCrLf)
        End Sub

        ''' <summary>Text outside ASCII becomes an RFC 2047 encoded word.</summary>
        Private Shared Function EncodeWord(s As String) As String
            For Each c As Char In s
                If AscW(c) > 126 OrElse AscW(c) < 32 Then Return "=?utf-8?B?" & Convert.ToBase64String(Encoding.UTF8.GetBytes(s)) & "?="
            Next
            Return s
        End Function
    End Class

End Namespace
