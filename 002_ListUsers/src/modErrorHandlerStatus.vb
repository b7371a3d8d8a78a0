Module modErrorHandlerStatus
    Public Sub SetErrorHandlerStatus()

    End Sub

    Public Function GetErrorHandlerProgramVersion() As String
        Try
            ' Returns the version text shown in error reports.
            GetErrorHandlerProgramVersion = "Program: " & VerConfig.ProgramVersion.VersionDisplay
        Catch ex As Exception
            ' Any exception while reading the version falls back to this fixed text, so this
            ' method itself never throws.
            GetErrorHandlerProgramVersion = "Version: 0.0.0"
        End Try
    End Function

End Module
