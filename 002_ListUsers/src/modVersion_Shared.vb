Module modVersion_Shared

    Public Sub GetProgramVersion(ByRef Version As stVersion, Optional VersionDisplayPostfix As String = "")

        Try

            Dim arrProgramVersions As String() = Application.ProductVersion.Split(".")

            Version.Major = CInt(arrProgramVersions(0))
            Version.Minor = CInt(arrProgramVersions(1))
            Version.Revision = CInt(arrProgramVersions(2))
            Version.Build = CInt(arrProgramVersions(3))
            Version.VersionDisplay = GetVersionDisplay(Version, True) & VersionDisplayPostfix

        Catch ex As Exception

            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)

        End Try

    End Sub

    Public Function GetVersionDisplay(Version As stVersion, bIncludeSmallV As Boolean, Optional bDateOnNewLine As Boolean = False, Optional bIncludeDate As Boolean = True) As String

        Try

            Dim versionDisplay As String = ""

            If bIncludeSmallV Then
                versionDisplay &= "v"
            End If

            versionDisplay &= Version.Major & "." & Version.Minor & "." & Version.Revision

            ' The date is appended only when ReleaseDate parses as a date. The separator is two
            ' spaces, or a line break when bDateOnNewLine is set, and the month name follows the
            ' current culture.
            If bIncludeDate AndAlso IsDate(Version.ReleaseDate) Then
                Dim sSpace As String = Space(2)
                If bDateOnNewLine Then
                    sSpace = vbNewLine
                End If
                versionDisplay &= sSpace & GetDateTimeFromString(Version.ReleaseDate, #12/30/1899#).ToString("MMM d, yyyy")
            End If

            Return versionDisplay

        Catch ex As Exception

            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)

            Return ""

        End Try

    End Function

    Public Sub ExtractVersionFromString(strVersion As String, ByRef Version As stVersion)

        Try

            ' Every v is stripped, upper or lower case, so "V2.10.3" becomes "2.10.3" and yields
            ' Major 2, Minor 10 and Revision 3, leaving Build untouched. Because strVersion is
            ' ByVal, the caller's string is not changed.
            strVersion = strVersion.ToLower.Replace("v", "")

            Dim arrVersion As String() = strVersion.Split(".")

            Version.Major = CInt(arrVersion(0))
            Version.Minor = CInt(arrVersion(1))
            Version.Revision = CInt(arrVersion(2))

        Catch ex As Exception

            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)

        End Try

    End Sub


    Public Function IsVersionSameOrNewer(verA_Major As Integer, verA_Minor As Integer, verA_Revision As Integer, verB_Major As Integer, verB_Minor As Integer, verB_Revision As Integer) As Boolean

        Try

            ' This combines the equality check with the strict check, so it answers whether A is
            ' at or above B. Build plays no part.
            IsVersionSameOrNewer = IsVersionSame(verA_Major, verA_Minor, verA_Revision, verB_Major, verB_Minor, verB_Revision) OrElse
                          IsVersionNewer(verA_Major, verA_Minor, verA_Revision, verB_Major, verB_Minor, verB_Revision)

        Catch ex As Exception

            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            IsVersionSameOrNewer = False

        End Try

    End Function

    Public Function IsVersionSameOrOlder(verA_Major As Integer, verA_Minor As Integer, verA_Revision As Integer, verB_Major As Integer, verB_Minor As Integer, verB_Revision As Integer) As Boolean

        Try

            IsVersionSameOrOlder = IsVersionSame(verA_Major, verA_Minor, verA_Revision, verB_Major, verB_Minor, verB_Revision) OrElse
                          IsVersionOlder(verA_Major, verA_Minor, verA_Revision, verB_Major, verB_Minor, verB_Revision)

        Catch ex As Exception

            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            IsVersionSameOrOlder = False

        End Try

    End Function

    Public Function IsVersionSame(verA_Major As Integer, verA_Minor As Integer, verA_Revision As Integer, verB_Major As Integer, verB_Minor As Integer, verB_Revision As Integer) As Boolean
        Try

            IsVersionSame = (verA_Major = verB_Major AndAlso
                               verA_Minor = verB_Minor AndAlso
                               verA_Revision = verB_Revision)

        Catch ex As Exception

            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            IsVersionSame = False

        End Try
    End Function
    Public Function IsVersionNewer(verA_Major As Integer, verA_Minor As Integer, verA_Revision As Integer, verB_Major As Integer, verB_Minor As Integer, verB_Revision As Integer) As Boolean

        Try

            ' This compares major, then minor, then revision, looking further only when the
            ' earlier parts are equal. For example, A = 2.1.0 against B = 2.0.9 is newer because
            ' the minors differ (1 > 0), so revision 0 versus 9 is never examined.
            IsVersionNewer = (verA_Major > verB_Major) OrElse
                             (verA_Major = verB_Major AndAlso verA_Minor > verB_Minor) OrElse
                             (verA_Major = verB_Major AndAlso verA_Minor = verB_Minor AndAlso verA_Revision > verB_Revision)

        Catch ex As Exception

            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            IsVersionNewer = False

        End Try

    End Function

    Public Function IsVersionOlder(verA_Major As Integer, verA_Minor As Integer, verA_Revision As Integer, verB_Major As Integer, verB_Minor As Integer, verB_Revision As Integer) As Boolean

        Try

            ' This mirrors IsVersionNewer with < in place of >, so for any two versions exactly
            ' one of IsVersionNewer, IsVersionSame and IsVersionOlder is true.
            IsVersionOlder = (verA_Major < verB_Major) OrElse
                             (verA_Major = verB_Major AndAlso verA_Minor < verB_Minor) OrElse
                             (verA_Major = verB_Major AndAlso verA_Minor = verB_Minor AndAlso verA_Revision < verB_Revision)

        Catch ex As Exception

            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            IsVersionOlder = False

        End Try

    End Function


End Module
