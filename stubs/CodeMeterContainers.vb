' Stand-in for the licence runtime's own store of containers: the dongles and activation
' containers it serves, locally and on LAN servers, with their entries and the network users
' holding seats. The licence runtime is not available here, so its containers are read from an
' XML file named by the environment variable CODEMETER_CONTAINERS (see containers.example.xml
' beside this file). The file is read anew on every call, so a changed file shows at once.
' Only template imports (a new, not yet activated container) and removals of such containers
' are written back to it; no licence is ever added.
Option Strict On

Imports System.Globalization
Imports System.IO
Imports System.Linq
Imports System.Xml.Linq

Namespace CodeMeter

    Friend Enum ContainerKind
        Dongle
        Activation
    End Enum

    ''' <summary>One container (dongle or activation container) as the file describes it.</summary>
    Friend NotInheritable Class StoredContainer
        Public Kind As ContainerKind
        Public Mask As UShort
        Public Serial As UInteger
        ''' <summary>"" for a container on this machine, else the LAN server that serves it.</summary>
        Public Server As String = ""
        Public ProductName As String = ""
        Public TemplateName As String = ""
        Public Created As DateTime?
        Public ReadOnly FirmCodes As New List(Of UInteger)
        Public ReadOnly Entries As New List(Of StoredEntry)
        Public ReadOnly Users As New List(Of StoredUser)

        Public ReadOnly Property IsLocal As Boolean
            Get
                Return Server = ""
            End Get
        End Property

        ''' <summary>An activation container made from a template whose request is not answered
        ''' yet carries the temporary box mask 32767 (the main program looks for that value).</summary>
        Public ReadOnly Property IsPending As Boolean
            Get
                Return Kind = ContainerKind.Activation AndAlso Mask = ContainerStore.PendingMask
            End Get
        End Property

        Public Function AllFirmCodes() As List(Of UInteger)
            Dim lst As New List(Of UInteger)(FirmCodes)
            For Each e In Entries
                If Not lst.Contains(e.FirmCode) Then lst.Add(e.FirmCode)
            Next
            Return lst
        End Function

        Public Function HasFirm(firmCode As UInteger) As Boolean
            Return AllFirmCodes().Contains(firmCode)
        End Function

        Public Function UsersOf(entry As StoredEntry) As List(Of StoredUser)
            Return Users.Where(Function(u) u.FirmCode = entry.FirmCode AndAlso u.ProductCode = entry.ProductCode).ToList()
        End Function

        ''' <summary>Each network user listed for the entry holds one seat.</summary>
        Public Function FreeSeats(entry As StoredEntry) As UInteger
            Dim used As Integer = UsersOf(entry).Count
            If used >= entry.Quantity Then Return 0UI
            Return CUInt(entry.Quantity - used)
        End Function

        Public ReadOnly Property Describe As String
            Get
                Dim kindText As String = If(Kind = ContainerKind.Dongle, "dongle", "activation container")
                Dim where As String = If(IsLocal, "local", "on server " & Server)
                Return kindText & " " & Mask.ToString(CultureInfo.InvariantCulture) & "-" &
                    Serial.ToString(CultureInfo.InvariantCulture) & " (" & where & ")"
            End Get
        End Property
    End Class

    Friend NotInheritable Class StoredEntry
        Public FirmCode As UInteger
        Public ProductCode As UInteger
        Public FeatureMap As UInteger
        ''' <summary>Number of network seats; 0 is a licence for this machine only.</summary>
        Public Quantity As UInteger
        ''' <summary>UTC; Nothing when the entry does not expire.</summary>
        Public Expires As DateTime?
        Public ReadOnly Data As New List(Of String)

        Public Function IsExpired(nowUtc As DateTime) As Boolean
            Return Expires.HasValue AndAlso Expires.Value <= nowUtc
        End Function
    End Class

    Friend NotInheritable Class StoredUser
        Public Id As UInteger
        Public FirmCode As UInteger
        Public ProductCode As UInteger
        Public FeatureMap As UInteger
        Public Address As String = ""
        Public UserName As String = ""
        Public LastAccess As DateTime?
        Public AccessMode As UInteger = ContainerStore.DefaultAccessMode
    End Class

    ''' <summary>What one reading of the containers file gave.</summary>
    Friend NotInheritable Class ContainerSnapshot
        ''' <summary>"" when the setting is not set.</summary>
        Public FilePath As String = ""
        Public FileExists As Boolean
        ''' <summary>"" when the file was read without trouble.</summary>
        Public Problem As String = ""
        Public RuntimeVersion As Version = ContainerStore.DefaultRuntimeVersion
        Public VirtualMachine As Boolean
        Public ReadOnly Containers As New List(Of StoredContainer)
        ''' <summary>Every LAN server known: those named by Server elements and by containers.</summary>
        Public ReadOnly Servers As New List(Of String)

        Public Function KnowsServer(name As String) As Boolean
            Return Servers.Any(Function(s) String.Equals(s, name, StringComparison.OrdinalIgnoreCase))
        End Function
    End Class

    Friend NotInheritable Class ContainerStore

        Public Const SettingName As String = "CODEMETER_CONTAINERS"
        Public Const PendingMask As UShort = 32767
        Public Const DefaultAccessMode As UInteger = 768
        Public Shared ReadOnly DefaultRuntimeVersion As New Version(1, 0, 0, 0)

        Private Shared ReadOnly FileLock As New Object

        Private Sub New()
        End Sub

        Public Shared Function SettingPath() As String
            Dim p As String = Environment.GetEnvironmentVariable(SettingName)
            If p Is Nothing Then Return ""
            Return p.Trim()
        End Function

        ''' <summary>Reads the containers file anew.</summary>
        Public Shared Function Load() As ContainerSnapshot
            Dim snap As New ContainerSnapshot
            snap.FilePath = SettingPath()
            If snap.FilePath = "" Then Return snap
            SyncLock FileLock
                snap.FileExists = File.Exists(snap.FilePath)
                If Not snap.FileExists Then Return snap
                Try
                    Dim doc As XDocument = XDocument.Load(snap.FilePath)
                    Dim root As XElement = doc.Root
                    Dim v As String = Attr(root, "runtimeVersion")
                    If v <> "" Then snap.RuntimeVersion = Version.Parse(v)
                    snap.VirtualMachine = ParseBool(Attr(root, "virtualMachine"))
                    For Each el In Children(root, "Server")
                        AddServer(snap, Attr(el, "name"))
                    Next
                    For Each el In Children(root, "Container")
                        Dim c As StoredContainer = ParseContainer(el)
                        snap.Containers.Add(c)
                        If Not c.IsLocal Then AddServer(snap, c.Server)
                    Next
                Catch ex As Exception
                    snap.Containers.Clear()
                    snap.Servers.Clear()
                    snap.Problem = "the containers file " & snap.FilePath & " cannot be read: " & ex.Message
                End Try
            End SyncLock
            Return snap
        End Function

        Private Shared Sub AddServer(snap As ContainerSnapshot, name As String)
            If name <> "" AndAlso Not snap.KnowsServer(name) Then snap.Servers.Add(name)
        End Sub

        ''' <summary>Appends a container to the file (making the file if it does not exist yet).</summary>
        Public Shared Function AddContainer(c As StoredContainer, ByRef problem As String) As Boolean
            problem = ""
            Dim path As String = SettingPath()
            If path = "" Then
                problem = "no containers file: the setting " & SettingName & " is not set"
                Return False
            End If
            SyncLock FileLock
                Try
                    Dim doc As XDocument
                    If File.Exists(path) Then
                        doc = XDocument.Load(path)
                    Else
                        doc = New XDocument(New XElement("Containers"))
                    End If
                    doc.Root.Add(ToElement(c))
                    doc.Save(path)
                    Return True
                Catch ex As Exception
                    problem = "the containers file " & path & " cannot be written: " & ex.Message
                    Return False
                End Try
            End SyncLock
        End Function

        ''' <summary>Takes out of the file every container that the test picks; gives how many.</summary>
        Public Shared Function RemoveContainers(pick As Func(Of StoredContainer, Boolean), ByRef problem As String) As Integer
            problem = ""
            Dim path As String = SettingPath()
            If path = "" OrElse Not File.Exists(path) Then
                problem = "no containers file"
                Return 0
            End If
            SyncLock FileLock
                Try
                    Dim doc As XDocument = XDocument.Load(path)
                    Dim doomed As List(Of XElement) = Children(doc.Root, "Container").Where(Function(el) pick(ParseContainer(el))).ToList()
                    For Each el In doomed
                        el.Remove()
                    Next
                    If doomed.Count > 0 Then doc.Save(path)
                    Return doomed.Count
                Catch ex As Exception
                    problem = "the containers file " & path & " cannot be changed: " & ex.Message
                    Return 0
                End Try
            End SyncLock
        End Function

        Private Shared Function ParseContainer(el As XElement) As StoredContainer
            Dim c As New StoredContainer
            Dim kind As String = Attr(el, "kind").ToLowerInvariant()
            Select Case kind
                Case "dongle", "stick", "hardware", ""
                    c.Kind = ContainerKind.Dongle
                Case "activation", "act", "software"
                    c.Kind = ContainerKind.Activation
                Case Else
                    Throw New FormatException("unknown container kind '" & kind & "'")
            End Select
            c.Mask = CUShort(ParseUInt(Attr(el, "mask"), "mask"))
            c.Serial = ParseUInt(Attr(el, "serial"), "serial")
            c.Server = Attr(el, "server")
            c.ProductName = Attr(el, "productName")
            c.TemplateName = Attr(el, "template")
            c.Created = ParseDate(Attr(el, "created"))
            For Each f In Children(el, "Firm")
                Dim fc As UInteger = ParseUInt(Attr(f, "code"), "Firm code")
                If Not c.FirmCodes.Contains(fc) Then c.FirmCodes.Add(fc)
            Next
            For Each en In Children(el, "Entry")
                Dim e As New StoredEntry
                e.FirmCode = ParseUInt(Attr(en, "firmCode"), "firmCode")
                e.ProductCode = ParseUInt(Attr(en, "productCode"), "productCode")
                e.FeatureMap = ParseUInt(Attr(en, "featureMap"), "featureMap")
                e.Quantity = ParseUInt(Attr(en, "quantity"), "quantity")
                e.Expires = ParseDate(Attr(en, "expires"))
                For Each d In Children(en, "Data")
                    e.Data.Add(d.Value)
                Next
                c.Entries.Add(e)
            Next
            For Each us In Children(el, "User")
                Dim u As New StoredUser
                u.Id = ParseUInt(Attr(us, "id"), "id")
                u.ProductCode = ParseUInt(Attr(us, "productCode"), "productCode")
                Dim fcText As String = Attr(us, "firmCode")
                If fcText <> "" Then
                    u.FirmCode = ParseUInt(fcText, "firmCode")
                Else
                    ' Without a firm code the user belongs to the entry of its product code.
                    Dim pc As UInteger = u.ProductCode
                    Dim owner As StoredEntry = c.Entries.FirstOrDefault(Function(x) x.ProductCode = pc)
                    If owner IsNot Nothing Then
                        u.FirmCode = owner.FirmCode
                    ElseIf c.AllFirmCodes().Count > 0 Then
                        u.FirmCode = c.AllFirmCodes()(0)
                    End If
                End If
                Dim fmText As String = Attr(us, "featureMap")
                If fmText <> "" Then
                    u.FeatureMap = ParseUInt(fmText, "featureMap")
                Else
                    Dim pc As UInteger = u.ProductCode
                    Dim owner As StoredEntry = c.Entries.FirstOrDefault(Function(x) x.ProductCode = pc)
                    If owner IsNot Nothing Then u.FeatureMap = owner.FeatureMap
                End If
                u.Address = Attr(us, "address")
                u.UserName = Attr(us, "name")
                u.LastAccess = ParseDate(Attr(us, "lastAccess"))
                Dim am As String = Attr(us, "accessMode")
                If am <> "" Then u.AccessMode = ParseUInt(am, "accessMode")
                c.Users.Add(u)
            Next
            Return c
        End Function

        Private Shared Function ToElement(c As StoredContainer) As XElement
            Dim el As New XElement("Container",
                New XAttribute("kind", If(c.Kind = ContainerKind.Dongle, "Dongle", "Activation")),
                New XAttribute("mask", c.Mask),
                New XAttribute("serial", c.Serial))
            If c.Server <> "" Then el.Add(New XAttribute("server", c.Server))
            If c.ProductName <> "" Then el.Add(New XAttribute("productName", c.ProductName))
            If c.TemplateName <> "" Then el.Add(New XAttribute("template", c.TemplateName))
            If c.Created.HasValue Then el.Add(New XAttribute("created", c.Created.Value.ToString("yyyy-MM-ddTHH:mm:ssZ", CultureInfo.InvariantCulture)))
            For Each fc In c.FirmCodes
                el.Add(New XElement("Firm", New XAttribute("code", fc)))
            Next
            For Each e In c.Entries
                Dim en As New XElement("Entry",
                    New XAttribute("firmCode", e.FirmCode),
                    New XAttribute("productCode", e.ProductCode),
                    New XAttribute("featureMap", e.FeatureMap),
                    New XAttribute("quantity", e.Quantity))
                If e.Expires.HasValue Then en.Add(New XAttribute("expires", e.Expires.Value.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)))
                For Each d In e.Data
                    en.Add(New XElement("Data", d))
                Next
                el.Add(en)
            Next
            Return el
        End Function

#Region "Reading helpers"

        ''' <summary>An attribute's value, its name matched without regard to case; "" if absent.</summary>
        Friend Shared Function Attr(el As XElement, name As String) As String
            If el Is Nothing Then Return ""
            For Each a In el.Attributes()
                If String.Equals(a.Name.LocalName, name, StringComparison.OrdinalIgnoreCase) Then Return a.Value.Trim()
            Next
            Return ""
        End Function

        Friend Shared Function Children(el As XElement, name As String) As IEnumerable(Of XElement)
            If el Is Nothing Then Return Enumerable.Empty(Of XElement)()
            Return el.Elements().Where(Function(x) String.Equals(x.Name.LocalName, name, StringComparison.OrdinalIgnoreCase))
        End Function

        Friend Shared Function ParseUInt(text As String, what As String) As UInteger
            If text = "" Then Return 0UI
            Dim value As UInteger
            If text.StartsWith("0x", StringComparison.OrdinalIgnoreCase) Then
                If UInteger.TryParse(text.Substring(2), NumberStyles.HexNumber, CultureInfo.InvariantCulture, value) Then Return value
            ElseIf UInteger.TryParse(text, NumberStyles.Integer, CultureInfo.InvariantCulture, value) Then
                Return value
            End If
            Throw New FormatException(what & " '" & text & "' is not a whole number from 0 to 4294967295")
        End Function

        Friend Shared Function ParseBool(text As String) As Boolean
            Select Case text.ToLowerInvariant()
                Case "true", "1", "yes" : Return True
                Case Else : Return False
            End Select
        End Function

        ''' <summary>ISO 8601 date or date and time, taken as UTC when it names no zone.</summary>
        Friend Shared Function ParseDate(text As String) As DateTime?
            If text = "" OrElse text.Equals("never", StringComparison.OrdinalIgnoreCase) Then Return Nothing
            Return DateTime.Parse(text, CultureInfo.InvariantCulture,
                                  DateTimeStyles.AssumeUniversal Or DateTimeStyles.AdjustToUniversal)
        End Function

#End Region

    End Class

End Namespace
