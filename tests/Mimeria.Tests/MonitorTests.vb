Imports System.IO
Imports Microsoft.Win32

''' <summary>Each check of Timer1's tick against a baseline taken by the program itself.</summary>
Public Class MonitorTests
    Private Const HKCU As String = "HKEY_CURRENT_USER\"
    Private Const StartPage As String = "Software\Microsoft\Internet Explorer\Main"
    Private Const ProxyKey As String = "Software\Microsoft\Windows\CurrentVersion\Internet Settings"
    Private ReadOnly HostsFile As String = Path.Combine(WindowsFolder, "system32/drivers/etc/hosts")
    Private ReadOnly SystemIni As String = Path.Combine(WindowsFolder, "system.ini")
    ''' <summary>
    ''' Drive C: is a folder named "C:" beside the program, and Stage builds it afresh for each
    ''' test.
    ''' </summary>
    Private ReadOnly AutoexecBat As String = Path.Combine(Folder, "C:/autoexec.bat")

    ''' <summary>
    ''' The match is by substring because each log line begins with a date and a tab before the
    ''' activity text.
    ''' </summary>
    Private Function Logged(ByVal strText As String) As Boolean
        Return LogLines().Any(Function(strLine) strLine.Contains(strText))
    End Function

    <Fact>
    Public Sub NewStartupValue_IsDeletedLoggedAndAlerted()
        Stage()
        Dim frm = StartMain()
        ' The icon is kept by reference, so the swaps below can be checked with NotSame.
        Dim icoBefore = frm.NotifyIcon1.Icon
        Registry.SetValue(HKCU & RunKey, "dropper", "C:\dropper.exe")
        Tick(frm.Timer1)
        Assert.Null(Registry.GetValue(HKCU & RunKey, "dropper", Nothing))
        ' The log target is "HKCU\" followed by the key path and the value name, joined by a
        ' backslash. The activity text ends in a space before the tab.
        Assert.True(Logged("Startup registry key deleted " & vbTab & "HKCU\" & RunKey & "\dropper"))
        Assert.NotSame(icoBefore, frm.NotifyIcon1.Icon)
        Assert.True(IsOpen(Of Mimeria.frmNotify)())
        Dim icoRed = frm.NotifyIcon1.Icon
        ' The alert starts Timer2. A single tick of it swaps the alert icon out again and turns
        ' Timer2 off.
        Assert.True(frm.Timer2.Enabled)
        Tick(frm.Timer2)
        Assert.NotSame(icoRed, frm.NotifyIcon1.Icon)
        Assert.False(frm.Timer2.Enabled)
    End Sub

    <Fact>
    Public Sub ExcludedStartupValue_Stays()
        Stage()
        ' fexclude.dll is read by StartMain, so it is written first. Its lowercase "trusted" still
        ' covers the value named "Trusted".
        File.WriteAllText(Path.Combine(Folder, "fexclude.dll"), "trusted" & vbCrLf)
        Dim frm = StartMain()
        Registry.SetValue(HKCU & RunKey, "Trusted", "C:\trusted.exe")
        Tick(frm.Timer1)
        Assert.Equal("C:\trusted.exe", Registry.GetValue(HKCU & RunKey, "Trusted", Nothing))
        ' An excluded value is neither removed nor logged, so safe.log is never created.
        Assert.Empty(LogLines())
    End Sub

    <Fact>
    Public Sub NewRunOnceValue_BringsTheRunOnceWarning()
        Stage()
        Dim frm = StartMain()
        Registry.SetValue(HKCU & RunKey & "Once", "dropper", "C:\dropper.exe")
        ' The warning is modal and holds Tick until it closes, so the answer must be armed before
        ' Tick.
        Dim answered = Answer(DialogResult.OK)
        Tick(frm.Timer1)
        Assert.Equal({"MimeRia Warning"}, answered)
        Assert.Null(Registry.GetValue(HKCU & RunKey & "Once", "dropper", Nothing))
    End Sub

    <Fact>
    Public Sub NewStartupFile_IsDeletedAndLogged_BaselineFileStays()
        Stage()
        ' known.lnk is in place before the baseline and so must survive the tick. dropper.exe
        ' comes after the baseline.
        File.WriteAllText(Path.Combine(StartupFolder, "known.lnk"), "")
        Dim frm = StartMain()
        File.WriteAllText(Path.Combine(StartupFolder, "dropper.exe"), "")
        Tick(frm.Timer1)
        Assert.False(File.Exists(Path.Combine(StartupFolder, "dropper.exe")))
        Assert.True(File.Exists(Path.Combine(StartupFolder, "known.lnk")))
        ' A deleted startup file is logged by its Windows path, not by the path on this disk.
        Assert.True(Logged("Startup File blocked and Deleted " & vbTab & "C:\ProgramData\Microsoft\Windows\Start Menu\Programs\Startup\dropper.exe"))
    End Sub

    <Fact>
    Public Sub NewProcess_IsEndedAfterARemoval()
        Stage()
        Dim strProgram = Path.Combine(Folder, "zzmimprobe")
        ' A copy of sleep under its own file name gives a process named zzmimprobe.
        File.Copy("/bin/sleep", strProgram, True)
        Dim frm = StartMain()
        ' The probe starts after the baseline, so it counts as a new process.
        Using prcProbe = Process.Start(strProgram, "60")
            ' Processes are ended only after a removal, and this Run value gives the tick
            ' something to remove.
            Registry.SetValue(HKCU & RunKey, "dropper", "C:\dropper.exe")
            Tick(frm.Timer1)
            ' sleep 60 would otherwise run for a minute, so an exit within 5000 ms shows the tick
            ' ended it.
            Assert.True(prcProbe.WaitForExit(5000))
        End Using
        Assert.True(Logged("Suspicious process was terminated " & vbTab & "zzmimprobe"))
    End Sub

    <Fact>
    Public Sub ChangedBrowserValue_IsSetBack()
        Stage()
        ' The baseline holds home.example because this value is set before StartMain.
        Registry.SetValue(HKCU & StartPage, "Start Page", "http://home.example/")
        Dim frm = StartMain()
        Registry.SetValue(HKCU & StartPage, "Start Page", "http://hijack.example/")
        Registry.SetValue(HKCU & ProxyKey, "ProxyServer", "proxy.example:8080")
        Tick(frm.Timer1)
        Assert.Equal("http://home.example/", Registry.GetValue(HKCU & StartPage, "Start Page", Nothing))
        ' The proxy value added after the baseline is set to an empty string rather than deleted.
        Assert.Equal("", Registry.GetValue(HKCU & ProxyKey, "ProxyServer", Nothing))
        ' The log target is the key, the value name and the restored value, joined by backslashes.
        Assert.True(Logged("Browser setting change was blocked " & vbTab & HKCU & StartPage & "\Start Page\http://home.example/"))
    End Sub

    <Fact>
    Public Sub ChangedChromeAndFirefoxHomepages_AreWrittenBack()
        Stage()
        Dim strProfile = Environment.GetEnvironmentVariable("USERPROFILE")
        Dim strPreferences = Path.Combine(strProfile, "AppData/Local/Google/Chrome/User Data/Default/Preferences")
        Dim strFirefox = Path.Combine(strProfile, "AppData/Roaming/Mozilla/Firefox")
        Dim strPrefs = Path.Combine(strFirefox, "Profiles/abcd.default/prefs.js")
        ' The program folders and both profile files exist before StartMain, so that the baseline
        ' takes in each browser's homepage.
        Directory.CreateDirectory(Path.Combine(Folder, "C:/program files/Google/Chrome"))
        Directory.CreateDirectory(Path.Combine(Folder, "C:/program files/Mozilla Firefox"))
        Directory.CreateDirectory(Path.GetDirectoryName(strPreferences))
        Directory.CreateDirectory(Path.GetDirectoryName(strPrefs))
        ' The Path entry in profiles.ini names the profile folder that holds prefs.js.
        File.WriteAllLines(Path.Combine(strFirefox, "profiles.ini"), {"[Profile0]", "Name=default", "Path=Profiles/abcd.default"})
        Dim chrome() As String = {"{", """homepage"": ""http://home.example/"",", """x"": 1", "}"}
        Dim firefox() As String = {"user_pref(""browser.startup.homepage"", ""http://home.example/"");", "user_pref(""x"", 1);"}
        File.WriteAllLines(strPreferences, chrome)
        File.WriteAllLines(strPrefs, firefox)
        Dim frm = StartMain()
        ' Only the homepage lines change here. The tick must write each file back exactly as it
        ' stood in the baseline, other lines included.
        File.WriteAllLines(strPreferences, chrome.Select(Function(s) s.Replace("home.example", "hijack.example")))
        File.WriteAllLines(strPrefs, firefox.Select(Function(s) s.Replace("home.example", "hijack.example")))
        Tick(frm.Timer1)
        Assert.Equal(chrome, File.ReadAllLines(strPreferences))
        Assert.Equal(firefox, File.ReadAllLines(strPrefs))
        ' The log target is the hijacked line as read, with its quotes and trailing comma.
        Assert.True(Logged("Chrome Startup Page Change Blocked " & vbTab & """homepage"": ""http://hijack.example/"","))
        Assert.True(Logged("Firefox Startup Page Change Blocked " & vbTab & "user_pref(""browser.startup.homepage"", ""http://hijack.example/"");"))
        ' Warnings are turned off so that no warning window can hold up the ticks below, which run
        ' on a thread of their own.
        Mimeria.intWarning = 0
        File.Delete(strPreferences)
        File.Delete(strPrefs)
        ' With the preference files gone, a tick and a new baseline must each end within 10 s.
        Assert.True(Returns(Sub() Tick(frm.Timer1)))
        Assert.True(Returns(AddressOf frm.ReLoadFiles))
        ' The same must hold once profiles.ini is gone too.
        File.Delete(Path.Combine(strFirefox, "profiles.ini"))
        Assert.True(Returns(Sub()
                                frm.ReLoadFiles()
                                Tick(frm.Timer1)
                            End Sub))
    End Sub

    <Fact>
    Public Sub NewHostsAndSystemIniLines_BringBackTheSavedCopies()
        Stage()
        ' The originals are read before the change so that the restore can be compared line for
        ' line.
        Dim hosts = File.ReadAllLines(HostsFile)
        Dim system = File.ReadAllLines(SystemIni)
        Dim frm = StartMain()
        File.AppendAllText(HostsFile, "10.0.0.9 bank.example" & vbLf)
        File.AppendAllText(SystemIni, "shell=dropper.exe" & vbLf)
        ' The working directory moves off the program folder, so the restore can succeed only if
        ' sihost.saf and sisystem.saf are found through the program's own folder.
        Environment.CurrentDirectory = WindowsFolder
        Tick(frm.Timer1)
        Assert.Equal(hosts, File.ReadAllLines(HostsFile))
        Assert.Equal(system, File.ReadAllLines(SystemIni))
        Assert.True(Logged("Suspicious line blocked from being added to HOST file " & vbTab & "10.0.0.9 bank.example"))
        Assert.True(Logged("Suspicious line blocked from being added to SYSTEM.INI " & vbTab & "shell=dropper.exe"))
    End Sub

    <Fact>
    Public Sub NewAutoexecLine_BringsBackTheSavedCopy()
        Stage()
        Dim frm = StartMain()
        File.AppendAllText(AutoexecBat, "dropper.exe" & vbCrLf)
        ' The working directory holds no saved copy; its C: and c: stand for drive C:.
        Directory.CreateDirectory(Path.Combine(Folder, "elsewhere"))
        For Each strDrive In {"C:", "c:"}
            ' -sfn replaces a link left by an earlier run, and the relative target ../C: reaches
            ' the staged drive.
            Process.Start("ln", "-sfn ../C: elsewhere/" & strDrive).WaitForExit()
        Next
        Environment.CurrentDirectory = Path.Combine(Folder, "elsewhere")
        Tick(frm.Timer1)
        Assert.Equal({"@echo off"}, File.ReadAllLines(AutoexecBat))
        Assert.True(Logged("Suspicious line blocked from being added to AUTOEXEC.BAT " & vbTab & "dropper.exe"))
    End Sub

    <Fact>
    Public Sub ChecksThatAreOff_LeaveTheirChanges_AndLogsOffWritesNothing()
        Stage()
        ' In safe.ini order, the startup, browser, host and system checks are off, while services,
        ' warnings and logs stay on.
        WriteSettings(0, 0, 0, 0, 1, 1, 0, 1)
        Registry.SetValue(HKCU & StartPage, "Start Page", "http://home.example/")
        Dim frm = StartMain()
        Registry.SetValue(HKCU & RunKey, "dropper", "C:\dropper.exe")
        File.WriteAllText(Path.Combine(StartupFolder, "dropper.exe"), "")
        Registry.SetValue(HKCU & StartPage, "Start Page", "http://hijack.example/")
        File.AppendAllText(HostsFile, "10.0.0.9 bank.example" & vbLf)
        File.AppendAllText(SystemIni, "shell=dropper.exe" & vbLf)
        Tick(frm.Timer1)
        Assert.Equal("C:\dropper.exe", Registry.GetValue(HKCU & RunKey, "dropper", Nothing))
        Assert.True(File.Exists(Path.Combine(StartupFolder, "dropper.exe")))
        Assert.Equal("http://hijack.example/", Registry.GetValue(HKCU & StartPage, "Start Page", Nothing))
        Assert.Contains("10.0.0.9 bank.example", File.ReadAllLines(HostsFile))
        Assert.Contains("shell=dropper.exe", File.ReadAllLines(SystemIni))

        ' A second StartMain reads safe.ini again. With Logs=0 the removal still happens, but
        ' safe.log is never created.
        WriteSettings(1, 1, 1, 1, 1, 1, 0, 0)
        frm = StartMain()
        Registry.SetValue(HKCU & RunKey, "dropper2", "C:\dropper.exe")
        Tick(frm.Timer1)
        Assert.Null(Registry.GetValue(HKCU & RunKey, "dropper2", Nothing))
        Assert.Empty(LogLines())
    End Sub
End Class
