' Lists licence users from a containers file into a grouped grid and checks rows, group captions,
' the selected record, refresh and the network search options. Rows flattens each record to five
' space-joined columns, and Captions reads each caption's drawn text and background colour, so
' assertions compare plain strings. The constructor switches dongle network search on and
' activation network search off before each test. The second class starts the built program as its
' own process and closes it through its window.
Imports CodeMeter
Imports Syncfusion.Grouping

Public Class ListUsersTests

    Public Sub New()
        EnsureStarted()
        ProgramOptions.CmDglNwSearchEnabled = True
        ProgramOptions.CmActNwSearchEnabled = False
    End Sub

    Private Function Rows(frm As frmMain) As List(Of String)
        ' Empty columns join to trailing spaces, so the activation container row, which has only
        ' its serial, becomes the serial plus four spaces.
        Return frm.ggcList.Table.Records.Select(Function(r) String.Join(" ", {"DGLSN", "No.", "ID", "UserName", "Address"}.Select(Function(c) CStr(r.GetValue(c))))).ToList()
    End Function

    ''' <summary>The caption of each group as it is drawn, with whether it is highlighted.</summary>
    Private Function Captions(frm As frmMain) As List(Of String)
        Dim lst As New List(Of String)
        With frm.ggcList
            For i As Integer = 0 To .Table.DisplayElements.Count - 1
                If .Table.DisplayElements(i).Kind = DisplayElementKind.Caption Then
                    ' Display element i is taken to be grid row i + 1; the last column holds the
                    ' caption text, and a SteelBlue background marks the highlighted group.
                    Dim style = .TableModel(i + 1, .TableModel.ColCount - 1)
                    lst.Add(style.Text & If(style.BackColor = Drawing.Color.SteelBlue, " (in use)", ""))
                End If
            Next
        End With
        Return lst
    End Function

    <Fact>
    Public Sub ListsUsersPerContainerProductAndSelectsTheContainerInUse()
        Using frm As frmMain = ShowList("3-1234567")
            Assert.Equal({"130-1000321    ", "3-1234567 1 4,9 anna 127.0.0.1", "3-1234567 2 7 ben 127.0.0.1", "3-2345678 1 12 carol 127.0.0.1"}, Rows(frm).OrderBy(Function(s) s))
            Dim lstCaptions = Captions(frm)
            Assert.Contains("SERVOsoft v4 DGLPRO   [DGL SN: 3-1234567]     Max. users: 5   Free: 2 (in use)", lstCaptions)
            ' The activation container has no users and comes after the dongles that have: its own feature set.
            Assert.Contains("SERVOsoft v4 ACTADVANCED   [ACT SN: 130-1000321]     Max. users: 3   Free: 3", lstCaptions)
            ' The third caption is counted but not checked by its text.
            Assert.Equal(3, lstCaptions.Count)
            Assert.Equal("anna", frm.ggcList.Table.CurrentRecord.GetValue("UserName"))
            Assert.Equal("anna", frm.ggcList.Table.SelectedRecords.Cast(Of SelectedRecord).Single().Record.GetValue("UserName"))
        End Using
    End Sub

    <Fact>
    Public Sub RefreshListsAgainAfterTheContainersChanged()
        Using frm As frmMain = ShowList()
            ' Renaming a user in the file shows that refresh reads the file again instead of
            ' keeping the first list.
            File.WriteAllText(ContainersFile, File.ReadAllText(ContainersFile).Replace("name=""ben""", "name=""bea"""))
            frm.btnRefresh.PerformClick()
            Assert.Contains("3-1234567 2 7 bea 127.0.0.1", Rows(frm))
        End Using
    End Sub

    <Fact>
    Public Sub NetworkSearchOptionIsSavedAndListsAgain()
        Using frm As frmMain = ShowList()
            frm.chkCmDglNwSearchEnabled.Checked = False
            Assert.DoesNotContain(Rows(frm), Function(s) s.StartsWith("3-2345678"))
            ' The default 1 would come back if nothing had been written, so "0" proves that
            ' unchecking the box saved the option.
            Assert.Equal("0", ReadRegistry(Microsoft.Win32.RegistryHive.CurrentUser, DEFAULT_REG_PATH, "CmDglNwSearch", 1))
        End Using
        ' The next start loads the saved options into the boxes.
        LoadOptions()
        Using frm As frmMain = ShowList()
            Assert.False(frm.chkCmDglNwSearchEnabled.Checked)
            frm.chkCmDglNwSearchEnabled.Checked = True
            Assert.Contains(Rows(frm), Function(s) s.StartsWith("3-2345678"))
        End Using
    End Sub

    <Fact>
    Public Sub MissingContainersFileGivesAnEmptyList()
        Using frm As frmMain = ShowList()
            File.Delete(ContainersFile)
            frm.btnRefresh.PerformClick()
            Assert.Empty(Rows(frm))
            Assert.True(frm.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub SearchListFollowsTheTwoNetworkOptions()
        ' Each entry becomes whether its firm code is the activation one, then its search place;
        ' for (True, False), with activation search on and dongle search off, that gives both
        ' local entries plus one activation Lan entry.
        Dim Search = Function(bAct As Boolean, bDgl As Boolean) String.Join(" ", GetCmLicenseSearchList(bAct, bDgl).Select(Function(t) (t.Item1 = CMACT_FIRM_CODE).ToString() & t.Item2.ToString()))
        Assert.Equal("FalseLocal TrueLocal", Search(False, False))
        Assert.Equal("FalseLocal FalseLan TrueLocal TrueLan", Search(True, True))
        Assert.Equal("FalseLocal TrueLocal TrueLan", Search(True, False))
    End Sub

End Class

Public Class ListUsersProgramTests

    ''' <summary>Also with a mask-serial that fits no box (taken as none): the start still labels the window.</summary>
    <Theory>
    <InlineData("3-1234567")>
    <InlineData("70000-1")>
    Public Sub CloseEndsTheProgram(sMaskSerial As String)
        EnsureStarted()
        ' MONO_IOMAP=all lets Mono resolve file paths regardless of case and separators.
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ListUsers.exe") & """ " & sMaskSerial) With {.UseShellExecute = False}
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        ' Windows with that name that this test process already shows are not the program's.
        Dim sSearch As String = "search --onlyvisible --name ""^" & GetMsg(1077) & "$"""
        ' Window ids printed before the start are excluded, and the empty string after the last
        ' newline is skipped below.
        Dim lstOthers As String() = Xdotool(sSearch).Split(ChrW(10))
        Using p As Process = Process.Start(psi)
            Dim sButton As String = Nothing
            Dim dtGiveUp As Date = Now.AddSeconds(60)
            While sButton Is Nothing AndAlso Not p.HasExited AndAlso Now < dtGiveUp
                Threading.Thread.Sleep(500)
                sButton = Xdotool(sSearch).Split(ChrW(10)).FirstOrDefault(Function(w) w <> "" AndAlso Not lstOthers.Contains(w))
            End While
            ' A program that shows no such window within 60 s is killed so it does not outlive the
            ' test.
            If sButton Is Nothing AndAlso Not p.HasExited Then p.Kill()
            Assert.NotNull(sButton)
            ' The list is filled while the window opens: the click waits until it stands.
            Threading.Thread.Sleep(3000)
            Xdotool("mousemove --window " & sButton & " 10 10 click 1")
            ' Clicking 10, 10 pixels inside the found window must end the process within 20 s with
            ' exit code 0.
            Assert.True(p.WaitForExit(20000))
            Assert.Equal(0, p.ExitCode)
        End Using
    End Sub

End Class
