' Calls the file, number and registry helpers directly: file matching and name splitting on
' temporary paths, number formatting and key filtering under a set culture, and registry writes
' under a test key in the current user hive. Tests that change the thread culture restore it in
' Finally and call DetermineLocaleNumberFormatting again, so the next test starts from the
' original culture.
Imports System.Globalization
Imports System.Threading
Imports Microsoft.Win32

''' <summary>The file, number and registry helpers, called directly.</summary>
Public Class FileNumberRegistryTests

    ''' <summary>
    ''' Deleted before and after each registry test so an earlier run leaves nothing behind.
    ''' </summary>
    Private Const REG_TEST_PATH As String = "Software\ListUsersMendTestsB\"

    <Fact>
    Public Sub FolderNameDoesNotCountAsAFileMatch()
        Dim sFolder As String = Path.Combine(Path.GetTempPath(), "MendTestsB_logs")
        Directory.CreateDirectory(sFolder)
        File.WriteAllText(Path.Combine(sFolder, "a.txt"), "")
        Dim iFound As Integer
        ' Only the folder's name contains "logs"; its one file a.txt does not, so no match is
        ' found and the count stays 0.
        Assert.False(FolderContainsFilesWith(sFolder, "logs", iFound))
        Assert.Equal(0, iFound)
    End Sub

    <Fact>
    Public Sub FileWithoutExtensionInAFolderWithADot()
        ' The dot in "my.dir" must not be read as an extension: the file name is "report" and the
        ' path without extension is unchanged.
        Dim sPath As String = Path.Combine(Path.GetTempPath(), "my.dir", "report")
        Assert.Equal("report", GetFilenameWithoutExtensionGivenPathAndFilename(sPath))
        Assert.Equal(sPath, GetPathAndFilenameWithoutExtensionGivenPathAndFilename(sPath))
    End Sub

    <Fact>
    Public Sub NumberForXmlHasADotOnACommaLocale()
        Dim oCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
            DetermineLocaleNumberFormatting()
            ' de-DE writes a decimal comma, yet the XML form has a dot, here rounded to three
            ' places.
            Assert.Equal("3.142", FormatNumbersForXML(3.14159))
        Finally
            Thread.CurrentThread.CurrentCulture = oCulture
            DetermineLocaleNumberFormatting()
        End Try
    End Sub

    ''' <summary>Character codes as a KeyPress handler passes them.</summary>
    <Theory>
    <InlineData("a", "1")>
    <InlineData("k", "1")>
    <InlineData("m", "1")>
    <InlineData("n", "1")>
    <InlineData(".", "1.5")>
    Public Sub KeyPressRefusesLettersAndASecondDecimal(sKey As String, sText As String)
        Dim oCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
            DetermineLocaleNumberFormatting()
            ' Under the invariant culture the decimal separator is ".", so with "1.5" already
            ' typed a second "." is refused.
            Assert.False(IsTextInputNumeric(Asc(sKey), sText))
        Finally
            Thread.CurrentThread.CurrentCulture = oCulture
            DetermineLocaleNumberFormatting()
        End Try
    End Sub

    <Fact>
    Public Sub CopyRegistrySectionCopiesNestedSubkeys()
        Registry.CurrentUser.DeleteSubKeyTree(REG_TEST_PATH, False)
        WriteRegistry(RegistryHive.CurrentUser, REG_TEST_PATH & "Src\A\B\", "v", "1")
        CopyRegistrySection(RegistryHive.CurrentUser, REG_TEST_PATH & "Src\", REG_TEST_PATH & "Dst\")
        Assert.Equal("1", ReadRegistry(RegistryHive.CurrentUser, REG_TEST_PATH & "Dst\A\B\", "v"))
        Registry.CurrentUser.DeleteSubKeyTree(REG_TEST_PATH, False)
    End Sub

    <Fact>
    Public Sub DwordZeroCountsAsPresent()
        Registry.CurrentUser.DeleteSubKeyTree(REG_TEST_PATH, False)
        WriteRegistry(RegistryHive.CurrentUser, REG_TEST_PATH, "Zero", 0)
        Assert.True(RegistryKeyExists(RegistryHive.CurrentUser, REG_TEST_PATH, "Zero"))
        ' With the extra True argument the stored 0 is kept, so ReadRegistry still returns "0".
        WriteRegistry(RegistryHive.CurrentUser, REG_TEST_PATH, "Zero", 7, True)
        Assert.Equal("0", ReadRegistry(RegistryHive.CurrentUser, REG_TEST_PATH, "Zero"))
        Registry.CurrentUser.DeleteSubKeyTree(REG_TEST_PATH, False)
    End Sub

End Class
