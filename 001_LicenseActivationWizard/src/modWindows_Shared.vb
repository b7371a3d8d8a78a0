#Region " Option Statements "

Option Explicit On
Option Strict On

#End Region

#Region " Imports "

Imports Microsoft.Win32
Imports System.Management
Imports System.Runtime.InteropServices

#End Region


Friend Module modWindows_Shared

#Region " Constants "

   Public Const PROCESS_NAME_OUTLOOK As String = "outlook"

#End Region

   ''' <summary>
   ''' IsWindowsOS compares members with &gt;=, so they must stay in release order from oldest to
   ''' newest; a member placed out of order would break every same-or-newer check.
   ''' </summary>
   Public Enum eWindowsOS
      WinXP
      WinVista
      Win7
      Win8
      Win8_1
      Win10
      Win11
   End Enum

   ''' <summary>
   ''' Returns TRUE if the Windows OS running is the same as OR newer than the passed Windows OS
   ''' </summary>
   ''' <returns>Boolean</returns>
   Public Function IsWindowsOS(ByVal _WindowsOS As eWindowsOS,
                               ByVal bSameOrNewer As Boolean) As Boolean

      Try

         Dim ThisComputersWindowsOS As eWindowsOS

         ThisComputersWindowsOS = GetWindowsOS()

         ' With bSameOrNewer set, a Win10 machine asked about Win7 gives Win10 >= Win7, which is
         ' True; without it, only an exact match counts.
         If bSameOrNewer Then
            Return (ThisComputersWindowsOS >= _WindowsOS)
         Else
            Return (ThisComputersWindowsOS = _WindowsOS)
         End If

      Catch ex As Exception
         ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
         ' On failure the machine is treated as the oldest version, matching GetWindowsOS's
         ' fallback, so the result is True only when the caller asked about WinXP.
         Return (_WindowsOS = eWindowsOS.WinXP)
      End Try

   End Function

   Public Function GetWindowsOS() As eWindowsOS

      Try

         Dim oVerInfo As OperatingSystem

         ' On .NET Framework this version comes from the Windows version API, which can report 6.2
         ' on later Windows unless the application manifest declares support for them, so the
         ' mapping below depends on the manifest.
         oVerInfo = Environment.OSVersion

         If oVerInfo.Platform = PlatformID.Win32NT Then

            Select Case oVerInfo.Version.Major

               Case 5
                  Return eWindowsOS.WinXP

               ' Major version 6 covers four releases, told apart by the minor number.
               Case 6

                  If oVerInfo.Version.Minor = 0 Then
                     Return eWindowsOS.WinVista
                  ElseIf oVerInfo.Version.Minor = 1 Then
                     Return eWindowsOS.Win7
                  ElseIf oVerInfo.Version.Minor = 2 Then
                     Return eWindowsOS.Win8
                  ElseIf oVerInfo.Version.Minor = 3 Then
                     Return eWindowsOS.Win8_1
                  Else
                     Return eWindowsOS.Win8
                  End If

               Case 10

                  ' Windows 11 still reports major version 10, so the build number splits them:
                  ' build 22621 gives Win11 and build 19045 gives Win10.
                  If oVerInfo.Version.Build >= 22000 Then
                     Return eWindowsOS.Win11
                  Else
                     Return eWindowsOS.Win10
                  End If

            End Select

         End If

         ' Any other platform or major version, such as 4 or 11, reports WinXP, the lowest member.
         Return eWindowsOS.WinXP

      Catch ex As Exception
         ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
         Return eWindowsOS.WinXP
      End Try

   End Function

   Public Function GetWindowsOSNumBits() As Integer

      Try

         ' This reflects the operating system, not the process, so a 32-bit build of this program
         ' on 64-bit Windows still gets 64.
         If Environment.Is64BitOperatingSystem Then
            Return 64
         Else
            Return 32
         End If

      Catch ex As Exception
         ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
         Return 32
      End Try

   End Function

   Public Function IsRemoteTerminalSession(ByRef strSessionDescription As String) As Boolean

      Try

         ' Cleared first, so a False result always leaves an empty description.
         strSessionDescription = ""

         ' True inside a Remote Desktop session; that case is checked before any process scan.
         If SystemInformation.TerminalServerSession Then
            strSessionDescription = "Remote Desktop Session"
            Return True
         End If

         ' Entries are name fragments matched case-insensitively against every running process
         ' name, and the first hit wins; the matching fragment, not the process name, becomes the
         ' description.
         Dim lsOfRTSessionProcessNames As New List(Of String)

         lsOfRTSessionProcessNames.Add("VNC Server")

         Dim lsOfRunningProcesses As List(Of String) = GetListOfRunningProcessNames()

         For Each StrProcessName As String In lsOfRunningProcesses
            For Each strProcess As String In lsOfRTSessionProcessNames

               ' Both sides are uppercased, so a process named "xvnc server" gives "XVNC SERVER",
               ' which contains "VNC SERVER" and matches.
               If StrProcessName.ToUpper.Contains(strProcess.ToUpper) Then
                  strSessionDescription = strProcess
                  Return True
               End If

            Next

         Next

         Return False

      Catch ex As Exception
         ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
      End Try

   End Function

   ''' <summary>
   ''' Returns names without the file extension, with one entry per process, so a program running
   ''' twice appears twice.
   ''' </summary>
   Public Function GetListOfRunningProcessNames() As List(Of String)

      Try

         Dim lsOfRunningProcesses As New List(Of Process)
         Dim lsOfProcessNames As New List(Of String)

         lsOfRunningProcesses = Diagnostics.Process.GetProcesses().ToList

         For Each psProcess As Process In lsOfRunningProcesses
            lsOfProcessNames.Add(psProcess.ProcessName)
         Next

         Return lsOfProcessNames

      Catch ex As Exception
         ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
         ' An empty list on failure means callers' loops simply find nothing.
         Return New List(Of String)
      End Try

   End Function

   Public Function ActivateRunningProcessWindow(ByVal ProcessName As String) As Boolean

      Try

         Dim myProcesses() As Process

         ' Expects the name without ".exe" and can return several processes, or none.
         myProcesses = System.Diagnostics.Process.GetProcessesByName(ProcessName)

         ' The loop returns after its first pass, so only the first process found is activated; an
         ' empty array skips the loop and the function returns False.
         For ProcessCtr As Integer = 0 To myProcesses.Length - 1
            ' AppActivate finds the window by its title text, not by process ID.
            AppActivate(myProcesses(ProcessCtr).MainWindowTitle.ToString)
            Return True
         Next

      Catch ex As Exception
         ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
      End Try

   End Function

   Public Function GetWindowsUserName() As String

      Try
         Return Environment.UserName
      Catch ex As Exception
         ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
         Return "UserName name not available"
      End Try

   End Function

   Public Function GetWindowsMachineName() As String

      Try
         Return Environment.MachineName
      Catch ex As Exception
         ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
         Return "MachineName name not available"
      End Try

   End Function

   Public Function IsWindowsUserAnAdministrator() As Boolean

      Try
         Return My.User.IsInRole(ApplicationServices.BuiltInRole.Administrator)
      Catch ex As Exception
         ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
         Return False
      End Try

   End Function

   Public Function IsActiveForm(ByVal frm As Form) As Boolean

      Try
         ' A reference comparison; Form.ActiveForm is Nothing while this application is not in the
         ' foreground, so the result is False then.
         Return Form.ActiveForm Is frm
      Catch ex As Exception
         ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
      End Try

   End Function

   Public Sub SetFormInitialSize(ByRef frm As Form,
                                 ByVal _DesiredSize As Size,
                                 Optional ByVal bSetWindowStateNormal As Boolean = True,
                                 Optional ByVal UseThisScaleFactor As Double = 0.0,
                                 Optional ByVal _MinimumSize As Size = Nothing)

      Try

         ' Uses the screen that holds the largest part of the form, so the form should already be
         ' placed before this is called.
         Dim curScreen As Screen = Screen.FromControl(frm)

         ' The desired size is passed through ScaleImageSizeForWindowsDpi with UseThisScaleFactor
         ' before any comparison with the screen.
         Dim ScaledThisScreenSize As Size = ScaleImageSizeForWindowsDpi(_DesiredSize, UseThisScaleFactor)

         ' If either scaled dimension reaches the working area, the whole working area is used: on
         ' a 1920x1040 working area a scaled 1500x1100 gives 1920x1040, so the width is replaced
         ' too.
         If curScreen.WorkingArea.Width <= ScaledThisScreenSize.Width OrElse
            curScreen.WorkingArea.Height <= ScaledThisScreenSize.Height Then
            frm.Size = curScreen.WorkingArea.Size
         Else
            frm.Size = ScaledThisScreenSize
         End If

         ' The default Nothing is a 0x0 Size, so a minimum is applied only when the caller passes
         ' a non-empty size.
         If _MinimumSize <> Nothing Then

            Dim ScaledThisMinimumSize As Size = ScaleImageSizeForWindowsDpi(_MinimumSize, UseThisScaleFactor)

            ' The minimum goes through the same scaling and is capped by the working area in the
            ' same way as the size.
            If curScreen.WorkingArea.Width <= ScaledThisMinimumSize.Width OrElse
               curScreen.WorkingArea.Height <= ScaledThisMinimumSize.Height Then
               frm.MinimumSize = curScreen.WorkingArea.Size
            Else
               frm.MinimumSize = ScaledThisMinimumSize
            End If

         End If

         If bSetWindowStateNormal Then
            frm.WindowState = FormWindowState.Normal
         End If

      Catch ex As Exception
         ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
      End Try

   End Sub

   ''' <summary>
   ''' Determines if THIS .EXE already has a process ID assigned to it... 
   ''' ...meaning it is already running.
   ''' </summary>
   Public Function PrevInstance() As Boolean

      Try

         ' UBound is the count minus one, so > 0 means at least two processes share this name,
         ' this one included; same-named processes of other users or sessions also count.
         If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) > 0 Then
            Return True
         Else
            Return False
         End If

      Catch ex As Exception
         ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
         ' When the check fails the program is treated as already running.
         Return True
      End Try

   End Function

   Public Enum eCountryNameFormat
      DisplayName
      ThreeLetterISORegion
      TwoLetterISORegionName
   End Enum

   Public Function GetWindowsCountryName(ByVal CountryNameFormat As eCountryNameFormat) As String

      Try

         ' RegionInfo needs a specific culture name such as "en-US"; a neutral name such as "en"
         ' throws, and the catch then returns "".
         Dim info As New System.Globalization.RegionInfo(Globalization.CultureInfo.CurrentCulture.Name)

         Select Case CountryNameFormat

            Case eCountryNameFormat.ThreeLetterISORegion
               Return info.ThreeLetterISORegionName

            Case eCountryNameFormat.TwoLetterISORegionName
               Return info.TwoLetterISORegionName

            ' DisplayName and any other value return the localized country name.
            Case Else
               Return info.DisplayName

         End Select

      Catch ex As Exception
         ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
         Return ""
      End Try

   End Function

   Public Function IsWebView2Installed() As Boolean

      Try

         ' The machine-wide install is read from the 32-bit registry view under WOW6432Node, and
         ' the per-user install from the current user's hive.
         Const WebView2GUID_WOW3264Node As String = "SOFTWARE\WOW6432Node\Microsoft\EdgeUpdate\Clients\{F3017226-FE2A-4295-8BDF-00C3A9A7E4C5}"
         Const WebView2GUID_CurrentUser_ As String = "Software\Microsoft\EdgeUpdate\Clients\{F3017226-FE2A-4295-8BDF-00C3A9A7E4C5}"

         Dim pv As String = ReadRegistry(RegistryHive.LocalMachine, WebView2GUID_WOW3264Node, "pv", "")

         ' A version string "pv" counts as an install only if it is non-empty and does not start
         ' with "0.0.0"; the machine-wide entry is checked before the per-user one.
         If pv <> "" AndAlso
            Not pv.StartsWith("0.0.0") Then
            Return True
         End If

         pv = ReadRegistry(RegistryHive.CurrentUser, WebView2GUID_CurrentUser_, "pv", "")

         If pv <> "" AndAlso
            Not pv.StartsWith("0.0.0") Then
            Return True
         End If

         Return False

      Catch ex As Exception
         ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
      End Try

   End Function

   Public Sub CheckWindowsIsRunninginTabletMode(ByVal ProgramName As String)

      ' The Tablet Mode check runs only on Windows 10 or later.
      If IsWindowsOS(eWindowsOS.Win10, True) Then

         If WindowsIsRunninginTabletMode() Then
            MsgBox("Windows is running in Tablet Mode." & vbCrLf & vbCrLf & ProgramName & " does not support Tablet Mode." & vbCrLf & vbCrLf & "Turn off Tablet Mode, then run " & ProgramName & "." & vbCrLf & vbCrLf & ProgramName & " will terminate", MsgBoxStyle.Critical, VerConfig.DisplayName)
            ' Called after the user dismisses the message box, so the program stops only once the
            ' message has been seen.
            EndProgramAbruptly()
         End If

      End If

   End Sub

   Public Function WindowsIsRunninginTabletMode() As Boolean

      ' Registry.GetValue returns 0 when the value is missing and Nothing when the key is missing,
      ' and CBool turns both into False; with no Try block here, other errors reach the caller.
      Return CBool(Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Microsoft\Windows\CurrentVersion\ImmersiveShell", "TabletMode", 0))

   End Function

   ''' <summary>
   ''' Windows 32-bit OS and 64-bit Windows 7 computers 
   ''' will cease to be supported starting at the end of December 31, 2021.
   ''' </summary>
   Public Sub SupportEndingforWin32bitAndWin7()

      Try

         Dim eWinOS As eWindowsOS = GetWindowsOS()
         Dim lWin_NumBits As Integer = GetWindowsOSNumBits()

         ' Either condition alone triggers the warning: a 32-bit Windows 10 machine shows "Win10
         ' 32-bit", with the enum name and two spaces before the bit count.
         If eWinOS = eWindowsOS.Win7 OrElse lWin_NumBits = 32 Then
            MsgBox("This machine is running on " & eWinOS.ToString & Space(2) & lWin_NumBits.ToString & "-bit" & vbCrLf _
                  & vbCrLf _
                  & "On Dec 31, 2021, support ended for the following:" & vbCrLf _
                  & vbCrLf _
                  & " •  Windows 32-bit" & vbCrLf _
                  & " •  Windows 7 64-bit",
                  MsgBoxStyle.Exclamation,
                  "Support Ended for 32-bit and Windows 7 64-bit")
         End If

      Catch ex As Exception
         ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
      End Try

   End Sub

End Module
