Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs ListUsers as its start does, in this process, with the licence runtime stand-in serving a
''' copy of stubs/containers.example.xml.
''' </summary>
Friend Module Harness

    Public ReadOnly TestFolder As String = Path.Combine(Path.GetTempPath(), "ListUsersTests")
    Public ReadOnly ContainersFile As String = Path.Combine(TestFolder, "containers.xml")

    ''' <summary>
    ''' Writes the example containers file, then runs the start (MyApplication's Startup handler)
    ''' once: it loads the language table, which a second load in one process would refuse.
    ''' </summary>
    Public Sub EnsureStarted()
        Directory.CreateDirectory(TestFolder)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "stubs", "containers.example.xml"), ContainersFile, True)
        Environment.SetEnvironmentVariable("CODEMETER_CONTAINERS", ContainersFile)
        If VerConfig.DisplayName = "" Then
            GetType(Global.ListUsers.My.MyApplication).GetMethod("MyApplication_Startup", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(New Global.ListUsers.My.MyApplication, {Nothing, Nothing})
        End If
    End Sub

    ''' <summary>Shows the list, with the container "mask-serial" in use (as on the command line).</summary>
    Public Function ShowList(Optional sMaskSerial As String = "0-0") As frmMain
        EnsureStarted()
        WibuUsedBoxInfo = New CodeMeter.CmBoxInfo With {.BoxMask = CUShort(sMaskSerial.Split("-"c)(0)), .SerialNumber = CUInt(sMaskSerial.Split("-"c)(1))}
        Dim frm As New frmMain
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

End Module
