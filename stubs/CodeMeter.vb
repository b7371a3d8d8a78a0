' Stand-in for the licence runtime's .NET API (namespace CodeMeter): the Api class with its Cm*
' calls and the option, handle and result types the main program names. The licence runtime
' cannot run here, so every call is answered from the containers file that the environment
' variable CODEMETER_CONTAINERS names (read anew on each call, see CodeMeterContainers.vb and
' containers.example.xml). It never grants a licence: every licence update it is handed is
' refused with an error code and text. Members exist only as far as the main program calls them;
' the option values are the numbers the main program passes, the member names are this
' stand-in's own.
Option Strict On

Imports System.Globalization
Imports System.IO
Imports System.Linq
Imports System.Text
Imports System.Xml.Linq

Namespace CodeMeter

#Region "Options"

    ''' <summary>Where an access looks for containers.</summary>
    Public Enum CmAccessOption As Integer
        ''' <summary>Containers of this machine only.</summary>
        Local = 0
        ''' <summary>Containers on LAN servers only (the one named by Servername, if set).</summary>
        Lan = 1
        ''' <summary>Both.</summary>
        LocalLan = 2
    End Enum

    ''' <summary>Which kinds of container CmGetBoxes lists.</summary>
    Public Enum CmGetBoxesOption As Integer
        AllContainers = 0
        ''' <summary>The dongles the runtime has found (option 1 in the main program).</summary>
        GetFromRuntime = 1
        ''' <summary>Activation containers (option 4 in the main program).</summary>
        ActivationContainers = 4
    End Enum

    Public Enum CmGetBoxContentsOption As Integer
        ''' <summary>One item per firm code, product code 0.</summary>
        FirmItems = 1
        ''' <summary>The product items of the handle's product code.</summary>
        ProductItems = 2
        ''' <summary>All product items of the firm code.</summary>
        AllProductItems = 3
    End Enum

    Public Enum CmGetInfoOption As Integer
        ''' <summary>CmEntryData(): the data items of the entry the handle addresses.</summary>
        EntryData = 4
        ''' <summary>CmNetInfoCluster(): seats per entry of every container the handle reaches.</summary>
        NetInfoCluster = 18
        ''' <summary>CmNetInfoUserExt(): the network users holding seats.</summary>
        NetInfoUser = 22
        ''' <summary>CmActLicenseInfo: what an activation container says about itself.</summary>
        ActLicenseInfo = 24
    End Enum

    Public Enum CmActLicenseControlOption As Integer
        ''' <summary>Hands the runtime a file: a template makes a new activation container; a
        ''' licence update is refused.</summary>
        ImportFile = 21
        ''' <summary>Writes an activation request into the caller's buffer.</summary>
        CreateRequest = 25
        ''' <summary>Removes a not yet answered (pending) activation container.</summary>
        RemovePendingRequest = 29
    End Enum

    Public Enum CmGetContextFileOption As Integer
        [Default] = 0
    End Enum

    ''' <summary>Error codes of CmGetLastErrorCode. 266 and 273 are the values the main program
    ''' tests for; the others are this stand-in's own.</summary>
    Public Enum ErrorCodes2 As Integer
        NoError = 0
        InvalidParameter = 105
        InvalidHandle = 106
        NoContainerFound = 200
        NoEntryFound = 201
        EntryExpired = 202
        ServerNotFound = 203
        NotAnActivationContainer = 210
        NoPendingRequest = 211
        BufferTooSmall = 212
        CannotWriteFile = 213
        ContainerAlreadyExists = 266
        TemplateNotForThisMachine = 273
        LicenseUpdateRefused = 280
    End Enum

#End Region

#Region "Access descriptions and handle"

    Public Class CmAccess
        ''' <summary>Access flags; the values are those the main program passes.</summary>
        <Flags>
        Public Enum [Option] As Integer
            [Default] = 0
            ''' <summary>One entry: firm and product code on a box.</summary>
            EntryAccess = &H100
            ''' <summary>Any entry of a firm code.</summary>
            FirmAccess = &H400
            ''' <summary>A box named by mask and serial.</summary>
            BoxAccess = &H10000
            ''' <summary>The runtime itself; needs no firm code.</summary>
            SubsystemAccess = &H80000
            ''' <summary>The containers that carry a firm code or box.</summary>
            ContainerAccess = &H100000
        End Enum

        Public Property Ctrl As [Option]
        Public Property FirmCode As UInteger
        Public Property ProductCode As UInteger
        Public Property FeatureCode As UInteger
        ''' <summary>Box to address (mask and serial; 0 means any).</summary>
        Public Property BoxInfo As CmBoxInfo
        Public Property Servername As String = ""
    End Class

    Public Class CmAccess2
        Public Property Ctrl As CmAccess.Option
        Public Property FirmCode As UInteger
        Public Property ProductCode As UInteger
        Public Property FeatureCode As UInteger
        ''' <summary>0 means any box mask.</summary>
        Public Property BoxMask As UShort
        ''' <summary>0 means any serial.</summary>
        Public Property SerialNumber As UInteger
        ''' <summary>LAN server to use; "" means every server.</summary>
        Public Property Servername As String = ""
    End Class

    ''' <summary>Handle of an access. It remembers how the access was made; each call on it
    ''' looks the containers up anew in the containers file.</summary>
    Public NotInheritable Class HCMSysEntry
        Private Shared nextId As Integer

        Friend ReadOnly Id As Integer
        Friend AccessOption As CmAccessOption
        Friend Ctrl As CmAccess.Option
        Friend FirmCode As UInteger
        Friend ProductCode As UInteger
        Friend FeatureCode As UInteger
        Friend BoxMask As UShort
        Friend SerialNumber As UInteger
        Friend ServerName As String = ""
        Friend Released As Boolean

        Friend Sub New()
            Id = Threading.Interlocked.Increment(nextId)
        End Sub

        Friend ReadOnly Property NamesServer As Boolean
            Get
                Return ServerName <> "" AndAlso Not IsLocalName(ServerName)
            End Get
        End Property

        Friend Shared Function IsLocalName(name As String) As Boolean
            Dim n As String = name.Trim().ToLowerInvariant()
            Return n = "" OrElse n = "localhost" OrElse n = "127.0.0.1" OrElse n = "::1" OrElse n = "." OrElse
                n = Environment.MachineName.ToLowerInvariant()
        End Function

        ''' <summary>Whether the access option and server name reach the container.</summary>
        Friend Function Reaches(c As StoredContainer) As Boolean
            Select Case AccessOption
                Case CmAccessOption.Local
                    Return c.IsLocal
                Case CmAccessOption.Lan
                    If ServerName = "" Then Return Not c.IsLocal
                    If Not NamesServer Then Return c.IsLocal ' this machine named as the server
                    Return String.Equals(c.Server, ServerName, StringComparison.OrdinalIgnoreCase)
                Case Else
                    If c.IsLocal Then Return True
                    If ServerName = "" Then Return True
                    Return String.Equals(c.Server, ServerName, StringComparison.OrdinalIgnoreCase)
            End Select
        End Function

        Friend Function MatchesBox(c As StoredContainer) As Boolean
            If BoxMask <> 0 AndAlso c.Mask <> BoxMask Then Return False
            If SerialNumber <> 0 AndAlso c.Serial <> SerialNumber Then Return False
            Return True
        End Function

        Friend Function MatchesEntry(e As StoredEntry) As Boolean
            If FirmCode <> 0 AndAlso e.FirmCode <> FirmCode Then Return False
            If ProductCode <> 0 AndAlso e.ProductCode <> ProductCode Then Return False
            If FeatureCode <> 0 AndAlso (e.FeatureMap And FeatureCode) <> FeatureCode Then Return False
            Return True
        End Function

        ''' <summary>Box, firm code and product code of the access all fit the container.</summary>
        Friend Function Matches(c As StoredContainer) As Boolean
            If Not MatchesBox(c) Then Return False
            If FirmCode <> 0 AndAlso Not c.HasFirm(FirmCode) Then Return False
            If ProductCode <> 0 AndAlso Not c.Entries.Any(Function(e) MatchesEntry(e)) Then Return False
            Return True
        End Function

        Public Overrides Function ToString() As String
            Return String.Format(CultureInfo.InvariantCulture,
                "HCMSysEntry #{0} ({1}{2}, firm code {3}, product code {4}, box {5}-{6}{7})",
                Id, AccessOption, If(ServerName <> "", " " & ServerName, ""), FirmCode, ProductCode,
                BoxMask, SerialNumber, If(Released, ", released", ""))
        End Function
    End Class

#End Region

#Region "Results"

    Public Class CmBoxInfo
        Public Property BoxMask As UShort
        Public Property SerialNumber As UInteger

        Public Overrides Function ToString() As String
            Return BoxMask.ToString(CultureInfo.InvariantCulture) & "-" & SerialNumber.ToString(CultureInfo.InvariantCulture)
        End Function
    End Class

    ''' <summary>A point in time counted in seconds since 2000-01-01 00:00 UTC; 0 means none.</summary>
    Public Class CmTime
        Private Shared ReadOnly Epoch As New DateTime(2000, 1, 1, 0, 0, 0, DateTimeKind.Utc)

        Public Property SecondsSince01_01_2000 As UInteger

        Public Function GetDateTime() As DateTime
            Return Epoch.AddSeconds(SecondsSince01_01_2000)
        End Function

        Friend Shared Function Seconds(utc As DateTime?) As UInteger
            If Not utc.HasValue OrElse utc.Value <= Epoch Then Return 0UI
            Dim s As Double = (utc.Value - Epoch).TotalSeconds
            If s >= UInteger.MaxValue Then Return UInteger.MaxValue
            Return CUInt(Math.Floor(s))
        End Function
    End Class

    Public Class CmBoxEntry2
        Public Property FirmCode As UInteger
        Public Property ProductCode As UInteger
        Public Property FeatureMap As UInteger
        ''' <summary>Network seats; 0 for a licence of one machine.</summary>
        Public Property LicenseQuantity As UInteger
        Public Property ExpirationTime As New CmTime
    End Class

    ''' <summary>One data item of an entry: text, stored as UTF-16 in Data; DataLen counts its
    ''' bytes.</summary>
    Public Class CmEntryData
        Public Property Data As Byte() = New Byte() {}
        Public Property DataLen As Integer
    End Class

    Public Class CmNetInfoCluster
        Public Property FirmCode As UInteger
        Public Property ProductCode As UInteger
        Public Property FeatureMap As UInteger
        Public Property Mask As UShort
        Public Property Serial As UInteger
        Public Property LicenseQuantity As UInteger
        Public Property UsedLicenses As UInteger
        Public Property FreeLicenses As UInteger
        ''' <summary>"" for this machine.</summary>
        Public Property ServerName As String = ""
    End Class

    Public Class CmCredential
        Public Property Username As String = ""
    End Class

    Public Class CmNetInfoUser
        Public Property ID As UInteger
        Public Property Mask As UShort
        Public Property Serial As UInteger
        Public Property FirmCode As UInteger
        Public Property ProductCode As UInteger
        Public Property FeatureMap As UInteger
        ''' <summary>768 is an ordinary seat, the mode the user list shows.</summary>
        Public Property AccessMode As UInteger
        Public Property ClientAddress As String = ""
    End Class

    Public Class CmNetInfoUserExt
        Inherits CmNetInfoUser
        Public Property Credential As New CmCredential
        ''' <summary>Seconds since 2000-01-01 00:00 UTC.</summary>
        Public Property LastAccessTime As UInteger
        ''' <summary>"" for this machine.</summary>
        Public Property ServerName As String = ""
    End Class

    Public Class CmActLicenseInfo
        Public Property ProductName As String = ""
        Public Property FirmCode As UInteger
        Public Property BoxMask As UShort
        Public Property SerialNumber As UInteger
        ''' <summary>False while the container waits for the answer to its request.</summary>
        Public Property IsActivated As Boolean
        Public Property TemplateName As String = ""
    End Class

    ''' <summary>Passed with CmActLicenseControl to ask for an activation request; after the call
    ''' Length holds the number of bytes written into the buffer.</summary>
    Public Class CmActRequest
        Public Property Length As Integer
    End Class

#End Region

    Public Class Api

        Private Shared lastCode As ErrorCodes2 = ErrorCodes2.NoError
        Private Shared lastText As String = ""
        Private Shared ReadOnly ErrorLock As New Object

#Region "Errors"

        ''' <summary>The error of the last failed call of any Api object (0 before any failure); a
        ''' call that succeeds leaves it as it was.</summary>
        Public Function CmGetLastErrorCode() As ErrorCodes2
            SyncLock ErrorLock
                Return lastCode
            End SyncLock
        End Function

        Public Function CmGetLastErrorText() As String
            SyncLock ErrorLock
                Return lastText
            End SyncLock
        End Function

        Private Shared Sub SetError(code As ErrorCodes2, text As String)
            SyncLock ErrorLock
                lastCode = code
                lastText = text
            End SyncLock
        End Sub

        ''' <summary>Sets the error and gives Nothing, for one-line failures.</summary>
        Private Shared Function Fail(Of T As Class)(code As ErrorCodes2, text As String) As T
            SetError(code, text)
            Return Nothing
        End Function

        Private Shared Function Usable(h As HCMSysEntry) As Boolean
            If h Is Nothing Then
                SetError(ErrorCodes2.InvalidHandle, "invalid handle: no handle given")
                Return False
            End If
            If h.Released Then
                SetError(ErrorCodes2.InvalidHandle, "invalid handle: the handle has been released")
                Return False
            End If
            Return True
        End Function

        ''' <summary>Reads the containers file; False (with the error set) when there is none.</summary>
        Private Shared Function Read(ByRef snap As ContainerSnapshot, Optional allowMissingFile As Boolean = False) As Boolean
            snap = ContainerStore.Load()
            If snap.FilePath = "" Then
                SetError(ErrorCodes2.NoContainerFound, "no container found: the setting " & ContainerStore.SettingName & " names no containers file")
                Return False
            End If
            If snap.Problem <> "" Then
                SetError(ErrorCodes2.NoContainerFound, "no container found: " & snap.Problem)
                Return False
            End If
            If Not snap.FileExists AndAlso Not allowMissingFile Then
                SetError(ErrorCodes2.NoContainerFound, "no container found: the containers file " & snap.FilePath & " does not exist")
                Return False
            End If
            Return True
        End Function

        ''' <summary>The containers the handle reaches and fits, local ones first.</summary>
        Private Shared Function Fitting(snap As ContainerSnapshot, h As HCMSysEntry) As List(Of StoredContainer)
            Return snap.Containers.Where(Function(c) h.Reaches(c) AndAlso h.Matches(c)).
                OrderBy(Function(c) If(c.IsLocal, 0, 1)).ToList()
        End Function

#End Region

#Region "Access and release"

        Public Function CmAccess(accessOption As CmAccessOption, access As Global.CodeMeter.CmAccess) As HCMSysEntry
            If access Is Nothing Then Return Fail(Of HCMSysEntry)(ErrorCodes2.InvalidParameter, "invalid parameter: no access description given")
            Dim mask As UShort = 0
            Dim serial As UInteger = 0
            If access.BoxInfo IsNot Nothing Then
                mask = access.BoxInfo.BoxMask
                serial = access.BoxInfo.SerialNumber
            End If
            Return Open(accessOption, access.Ctrl, access.FirmCode, access.ProductCode, access.FeatureCode, mask, serial, access.Servername)
        End Function

        Public Function CmAccess2(accessOption As CmAccessOption, access As Global.CodeMeter.CmAccess2) As HCMSysEntry
            If access Is Nothing Then Return Fail(Of HCMSysEntry)(ErrorCodes2.InvalidParameter, "invalid parameter: no access description given")
            Return Open(accessOption, access.Ctrl, access.FirmCode, access.ProductCode, access.FeatureCode, access.BoxMask, access.SerialNumber, access.Servername)
        End Function

        Private Shared Function Open(accessOption As CmAccessOption, ctrl As CmAccess.Option, firmCode As UInteger, productCode As UInteger,
                                     featureCode As UInteger, mask As UShort, serial As UInteger, server As String) As HCMSysEntry
            Dim h As New HCMSysEntry With {
                .AccessOption = accessOption, .Ctrl = ctrl, .FirmCode = firmCode, .ProductCode = productCode,
                .FeatureCode = featureCode, .BoxMask = mask, .SerialNumber = serial, .ServerName = If(server, "").Trim()}
            If accessOption = CmAccessOption.Local Then h.ServerName = ""

            ' An access that names no firm, product or box reaches the runtime itself; on this
            ' machine that works with an empty (or not yet made) containers file, so that a
            ' template can make the first container.
            Dim subsystem As Boolean = firmCode = 0 AndAlso productCode = 0 AndAlso mask = 0 AndAlso serial = 0
            Dim snap As ContainerSnapshot = Nothing
            If Not Read(snap, allowMissingFile:=subsystem) Then Return Nothing

            If accessOption <> CmAccessOption.Local Then
                If h.NamesServer AndAlso Not snap.KnowsServer(h.ServerName) Then
                    Return Fail(Of HCMSysEntry)(ErrorCodes2.ServerNotFound, "server not found: no licence server named " & h.ServerName & " answers")
                End If
                If accessOption = CmAccessOption.Lan AndAlso h.ServerName = "" AndAlso snap.Servers.Count = 0 Then
                    Return Fail(Of HCMSysEntry)(ErrorCodes2.ServerNotFound, "server not found: no licence server answers on the network")
                End If
            End If

            If subsystem Then
                Return h
            End If

            Dim reached As List(Of StoredContainer) = snap.Containers.Where(Function(c) h.Reaches(c) AndAlso h.MatchesBox(c)).ToList()
            Dim where As String = DescribeReach(h)
            If reached.Count = 0 Then
                If mask <> 0 OrElse serial <> 0 Then
                    Return Fail(Of HCMSysEntry)(ErrorCodes2.NoContainerFound, "no container found: box " & mask & "-" & serial & " is not " & where)
                End If
                Return Fail(Of HCMSysEntry)(ErrorCodes2.NoContainerFound, "no container found " & where)
            End If
            If firmCode <> 0 Then
                reached = reached.Where(Function(c) c.HasFirm(firmCode)).ToList()
                If reached.Count = 0 Then
                    Return Fail(Of HCMSysEntry)(ErrorCodes2.NoContainerFound, "no container found: none " & where & " holds firm code " & firmCode)
                End If
            End If
            If productCode <> 0 Then
                Dim entries As List(Of StoredEntry) = reached.SelectMany(Function(c) c.Entries).Where(Function(e) h.MatchesEntry(e)).ToList()
                If entries.Count = 0 Then
                    Return Fail(Of HCMSysEntry)(ErrorCodes2.NoEntryFound, "no entry found for firm code " & firmCode & ", product code " & productCode & " " & where)
                End If
                If entries.All(Function(e) e.IsExpired(DateTime.UtcNow)) Then
                    Return Fail(Of HCMSysEntry)(ErrorCodes2.EntryExpired, "the entry for firm code " & firmCode & ", product code " & productCode & " has expired")
                End If
            End If
            Return h
        End Function

        Private Shared Function DescribeReach(h As HCMSysEntry) As String
            Select Case h.AccessOption
                Case CmAccessOption.Local : Return "on this machine"
                Case CmAccessOption.Lan : Return If(h.ServerName = "", "on the network", "on server " & h.ServerName)
                Case Else : Return If(h.ServerName = "", "on this machine or the network", "on this machine or server " & h.ServerName)
            End Select
        End Function

        Public Function CmRelease(h As HCMSysEntry) As Boolean
            If Not Usable(h) Then Return False
            h.Released = True
            Return True
        End Function

        ''' <summary>The runtime's version: the containers file's runtimeVersion, else 1.0.0.0.</summary>
        Public Function CmGetVersion(Optional h As HCMSysEntry = Nothing) As Version
            If h IsNot Nothing AndAlso Not Usable(h) Then Return Nothing
            Dim snap As ContainerSnapshot = ContainerStore.Load()
            Return snap.RuntimeVersion
        End Function

#End Region

#Region "Boxes and entries"

        ''' <summary>The boxes the handle reaches and fits, of the kinds the option asks for.</summary>
        Public Function CmGetBoxes(h As HCMSysEntry, boxesOption As CmGetBoxesOption) As CmBoxInfo()
            If Not Usable(h) Then Return Nothing
            Dim snap As ContainerSnapshot = Nothing
            If Not Read(snap) Then Return Nothing
            Dim wanted As Integer = CInt(boxesOption)
            Dim boxes As List(Of StoredContainer) = Fitting(snap, h).Where(
                Function(c) wanted = 0 OrElse
                            (c.Kind = ContainerKind.Dongle AndAlso (wanted And 1) <> 0) OrElse
                            (c.Kind = ContainerKind.Activation AndAlso (wanted And 4) <> 0)).ToList()
            If boxes.Count = 0 Then Return Fail(Of CmBoxInfo())(ErrorCodes2.NoContainerFound, "no container found " & DescribeReach(h))
            Return boxes.Select(Function(c) New CmBoxInfo With {.BoxMask = c.Mask, .SerialNumber = c.Serial}).ToArray()
        End Function

        ''' <summary>The items of firm code firmCode (0: every firm) on the given box.</summary>
        Public Function CmGetBoxContents2(h As HCMSysEntry, contentsOption As CmGetBoxContentsOption, firmCode As UInteger, box As CmBoxInfo) As CmBoxEntry2()
            If Not Usable(h) Then Return Nothing
            If box Is Nothing Then Return Fail(Of CmBoxEntry2())(ErrorCodes2.InvalidParameter, "invalid parameter: no box given")
            Dim snap As ContainerSnapshot = Nothing
            If Not Read(snap) Then Return Nothing
            Dim c As StoredContainer = snap.Containers.FirstOrDefault(
                Function(x) h.Reaches(x) AndAlso x.Mask = box.BoxMask AndAlso x.Serial = box.SerialNumber)
            If c Is Nothing Then Return Fail(Of CmBoxEntry2())(ErrorCodes2.NoContainerFound, "no container found: box " & box.ToString() & " is not " & DescribeReach(h))

            Dim items As New List(Of CmBoxEntry2)
            If contentsOption = CmGetBoxContentsOption.FirmItems Then
                For Each fc In c.AllFirmCodes()
                    If firmCode = 0 OrElse fc = firmCode Then items.Add(New CmBoxEntry2 With {.FirmCode = fc})
                Next
            Else
                For Each e In c.Entries
                    If firmCode <> 0 AndAlso e.FirmCode <> firmCode Then Continue For
                    If contentsOption = CmGetBoxContentsOption.ProductItems AndAlso h.ProductCode <> 0 AndAlso e.ProductCode <> h.ProductCode Then Continue For
                    items.Add(ToBoxEntry(e))
                Next
            End If
            If items.Count = 0 Then Return Fail(Of CmBoxEntry2())(ErrorCodes2.NoEntryFound, "no entry found for firm code " & firmCode & " on box " & box.ToString())
            Return items.ToArray()
        End Function

        Private Shared Function ToBoxEntry(e As StoredEntry) As CmBoxEntry2
            Return New CmBoxEntry2 With {
                .FirmCode = e.FirmCode, .ProductCode = e.ProductCode, .FeatureMap = e.FeatureMap,
                .LicenseQuantity = e.Quantity,
                .ExpirationTime = New CmTime With {.SecondsSince01_01_2000 = CmTime.Seconds(e.Expires)}}
        End Function

#End Region

#Region "Information"

        ''' <summary>
        ''' EntryData (4) gives CmEntryData(), NetInfoCluster (18) CmNetInfoCluster(), NetInfoUser
        ''' (22) CmNetInfoUserExt() and ActLicenseInfo (24) a CmActLicenseInfo; Nothing on error.
        ''' The arrays are empty (not Nothing) when there is simply nothing to list.
        ''' </summary>
        Public Function CmGetInfo(h As HCMSysEntry, infoOption As CmGetInfoOption) As Object
            If Not Usable(h) Then Return Nothing
            Dim snap As ContainerSnapshot = Nothing
            If Not Read(snap) Then Return Nothing
            Select Case infoOption
                Case CmGetInfoOption.EntryData
                    Return EntryData(snap, h)
                Case CmGetInfoOption.NetInfoCluster
                    Return Clusters(snap, h)
                Case CmGetInfoOption.NetInfoUser
                    Return NetUsers(snap, h)
                Case CmGetInfoOption.ActLicenseInfo
                    Return ActInfo(snap, h)
                Case Else
                    Return Fail(Of Object)(ErrorCodes2.InvalidParameter, "invalid parameter: information option " & CInt(infoOption) & " is not served")
            End Select
        End Function

        Private Shared Function EntryData(snap As ContainerSnapshot, h As HCMSysEntry) As CmEntryData()
            If h.ProductCode = 0 Then Return Fail(Of CmEntryData())(ErrorCodes2.InvalidParameter, "invalid parameter: the handle addresses no product entry")
            Dim entry As StoredEntry = Fitting(snap, h).SelectMany(Function(c) c.Entries).FirstOrDefault(Function(e) h.MatchesEntry(e))
            If entry Is Nothing Then Return Fail(Of CmEntryData())(ErrorCodes2.NoEntryFound, "no entry found for firm code " & h.FirmCode & ", product code " & h.ProductCode)
            Return entry.Data.Select(Function(text) New CmEntryData With {.Data = Encoding.Unicode.GetBytes(text), .DataLen = text.Length * 2}).ToArray()
        End Function

        Private Shared Function Clusters(snap As ContainerSnapshot, h As HCMSysEntry) As CmNetInfoCluster()
            Dim lst As New List(Of CmNetInfoCluster)
            For Each c In snap.Containers.Where(Function(x) h.Reaches(x)).OrderBy(Function(x) If(x.IsLocal, 0, 1))
                For Each e In c.Entries.Where(Function(x) x.Quantity > 0)
                    Dim free As UInteger = c.FreeSeats(e)
                    lst.Add(New CmNetInfoCluster With {
                        .FirmCode = e.FirmCode, .ProductCode = e.ProductCode, .FeatureMap = e.FeatureMap,
                        .Mask = c.Mask, .Serial = c.Serial, .LicenseQuantity = e.Quantity,
                        .UsedLicenses = e.Quantity - free, .FreeLicenses = free, .ServerName = c.Server})
                Next
            Next
            Return lst.ToArray()
        End Function

        Private Shared Function NetUsers(snap As ContainerSnapshot, h As HCMSysEntry) As CmNetInfoUserExt()
            Dim lst As New List(Of CmNetInfoUserExt)
            For Each c In Fitting(snap, h)
                For Each u In c.Users
                    If h.FirmCode <> 0 AndAlso u.FirmCode <> h.FirmCode Then Continue For
                    If h.ProductCode <> 0 AndAlso u.ProductCode <> h.ProductCode Then Continue For
                    lst.Add(New CmNetInfoUserExt With {
                        .ID = u.Id, .Mask = c.Mask, .Serial = c.Serial, .FirmCode = u.FirmCode,
                        .ProductCode = u.ProductCode, .FeatureMap = u.FeatureMap, .AccessMode = u.AccessMode,
                        .ClientAddress = u.Address, .Credential = New CmCredential With {.Username = u.UserName},
                        .LastAccessTime = CmTime.Seconds(u.LastAccess), .ServerName = c.Server})
                Next
            Next
            Return lst.ToArray()
        End Function

        Private Shared Function ActInfo(snap As ContainerSnapshot, h As HCMSysEntry) As CmActLicenseInfo
            Dim fits As List(Of StoredContainer) = Fitting(snap, h)
            Dim c As StoredContainer = fits.FirstOrDefault(Function(x) x.Kind = ContainerKind.Activation)
            If c Is Nothing Then
                If fits.Count > 0 Then Return Fail(Of CmActLicenseInfo)(ErrorCodes2.NotAnActivationContainer, "not an activation container: " & fits(0).Describe)
                Return Fail(Of CmActLicenseInfo)(ErrorCodes2.NoContainerFound, "no container found " & DescribeReach(h))
            End If
            Return New CmActLicenseInfo With {
                .ProductName = c.ProductName, .FirmCode = If(c.AllFirmCodes().Count > 0, c.AllFirmCodes()(0), 0UI),
                .BoxMask = c.Mask, .SerialNumber = c.Serial, .IsActivated = Not c.IsPending, .TemplateName = c.TemplateName}
        End Function

#End Region

#Region "Context, request and updates"

        ''' <summary>Writes the context of the box the handle addresses (readable text: box, firm
        ''' codes, entries) to fileName. firmCodes limits it to those firm codes.</summary>
        Public Function CmGetRemoteContext(h As HCMSysEntry, fileName As String, contextOption As CmGetContextFileOption, firmCodes As UInteger()) As Boolean
            If Not Usable(h) Then Return False
            If String.IsNullOrEmpty(fileName) Then
                SetError(ErrorCodes2.InvalidParameter, "invalid parameter: no context file name given")
                Return False
            End If
            Dim snap As ContainerSnapshot = Nothing
            If Not Read(snap) Then Return False
            Dim wantedFirms As List(Of UInteger) = If(firmCodes, New UInteger() {}).Where(Function(f) f <> 0UI).ToList()
            Dim c As StoredContainer = Fitting(snap, h).FirstOrDefault(
                Function(x) wantedFirms.Count = 0 OrElse wantedFirms.Any(Function(f) x.HasFirm(f)))
            If c Is Nothing Then
                SetError(ErrorCodes2.NoContainerFound, "no container found " & DescribeReach(h) & If(wantedFirms.Count > 0, " with firm code " & String.Join(", ", wantedFirms), ""))
                Return False
            End If
            Dim text As String = DescribeForFile("Remote context", c, wantedFirms)
            Try
                File.WriteAllText(fileName, text, New UTF8Encoding(False))
            Catch ex As Exception
                SetError(ErrorCodes2.CannotWriteFile, "cannot write the context file " & fileName & ": " & ex.Message)
                Return False
            End Try
            Return True
        End Function

        ''' <summary>Refuses the update: this stand-in grants no licence.</summary>
        Public Function CmSetRemoteUpdate(h As HCMSysEntry, fileName As String) As Boolean
            If Not Usable(h) Then Return False
            Dim what As String = If(String.IsNullOrEmpty(fileName), "(no file)", fileName)
            If Not String.IsNullOrEmpty(fileName) AndAlso Not File.Exists(fileName) Then what &= " (file not found)"
            SetError(ErrorCodes2.LicenseUpdateRefused, "licence update refused: this licence runtime stand-in grants no licence; update file " & what)
            Return False
        End Function

        ''' <summary>ImportFile (21): a template (see CodeMeterTemplate.example.xml) adds a pending
        ''' activation container; anything else is a licence update and is refused.</summary>
        Public Function CmActLicenseControl(h As HCMSysEntry, controlOption As CmActLicenseControlOption, data As Byte()) As Boolean
            If Not Usable(h) Then Return False
            If controlOption <> CmActLicenseControlOption.ImportFile Then
                SetError(ErrorCodes2.InvalidParameter, "invalid parameter: licence control option " & CInt(controlOption) & " takes no file")
                Return False
            End If
            If data Is Nothing OrElse data.Length = 0 Then
                SetError(ErrorCodes2.InvalidParameter, "invalid parameter: no file data given")
                Return False
            End If
            Dim template As XElement = ReadTemplate(data)
            If template Is Nothing Then
                SetError(ErrorCodes2.LicenseUpdateRefused, "licence update refused: this licence runtime stand-in grants no licence (the file is not a container template)")
                Return False
            End If
            Return ImportTemplate(h, template)
        End Function

        ''' <summary>CreateRequest (25): writes the activation request of the container the
        ''' handle addresses into buffer as UTF-8 text; the rest of the buffer is zeroed.</summary>
        Public Function CmActLicenseControl(h As HCMSysEntry, controlOption As CmActLicenseControlOption, request As CmActRequest, buffer As Byte()) As Boolean
            If Not Usable(h) Then Return False
            If controlOption <> CmActLicenseControlOption.CreateRequest Then
                SetError(ErrorCodes2.InvalidParameter, "invalid parameter: licence control option " & CInt(controlOption) & " makes no request")
                Return False
            End If
            If buffer Is Nothing Then
                SetError(ErrorCodes2.InvalidParameter, "invalid parameter: no buffer given")
                Return False
            End If
            Dim snap As ContainerSnapshot = Nothing
            If Not Read(snap) Then Return False
            Dim c As StoredContainer = ActivationContainer(snap, h)
            If c Is Nothing Then Return False
            Dim bytes As Byte() = Encoding.UTF8.GetBytes(DescribeForFile("Activation request", c, New List(Of UInteger)))
            If bytes.Length > buffer.Length Then
                SetError(ErrorCodes2.BufferTooSmall, "buffer too small: the request needs " & bytes.Length & " bytes, the buffer holds " & buffer.Length)
                Return False
            End If
            Array.Copy(bytes, buffer, bytes.Length)
            Array.Clear(buffer, bytes.Length, buffer.Length - bytes.Length)
            If request IsNot Nothing Then request.Length = bytes.Length
            Return True
        End Function

        ''' <summary>RemovePendingRequest (29): removes the pending activation container the
        ''' handle addresses (from the containers file). value is not used.</summary>
        Public Function CmActLicenseControl(h As HCMSysEntry, controlOption As CmActLicenseControlOption, value As UInteger) As Boolean
            If Not Usable(h) Then Return False
            If controlOption <> CmActLicenseControlOption.RemovePendingRequest Then
                SetError(ErrorCodes2.InvalidParameter, "invalid parameter: licence control option " & CInt(controlOption) & " is not served")
                Return False
            End If
            Dim snap As ContainerSnapshot = Nothing
            If Not Read(snap) Then Return False
            Dim c As StoredContainer = ActivationContainer(snap, h)
            If c Is Nothing Then Return False
            If Not c.IsPending Then
                SetError(ErrorCodes2.NoPendingRequest, "no pending request: " & c.Describe & " is activated")
                Return False
            End If
            Dim problem As String = ""
            Dim gone As Integer = ContainerStore.RemoveContainers(
                Function(x) x.IsPending AndAlso x.Serial = c.Serial AndAlso String.Equals(x.Server, c.Server, StringComparison.OrdinalIgnoreCase), problem)
            If gone = 0 Then
                SetError(ErrorCodes2.CannotWriteFile, If(problem <> "", problem, "the container " & c.Describe & " could not be removed"))
                Return False
            End If
            Return True
        End Function

        Private Shared Function ActivationContainer(snap As ContainerSnapshot, h As HCMSysEntry) As StoredContainer
            Dim fits As List(Of StoredContainer) = Fitting(snap, h)
            Dim c As StoredContainer = fits.FirstOrDefault(Function(x) x.Kind = ContainerKind.Activation)
            If c Is Nothing Then
                If fits.Count > 0 Then
                    SetError(ErrorCodes2.NotAnActivationContainer, "not an activation container: " & fits(0).Describe)
                Else
                    SetError(ErrorCodes2.NoContainerFound, "no container found " & DescribeReach(h))
                End If
            End If
            Return c
        End Function

        ''' <summary>The template's root element, or Nothing when the data is no template.</summary>
        Private Shared Function ReadTemplate(data As Byte()) As XElement
            Try
                Dim text As String = Encoding.UTF8.GetString(data).Trim(ChrW(&HFEFF), ChrW(0), " "c, ControlChars.Cr, ControlChars.Lf, ControlChars.Tab)
                If Not text.StartsWith("<", StringComparison.Ordinal) Then Return Nothing
                Dim root As XElement = XDocument.Parse(text).Root
                If root Is Nothing OrElse Not String.Equals(root.Name.LocalName, "ActivationTemplate", StringComparison.OrdinalIgnoreCase) Then Return Nothing
                Return root
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        Private Shared Function ImportTemplate(h As HCMSysEntry, template As XElement) As Boolean
            Dim firmCode As UInteger
            Try
                firmCode = ContainerStore.ParseUInt(ContainerStore.Attr(template, "firmCode"), "firmCode")
            Catch ex As FormatException
                SetError(ErrorCodes2.InvalidParameter, "invalid template: " & ex.Message)
                Return False
            End Try
            If firmCode = 0 Then
                SetError(ErrorCodes2.InvalidParameter, "invalid template: it names no firm code")
                Return False
            End If
            Dim snap As ContainerSnapshot = Nothing
            If Not Read(snap, allowMissingFile:=True) Then Return False

            ' A template bound to a real machine does not take on a virtual one, and the other way
            ' round; the containers file says which this machine is.
            Dim binding As String = ContainerStore.Attr(template, "binding").ToLowerInvariant()
            If (binding = "physical" AndAlso snap.VirtualMachine) OrElse (binding = "vm" AndAlso Not snap.VirtualMachine) Then
                SetError(ErrorCodes2.TemplateNotForThisMachine, "the template is for " & If(binding = "vm", "a virtual", "a physical") & " machine; this machine is " & If(snap.VirtualMachine, "virtual", "physical"))
                Return False
            End If

            Dim server As String = If(h.NamesServer, h.ServerName, "")
            Dim productName As String = ContainerStore.Attr(template, "productName")
            Dim templateName As String = ContainerStore.Attr(template, "name")
            If templateName = "" Then templateName = productName

            ' A pending container from the same template is already there: nothing new is made.
            Dim existing As StoredContainer = snap.Containers.FirstOrDefault(
                Function(c) c.IsPending AndAlso c.HasFirm(firmCode) AndAlso c.TemplateName = templateName AndAlso
                            String.Equals(c.Server, server, StringComparison.OrdinalIgnoreCase))
            If existing IsNot Nothing Then
                SetError(ErrorCodes2.ContainerAlreadyExists, "container already exists: " & existing.Describe)
                Return False
            End If

            Dim serials As IEnumerable(Of UInteger) = snap.Containers.Where(Function(c) c.Mask = ContainerStore.PendingMask).Select(Function(c) c.Serial)
            Dim serial As UInteger = Math.Max(1000001UI, If(serials.Any(), serials.Max() + 1UI, 0UI))
            Dim created As New StoredContainer With {
                .Kind = ContainerKind.Activation, .Mask = ContainerStore.PendingMask, .Serial = serial, .Server = server,
                .ProductName = productName, .TemplateName = templateName, .Created = DateTime.UtcNow}
            created.FirmCodes.Add(firmCode)
            Dim problem As String = ""
            If Not ContainerStore.AddContainer(created, problem) Then
                SetError(ErrorCodes2.CannotWriteFile, problem)
                Return False
            End If
            Return True
        End Function

        ''' <summary>Readable text of a container's data, for context and request files.</summary>
        Private Shared Function DescribeForFile(title As String, c As StoredContainer, firms As List(Of UInteger)) As String
            Dim inv As CultureInfo = CultureInfo.InvariantCulture
            Dim sb As New StringBuilder
            sb.AppendLine(title & " of the licence runtime stand-in (container data only; it carries no licence)")
            sb.AppendLine("Created (UTC): " & DateTime.UtcNow.ToString("yyyy-MM-dd HH:mm:ss", inv))
            sb.AppendLine("Container: " & c.Describe)
            sb.AppendLine("Box mask: " & c.Mask.ToString(inv))
            sb.AppendLine("Serial number: " & c.Serial.ToString(inv))
            If c.Kind = ContainerKind.Activation Then
                sb.AppendLine("State: " & If(c.IsPending, "waiting for activation", "activated"))
                If c.ProductName <> "" Then sb.AppendLine("Product name: " & c.ProductName)
                If c.TemplateName <> "" Then sb.AppendLine("Template: " & c.TemplateName)
            End If
            Dim shownFirms As List(Of UInteger) = c.AllFirmCodes().Where(Function(f) firms.Count = 0 OrElse firms.Contains(f)).ToList()
            sb.AppendLine("Firm codes: " & If(shownFirms.Count = 0, "none", String.Join(", ", shownFirms)))
            Dim entries As List(Of StoredEntry) = c.Entries.Where(Function(e) shownFirms.Contains(e.FirmCode)).ToList()
            If entries.Count = 0 Then
                sb.AppendLine("Entries: none")
            Else
                For Each e In entries
                    sb.AppendLine(String.Format(inv, "Entry: firm code {0}, product code {1}, feature map {2}, licence quantity {3}, expires {4}",
                        e.FirmCode, e.ProductCode, e.FeatureMap, e.Quantity,
                        If(e.Expires.HasValue, e.Expires.Value.ToString("yyyy-MM-dd", inv), "never")))
                Next
            End If
            Return sb.ToString()
        End Function

#End Region

    End Class

End Namespace
