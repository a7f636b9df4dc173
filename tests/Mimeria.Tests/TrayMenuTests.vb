Imports System.IO

''' <summary>The jobs reached from the tray menu and the first-run screen.</summary>
Public Class TrayMenuTests
    Private ReadOnly IniFile As String = Path.Combine(Folder, "safe.ini")
    ''' <summary>
    ''' Each row holds a date, an activity and a target separated by tabs, the layout that frmLog
    ''' reads.
    ''' </summary>
    Private ReadOnly LogRows() As String = {
        "15/12/2026 10:00:00" & vbTab & "Startup File blocked and Deleted " & vbTab & "C:\dropper.exe",
        "15/12/2026 10:00:05" & vbTab & "Suspicious process was terminated " & vbTab & "dropper"}

    ''' <summary>
    ''' The boxes come back in safe.ini order, so a result compares directly with the arguments of
    ''' WriteSettings.
    ''' </summary>
    Private Shared Function Boxes(ByVal frm As Mimeria.frmSettings) As Boolean()
        Return {frm.chkstartup.Checked, frm.chkbrowser.Checked, frm.chkhost.Checked, frm.chksystem.Checked,
                frm.chkservices.Checked, frm.chkwarnings.Checked, frm.chksilent.Checked, frm.chklogs.Checked}
    End Function

    Private Shared Function OpenSettings() As Mimeria.frmSettings
        ' PerformClick returns with the form open, so the window is shown modeless. Single fails
        ' if Stage left an earlier form open.
        StartMain().mnuSettings.PerformClick()
        Return Application.OpenForms.OfType(Of Mimeria.frmSettings)().Single()
    End Function

    Private Shared Function OpenLogs() As Mimeria.frmLog
        StartMain().mnuLogs.PerformClick()
        Return Application.OpenForms.OfType(Of Mimeria.frmLog)().Single()
    End Function

    Private Shared Function Rows(ByVal frm As Mimeria.frmLog) As String()
        ' Each row is rebuilt into its log-file line so that it can be compared with LogRows.
        Return frm.lv.Items.Cast(Of ListViewItem)().Select(Function(row) row.Text & vbTab & row.SubItems(1).Text & vbTab & row.SubItems(2).Text).ToArray()
    End Function

    <Fact>
    Public Sub Settings_OpenWithSafeIni_SaveWritesTheEightLinesAndSetsTheFlags()
        Stage()
        ' The alternating values check each box against its own line.
        WriteSettings(1, 0, 1, 0, 1, 0, 1, 0)
        Dim frm = OpenSettings()
        Assert.Equal({True, False, True, False, True, False, True, False}, Boxes(frm))
        frm.chkbrowser.Checked = True
        frm.chklogs.Checked = True
        ' Saving raises one modal window, answered with OK.
        Answer(DialogResult.OK)
        frm.Button1.PerformClick()
        ' Save rewrites all eight lines in order, and the shared flags change with them.
        Assert.Equal({"Startup=1", "Browser=1", "Host=1", "System=0", "Services=1", "Warnings=0", "Silent=1", "Logs=1"}, File.ReadAllLines(IniFile))
        Assert.Equal(1, Mimeria.intBrowser)
        Assert.Equal(1, Mimeria.intLog)
    End Sub

    <Fact>
    Public Sub Settings_DefaultsAfterYes_AreWrittenAndShown_AfterNoNothingChanges()
        Stage()
        WriteSettings(0, 0, 0, 0, 0, 0, 1, 0)
        Dim frm = OpenSettings()
        ' Refusing the defaults question leaves safe.ini as it was.
        Answer(DialogResult.No)
        frm.Button2.PerformClick()
        Assert.Equal({"Startup=0", "Browser=0", "Host=0", "System=0", "Services=0", "Warnings=0", "Silent=1", "Logs=0"}, File.ReadAllLines(IniFile))
        ' Yes to the question, then OK to the window that follows, gives two answered captions.
        Dim answered = Answer(DialogResult.Yes, DialogResult.OK)
        frm.Button2.PerformClick()
        Assert.Equal(2, answered.Count)
        Assert.Equal({"Startup=1", "Browser=1", "Host=1", "System=1", "Services=1", "Warnings=1", "Silent=0", "Logs=1"}, File.ReadAllLines(IniFile))
        ' The defaults turn on every check except silent.
        Assert.Equal({True, True, True, True, True, True, False, True}, Boxes(frm))
    End Sub

    <Fact>
    Public Sub Settings_WarningsAndSilentStayOpposite_CloseKeepsSafeIni()
        Stage()
        Dim before = File.ReadAllLines(IniFile)
        Dim frm = OpenSettings()
        ' OnClick toggles the box and raises Click as a user's click does, which setting Checked
        ' would not. The handler flips the other box to match.
        CallPrivate(frm.chkwarnings, "OnClick", EventArgs.Empty)
        Assert.Equal({False, True}, {frm.chkwarnings.Checked, frm.chksilent.Checked})
        CallPrivate(frm.chksilent, "OnClick", EventArgs.Empty)
        Assert.Equal({True, False}, {frm.chkwarnings.Checked, frm.chksilent.Checked})
        frm.chkhost.Checked = False
        ' Close drops the unsaved untick: the form is disposed and safe.ini stays unchanged.
        frm.Button3.PerformClick()
        Assert.True(frm.IsDisposed)
        Assert.Equal(before, File.ReadAllLines(IniFile))
    End Sub

    <Fact>
    Public Sub Logs_ListRefreshAndSaveAsTabDelimitedText()
        Stage()
        File.WriteAllLines(LogFile, LogRows)
        Dim frm = OpenLogs()
        Assert.Equal(LogRows, Rows(frm))
        ' Refresh clears the list first, so the rows are not doubled.
        frm.Button4.PerformClick()
        Assert.Equal(LogRows, Rows(frm))
        Dim strSaved = Path.Combine(Folder, "saved-log.txt")
        File.Delete(strSaved)
        ' The preset name is taken when the OK answer presses the dialog's Save button.
        frm.sdlg.FileName = strSaved
        ' The two answers go to the save dialog and the Save Complete box.
        Dim answered = Answer(DialogResult.OK, DialogResult.OK)
        frm.Button1.PerformClick()
        Assert.Equal(2, answered.Count)
        Assert.Equal({"Date" & vbTab & "Activity" & vbTab & "Target"}.Concat(LogRows), File.ReadAllLines(strSaved))
        File.WriteAllText(strSaved, "kept")
        ' Cancelling the dialog writes nothing, and the unused OK is dropped by the next Answer.
        Answer(DialogResult.Cancel, DialogResult.OK)
        frm.Button1.PerformClick()
        Assert.Equal("kept", File.ReadAllText(strSaved))
        ' The lock with FileShare.None makes the output open fail. Resume Next carries on, and the
        ' last window answered must be the Error box.
        Using strmInUse As New FileStream(strSaved, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            answered = Answer(DialogResult.OK, DialogResult.OK, DialogResult.OK)
            frm.Button1.PerformClick()
        End Using
        Assert.Equal("Error", answered.Last())
    End Sub

    <Fact>
    Public Sub Logs_ClearAfterYesDeletesSafeLog_NoSafeLogListsNothing()
        Stage()
        File.WriteAllLines(LogFile, LogRows)
        Dim frm = OpenLogs()
        Answer(DialogResult.Yes)
        ' Yes deletes safe.log and clears the list, because the deletion succeeded.
        frm.Button2.PerformClick()
        Assert.False(File.Exists(LogFile))
        Assert.Empty(frm.lv.Items)
        frm.Button3.PerformClick()
        ' With no safe.log, a reopened log window loads no rows.
        Assert.Empty(Rows(OpenLogs()))
    End Sub

    <Fact>
    Public Sub FirstRun_CloseWritesFshowDatOnlyWhenTicked()
        Stage()
        Dim strMarker = Path.Combine(Folder, "fshow.dat")
        Dim frm As New Mimeria.frmFirstRun
        frm.Show()
        ' Closing without the tick leaves no fshow.dat.
        frm.Button1.PerformClick()
        Assert.False(File.Exists(strMarker))
        frm = New Mimeria.frmFirstRun
        frm.Show()
        frm.chkFirst.Checked = True
        frm.Button1.PerformClick()
        Assert.True(frm.IsDisposed)
        Assert.True(File.Exists(strMarker))
    End Sub

    <Fact>
    Public Sub StopThenRestart_TakesAFreshBaseline()
        Stage()
        Dim frm = StartMain()
        ' StartMain stops Timer1, so it is turned on here to give Stop something to stop.
        frm.Timer1.Enabled = True
        frm.mnuStartStop.PerformClick()
        Assert.False(frm.Timer1.Enabled)
        Assert.True(IsOpen(Of Mimeria.frmCorner)())
        Assert.Equal("Restart MimeRia", frm.mnuStartStop.Text)
        ' These changes are made while monitoring is stopped, so only a fresh baseline can account
        ' for them.
        File.Delete(Path.Combine(Folder, "config.dll"))
        Dim strAppData = Path.Combine(Folder, "C:/users", UserName, "AppData")
        Directory.CreateDirectory(strAppData)
        File.WriteAllText(Path.Combine(strAppData, "helper.dll"), "")
        File.AppendAllText(Path.Combine(WindowsFolder, "system32/drivers/etc/hosts"), "10.0.0.9 intranet.example" & vbLf)
        frm.mnuStartStop.PerformClick()
        Assert.True(frm.Timer1.Enabled)
        Assert.False(IsOpen(Of Mimeria.frmCorner)())
        Assert.Equal("Stop MimeRia", frm.mnuStartStop.Text)
        ' The restart writes config.dll again and saves the changed hosts file.
        Assert.True(File.Exists(Path.Combine(Folder, "config.dll")))
        Assert.Contains("10.0.0.9 intranet.example", File.ReadAllLines(Path.Combine(Folder, "sihost.saf")))
        Tick(frm.Timer1)
        ' helper.dll existed when the new baseline was taken, so the tick leaves it in place.
        Assert.True(File.Exists(Path.Combine(strAppData, "helper.dll")))
    End Sub

    <Fact>
    Public Sub About_OpensFrmAbout_ExitDisposesTheMainForm()
        Stage()
        Dim frm = StartMain()
        frm.AboutToolStripMenuItem.PerformClick()
        Dim frmInfo = Application.OpenForms.OfType(Of Mimeria.frmAbout)().Single()
        ' The title comes from the assembly info that frmAbout reads on load.
        Assert.Equal("Mimeria", frmInfo.lblTitle.Text)
        Dim bytHelp = File.ReadAllBytes(Path.Combine(Application.StartupPath, "MimeRia.chm"))
        ' A compiled help file begins with the ITSF signature.
        Assert.Equal("ITSF", System.Text.Encoding.ASCII.GetString(bytHelp, 0, 4))
        frm.ExitToolStripMenuItem.PerformClick()
        Assert.True(frm.IsDisposed)
    End Sub
End Class
