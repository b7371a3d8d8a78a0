Module modGlobalRoutines

    Public Sub EndProgramAbruptly()
        Try

        Finally
            ' Terminates the whole process immediately, reusing whatever exit code is currently
            ' set.
            System.Environment.Exit(System.Environment.ExitCode)
        End Try
    End Sub
End Module
