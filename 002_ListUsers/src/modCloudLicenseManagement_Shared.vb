Imports System.DirectoryServices.AccountManagement
Imports System.IO
Imports System.Text

Module modCloudLicenseManagement_Shared

    ''' <summary>
    ''' Only directory groups whose names start with this prefix are kept by
    ''' GetUserGroupsGivenUserName, so other memberships never decide which licence applies.
    ''' </summary>
    Private Const SG_PREFIX As String = "SG_"

    ''' <summary>
    ''' Every PrincipalContext in this module is opened against the domain of the current machine or
    ''' user, so licence data and group membership come from the directory and not from local
    ''' accounts.
    ''' </summary>
    Private ctxTypeDomain As ContextType = ContextType.Domain

    ''' <summary>
    ''' Shared between calls: GetAllActiveRdsUsers clears and refills this list and then returns
    ''' this same list object, so a list a caller already holds is changed by the next call.
    ''' </summary>
    Private lstActiveUser As New List(Of String)
    ''' <summary>
    ''' Gathers raw output lines from every server queried in parallel; it is written only inside
    ''' SyncLock in P_OutputDataReceived, because List(Of T) is not thread-safe.
    ''' </summary>
    Private lstQwinstaInfo As New List(Of String)


    ''' <summary>
    ''' ToString on these members gives the XML element names that
    ''' GetLicenseInfoGivenUserNameAndUserGroup reads from the description text, so renaming a
    ''' member changes which element is read.
    ''' </summary>
    Private Enum eCloudLicenseConfig
        MaxUsers
        ExpiresDate
        Company
        FSID
        OptiPro
        PrintLogo
    End Enum

    ''' <summary>
    ''' Returns True only when licence data was found and the group's active session count is at or
    ''' below MaxUsers; on any exception ErrorHandler logs it and the function returns the default
    ''' False.
    ''' </summary>
    Public Function GetCloudLicense(ByVal UserName As String,
                                    ByRef CloudLicense As stCloudLicense,
                                    ByVal bDisplayMsgIfMaxUsersExceeded As Boolean) As Boolean
        Try

            Dim bReturn As Boolean = False
            ' Sessions are collected before the group lookup, so all servers are queried even when
            ' no licence is found later.
            Dim lstAllActiveRdsUsers = GetAllActiveRdsUsers()


            ' Only the first matching group counts; with no matching group the name stays empty,
            ' and the user is then licensed as a single user from their own description.
            Dim lstUserGroupsGivenUserName = GetUserGroupsGivenUserName(UserName)
            Dim strFirstUserGroupGivenUserName As String = ""
            If lstUserGroupsGivenUserName.Count > 0 Then
                strFirstUserGroupGivenUserName = lstUserGroupsGivenUserName(0)
            End If

            If GetLicenseInfoGivenUserNameAndUserGroup(UserName, strFirstUserGroupGivenUserName, CloudLicense) Then
                'Get list of active users that are in the same group as UserName
                Dim lstUserGroupActiveUsers As List(Of String) = GetUserGroupActiveUsersGivenListOfUserNames(UserName, strFirstUserGroupGivenUserName, lstAllActiveRdsUsers)

                CloudLicense.ActiveUsers = lstUserGroupActiveUsers.Count
                ' FreeUsers goes negative when the limit is exceeded, e.g. MaxUsers 5 with 7
                ' active users gives -2.
                CloudLicense.FreeUsers = CloudLicense.LicenseParams.MaxUsers - CloudLicense.ActiveUsers
                CloudLicense.UserName = UserName
                CloudLicense.UserGroup = strFirstUserGroupGivenUserName
                CloudLicense.lstUserGroupActiveUsers = lstUserGroupActiveUsers
                CloudLicense.bIsAdmin = CloudUserIsAdmin(UserName)
                CloudLicense.bListUsers = FeatureSetAllowsCloudListUsers(CloudLicense.LicenseParams.FeatureSetId)

                With CloudLicense.LicenseParams
                    If bDisplayMsgIfMaxUsersExceeded Then
                        If lstUserGroupActiveUsers.Count > .MaxUsers Then
                            'Display msg if max users exceeded
                            MsgBox("Max users exceeded [" & .MaxUsers & "]" & vbNewLine & vbNewLine &
                                   "Active users:" & vbNewLine & vbNewLine &
                                   Space(3) & String.Join(vbNewLine & Space(3), lstUserGroupActiveUsers))
                        End If
                    End If

                    ' The check is inclusive: with MaxUsers 5, exactly 5 active users still
                    ' returns True, and 6 returns False.
                    bReturn = lstUserGroupActiveUsers.Count <= .MaxUsers
                End With

            End If

            Return bReturn

        Catch ex As Exception
            ErrorHandler()
        End Try

    End Function

    ''' <summary>
    ''' Compares case-insensitively by upper-casing both sides, so "Admin" also counts; a null name
    ''' throws, which is logged, and the function returns False.
    ''' </summary>
    Public Function CloudUserIsAdmin(ByVal UserName As String) As Boolean
        Try

            Return UserName.ToUpper = "admin".ToUpper

        Catch ex As Exception
            ErrorHandler()
        End Try

    End Function

    ''' <summary>
    ''' Resets every field to empty, zero or False and gives the active user list a new empty list,
    ''' so no values from an earlier lookup remain.
    ''' </summary>
    Public Sub InitCloudLicense(ByRef CloudLicense As stCloudLicense)
        Try

            CloudLicense = Nothing

            CloudLicense.ActiveUsers = 0
            CloudLicense.FreeUsers = 0
            CloudLicense.UserName = ""
            CloudLicense.UserGroup = ""
            CloudLicense.lstUserGroupActiveUsers = New List(Of String)
            CloudLicense.bIsAdmin = False
            CloudLicense.bListUsers = False
            With CloudLicense.LicenseParams
                .ParamsXml = ""
                .Company = ""
                .MaxUsers = 0
                .FeatureSetId = ""
                .PrintLogoImage = ""
                .OptimizerPro = False
                .ExpiresDate = 0
            End With

        Catch ex As Exception
            ErrorHandler()
        End Try

    End Sub

    ''' <summary>
    ''' Only feature sets 001, 002 and 003 return True; any other value, including an empty one,
    ''' falls through to the default False.
    ''' </summary>
    Private Function FeatureSetAllowsCloudListUsers(ByVal FeatureSet As String) As Boolean
        Try

            Select Case FeatureSet
                Case "003", "002", "001"
                    FeatureSetAllowsCloudListUsers = True
            End Select

        Catch ex As Exception
            ErrorHandler()
        End Try

    End Function

    ''' <summary>
    ''' Fills LicenseParams from the XML held in a directory Description field and returns True only
    ''' when both FeatureSetId is set and MaxUsers is above zero.
    ''' </summary>
    Private Function GetLicenseInfoGivenUserNameAndUserGroup(ByVal UserName As String,
                                                ByVal UserGroupName As String,
                                                ByRef CloudLicense As stCloudLicense) As Boolean
        Try

            ' The reset comes first so that a missing user, group or description leaves empty
            ' values and makes the function return False.
            InitCloudLicense(CloudLicense)

            Dim bIsSingleUser As Boolean
            ' An empty group name means the user belongs to no matching group, so the licence is
            ' read from the user's own account.
            bIsSingleUser = UserGroupName = ""

            Using ctx As PrincipalContext = New PrincipalContext(ctxTypeDomain)

                If bIsSingleUser Then
                    'Set CloudLicense.LicenseParams from user description field
                    Using usr As UserPrincipal = UserPrincipal.FindByIdentity(ctx, UserName)
                        If usr IsNot Nothing Then
                            If usr.Description IsNot Nothing Then
                                CloudLicense.LicenseParams.ParamsXml = usr.Description
                            End If
                        End If
                    End Using
                Else
                    'Set CloudLicense.LicenseParams from user group description field
                    Using grp As GroupPrincipal = GroupPrincipal.FindByIdentity(ctx, UserGroupName)
                        If grp IsNot Nothing Then
                            If grp.Description IsNot Nothing Then
                                CloudLicense.LicenseParams.ParamsXml = grp.Description
                            End If
                        End If

                    End Using
                End If

                With CloudLicense.LicenseParams
                    If .ParamsXml <> "" Then

                        If bIsSingleUser Then
                            'MaxUsers for a user is 1
                            .MaxUsers = 1
                        Else
                            ' Only group licences read MaxUsers from the XML; a single user is
                            ' always fixed at 1 above.
                            GetXmlValue(.ParamsXml, eCloudLicenseConfig.MaxUsers.ToString, .MaxUsers, False, False, False, False, False, "")
                        End If
                        GetXmlValue(.ParamsXml, eCloudLicenseConfig.Company.ToString, .Company, False, False, False, False, False, "")
                        GetXmlValue(.ParamsXml, eCloudLicenseConfig.FSID.ToString, .FeatureSetId, False, False, False, False, False, "")
                        GetXmlValue(.ParamsXml, eCloudLicenseConfig.OptiPro.ToString, .OptimizerPro, False, False, False, False, False, "")
                        GetXmlValue(.ParamsXml, eCloudLicenseConfig.PrintLogo.ToString, .PrintLogoImage, False, False, False, False, False, "")
                        GetXmlValue(.ParamsXml, eCloudLicenseConfig.ExpiresDate.ToString, .ExpiresDate, False, False, False, True, False, "")

                    End If
                    ' Example: a group description whose MaxUsers is 5 and FSID is "002" returns
                    ' True, while a missing FSID or MaxUsers of 0 returns False even if the other
                    ' values were read.
                    Return .FeatureSetId <> "" AndAlso .MaxUsers > 0
                End With

            End Using

        Catch ex As Exception
            ErrorHandler()
        End Try

    End Function

    ''' <summary>
    ''' Looks up the user's groups in the domain and, by default, keeps only names starting with
    ''' SG_PREFIX; on failure it shows a message and returns what it has collected so far.
    ''' </summary>
    Private Function GetUserGroupsGivenUserName(ByVal UserName As String,
                                                Optional ByVal bOnlyCalvaTroUserGroups As Boolean = True) As List(Of String)
        Dim lstUserGroups As New List(Of String)

        Try


            Using ctx As PrincipalContext = New PrincipalContext(ctxTypeDomain)

                Using usr As UserPrincipal = UserPrincipal.FindByIdentity(ctx, UserName)

                    If usr IsNot Nothing Then

                        lstUserGroups.AddRange(usr.GetGroups.Select(Function(x) x.Name).ToList)

                    End If
                End Using


            End Using

            If bOnlyCalvaTroUserGroups Then
                ' Runs backwards so that RemoveAt does not shift the items still to be checked; a
                ' forward loop would skip the item after each removal.
                For iGroup As Integer = lstUserGroups.Count - 1 To 0 Step -1
                    ' StartsWith with a single string argument is case-sensitive, so a group named
                    ' "sg_x" is removed.
                    If Not lstUserGroups(iGroup).StartsWith(SG_PREFIX) Then
                        lstUserGroups.RemoveAt(iGroup)

                    End If
                Next

            End If

            Return lstUserGroups

        Catch ex As Exception
            MsgBox("Error: GetUserGroupsGivenUserName" & vbNewLine & vbNewLine &
                   "Context Type: " & ctxTypeDomain.ToString & vbNewLine &
                   "UserName: " & UserName & vbNewLine & vbNewLine &
                   ex.Message)
            Return lstUserGroups
        End Try


    End Function

    ''' <summary>
    ''' Keeps the active users who are members of the given group and returns them by
    ''' SamAccountName; with no group, the user alone counts as active, which matches the
    ''' single-user MaxUsers of 1.
    ''' </summary>
    Private Function GetUserGroupActiveUsersGivenListOfUserNames(ByVal UserName As String,
                                                                 ByVal UserGroupName As String,
                                                                 ByVal lstUserNames As List(Of String)) As List(Of String)
        Dim lstReturn As New List(Of String)

        Try

            If UserGroupName <> "" Then
                Using ctx As PrincipalContext = New PrincipalContext(ctxTypeDomain)
                    Using grp As GroupPrincipal = GroupPrincipal.FindByIdentity(ctx, UserGroupName)
                        For Each strUserName In lstUserNames
                            ' Each active session name is looked up again in the directory; names
                            ' not found there are left out of the count.
                            Using usr As UserPrincipal = UserPrincipal.FindByIdentity(ctx, strUserName)

                                If usr IsNot Nothing Then
                                    If grp.Members.Contains(usr) Then
                                        lstReturn.Add(usr.SamAccountName)
                                    End If
                                End If
                            End Using
                        Next
                    End Using
                End Using
            Else
                lstReturn.Add(UserName)
            End If

            Return lstReturn

        Catch ex As Exception
            MsgBox("Error: GetUserGroupActiveUsersGivenListOfUserNames: " & vbNewLine & vbNewLine & ex.Message)
            Return lstReturn
        End Try
    End Function

    ''' <summary>
    ''' Queries the session lists of the fixed servers in parallel, reads fixed-width columns from
    ''' the output and returns each distinct non-admin user that has an Active session.
    ''' </summary>
    Private Function GetAllActiveRdsUsers() As List(Of String)

        Try
            lstQwinstaInfo.Clear()


            Dim strAppServers As New List(Of String)(New String() {"AppServer-01", "AppServer-02", "AppServer-03"})

            Parallel.ForEach(strAppServers, Sub(strAppServer As String)

                                                ' Each call waits for its own process, so ForEach
                                                ' returns only when all servers have answered.
                                                GetQwinstaInfo_Task(strAppServer)
                                            End Sub)

            lstActiveUser.Clear()

            If lstQwinstaInfo.Count > 0 Then

                ' Column positions are taken from the first line collected, which is expected to
                ' be a header line, and are used for every line from every server.
                Dim iUserNameStartPos As Integer = lstQwinstaInfo(0).IndexOf("USERNAME")
                ' The username column ends three characters before the ID heading; for example,
                ' USERNAME at 19 and ID at 45 give Substring(19, 23).
                Dim iUserNameEndPos As Integer = lstQwinstaInfo(0).IndexOf("ID") - 3
                Dim iStateStartPos As Integer = lstQwinstaInfo(0).IndexOf("STATE")
                Dim iStateEndPos As Integer = lstQwinstaInfo(0).IndexOf("TYPE")
                Dim iDeviceStartPos As Integer = lstQwinstaInfo(0).IndexOf("DEVICE")

                For Each strLine As String In lstQwinstaInfo
                    ' Header lines are skipped, because every server contributes its own header.
                    If Not strLine.Contains("SESSIONNAME") Then

                        Dim strUserName As String = strLine.Substring(iUserNameStartPos, iUserNameEndPos - iUserNameStartPos).Trim
                        If strUserName <> "" Then
                            If strUserName.ToUpper <> "ADMIN" Then

                                Dim strState As String = strLine.Substring(iStateStartPos, iStateEndPos - iStateStartPos).Trim
                                If strState = "Active" Then
                                    ' A user with active sessions on two servers is counted only
                                    ' once.
                                    If Not lstActiveUser.Contains(strUserName) Then
                                        'Add active user
                                        lstActiveUser.Add(strUserName)
                                    End If
                                End If
                            End If
                        End If

                    End If
                Next

            End If

            Return lstActiveUser

        Catch ex As Exception
            ErrorHandler()

            MsgBox("Error: GetAllActiveRdsUsers" & vbNewLine & vbNewLine & ex.Message)

            Return lstActiveUser
        End Try

    End Function

    ''' <summary>
    ''' Runs the session query against one server and returns nothing directly; its output lines
    ''' reach lstQwinstaInfo through the event handlers.
    ''' </summary>
    Private Sub GetQwinstaInfo_Task(Optional ByVal strServerName As String = Nothing,
                                       Optional ByVal textEncoding As Encoding = Nothing)
        ' A 32-bit process on 64-bit Windows is redirected from System32 to SysWOW64, so Sysnative
        ' is used there to reach the native System32 folder.
        Dim sys = If(Environment.Is64BitOperatingSystem AndAlso Not Environment.Is64BitProcess,
                            "Sysnative", "System32")
        Dim exeName = "qwinsta.exe"
        Dim filename = Path.Combine(Environment.GetEnvironmentVariable("windir"), sys, exeName)

        Dim psi As New ProcessStartInfo(filename)
        Dim arguments As String
        arguments = "/server:" & strServerName
        psi.Arguments = arguments
        psi.CreateNoWindow = True
        If textEncoding IsNot Nothing Then
            psi.StandardErrorEncoding = textEncoding
            psi.StandardOutputEncoding = textEncoding
        End If
        psi.RedirectStandardError = True
        psi.RedirectStandardOutput = True
        psi.RedirectStandardInput = False
        psi.UseShellExecute = False
        psi.WindowStyle = ProcessWindowStyle.Hidden

        Using p As Process = New Process() With {.EnableRaisingEvents = True, .StartInfo = psi}
            AddHandler p.ErrorDataReceived, AddressOf P_ErrorDataReceived
            AddHandler p.OutputDataReceived, AddressOf P_OutputDataReceived
            p.Start()
            ' Asynchronous reading must begin after Start, and both streams are read so that a
            ' full pipe cannot block the process.
            p.BeginErrorReadLine()
            p.BeginOutputReadLine()
            ' The overload without a timeout also waits until the asynchronous output events have
            ' been handled, so every line is stored before the handlers are removed.
            p.WaitForExit()
            RemoveHandler p.ErrorDataReceived, AddressOf P_ErrorDataReceived
            RemoveHandler p.OutputDataReceived, AddressOf P_OutputDataReceived
        End Using



    End Sub

    Private Sub P_ErrorDataReceived(sender As Object, e As DataReceivedEventArgs)
        ' A null Data value marks the end of the stream and is ignored, as are empty lines.
        If String.IsNullOrEmpty(e.Data) Then Return

        MsgBox("Error: P_ErrorDataReceived" & vbNewLine & vbNewLine & e.Data)

    End Sub

    Private Sub P_OutputDataReceived(sender As Object, e As DataReceivedEventArgs)
        If String.IsNullOrEmpty(e.Data) Then Return

        ' Locked because several server processes raise this event at the same time.
        SyncLock lstQwinstaInfo
            lstQwinstaInfo.Add(e.Data)
        End SyncLock

        Return

    End Sub


    ''' <summary>
    ''' Repeats the replacement until no double space is left, since one pass only halves a run:
    ''' four spaces become two, then one.
    ''' </summary>
    Private Function StringRemoveExtraSpaces(ByVal str As String) As String
        Dim strReturn As String = str
        Do
            strReturn = strReturn.Replace(Space(2), Space(1))
        Loop While strReturn.Contains(Space(2))

        Return strReturn

    End Function
End Module
