Imports System.Reflection

''' <summary>
''' Windows that a program opens during a test: modal dialogs and message boxes in this process,
''' and windows of a program run as its own process (through xdotool).
''' </summary>
Friend Module TestWindows

    ''' <summary>
    ''' Runs action; each other window that opens meanwhile (message boxes, dialogs; not one of
    ''' mainFormType) is answered with answer (a message box's default when None) once its text
    ''' holds sWaitFor (or after 30 s). Returns their texts, one entry a window: its title, ": ",
    ''' then its message or its labels' and text boxes' texts.
    ''' </summary>
    Public Function DialogsShownDuring(action As Action, Optional answer As DialogResult = DialogResult.None, Optional sWaitFor As String = "", Optional mainFormType As Type = Nothing) As List(Of String)
        Dim lst As New List(Of String)
        Dim tmr As New Timer With {.Interval = 100}
        Dim mainForms As List(Of Form) = Application.OpenForms.Cast(Of Form).ToList()
        Dim giveUp As Date = Now.AddSeconds(30)
        AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                     If Not mainForms.Contains(f) AndAlso f.Visible AndAlso Not (mainFormType IsNot Nothing AndAlso mainFormType.IsInstanceOfType(f)) _
                                         AndAlso (WindowText(f).Contains(sWaitFor) OrElse Now > giveUp) Then
                                         lst.Add(f.Text & ": " & WindowText(f))
                                         If answer <> DialogResult.None Then f.DialogResult = answer
                                         f.Close()
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        Try
            action()
            Application.DoEvents()
        Finally
            tmr.Stop()
        End Try
        Return lst
    End Function

    ''' <summary>A message box's message, or the texts of a window's labels and text boxes.</summary>
    Public Function WindowText(c As Control) As String
        Dim fld As FieldInfo = c.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If fld IsNot Nothing Then Return CStr(fld.GetValue(c))
        Return String.Join(" ", ControlTexts(c))
    End Function

    Private Function ControlTexts(c As Control) As IEnumerable(Of String)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) If((TypeOf x Is Label OrElse TypeOf x Is TextBox) AndAlso x.Text <> "", {x.Text}, ControlTexts(x)))
    End Function

    ''' <summary>Runs xdotool (on the X display of the tests) and returns what it printed.</summary>
    Public Function Xdotool(sArgs As String) As String
        Using p As Process = Process.Start(New ProcessStartInfo("xdotool", sArgs) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
            Dim s As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return s
        End Using
    End Function

End Module
