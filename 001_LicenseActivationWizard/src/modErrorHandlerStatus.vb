''' <summary>
''' Builds the program version line used in error reports, returning a fixed zero version string
''' when reading the version configuration throws.
''' </summary>
Module modErrorHandlerStatus

    Public Sub SetErrorHandlerStatus()

    End Sub

    Public Function GetErrorHandlerProgramVersion() As String
        Dim strVersion As String
        Try
            strVersion = "Program: " & VerConfig.ProgramVersion.VersionDisplay
        Catch ex As Exception
            strVersion = "Version: 0.0.0"
        End Try
        Return strVersion
    End Function

End Module
