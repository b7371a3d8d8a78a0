Imports System.Windows.Forms

Module modErrorHandlerStatus

    ''' <summary>
    ''' Does nothing when called, so callers get no side effect from it.
    ''' </summary>
    Public Sub SetErrorHandlerStatus()
    End Sub

    Public Function GetErrorHandlerProgramVersion() As String
        Try
            ' Concatenating a Nothing VersionDisplay gives just the prefix, so the result shows
            ' whatever SetVerConfig stored.
            GetErrorHandlerProgramVersion = "Program: " & modVersionConfig.VerConfig.ProgramVersion.VersionDisplay
        Catch ex As Exception
            ' Any failure still returns a fixed version string instead of throwing.
            GetErrorHandlerProgramVersion = "Version: 0.0.0"
        End Try
    End Function
End Module
