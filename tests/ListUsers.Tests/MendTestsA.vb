' Checks that column widths follow the screen scale factor, that copying a selected grid row
' reaches the clipboard, that listing leaves no licence handle open, that localizing a form copes
' with a text box inside a menu, and that durations are spelled with days and hours.
Imports Syncfusion.Windows.Forms.Grid

Public Class DisplayAndGridTests

    Public Sub New()
        EnsureStarted()
        ProgramOptions.CmDglNwSearchEnabled = True
        ProgramOptions.CmActNwSearchEnabled = False
    End Sub

    <Fact>
    Public Sub ColumnWidthsAreScaledOnceForTheScreen()
        Dim nOldFactor As Single = WindowsDpiScaleFactor
        ' At 1.5 the width 180 means a base of 120 scaled once; scaling it a second time would
        ' give 270.
        WindowsDpiScaleFactor = 1.5
        Try
            Using frm As frmMain = ShowList()
                Assert.Equal(180, frm.ggcList.TableDescriptor.Columns("UserName").Width)
            End Using
        Finally
            WindowsDpiScaleFactor = nOldFactor
        End Try
    End Sub

    <Fact>
    Public Sub CopyingAWholeRowTakesItsLastColumn()
        Using frm As frmMain = ShowList("3-1234567")
            frm.ggcList.TableControl.Selections.Add(GridRangeInfo.Row(frm.ggcList.TableControl.CurrentCell.RowIndex))
            Assert.True(CopyGridGroupingSelectionToClipboard(frm.ggcList))
            Assert.EndsWith(frm.ggcList.Table.CurrentRecord.GetValue("LastAccess"), Clipboard.GetText())
        End Using
    End Sub

    <Fact>
    Public Sub ListingReleasesItsLicenceHandles()
        Using frm As frmMain = ShowList("3-1234567")
            ' CmRelease returning False is taken as hcmse having already been released by the
            ' listing.
            Assert.False(New CodeMeter.Api().CmRelease(hcmse))
        End Using
    End Sub

    <Fact>
    Public Sub MenuWithATaggedTextBoxStillLocalizesTheOtherControls()
        Using frm As New Form
            Dim mnu As New ToolStripMenuItem("File")
            mnu.DropDownItems.Add(New ToolStripTextBox With {.Tag = "1053"})
            Dim ms As New MenuStrip
            ms.Items.Add(mnu)
            Dim lbl As New Label With {.Tag = "1053"}
            frm.Controls.Add(ms)
            frm.Controls.Add(lbl)
            DialogsShownDuring(Sub() LocalizeForm(CType(frm, Control)), DialogResult.OK)
            Assert.Equal(GetMsg(1053), lbl.Text)
        End Using
    End Sub

    <Theory>
    <InlineData(3725, "1h 2min 5sec")>
    <InlineData(90125, "1d 1h 2min 5sec")>
    Public Sub DurationShowsDaysAndHours(nSeconds As Double, sExpected As String)
        ' 3725 s is 3600 + 120 + 5, giving 1h 2min 5sec; 90125 adds 86400, one day.
        Assert.Equal(sExpected, GetTimeMinSecStringGivenSeconds(nSeconds, False))
    End Sub

End Class
