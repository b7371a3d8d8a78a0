Module modGlobalRoutines
    ''' <summary>
    ''' Ends the whole process with End, run from the Finally block, so no caller code after this
    ''' call executes.
    ''' </summary>
    Public Sub EndProgramAbruptly()
        Try
        Finally
            End
        End Try
    End Sub

End Module
