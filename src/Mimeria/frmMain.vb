' Compares fresh snapshots of startup points against a stored baseline and undoes what is new.
' Each Get method fills a current list (lv, lsHost, lsFiles and so on), and each Get...1 method
' fills the baseline list of the same name ending in 1. SaveFileInfo writes the baselines to .saf
' files beside the executable and LoadFileInfo reads them back on later runs. Timer1_Tick
' refreshes the current lists and runs the Compare methods, which delete, restore or end entries
' absent from the baseline. The flags read by LoadSettings choose which checks run and whether to
' log or show a warning.
Imports System.ServiceProcess
Imports System
Imports System.IO
Public Class frmMain
    ''' <summary>
    ''' Set True by Form1_Load when the baseline was read back from the .saf files, and False
    ''' wherever a fresh baseline is captured.
    ''' </summary>
    Dim intFirstRun As Boolean
    ''' <summary>
    ''' Raised to 1 by CompareList and CompareFileLocations when they remove something. Timer1_Tick
    ''' and CompareProcesses read it to decide whether new processes are ended. CompareList and
    ''' CompareProcesses clear it.
    ''' </summary>
    Dim intVirus As Integer
    Dim strFireFox As String
    Dim gOs As String
    ''' <summary>
    ''' Set to 1 by CompareList when a removed value sat under a key whose name contains runonce.
    ''' Timer1_Tick shows frmRunWarning once and then clears it.
    ''' </summary>
    Dim gRunOnce As Integer
    ''' <summary>
    ''' Rewrites the browser Preferences file of the Default profile, replacing every line that
    ''' contains "homepage": with the first baseline line in lsChrome1, which GetChrome1 captured.
    ''' Lines are copied one by one into tmpPref.saf beside the original. The copy then replaces
    ''' Preferences, and the temporary file is deleted.
    ''' </summary>
    Private Sub RestoreChrome()
        Dim objFSO As New Scripting.FileSystemObject
        Dim LineText As String, findText As Integer
        Dim folder As String
        On Error Resume Next
        ' The profile root comes from USERPROFILE, and gOs picks the folder layout under it:
        ' AppData\Local for "<>xp" and Application Data for "xp".
        folder = Environ("USERPROFILE")
        If gOs <> "xp" Then
            FileOpen(1, folder + "\AppData\Local\Google\Chrome\User Data\Default\Preferences", OpenMode.Input)
            FileOpen(2, folder + "\AppData\Local\Google\Chrome\User Data\Default\tmpPref.saf", OpenMode.Output)
        Else
            FileOpen(1, folder + "\Application Data\Google\Chrome\User Data\Default\Preferences", OpenMode.Input)
            FileOpen(2, folder + "\Application Data\Google\Chrome\User Data\Default\tmpPref.saf", OpenMode.Output)
        End If
        ' A file that does not open would leave EOF failing for ever under Resume Next.
        If Err.Number <> 0 Then
            FileClose(1, 2)
            Exit Sub
        End If
        ' Channel 1 reads the original and channel 2 writes the copy. Both are closed before the
        ' copy below, so the file handed to CopyFile is complete.
        Do While Not EOF(1)
            LineText = LineInput(1)
            ' The match is case-sensitive, quotes included. Every matching line is replaced by the
            ' same stored line, so a file with two matching lines ends up with two copies of the
            ' baseline line.
            findText = InStr(1, LineText, """homepage"":", CompareMethod.Binary)
            If findText <> 0 Then
                PrintLine(2, lsChrome1.Items(0).ToString)
            Else
                PrintLine(2, LineText)
            End If
        Loop
        FileClose(1)
        FileClose(2)
        ' Every process named chrome is ended before the temporary file is copied over the
        ' original.
        KillProcess("chrome")
        If gOs <> "xp" Then
            ' CopyFile is called with overwrite True, so an existing Preferences file is replaced.
            ' The temporary file is then deleted with force True.
            objFSO.CopyFile(folder + "\AppData\Local\Google\Chrome\User Data\Default\tmpPref.saf", folder + "\AppData\Local\Google\Chrome\User Data\Default\Preferences", True)
            objFSO.DeleteFile(folder + "\AppData\Local\Google\Chrome\User Data\Default\tmpPref.saf", True)
        Else
            objFSO.CopyFile(folder + "\Application Data\Google\Chrome\User Data\Default\tmpPref.saf", folder + "\Application Data\Google\Chrome\User Data\Default\Preferences", True)
            objFSO.DeleteFile(folder + "\Application Data\Google\Chrome\User Data\Default\tmpPref.saf", True)
        End If
    End Sub

    ''' <summary>
    ''' Does for the other browser what RestoreChrome does: finds the profile folder from
    ''' profiles.ini, then copies prefs.js through tmpPref.saf. Any line containing
    ''' browser.startup.homepage becomes the first baseline line in lsFireFox1.
    ''' </summary>
    Private Sub RestoreFireFox()
        Dim objFSO As New Scripting.FileSystemObject
        Dim LineText As String, findText As Integer
        Dim strProfile As String
        Dim folder As String
        On Error Resume Next
        ' "none" is a sentinel meaning no profile line was found. The check after the loop leaves
        ' the method before any prefs.js path is built.
        strProfile = "none"
        folder = Environ("USERPROFILE")
        If gOs <> "xp" Then
            FileOpen(1, folder + "\AppData\Roaming\Mozilla\Firefox\profiles.ini", OpenMode.Input)
        Else
            FileOpen(1, folder + "\Application Data\Mozilla\Firefox\profiles.ini", OpenMode.Input)
        End If
        ' Under Resume Next a failed open sets Err, and leaving here stops EOF from failing on a
        ' closed channel in the loop below.
        If Err.Number <> 0 Then Exit Sub
        Do While Not EOF(1)
            LineText = LineInput(1)
            ' Only the first line containing Path=Profiles is used, so only a profile path that
            ' starts with Profiles is found, and only the first such profile.
            findText = InStr(1, LineText, "Path=Profiles", CompareMethod.Binary)
            If findText <> 0 Then
                ' Mid from position 6 drops the five characters of "Path=". For example,
                ' "Path=Profiles/ab.default" gives "Profiles/ab.default".
                strProfile = Mid(LineText, 6)
                Exit Do
            End If
        Loop
        FileClose(1)
        If strProfile = "none" Then Exit Sub
        ' profiles.ini separates folders with forward slashes. They are turned into backslashes so
        ' the path can be joined to the Windows folder, giving Profiles\ab.default in the example
        ' above.
        strProfile = Replace(strProfile, "/", "\")

        If gOs <> "xp" Then
            FileOpen(1, folder + "\AppData\Roaming\Mozilla\Firefox\" & strProfile & "\prefs.js", OpenMode.Input)
            FileOpen(2, folder + "\AppData\Roaming\Mozilla\Firefox\" & strProfile & "\tmpPref.saf", OpenMode.Output)
        Else
            FileOpen(1, folder + "\Application Data\Mozilla\Firefox\" & strProfile & "\prefs.js", OpenMode.Input)
            FileOpen(2, folder + "\Application Data\Mozilla\Firefox\" & strProfile & "\tmpPref.saf", OpenMode.Output)
        End If
        ' If either channel failed to open, both are closed and nothing is rewritten.
        If Err.Number <> 0 Then
            FileClose(1, 2)
            Exit Sub
        End If
        Do While Not EOF(1)
            LineText = LineInput(1)
            ' The match is case-sensitive. Every line that contains the key, including longer keys
            ' that begin with it, is replaced by the single stored baseline line.
            findText = InStr(1, LineText, "browser.startup.homepage", CompareMethod.Binary)
            If findText <> 0 Then
                PrintLine(2, lsFireFox1.Items(0).ToString)
            Else
                PrintLine(2, LineText)
            End If
        Loop
        FileClose(1)
        FileClose(2)
        ' Processes named firefox are ended before prefs.js is overwritten from the temporary
        ' copy.
        KillProcess("firefox")
        If gOs <> "xp" Then
            objFSO.CopyFile(folder + "\AppData\Roaming\Mozilla\Firefox\" & strProfile & "\tmpPref.saf", folder + "\AppData\Roaming\Mozilla\Firefox\" & strProfile & "\prefs.js", True)
            objFSO.DeleteFile(folder + "\AppData\Roaming\Mozilla\Firefox\" & strProfile & "\tmpPref.saf", True)
        Else
            objFSO.CopyFile(folder + "\Application Data\Mozilla\Firefox\" + strProfile + "\tmpPref.saf", folder + "\Application Data\Mozilla\Firefox\" & strProfile & "\prefs.js", True)
            objFSO.DeleteFile(folder + "\Application Data\Mozilla\Firefox\" & strProfile & "\tmpPref.saf", True)
        End If
    End Sub

    ''' <summary>
    ''' Finds the first entry of lsFiles, the current startup-folder scan, whose full path has no
    ''' case-insensitive match in the baseline lsFiles1. It deletes that file, records it in
    ''' sfile.dat, sets intVirus and raises the alert. At most one file is handled per call because
    ''' of the Exit For at the end.
    ''' </summary>
    Private Sub CompareFileLocations()
        Dim isFound As Boolean
        Dim objfso As New Scripting.FileSystemObject

        On Error Resume Next
        Dim lscount As Integer
        Dim strList As String
        Dim strList1 As String

        strList = ""
        strList1 = ""
        ' For each current path, the inner loop scans the baseline list. isFound ends True only
        ' when a match ended the scan early.
        For lscount = 0 To lsFiles.Items.Count - 1
            strList = lsFiles.Items(lscount).ToString
            For lsCount1 = 0 To lsFiles1.Items.Count - 1
                strList1 = lsFiles1.Items(lsCount1).ToString
                ' Paths are compared after LCase, so "C:\A\x.EXE" and "c:\a\x.exe" count as the
                ' same file.
                If LCase(strList) = LCase(strList1) Then
                    isFound = True
                    Exit For
                Else
                    isFound = False
                End If
            Next
            If Not isFound Then

                ' sfile.dat is opened for Output and so is rewritten on each detection; it holds
                ' only the latest deleted path. Print with two arguments places them in separate
                ' print zones.
                FileOpen(99, Application.StartupPath + "\sfile.dat", OpenMode.Output)
                Print(99, "file", strList)
                FileClose(99)
                ' The file is deleted with force True. This is what later makes Timer1_Tick run
                ' CompareProcesses, through the intVirus flag set on the next line.
                objfso.DeleteFile(strList, True)
                intVirus = 1

                ' intLog, intWarning and the other int flags come from safe.ini through
                ' LoadSettings. A value of 1 turns the behaviour on.
                If intLog = 1 Then
                    FileOpen(1, Application.StartupPath + "\safe.log", OpenMode.Append)
                    PrintLine(1, Now() & vbTab & "Startup File blocked and Deleted " & vbTab & strList)
                    FileClose(1)
                End If
                ' The tray icon turns red, and enabling Timer2 schedules its return to green on
                ' Timer2's next tick.
                NotifyIcon1.Icon = My.Resources.safered
                Timer2.Enabled = True
                If intWarning = 1 Then
                    frmNotify.Show()
                End If
                Exit For
            End If

        Next

    End Sub

    ''' <summary>
    ''' Fills lstExclude from fexclude.dll, one entry per line, clearing the old entries first. The
    ''' file is read as plain text. This method has no error handler, so a missing file raises to
    ''' the caller.
    ''' </summary>
    Private Sub LoadExcludeList()
        Dim linetext As String

        FileOpen(1, Application.StartupPath + "\fexclude.dll", OpenMode.Input)
        lstExclude.Items.Clear()
        Do While Not EOF(1)
            linetext = LineInput(1)
            lstExclude.Items.Add(linetext)
        Loop
        FileClose(1)

    End Sub

    ''' <summary>
    ''' Returns True when strName occurs anywhere inside one of the exclusion lines. Each line is
    ''' lowercased first and the search is binary, so only a lowercase strName can match an entry
    ''' that had capitals. An empty list gives False.
    ''' </summary>
    Private Function IsExcluded(ByVal strName As String) As Boolean
        Dim count As Integer
        Dim strExclude As String
        Dim findText As Integer

        IsExcluded = False
        For count = 0 To lstExclude.Items.Count - 1
            strExclude = LCase(lstExclude.Items(count).ToString)
            ' For example, the entry "Helper Tool" lowercases to "helper tool". The name "helper"
            ' is found at position 1 and is excluded, while "Helper" is not found.
            findText = InStr(1, strExclude, strName, CompareMethod.Binary)
            If findText <> 0 Then
                IsExcluded = True
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Wraps FileSystemObject.FileExists in a fresh object for one path and returns its result.
    ''' </summary>
    Private Function IfFileExist(ByVal strFileName As String) As Boolean
        Dim objfso As New Scripting.FileSystemObject

        If objfso.FileExists(strFileName) Then
            IfFileExist = True
        Else
            IfFileExist = False
        End If
        objfso = Nothing

    End Function
    ''' <summary>
    ''' Reads eight settings from safe.ini in fixed order: startup, browser, host, system, services,
    ''' warning, silent and log. Each takes the text after the first "=" on its line. The line order
    ''' in the file, not the key name, decides which flag a value sets.
    ''' </summary>
    Private Sub LoadSettings()
        Dim strLine As String
        Dim eqSign As Integer
        On Error Resume Next
        FileOpen(1, Application.StartupPath & "\safe.ini", OpenMode.Input)
        strLine = LineInput(1)
        ' For "Log=1", InStr gives 4 and Mid from 5 gives "1". A line without "=" gives 0, so Mid
        ' from 1 returns the whole line.
        eqSign = InStr(strLine, "=")
        intStartup = Mid(strLine, eqSign + 1)
        strLine = LineInput(1)
        eqSign = InStr(strLine, "=")
        intBrowser = Mid(strLine, eqSign + 1)
        strLine = LineInput(1)
        eqSign = InStr(strLine, "=")
        intHost = Mid(strLine, eqSign + 1)
        strLine = LineInput(1)
        eqSign = InStr(strLine, "=")
        intSystem = Mid(strLine, eqSign + 1)
        strLine = LineInput(1)
        eqSign = InStr(strLine, "=")
        intServices = Mid(strLine, eqSign + 1)
        strLine = LineInput(1)
        eqSign = InStr(strLine, "=")
        intWarning = Mid(strLine, eqSign + 1)
        strLine = LineInput(1)
        eqSign = InStr(strLine, "=")
        intSilent = Mid(strLine, eqSign + 1)
        strLine = LineInput(1)
        eqSign = InStr(strLine, "=")
        intLog = Mid(strLine, eqSign + 1)
        ' FileClose with no arguments closes every channel opened through FileOpen, not only
        ' channel 1.
        FileClose()
    End Sub
    ''' <summary>
    ''' Accepts the present state of the machine as the new baseline. It recaptures every ...1 list,
    ''' rewrites all .saf files through SaveFileInfo and restarts Timer1, so anything that changed
    ''' while checking was off is no longer treated as new.
    ''' </summary>
    Public Sub ReLoadFiles()
        Dim strUser As String
        On Error Resume Next
        strUser = Environ("USERNAME")

        intFirstRun = False
        ' config.dll is written with the single line FirstRun=1. Form1_Load only tests that the
        ' file exists, and on later starts reads the saved baseline instead of capturing a new
        ' one.
        FileOpen(1, Application.StartupPath & "\config.dll", OpenMode.Output)
        PrintLine(1, "FirstRun=1")

        FileClose(1)

        GetRegistrySettings1()
        GetProcesses1()
        GetBrowserSettings1()
        GetHostFile1()
        GetAutoFile1()
        GetSystemFile1()
        GetServices1()

        ' GetFileLocations1 only adds to lsFiles1, so it is cleared once here before the folder
        ' calls that follow.
        lsFiles1.Items.Clear()
        GetFileLocations1("C:\ProgramData\Microsoft\Windows\Start Menu\Programs\Startup")
        GetFileLocations1("C:\Users\" + strUser + "\AppData\Roaming\Microsoft\Windows\Start Menu\Programs\Startup")
        GetFileLocations1("C:\Windows\AllUsers\StartMenu\Programs\Startup")
        GetFileLocations1("C:\Windows\StartMenu\Programs\Startup")
        GetFileLocations1("c:\Documents and Settings\" + strUser + "\Start Menu\Programs\Startup")
        GetFileLocations1("c:\Documents and Settings\All Users\Start Menu\Programs\Startup")
        ' A leading "1" asks GetFileLocations1 to keep only files whose extension is exe, dll,
        ' bat, vbs or com. Paths without it keep every file in the folder.
        GetFileLocations1("1c:\Documents and Settings\" + strUser + "\Local Settings")
        GetFileLocations1("1c:\Documents and Settings\" + strUser + "\Application Data")
        GetFileLocations1("1c:\users\" + strUser + "\AppData")
        GetFileLocations1("1c:\users\" + strUser + "\AppData\Roaming")
        GetFileLocations1("1c:\users\" + strUser + "\AppData\LocalLow")
        GetFileLocations1("1c:\users\" + strUser + "\AppData\Local")

        ' The new baselines are written to disk before Timer1 starts, so a restart after this
        ' point loads the same baseline.
        SaveFileInfo()


        Timer1.Enabled = True
    End Sub
    ''' <summary>
    ''' Ends every process whose name equals strtemp, without the .exe extension. The loop stops at
    ''' the first process that cannot be ended, so processes later in the array stay running.
    ''' </summary>
    Private Sub KillProcess(ByVal strtemp As String)
        Dim myProcess As System.Diagnostics.Process
        Dim myProcesses() As Process

        myProcesses = Process.GetProcessesByName(strtemp)
        For Each myProcess In myProcesses
            Try
                myProcess.Kill()
            Catch ex As Exception
                Exit For
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Deletes one named value from a key opened for writing. strHive "HKLM" selects LocalMachine,
    ''' and any other text selects CurrentUser. CompareList passes the hive column of lv here, which
    ''' holds "HKLM" or "HKCU".
    ''' </summary>
    Private Sub DeleteRegValue(ByVal strHive As String, ByVal strkey As String, ByVal strValue As String)

        If strHive = "HKLM" Then
            Dim regKey As Microsoft.Win32.RegistryKey
            regKey = My.Computer.Registry.LocalMachine.OpenSubKey(strkey, True)
            regKey.DeleteValue(strValue)
        Else
            Dim regKey As Microsoft.Win32.RegistryKey
            regKey = My.Computer.Registry.CurrentUser.OpenSubKey(strkey, True)
            regKey.DeleteValue(strValue)
        End If
    End Sub
    ''' <summary>
    ''' Registry.SetValue takes the full key path, the value name and the data. CompareBrowser
    ''' passes the lvBrowser path column, which already begins with HKEY_LOCAL_MACHINE or
    ''' HKEY_CURRENT_USER, as strHive and the value name as strkey.
    ''' </summary>
    Private Sub ResetRegValue(ByVal strHive As String, ByVal strkey As String, ByVal strValue As String)
        My.Computer.Registry.SetValue(strHive, strkey, strValue)
    End Sub
    ''' <summary>
    ''' Finds browser and policy values whose path, name and data differ from every baseline row.
    ''' Each such value is written back with the data the baseline holds for the same path and name.
    ''' Unlike the file checks, it goes on through every changed row in one call.
    ''' </summary>
    Private Sub CompareBrowser()
        Dim isFound As Boolean
        On Error Resume Next
        Dim lsCount As Integer
        Dim lsCount1 As Integer
        Dim strList As String
        Dim strList1 As String
        Dim strHive As String
        Dim strKey As String
        Dim strValue As String
        strList = ""
        strList1 = ""
        For lsCount = 0 To lvBrowser.Items.Count - 1
            ' The row key is path\name\data. A changed setting therefore shows up as a new row,
            ' even though its path and name are in the baseline.
            strList = lvBrowser.Items(lsCount).Text & "\" & lvBrowser.Items(lsCount).SubItems(1).Text & "\" & lvBrowser.Items(lsCount).SubItems(2).Text
            For lsCount1 = 0 To lvBrowser1.Items.Count - 1
                strList1 = lvBrowser1.Items(lsCount1).Text & "\" & lvBrowser1.Items(lsCount1).SubItems(1).Text & "\" & lvBrowser1.Items(lsCount1).SubItems(2).Text
                If LCase(strList) = LCase(strList1) Then
                    isFound = True
                    Exit For
                Else
                    isFound = False
                End If
            Next
            ' For example, if baseline data is "a" and the current data is "b", the row
            ' "...\Main\Start Page\b" has no match, so the lookup below finds "a" and writes it
            ' back.
            If Not isFound Then
                strHive = lvBrowser.Items(lsCount).Text
                strKey = lvBrowser.Items(lsCount).SubItems(1).Text
                ' The saved data is taken from the baseline row with the same key and name; a value
                ' that the baseline does not list was empty or missing, and is set back to empty.
                strValue = ""
                For lsCount1 = 0 To lvBrowser1.Items.Count - 1
                    If LCase(lvBrowser1.Items(lsCount1).Text & "\" & lvBrowser1.Items(lsCount1).SubItems(1).Text) = LCase(strHive & "\" & strKey) Then strValue = lvBrowser1.Items(lsCount1).SubItems(2).Text
                Next

                ' strHive holds the full key path here and strKey the value name, as filled by
                ' HKLMBrowser and HKCUBrowser.
                ResetRegValue(strHive, strKey, strValue)
                ' intVirus is set here too, but Timer1_Tick checks it for CompareProcesses before
                ' CompareBrowser runs. The flag then stays set until CompareList clears it on the
                ' next tick.
                intVirus = 1

                If intLog = 1 Then
                    FileOpen(1, Application.StartupPath + "\safe.log", OpenMode.Append)
                    PrintLine(1, Now() & vbTab & "Browser setting change was blocked " & vbTab & strHive & "\" & strKey & "\" & strValue)
                    FileClose(1)
                End If

                NotifyIcon1.Icon = My.Resources.safered
                Timer2.Enabled = True
                If intWarning = 1 Then
                    frmNotify.Show()
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Looks for a hosts line, compared after LCase, that is absent from the baseline lsHost1. On
    ''' the first such line it overwrites the live hosts file with sihost.saf, the baseline copy
    ''' written by SaveFileInfo, so any number of added lines are removed in one step. It then
    ''' records shost.dat and alerts.
    ''' </summary>
    Private Sub CompareHost()
        Dim isFound As Boolean
        Dim objfso As New Scripting.FileSystemObject

        On Error Resume Next
        Dim lscount As Integer
        Dim strList As String
        Dim strList1 As String
        Dim strRoot As String

        strList = ""
        strList1 = ""
        strRoot = Environ("windir")
        For lscount = 0 To lsHost.Items.Count - 1
            strList = lsHost.Items(lscount).ToString
            For lsCount1 = 0 To lsHost1.Items.Count - 1
                strList1 = lsHost1.Items(lsCount1).ToString
                If LCase(strList) = LCase(strList1) Then
                    isFound = True
                    Exit For
                Else
                    isFound = False
                End If
            Next
            If Not isFound Then

                FileOpen(99, Application.StartupPath + "\shost.dat", OpenMode.Output)
                Print(99, "host")
                FileClose(99)
                ' The whole file is replaced rather than the one line removed. This is why the
                ' loop stops after the first unmatched line.
                objfso.CopyFile(Application.StartupPath & "\sihost.saf", strRoot & "\system32\drivers\etc\hosts", True)

                If intLog = 1 Then
                    FileOpen(1, Application.StartupPath + "\safe.log", OpenMode.Append)
                    PrintLine(1, Now() & vbTab & "Suspicious line blocked from being added to HOST file " & vbTab & strList)
                    FileClose(1)
                End If
                NotifyIcon1.Icon = My.Resources.safered
                Timer2.Enabled = True
                If intWarning = 1 Then
                    frmNotify.Show()
                End If
                Exit For
            End If

        Next
    End Sub
    ''' <summary>
    ''' Compares the first captured homepage line of the current and baseline lists, ignoring case.
    ''' If they differ, RestoreChrome puts the baseline line back into the Preferences file. Only
    ''' called by Timer1_Tick when GetBrowserSettings set intChrome to 1.
    ''' </summary>
    Private Sub CompareChrome()
        Dim isFound As Boolean
        Dim strList As String
        Dim strList1 As String


        On Error Resume Next
        isFound = False
        strList = ""
        strList1 = ""

        ' GetChrome stops at the first line containing "homepage":, so each list holds at most one
        ' line, and index 0 is that line.
        strList = lsChrome.Items(0).ToString
        strList1 = lsChrome1.Items(0).ToString
        If LCase(strList) = LCase(strList1) Then
            isFound = True
        End If

        If Not isFound Then
            ' The restore runs before logging, so the logged text is the rejected current line
            ' held in strList, not the restored one.
            RestoreChrome()

            If intLog = 1 Then
                FileOpen(1, Application.StartupPath + "\safe.log", OpenMode.Append)
                PrintLine(1, Now() & vbTab & "Chrome Startup Page Change Blocked " & vbTab & strList)
                FileClose(1)
            End If
            NotifyIcon1.Icon = My.Resources.safered
            Timer2.Enabled = True
            If intWarning = 1 Then
                frmNotify.Show()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Same check as CompareChrome, applied to the browser.startup.homepage line from prefs.js.
    ''' RestoreFireFox runs when the lines differ after LCase, and the rejected current line is
    ''' logged.
    ''' </summary>
    Private Sub CompareFireFox()
        Dim isFound As Boolean
        Dim strList As String
        Dim strList1 As String

        On Error Resume Next
        isFound = False
        strList = ""
        strList1 = ""

        strList = lsFireFox.Items(0).ToString
        strList1 = lsFireFox1.Items(0).ToString
        If LCase(strList) = LCase(strList1) Then
            isFound = True
        End If

        If Not isFound Then
            RestoreFireFox()

            If intLog = 1 Then
                FileOpen(1, Application.StartupPath + "\safe.log", OpenMode.Append)
                PrintLine(1, Now() & vbTab & "Firefox Startup Page Change Blocked " & vbTab & strList)
                FileClose(1)
            End If
            NotifyIcon1.Icon = My.Resources.safered
            Timer2.Enabled = True
            If intWarning = 1 Then
                frmNotify.Show()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Works like CompareHost for system.ini. The first current line with no baseline match makes
    ''' the method copy sisystem.saf over the live file, write the ssystem.dat marker and alert
    ''' once.
    ''' </summary>
    Private Sub CompareSystem()
        Dim isFound As Boolean
        Dim objfso As New Scripting.FileSystemObject

        On Error Resume Next
        Dim lscount As Integer
        Dim strList As String
        Dim strList1 As String
        Dim strRoot As String

        strList = ""
        strList1 = ""
        strRoot = Environ("windir")
        For lscount = 0 To lsSystem.Items.Count - 1
            strList = lsSystem.Items(lscount).ToString
            For lsCount1 = 0 To lsSystem1.Items.Count - 1
                strList1 = lsSystem1.Items(lsCount1).ToString
                If LCase(strList) = LCase(strList1) Then
                    isFound = True
                    Exit For
                Else
                    isFound = False
                End If
            Next
            If Not isFound Then

                FileOpen(99, Application.StartupPath + "\ssystem.dat", OpenMode.Output)
                Print(99, "system")
                FileClose(99)
                ' strRoot comes from the windir environment variable, so the target is system.ini
                ' in the Windows folder.
                objfso.CopyFile(Application.StartupPath & "\sisystem.saf", strRoot & "\system.ini", True)

                If intLog = 1 Then
                    FileOpen(1, Application.StartupPath + "\safe.log", OpenMode.Append)
                    PrintLine(1, Now() & vbTab & "Suspicious line blocked from being added to SYSTEM.INI " & vbTab & strList)
                    FileClose(1)
                End If
                NotifyIcon1.Icon = My.Resources.safered
                Timer2.Enabled = True
                If intWarning = 1 Then
                    frmNotify.Show()
                End If
                Exit For
            End If

        Next
    End Sub
    ''' <summary>
    ''' Works like CompareHost for c:\autoexec.bat. It restores the whole file from siauto.saf on
    ''' the first line missing from the baseline, and writes the sauto.dat marker.
    ''' </summary>
    Private Sub CompareAuto()
        Dim isFound As Boolean
        Dim objfso As New Scripting.FileSystemObject

        On Error Resume Next
        Dim lscount As Integer
        Dim strList As String
        Dim strList1 As String


        strList = ""
        strList1 = ""

        For lscount = 0 To lsAuto.Items.Count - 1
            strList = lsAuto.Items(lscount).ToString
            For lsCount1 = 0 To lsAuto1.Items.Count - 1
                strList1 = lsAuto1.Items(lsCount1).ToString
                If LCase(strList) = LCase(strList1) Then
                    isFound = True
                    Exit For
                Else
                    isFound = False
                End If
            Next
            If Not isFound Then

                FileOpen(99, Application.StartupPath + "\sauto.dat", OpenMode.Output)
                Print(99, "auto")
                FileClose(99)
                ' The restore is a full overwrite of c:\autoexec.bat from the saved copy.
                objfso.CopyFile(Application.StartupPath & "\siauto.saf", "c:\autoexec.bat", True)

                If intLog = 1 Then
                    FileOpen(1, Application.StartupPath + "\safe.log", OpenMode.Append)
                    PrintLine(1, Now() & vbTab & "Suspicious line blocked from being added to AUTOEXEC.BAT " & vbTab & strList)
                    FileClose(1)
                End If
                NotifyIcon1.Icon = My.Resources.safered
                Timer2.Enabled = True
                If intWarning = 1 Then
                    frmNotify.Show()
                End If
                Exit For
            End If

        Next
    End Sub
    ''' <summary>
    ''' Removes every startup registry value present now but absent from the baseline lv1, unless
    ''' its name is excluded. It clears and then sets intVirus, so after this call the flag tells
    ''' Timer1_Tick whether anything was removed during this tick.
    ''' </summary>
    Private Sub CompareList()
        Dim isFound As Boolean

        On Error Resume Next
        Dim lscount As Integer
        Dim lsCount1 As Integer
        Dim strList As String
        Dim strList1 As String
        Dim strHive As String
        Dim strKey As String
        Dim strValue As String
        Dim result As Long
        ' intVirus starts each tick at 0 here, because Timer1_Tick calls this method first when
        ' startup checking is on.
        intVirus = 0
        strList = ""
        strList1 = ""
        For lscount = 0 To lv.Items.Count - 1
            ' The key is hive\key\value name. HKLMMain and HKCUMain store names only, not data, so
            ' a value whose data changes under an existing name still matches its baseline row.
            strList = lv.Items(lscount).Text & "\" & lv.Items(lscount).SubItems(1).Text & "\" & lv.Items(lscount).SubItems(2).Text
            For lsCount1 = 0 To lv1.Items.Count - 1
                strList1 = lv1.Items(lsCount1).Text & "\" & lv1.Items(lsCount1).SubItems(1).Text & "\" & lv1.Items(lsCount1).SubItems(2).Text
                If LCase(strList) = LCase(strList1) Then
                    isFound = True
                    Exit For
                Else
                    isFound = False
                End If
            Next
            If Not isFound Then
                ' The name is checked again at removal time, because lstExclude may have been
                ' reloaded after the rows were gathered.
                If Not IsExcluded(lv.Items(lscount).SubItems(2).Text) Then
                    strHive = lv.Items(lscount).Text
                    strKey = lv.Items(lscount).SubItems(1).Text
                    strValue = lv.Items(lscount).SubItems(2).Text
                    ' InStr returns the position or 0, and a non-zero Long is True in the If. For
                    ' example, "...\CurrentVersion\RunOnceEx" contains "runonce" and sets
                    ' gRunOnce.
                    result = InStr(LCase(strKey), "runonce")
                    If result Then
                        gRunOnce = 1
                    End If

                    ' Only HKLM removals are recorded in slist.dat. The file is rewritten each
                    ' time, so it keeps just the last one.
                    If strHive = "HKLM" Then
                        FileOpen(99, Application.StartupPath + "\slist.dat", OpenMode.Output)
                        Print(99, "reg", strHive, strKey, strValue)
                        FileClose(99)

                    End If
                    ' The value is deleted outright, not reset, since the baseline row has no data
                    ' to restore.
                    DeleteRegValue(strHive, strKey, strValue)
                    intVirus = 1


                    If intLog = 1 Then
                        FileOpen(1, Application.StartupPath + "\safe.log", OpenMode.Append)
                        PrintLine(1, Now() & vbTab & "Startup registry key deleted " & vbTab & strHive & "\" & strKey & "\" & strValue)
                        FileClose(1)
                    End If
                    NotifyIcon1.Icon = My.Resources.safered
                    Timer2.Enabled = True
                    If intWarning = 1 Then
                        frmNotify.Show()
                    End If
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' When intVirus is 1, ends the first process whose name is missing from the baseline
    ''' lsProcesses1. The baseline is the process list from the end of the previous tick, so the
    ''' process ended is one that started since then. Whatever the outcome, the current list then
    ''' becomes the new baseline in memory and in siprocess.saf.
    ''' </summary>
    Private Sub CompareProcesses()
        Dim isFound As Boolean

        On Error Resume Next
        Dim lscount As Integer
        Dim lsCount1 As Integer
        Dim strList As String
        Dim strList1 As String

        strList = ""
        strList1 = ""

        For lscount = 0 To lsProcesses.Items.Count - 1
            strList = lsProcesses.Items(lscount).ToString
            For lsCount1 = 0 To lsProcesses1.Items.Count - 1
                strList1 = lsProcesses1.Items(lsCount1).ToString
                If LCase(strList) = LCase(strList1) Then
                    isFound = True
                    Exit For
                Else
                    isFound = False
                End If
            Next
            ' intVirus is cleared after the first process is ended, so at most one process is
            ' ended per call. A process named mimeria is never ended.
            If Not isFound And intVirus = 1 Then
                ' Names are compared lowercase, so "MimeRia" also matches this guard.
                If LCase(strList) = "mimeria" Then

                Else
                    ' KillProcess ends every process with that name, not only the newly started
                    ' one.
                    KillProcess(strList)
                    intVirus = 0

                    If intLog = 1 Then
                        FileOpen(1, Application.StartupPath + "\safe.log", OpenMode.Append)
                        PrintLine(1, Now() & vbTab & "Suspicious process was terminated " & vbTab & strList)
                        FileClose(1)
                    End If
                    NotifyIcon1.Icon = My.Resources.safered
                    Timer2.Enabled = True
                    If intWarning = 1 Then
                        frmNotify.Show()
                    End If
                End If

            End If
        Next
        ' The baseline is replaced whether or not anything was ended, so a process that survives
        ' this call is not treated as new again.
        FileOpen(1, Application.StartupPath + "\siprocess.saf", OpenMode.Output)
        lsProcesses1.Items.Clear()
        For lscount = 0 To lsProcesses.Items.Count - 1
            PrintLine(1, lsProcesses.Items(lscount).ToString)
            lsProcesses1.Items.Add(lsProcesses.Items(lscount).ToString)
        Next
        ' Clearing the flag here stops the second CompareProcesses call in Timer1_Tick from ending
        ' more processes, unless CompareFileLocations raises the flag again in between.
        intVirus = 0
        FileClose(1)
    End Sub

    ''' <summary>
    ''' Rebuilds every baseline list from the .saf files written by SaveFileInfo, skipping any file
    ''' that is missing. Line files map one line to one list item. The registry, browser and
    ''' services files hold three tab-separated columns per line, which become a row and two
    ''' sub-items.
    ''' </summary>
    Private Sub LoadFileInfo()
        On Error Resume Next
        Dim objItem As New ListViewItem

        Dim objfso As New Scripting.FileSystemObject

        ' Items are added without clearing the lists first, so this is meant to run once on a
        ' fresh form, as Form1_Load does.
        If objfso.FileExists(Application.StartupPath & "\sihost.saf") Then
            FileOpen(1, Application.StartupPath & "\sihost.saf", OpenMode.Input)
            Do While Not EOF(1)
                lsHost1.Items.Add(LineInput(1))
            Loop
            FileClose(1)
        End If
        If objfso.FileExists(Application.StartupPath & "\sisystem.saf") Then
            FileOpen(1, Application.StartupPath & "\sisystem.saf", OpenMode.Input)
            Do While Not EOF(1)
                lsSystem1.Items.Add(LineInput(1))
            Loop
            FileClose(1)
        End If
        If objfso.FileExists(Application.StartupPath & "\siauto.saf") Then
            FileOpen(1, Application.StartupPath & "\siauto.saf", OpenMode.Input)
            Do While Not EOF(1)
                lsAuto1.Items.Add(LineInput(1))
            Loop
            FileClose(1)
        End If
        If objfso.FileExists(Application.StartupPath & "\siprocess.saf") Then
            FileOpen(1, Application.StartupPath & "\siprocess.saf", OpenMode.Input)
            Do While Not EOF(1)
                lsProcesses1.Items.Add(LineInput(1))
            Loop
            FileClose(1)
        End If
        If objfso.FileExists(Application.StartupPath & "\sifiles.saf") Then
            FileOpen(1, Application.StartupPath & "\sifiles.saf", OpenMode.Input)
            Do While Not EOF(1)
                lsFiles1.Items.Add(LineInput(1))
            Loop
            FileClose(1)
        End If
        If objfso.FileExists(Application.StartupPath & "\sichrome.saf") Then
            FileOpen(1, Application.StartupPath & "\sichrome.saf", OpenMode.Input)
            Do While Not EOF(1)
                lsChrome1.Items.Add(LineInput(1))
            Loop
            FileClose(1)
        End If
        If objfso.FileExists(Application.StartupPath & "\sifirefox.saf") Then
            FileOpen(1, Application.StartupPath & "\sifirefox.saf", OpenMode.Input)
            Do While Not EOF(1)

                lsFireFox1.Items.Add(LineInput(1))
            Loop
            FileClose(1)
        End If
        If objfso.FileExists(Application.StartupPath & "\siregistry.saf") Then
            Dim strFile() As String
            Dim strLine As String
            Dim strList() As String
            Dim count As Integer

            ' ReadAllLines loads the whole file at once. An empty file gives a zero-length array
            ' and adds no rows.
            strFile = System.IO.File.ReadAllLines(Application.StartupPath & "\siregistry.saf")
            For count = 0 To strFile.Length - 1
                strLine = strFile(count)
                ' A line "HKLM<tab>Software\...\Run<tab>Name" becomes text HKLM with sub-items
                ' Software\...\Run and Name, the same layout that HKLMMain1 produces.
                strList = strLine.Split(vbTab)
                objItem = lv1.Items.Add(strList(0), 0)
                objItem.SubItems.Add(strList(1))
                objItem.SubItems.Add(strList(2))

            Next
        End If
        If objfso.FileExists(Application.StartupPath & "\sibrowser.saf") Then
            Dim strFile() As String
            Dim strLine As String
            Dim strList() As String
            Dim count As Integer

            strFile = System.IO.File.ReadAllLines(Application.StartupPath & "\sibrowser.saf")
            For count = 0 To strFile.Length - 1
                strLine = strFile(count)
                strList = strLine.Split(vbTab)
                objItem = lvBrowser1.Items.Add(strList(0), 0)
                objItem.SubItems.Add(strList(1))
                objItem.SubItems.Add(strList(2))

            Next
        End If
        If objfso.FileExists(Application.StartupPath & "\siservices.saf") Then
            Dim strFile() As String
            Dim strLine As String
            Dim strList() As String
            Dim count As Integer

            strFile = System.IO.File.ReadAllLines(Application.StartupPath & "\siservices.saf")
            For count = 0 To strFile.Length - 1
                strLine = strFile(count)
                strList = strLine.Split(vbTab)
                objItem = lvServices1.Items.Add(strList(0), 0)
                objItem.SubItems.Add(strList(1))
                objItem.SubItems.Add(strList(2))

            Next
            ' objItem is shared by all three tab-separated blocks and is released only after the
            ' last one.
            objItem = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Writes every baseline list to its .saf file, replacing the old content, in the format
    ''' LoadFileInfo reads back. Plain lists give one item per line. ListView rows give text,
    ''' sub-item 1 and sub-item 2 joined by tabs.
    ''' </summary>
    Private Sub SaveFileInfo()

        On Error Resume Next

        ' Each file reuses channel 1 and is closed before the next one opens, because FileOpen on
        ' a channel that is already open fails.
        FileOpen(1, Application.StartupPath & "\sihost.saf", OpenMode.Output)

        For count = 0 To lsHost1.Items.Count - 1
            PrintLine(1, lsHost1.Items(count).ToString)
        Next
        FileClose(1)
        FileOpen(1, Application.StartupPath & "\sisystem.saf", OpenMode.Output)
        For count = 0 To lsSystem1.Items.Count - 1
            PrintLine(1, lsSystem1.Items(count).ToString)
        Next
        FileClose(1)
        FileOpen(1, Application.StartupPath & "\siauto.saf", OpenMode.Output)
        For count = 0 To lsAuto1.Items.Count - 1
            PrintLine(1, lsAuto1.Items(count).ToString)
        Next
        FileClose(1)
        FileOpen(1, Application.StartupPath & "\siprocess.saf", OpenMode.Output)
        For count = 0 To lsProcesses1.Items.Count - 1
            PrintLine(1, lsProcesses1.Items(count).ToString)
        Next
        FileClose(1)
        FileOpen(1, Application.StartupPath & "\sifiles.saf", OpenMode.Output)
        For count = 0 To lsFiles1.Items.Count - 1
            PrintLine(1, lsFiles1.Items(count).ToString)
        Next
        FileClose(1)
        ' A tab inside a key path or value would add a column and shift the fields when
        ' LoadFileInfo splits the line again.
        FileOpen(1, Application.StartupPath & "\siregistry.saf", OpenMode.Output)
        For count = 0 To lv1.Items.Count - 1
            PrintLine(1, lv1.Items(count).Text & vbTab & lv1.Items(count).SubItems(1).Text & vbTab & lv1.Items(count).SubItems(2).Text)
        Next
        FileClose(1)
        FileOpen(1, Application.StartupPath & "\sibrowser.saf", OpenMode.Output)
        For count = 0 To lvBrowser1.Items.Count - 1
            PrintLine(1, lvBrowser1.Items(count).Text & vbTab & lvBrowser1.Items(count).SubItems(1).Text & vbTab & lvBrowser1.Items(count).SubItems(2).Text)
        Next
        FileClose(1)
        FileOpen(1, Application.StartupPath & "\sichrome.saf", OpenMode.Output)
        For count = 0 To lsChrome1.Items.Count - 1
            PrintLine(1, lsChrome1.Items(count).ToString)
        Next
        FileClose(1)
        FileOpen(1, Application.StartupPath & "\sifirefox.saf", OpenMode.Output)
        For count = 0 To lsFireFox1.Items.Count - 1
            PrintLine(1, lsFireFox1.Items(count).ToString)
        Next
        FileClose(1)
        FileOpen(1, Application.StartupPath & "\siservices.saf", OpenMode.Output)
        For count = 0 To lvServices1.Items.Count - 1
            PrintLine(1, lvServices1.Items(count).Text & vbTab & lvServices1.Items(count).SubItems(1).Text & vbTab & lvServices1.Items(count).SubItems(2).Text)
        Next
        FileClose(1)
    End Sub

    ''' <summary>
    ''' Adds to lsFiles the full path of each file in strLocation, after the optional "1" prefix is
    ''' removed. With the prefix, a file is kept only when the text after its first dot is exe, dll,
    ''' bat, vbs or com. A folder that does not exist adds nothing.
    ''' </summary>
    Private Sub GetFileLocations(ByVal strLocation As String)

        Dim i As Long
        Dim fldr As Scripting.Folder
        Dim fil As Scripting.File
        Dim strext As String
        Dim dotLocation As Integer
        Dim blnruntop As Integer
        Dim objfso As New Scripting.FileSystemObject
        On Error Resume Next
        blnruntop = 0
        If Mid(strLocation, 1, 1) = "1" Then
            strLocation = Mid(strLocation, 2)
            blnruntop = 1
        End If
        Dim arrLocations(0) As String
        If objfso.FolderExists(strLocation) Then
            fldr = objfso.GetFolder(strLocation)
            For Each fil In fldr.Files
                ' Slot 0 is reused until it holds a kept name, and after that i grows by one per
                ' file. For a.txt, b.exe, c.txt: a.txt leaves slot 0 empty, b.exe fills slot 0,
                ' and c.txt gets an empty slot 1. Only b.exe is listed.
                i = IIf((arrLocations(0)) = "", 0, i + 1)
                ReDim Preserve arrLocations(i)
                If blnruntop = 0 Then
                    arrLocations(i) = fil.Name
                Else
                    ' The extension is everything after the first dot, so "x.tar.exe" yields
                    ' "tar.exe" and is not kept.
                    dotLocation = InStr(fil.Name, ".")
                    If dotLocation <> 0 Then
                        strext = Mid(fil.Name, dotLocation + 1)
                        strext = LCase(strext)
                        If strext = "exe" Then
                            arrLocations(i) = fil.Name
                        ElseIf strext = "dll" Then
                            arrLocations(i) = fil.Name
                        ElseIf strext = "bat" Then
                            arrLocations(i) = fil.Name
                        ElseIf strext = "vbs" Then
                            arrLocations(i) = fil.Name
                        ElseIf strext = "com" Then
                            arrLocations(i) = fil.Name

                        End If
                    End If
                End If

                ' A slot left empty by the filter is skipped, so only kept files reach the list.
                If arrLocations(i) <> "" Then
                    lsFiles.Items.Add(strLocation & "\" & arrLocations(i))
                End If
            Next
        End If

        objfso = Nothing
    End Sub

    ''' <summary>
    ''' Replaces lsProcesses with the name of every running process. A name appears once per
    ''' instance, and CompareProcesses uses these names.
    ''' </summary>
    Private Sub GetProcesses()
        Dim pProcess As Process
        Dim pProcesses As Process()
        On Error Resume Next
        lsProcesses.Items.Clear()
        pProcesses = Process.GetProcesses

        For Each pProcess In pProcesses
            lsProcesses.Items.Add(pProcess.ProcessName)
        Next
    End Sub
    ''' <summary>
    ''' Replaces lvServices with one row per service that has a display name: display name, service
    ''' name, and status as text such as Running.
    ''' </summary>
    Private Sub GetServices()
        Dim objServices As ServiceController
        Dim allServices() As ServiceController
        Dim objItem As New ListViewItem
        On Error Resume Next

        allServices = ServiceController.GetServices()
        lvServices.Items.Clear()
        For Each objServices In allServices
            ' Services with an empty or null display name are left out, here and in GetServices1
            ' alike, so the two lists stay comparable.
            If Not String.IsNullOrEmpty(objServices.DisplayName) Then
                objItem = lvServices.Items.Add(objServices.DisplayName, 0)
                objItem.SubItems.Add(objServices.ServiceName)
                objItem.SubItems.Add(objServices.Status.ToString)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads the hosts file under the Windows folder into lsHost, one item per line, blank lines
    ''' included.
    ''' </summary>
    Private Sub GetHostFile()
        Dim strDirectory As String

        On Error Resume Next
        strDirectory = Environ("windir")
        lsHost.Items.Clear()
        FileOpen(1, strDirectory + "\system32\drivers\etc\hosts", OpenMode.Input)
        Do While Not EOF(1)
            lsHost.Items.Add(LineInput(1))
        Loop
        FileClose(1)
    End Sub
    ''' <summary>
    ''' Locates the profile the same way RestoreFireFox does, then stores in lsFireFox the first
    ''' prefs.js line containing browser.startup.homepage. When no profile or file is found it
    ''' leaves early, and lsFireFox keeps its old content because it is cleared only after both
    ''' files open.
    ''' </summary>
    Private Sub GetFireFox()
        Dim LineText As String, findText As Integer
        Dim strProfile As String
        Dim folder As String
        On Error Resume Next
        strProfile = "none"
        folder = Environ("USERPROFILE")
        If gOs <> "xp" Then
            FileOpen(1, folder + "\AppData\Roaming\Mozilla\Firefox\profiles.ini", OpenMode.Input)
        Else
            FileOpen(1, folder + "\Application Data\Mozilla\Firefox\profiles.ini", OpenMode.Input)

        End If
        ' A file that does not open would leave EOF failing for ever under Resume Next.
        If Err.Number <> 0 Then Exit Sub

        Do While Not EOF(1)
            LineText = LineInput(1)
            findText = InStr(1, LineText, "Path=Profiles", CompareMethod.Binary)
            If findText <> 0 Then
                strProfile = Mid(LineText, 6)
                Exit Do
            End If
        Loop
        FileClose(1)
        If strProfile = "none" Then Exit Sub
        strProfile = Replace(strProfile, "/", "\")
        If gOs <> "xp" Then
            FileOpen(1, folder + "\AppData\Roaming\Mozilla\Firefox\" + strProfile + "\prefs.js", OpenMode.Input)
        Else

            FileOpen(1, folder + "\Application Data\Mozilla\Firefox\" + strProfile + "\prefs.js", OpenMode.Input)
        End If
        If Err.Number <> 0 Then Exit Sub

        ' The list is cleared only after prefs.js opened. A missing file therefore leaves the
        ' previous line in place for CompareFireFox.
        lsFireFox.Items.Clear()
        Do While Not EOF(1)
            LineText = LineInput(1)
            findText = InStr(1, LineText, "browser.startup.homepage", CompareMethod.Binary)
            If findText <> 0 Then

                lsFireFox.Items.Add(LineText)
                Exit Do
            End If
        Loop
        FileClose(1)
    End Sub
    ''' <summary>
    ''' Baseline counterpart of GetFireFox. It stores the homepage line in lsFireFox1, the line
    ''' RestoreFireFox writes back and CompareFireFox compares against.
    ''' </summary>
    Private Sub GetFireFox1()
        Dim LineText As String, findText As Integer
        Dim strProfile As String
        Dim folder As String
        On Error Resume Next
        strProfile = "none"
        folder = Environ("USERPROFILE")
        If gOs <> "xp" Then
            FileOpen(1, folder + "\AppData\Roaming\Mozilla\Firefox\profiles.ini", OpenMode.Input)
        Else
            FileOpen(1, folder + "\Application Data\Mozilla\Firefox\profiles.ini", OpenMode.Input)

        End If
        If Err.Number <> 0 Then Exit Sub
        Do While Not EOF(1)
            LineText = LineInput(1)
            findText = InStr(1, LineText, "Path=Profiles", CompareMethod.Binary)
            If findText <> 0 Then
                strProfile = Mid(LineText, 6)
                Exit Do
            End If
        Loop
        FileClose(1)
        If strProfile = "none" Then Exit Sub
        strProfile = Replace(strProfile, "/", "\")
        If gOs <> "xp" Then
            FileOpen(1, folder + "\AppData\Roaming\Mozilla\Firefox\" + strProfile + "\prefs.js", OpenMode.Input)
        Else
            FileOpen(1, folder + "\Application Data\Mozilla\Firefox\" + strProfile + "\prefs.js", OpenMode.Input)
        End If
        If Err.Number <> 0 Then Exit Sub

        lsFireFox1.Items.Clear()
        Do While Not EOF(1)
            LineText = LineInput(1)
            findText = InStr(1, LineText, "browser.startup.homepage", CompareMethod.Binary)
            If findText <> 0 Then

                lsFireFox1.Items.Add(LineText)
                Exit Do
            End If
        Loop
        FileClose(1)
    End Sub
    ''' <summary>
    ''' Stores in lsChrome the first line of the Default profile's Preferences that contains
    ''' "homepage":. The list is cleared before the open, so a missing file leaves it empty.
    ''' </summary>
    Private Sub GetChrome()
        Dim LineText As String, findText As Integer
        Dim folder As String
        On Error Resume Next
        folder = Environ("USERPROFILE")
        lsChrome.Items.Clear()

        If gOs <> "xp" Then
            FileOpen(1, folder + "\AppData\Local\Google\Chrome\User Data\Default\Preferences", OpenMode.Input)
        Else
            FileOpen(1, folder + "\Application Data\Google\Chrome\User Data\Default\Preferences", OpenMode.Input)
        End If
        If Err.Number <> 0 Then Exit Sub

        Do While Not EOF(1)
            LineText = LineInput(1)
            findText = InStr(1, LineText, """homepage"":", CompareMethod.Binary)
            If findText <> 0 Then
                lsChrome.Items.Add(LineText)
                Exit Do
            End If
        Loop
        FileClose(1)

    End Sub
    ''' <summary>
    ''' Baseline counterpart of GetChrome, filling lsChrome1. That first line is what RestoreChrome
    ''' writes back.
    ''' </summary>
    Private Sub GetChrome1()
        Dim LineText As String, findText As Integer
        Dim folder As String
        On Error Resume Next
        folder = Environ("USERPROFILE")
        lsChrome1.Items.Clear()
        If gOs <> "xp" Then
            FileOpen(1, folder + "\AppData\Local\Google\Chrome\User Data\Default\Preferences", OpenMode.Input)
        Else

            FileOpen(1, folder + "\Application Data\Google\Chrome\User Data\Default\Preferences", OpenMode.Input)
        End If
        If Err.Number <> 0 Then Exit Sub

        Do While Not EOF(1)
            LineText = LineInput(1)
            findText = InStr(1, LineText, """homepage"":", CompareMethod.Binary)
            If findText <> 0 Then
                lsChrome1.Items.Add(LineText)
                Exit Do
            End If
        Loop
        FileClose(1)

    End Sub
    ''' <summary>
    ''' Reads system.ini from the Windows folder into lsSystem, one item per line.
    ''' </summary>
    Private Sub GetSystemFile()
        Dim strDirectory As String
        On Error Resume Next
        strDirectory = Environ("windir")
        lsSystem.Items.Clear()
        FileOpen(1, strDirectory + "\system.ini", OpenMode.Input)
        Do While Not EOF(1)
            lsSystem.Items.Add(LineInput(1))
        Loop
        FileClose(1)
    End Sub

    ''' <summary>
    ''' Reads c:\autoexec.bat into lsAuto only when the file exists. If it is absent, lsAuto is not
    ''' cleared and keeps its earlier lines.
    ''' </summary>
    Private Sub GetAutoFile()
        On Error Resume Next
        If IfFileExist("c:\autoexec.bat") Then
            lsAuto.Items.Clear()
            FileOpen(1, "C:\autoexec.bat", OpenMode.Input)
            Do While Not EOF(1)
                lsAuto.Items.Add(LineInput(1))
            Loop
            FileClose(1)
        End If
    End Sub
    ''' <summary>
    ''' Fills lvBrowser with the browser start and search pages, selected Windows load entries,
    ''' Explorer policy switches and proxy settings. A row is added only for a value with non-empty
    ''' data. It then records which of the two browsers are installed and captures their homepage
    ''' lines.
    ''' </summary>
    Private Sub GetBrowserSettings()
        Dim objfso As New Scripting.FileSystemObject
        On Error Resume Next
        lvBrowser.Items.Clear()

        HKLMBrowser(1, "Software\Microsoft\Internet Explorer\Main", "Default_page_URL")
        HKLMBrowser(1, "Software\Microsoft\Internet Explorer\Main", "Default_Search_URL")
        HKLMBrowser(1, "Software\Microsoft\Internet Explorer\Main", "Search Page")
        HKLMBrowser(1, "Software\Microsoft\Internet Explorer\Main", "Start Page")
        HKLMBrowser(1, "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Windows", "AppInit_DLLs")
        HKLMBrowser(1, "Software\Microsoft\Windows NT\CurrentVersion\Windows", "Load")
        HKCUBrowser(2, "Software\Microsoft\Internet Explorer\Main", "Start Page")
        ' These policy values live under HKCU. DisableTaskMgr, for example, is captured so that
        ' turning it on shows up as a changed row in CompareBrowser.
        HKCUBrowser(2, "Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", "DisallowRun")
        HKCUBrowser(2, "Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", "DisableRegistryTools")
        HKCUBrowser(2, "Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", "DisableTaskMgr")
        ' ProxyEnable is a DWORD. HKLMBrowser and HKCUBrowser turn it into text through the
        ' implicit string assignment, so 1 is stored as "1".
        HKCUBrowser(2, "Software\Microsoft\Windows\CurrentVersion\Internet Settings", "ProxyEnable")
        HKCUBrowser(2, "Software\Microsoft\Windows\CurrentVersion\Internet Settings", "ProxyServer")

        ' The Wow6432Node keys are read only when a "program files (x86)" folder exists, which is
        ' taken as the sign of 64-bit Windows.
        If objfso.FolderExists("c:\program files (x86)") Then
            HKCUBrowser(2, "Software\Wow6432Node\Microsoft\Internet Explorer\MAIN", "Start Page")
            HKLMBrowser(1, "Software\Wow6432Node\Microsoft\Internet Explorer\MAIN", "Default_Page_URL")
            HKLMBrowser(1, "Software\Wow6432Node\Microsoft\Internet Explorer\MAIN", "Default_Search_URL")
            HKLMBrowser(1, "Software\Wow6432Node\Microsoft\Internet Explorer\MAIN", "Search Page")
            HKLMBrowser(1, "Software\Wow6432Node\Microsoft\Internet Explorer\MAIN", "Start Page")
            HKLMBrowser(1, "Software\Wow6432Node\Microsoft\Windows NT\CurrentVersion\Windows", "AppInit_DLLs")
            HKLMBrowser(1, "Software\Wow6432Node\Microsoft\Windows NT\CurrentVersion\Windows", "Load")

        End If
        ' The x86 program folder is tried first. The plain program folder is tried only when
        ' intChrome is still 0, so GetChrome runs at most once.
        If objfso.FolderExists("c:\program files (x86)\Google\Chrome") Then
            intChrome = 1
            GetChrome()
        Else
            intChrome = 0
        End If
        ' intChrome and intFireFox are shared with Timer1_Tick, which calls CompareChrome or
        ' CompareFireFox only when the matching flag is 1.
        If intChrome = 0 Then
            If objfso.FolderExists("c:\program files\Google\Chrome") Then
                intChrome = 1
                GetChrome()
            Else
                intChrome = 0
            End If
        End If

        If objfso.FolderExists("c:\program files (x86)\Mozilla Firefox") Then
            intFireFox = 1
            GetFireFox()
        Else
            intFireFox = 0
        End If
        If intFireFox = 0 Then
            If objfso.FolderExists("c:\program files\Mozilla Firefox") Then
                intFireFox = 1
                GetFireFox()
            Else
                intFireFox = 0
            End If
        End If


        objfso = Nothing
    End Sub
    ''' <summary>
    ''' Rebuilds lv from scratch with one row per value name found under each listed HKLM and HKCU
    ''' startup key. Keys that do not exist are skipped silently by HKLMMain and HKCUMain.
    ''' </summary>
    Private Sub GetRegistrySettings()
        On Error Resume Next
        lv.Items.Clear()

        HKLMMain(1, "Software\Microsoft\Windows\CurrentVersion\Run")
        HKLMMain(1, "Software\Microsoft\Windows\CurrentVersion\RunOnce")
        HKLMMain(1, "Software\Microsoft\Windows\CurrentVersion\RunOnceEx")
        HKLMMain(1, "Software\Microsoft\Windows\CurrentVersion\RunServicesOnce")
        HKLMMain(1, "Software\Microsoft\Windows\CurrentVersion\RunServices")
        HKLMMain(1, "Software\Microsoft\Active Setup\Installed Components")
        HKLMMain(1, "Software\Microsoft\Windows\Currentversion\explorer\Usershell folders")
        HKLMMain(1, "Software\Microsoft\Internet Explorer\Toolbar")
        HKLMMain(1, "Software\CLASSES\batfile\shell\open\command")
        HKLMMain(1, "Software\CLASSES\exefile\shell\open\command")
        HKLMMain(1, "Software\CLASSES\comfile\shell\open\command")
        HKLMMain(1, "Software\CLASSES\htafile\Shell\Open\Command")
        HKLMMain(1, "Software\Microsoft\Windows NT\CurrentVersion\Winlogon\Userinit")
        HKLMMain(1, "Software\Microsoft\Windows NT\CurrentVersion\Windows")
        HKLMMain(1, "SOFTWARE\Microsoft\Windows\CurrentVersion\ShellServiceObjectDelayLoad")
        HKLMMain(1, "SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\SharedTaskScheduler")
        HKLMMain(1, "SOFTWARE\Microsoft\Windows\CurrentVersion\policies\Explorer\run")
        HKLMMain(1, "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\Run")
        HKLMMain(1, "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\RunOnce")
        HKLMMain(1, "System\CurrentControlSet\Control\Session Manager\BootExecute")
        HKLMMain(1, "System\CurrentControlSet\Control\Terminal Server\Wds\rdpwd\StartupPrograms")
        HKLMMain(1, "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Winlogon\Shell")
        HKLMMain(1, "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Winlogon\UserinitServices")
        HKLMMain(1, "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Winlogon\Notify")

        ' HKCUMain reads the same key paths from the current user hive, and its rows are tagged
        ' HKCU instead of HKLM.
        HKCUMain(2, "Software\Microsoft\Windows\CurrentVersion\Run")
        HKCUMain(2, "Software\Microsoft\Windows\CurrentVersion\RunOnce")
        HKCUMain(2, "Software\Microsoft\Shared Tools\MSConfig\startupreg")
    End Sub

    ''' <summary>
    ''' Same scan as GetFileLocations, with the same "1" prefix rule and extension filter, but it
    ''' adds to the baseline lsFiles1. Callers clear lsFiles1 first.
    ''' </summary>
    Private Sub GetFileLocations1(ByVal strLocation As String)

        Dim i As Long
        Dim fldr As Scripting.Folder
        Dim fil As Scripting.File
        Dim strext As String
        Dim dotLocation As Integer
        Dim blnruntop As Integer
        Dim objfso As New Scripting.FileSystemObject
        On Error Resume Next
        blnruntop = 0
        If Mid(strLocation, 1, 1) = "1" Then
            strLocation = Mid(strLocation, 2)
            blnruntop = 1
        End If
        Dim arrLocations(0) As String
        If objfso.FolderExists(strLocation) Then
            fldr = objfso.GetFolder(strLocation)
            For Each fil In fldr.Files
                i = IIf((arrLocations(0)) = "", 0, i + 1)
                ReDim Preserve arrLocations(i)
                If blnruntop = 0 Then
                    arrLocations(i) = fil.Name
                Else
                    dotLocation = InStr(fil.Name, ".")
                    If dotLocation <> 0 Then
                        strext = Mid(fil.Name, dotLocation + 1)
                        strext = LCase(strext)
                        If strext = "exe" Then
                            arrLocations(i) = fil.Name
                        ElseIf strext = "dll" Then
                            arrLocations(i) = fil.Name
                        ElseIf strext = "bat" Then
                            arrLocations(i) = fil.Name
                        ElseIf strext = "vbs" Then
                            arrLocations(i) = fil.Name
                        ElseIf strext = "com" Then
                            arrLocations(i) = fil.Name

                        End If
                    End If
                End If

                If arrLocations(i) <> "" Then
                    lsFiles1.Items.Add(strLocation & "\" & arrLocations(i))
                End If
            Next
        End If

        objfso = Nothing
    End Sub

    ''' <summary>
    ''' Captures the running process names into the baseline lsProcesses1. Unlike GetProcesses it
    ''' has no error handler.
    ''' </summary>
    Private Sub GetProcesses1()
        Dim pProcess As Process
        Dim pProcesses As Process()

        lsProcesses1.Items.Clear()
        pProcesses = Process.GetProcesses

        For Each pProcess In pProcesses
            lsProcesses1.Items.Add(pProcess.ProcessName)
        Next
    End Sub
    ''' <summary>
    ''' Baseline counterpart of GetServices, filling lvServices1 in the same three-column layout
    ''' that SaveFileInfo writes to siservices.saf.
    ''' </summary>
    Private Sub GetServices1()
        Dim objServices As ServiceController
        Dim allServices() As ServiceController
        Dim objItem As New ListViewItem


        allServices = ServiceController.GetServices()
        lvServices1.Items.Clear()
        For Each objServices In allServices
            If Not String.IsNullOrEmpty(objServices.DisplayName) Then
                objItem = lvServices1.Items.Add(objServices.DisplayName, 0)
                objItem.SubItems.Add(objServices.ServiceName)
                objItem.SubItems.Add(objServices.Status.ToString)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Captures the hosts file into lsHost1. SaveFileInfo then writes these lines to sihost.saf,
    ''' the copy CompareHost later restores.
    ''' </summary>
    Private Sub GetHostFile1()
        Dim strDirectory As String

        strDirectory = Environ("windir")
        lsHost1.Items.Clear()
        FileOpen(1, strDirectory + "\system32\drivers\etc\hosts", OpenMode.Input)
        Do While Not EOF(1)
            lsHost1.Items.Add(LineInput(1))
        Loop
        FileClose(1)
    End Sub


    ''' <summary>
    ''' Captures system.ini into lsSystem1. This becomes sisystem.saf, the copy CompareSystem
    ''' restores.
    ''' </summary>
    Private Sub GetSystemFile1()
        Dim strDirectory As String

        strDirectory = Environ("windir")
        lsSystem1.Items.Clear()
        FileOpen(1, strDirectory + "\system.ini", OpenMode.Input)
        Do While Not EOF(1)
            lsSystem1.Items.Add(LineInput(1))
        Loop
        FileClose(1)
    End Sub

    ''' <summary>
    ''' Captures c:\autoexec.bat into lsAuto1, which becomes siauto.saf. There is no existence test
    ''' here, so a missing file raises to the caller.
    ''' </summary>
    Private Sub GetAutoFile1()

        lsAuto1.Items.Clear()
        FileOpen(1, "C:\autoexec.bat", OpenMode.Input)
        Do While Not EOF(1)
            lsAuto1.Items.Add(LineInput(1))
        Loop
        FileClose(1)
    End Sub
    ''' <summary>
    ''' Baseline counterpart of GetBrowserSettings. It fills lvBrowser1 from the same value list and
    ''' captures the homepage lines into lsChrome1 and lsFireFox1, setting intChrome and intFireFox
    ''' the same way.
    ''' </summary>
    Private Sub GetBrowserSettings1()
        Dim objfso As New Scripting.FileSystemObject

        lvBrowser1.Items.Clear()
        HKLMBrowser1(1, "Software\Microsoft\Internet Explorer\Main", "Default_page_URL")
        HKLMBrowser1(1, "Software\Microsoft\Internet Explorer\Main", "Default_Search_URL")
        HKLMBrowser1(1, "Software\Microsoft\Internet Explorer\Main", "Search Page")
        HKLMBrowser1(1, "Software\Microsoft\Internet Explorer\Main", "Start Page")
        HKLMBrowser1(1, "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Windows", "AppInit_DLLs")
        HKLMBrowser1(1, "Software\Microsoft\Windows NT\CurrentVersion\Windows", "load")
        HKCUBrowser1(2, "Software\Microsoft\Internet Explorer\Main", "Start Page")
        HKCUBrowser1(2, "Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", "DisallowRun")
        HKCUBrowser1(2, "Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", "DisableRegistryTools")
        HKCUBrowser1(2, "Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", "DisableTaskMgr")
        HKCUBrowser1(2, "Software\Microsoft\Windows\CurrentVersion\Internet Settings", "ProxyEnable")
        HKCUBrowser1(2, "Software\Microsoft\Windows\CurrentVersion\Internet Settings", "ProxyServer")

        If objfso.FolderExists("c:\program files (x86)") Then
            HKCUBrowser1(2, "Software\Wow6432Node\Microsoft\Internet Explorer\MAIN", "Start Page")
            HKLMBrowser1(1, "Software\Wow6432Node\Microsoft\Internet Explorer\MAIN", "Default_Page_URL")
            HKLMBrowser1(1, "Software\Wow6432Node\Microsoft\Internet Explorer\MAIN", "Default_Search_URL")
            HKLMBrowser1(1, "Software\Wow6432Node\Microsoft\Internet Explorer\MAIN", "Search Page")
            HKLMBrowser1(1, "Software\Wow6432Node\Microsoft\Internet Explorer\MAIN", "Start Page")
            HKLMBrowser1(1, "Software\Wow6432Node\Microsoft\Windows NT\CurrentVersion\Windows", "AppInit_DLLs")
            HKLMBrowser1(1, "Software\Wow6432Node\Microsoft\Windows NT\CurrentVersion\Windows", "Load")

        End If
        If objfso.FolderExists("c:\program files (x86)\Google\Chrome") Then
            intChrome = 1
            GetChrome1()
        Else
            intChrome = 0
        End If
        If intChrome = 0 Then
            If objfso.FolderExists("c:\program files\Google\Chrome") Then
                intChrome = 1
                GetChrome1()
            Else
                intChrome = 0
            End If
        End If

        If objfso.FolderExists("c:\program files (x86)\Mozilla Firefox") Then
            intFireFox = 1
            GetFireFox1()
        Else
            intFireFox = 0
        End If
        If intFireFox = 0 Then
            If objfso.FolderExists("c:\program files\Mozilla Firefox") Then
                intFireFox = 1
                GetFireFox1()
            Else
                intFireFox = 0
            End If
        End If
        objfso = Nothing
    End Sub
    ''' <summary>
    ''' Baseline counterpart of GetRegistrySettings. It fills lv1 from the same keys in the same
    ''' order through HKLMMain1 and HKCUMain1.
    ''' </summary>
    Private Sub GetRegistrySettings1()
        lv1.Items.Clear()
        HKLMMain1(1, "Software\Microsoft\Windows\CurrentVersion\Run")
        HKLMMain1(1, "Software\Microsoft\Windows\CurrentVersion\RunOnce")
        HKLMMain1(1, "Software\Microsoft\Windows\CurrentVersion\RunOnceEx")
        HKLMMain1(1, "Software\Microsoft\Windows\CurrentVersion\RunServicesOnce")
        HKLMMain1(1, "Software\Microsoft\Windows\CurrentVersion\RunServices")
        HKLMMain1(1, "Software\Microsoft\Active Setup\Installed Components")
        HKLMMain1(1, "Software\Microsoft\Windows\Currentversion\explorer\Usershell folders")
        HKLMMain1(1, "Software\Microsoft\Internet Explorer\Toolbar")
        HKLMMain1(1, "Software\CLASSES\batfile\shell\open\command")
        HKLMMain1(1, "Software\CLASSES\exefile\shell\open\command")
        HKLMMain1(1, "Software\CLASSES\comfile\shell\open\command")
        HKLMMain1(1, "Software\CLASSES\htafile\Shell\Open\Command")
        HKLMMain1(1, "Software\Microsoft\Windows NT\CurrentVersion\Winlogon\Userinit")
        HKLMMain1(1, "Software\Microsoft\Windows NT\CurrentVersion\Windows")
        HKLMMain1(1, "SOFTWARE\Microsoft\Windows\CurrentVersion\ShellServiceObjectDelayLoad")
        HKLMMain1(1, "SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\SharedTaskScheduler")
        HKLMMain1(1, "SOFTWARE\Microsoft\Windows\CurrentVersion\policies\Explorer\run")
        HKLMMain1(1, "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\Run")
        HKLMMain1(1, "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\RunOnce")
        HKLMMain1(1, "System\CurrentControlSet\Control\Session Manager\BootExecute")
        HKLMMain1(1, "System\CurrentControlSet\Control\Terminal Server\Wds\rdpwd\StartupPrograms")
        HKLMMain1(1, "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Winlogon\Shell")
        HKLMMain1(1, "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Winlogon\UserinitServices")
        HKLMMain1(1, "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Winlogon\Notify")

        HKCUMain1(2, "Software\Microsoft\Windows\CurrentVersion\Run")
        HKCUMain1(2, "Software\Microsoft\Windows\CurrentVersion\RunOnce")
        HKCUMain1(2, "Software\Microsoft\Shared Tools\MSConfig\startupreg")
    End Sub
    ''' <summary>
    ''' Adds the current startup rows to lv without clearing it first. Each click appends another
    ''' full set of rows after those already there.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        HKLMMain(1, "Software\Microsoft\Windows\CurrentVersion\Run")
        HKLMMain(1, "Software\Microsoft\Windows\CurrentVersion\RunOnce")
        HKLMMain(1, "Software\Microsoft\Windows\CurrentVersion\RunOnceEx")
        HKLMMain(1, "Software\Microsoft\Windows\CurrentVersion\RunServicesOnce")
        HKLMMain(1, "Software\Microsoft\Windows\CurrentVersion\RunServices")
        HKLMMain(1, "Software\Microsoft\Active Setup\Installed Components")
        HKLMMain(1, "Software\Microsoft\Windows\Currentversion\explorer\Usershell folders")
        HKLMMain(1, "Software\Microsoft\Internet Explorer\Toolbar")
        HKLMMain(1, "Software\CLASSES\batfile\shell\open\command")
        HKLMMain(1, "Software\CLASSES\exefile\shell\open\command")
        HKLMMain(1, "Software\CLASSES\comfile\shell\open\command")
        HKLMMain(1, "Software\CLASSES\htafile\Shell\Open\Command")
        HKLMMain(1, "Software\Microsoft\Windows NT\CurrentVersion\Winlogon\Userinit")
        HKLMMain(1, "Software\Microsoft\Windows NT\CurrentVersion\Windows")
        HKLMMain(1, "SOFTWARE\Microsoft\Windows\CurrentVersion\ShellServiceObjectDelayLoad")
        HKLMMain(1, "SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\SharedTaskScheduler")
        HKLMMain(1, "SOFTWARE\Microsoft\Windows\CurrentVersion\policies\Explorer\run")
        HKLMMain(1, "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\Run")
        HKLMMain(1, "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\RunOnce")
        HKLMMain(1, "System\CurrentControlSet\Control\Session Manager\BootExecute")
        HKLMMain(1, "System\CurrentControlSet\Control\Terminal Server\Wds\rdpwd\StartupPrograms")
        HKLMMain(1, "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Winlogon\Shell")
        HKLMMain(1, "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Winlogon\UserinitServices")
        HKLMMain(1, "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Winlogon\Notify")

        HKCUMain(2, "Software\Microsoft\Windows\CurrentVersion\Run")
        HKCUMain(2, "Software\Microsoft\Windows\CurrentVersion\RunOnce")
        HKCUMain(2, "Software\Microsoft\Shared Tools\MSConfig\startupreg")
    End Sub

    ''' <summary>
    ''' One checking pass. It refreshes every current list, then runs the enabled Compare methods.
    ''' CompareList and CompareFileLocations raise intVirus, and that flag gates CompareProcesses.
    ''' Last, the process baseline is reset to the processes running now, so the next tick treats
    ''' only processes started later as new.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim strUser As String
        On Error Resume Next
        strUser = Environ("USERNAME")
        GetRegistrySettings()
        GetBrowserSettings()
        GetHostFile()
        GetAutoFile()
        GetSystemFile()
        GetServices()

        ' GetFileLocations only adds, so lsFiles is cleared once before the folder calls. These
        ' calls must match the GetFileLocations1 calls in Form1_Load and ReLoadFiles path for
        ' path, or files in the extra folders all look new.
        lsFiles.Items.Clear()
        GetFileLocations("C:\ProgramData\Microsoft\Windows\Start Menu\Programs\Startup")
        GetFileLocations("C:\Users\" + strUser + "\AppData\Roaming\Microsoft\Windows\Start Menu\Programs\Startup")
        GetFileLocations("C:\Windows\AllUsers\StartMenu\Programs\Startup")
        GetFileLocations("C:\Windows\StartMenu\Programs\Startup")
        GetFileLocations("c:\Documents and Settings\" + strUser + "\Start Menu\Programs\Startup")
        GetFileLocations("c:\Documents and Settings\All Users\Start Menu\Programs\Startup")
        GetFileLocations("1c:\Documents and Settings\" + strUser + "\Local Settings")
        GetFileLocations("1c:\Documents and Settings\" + strUser + "\Application Data")
        GetFileLocations("1c:\users\" + strUser + "\AppData")
        GetFileLocations("1c:\users\" + strUser + "\AppData\Roaming")
        GetFileLocations("1c:\users\" + strUser + "\AppData\LocalLow")
        GetFileLocations("1c:\users\" + strUser + "\AppData\Local")


        ' The current process list is taken before any removal, so a process started by a startup
        ' entry is already in lsProcesses when CompareProcesses looks for new names.
        GetProcesses()
        ' CompareList runs first and resets intVirus to 0. The checks after it therefore see only
        ' what this tick removed, apart from browser changes left over from the previous tick.
        If intStartup = 1 Then
            CompareList()
        End If
        ' A removed registry value leads to ending the first process that appeared since the last
        ' tick.
        If intVirus = 1 Then
            CompareProcesses()
            ' gRunOnce, set by CompareList for a RunOnce key, is cleared once the warning was shown.
            If gRunOnce = 1 Then
                frmRunWarning.ShowDialog()
                gRunOnce = 0
            End If
        End If
        ' The file check runs after the registry round. If it deletes a file, intVirus is 1 again
        ' and the next block ends another new process.
        If intStartup = 1 Then
            CompareFileLocations()
        End If

        If intVirus = 1 Then
            CompareProcesses()
        End If

        ' The browser checks share one flag. The homepage checks also depend on the
        ' installed-browser flags set during GetBrowserSettings earlier in this tick.
        If intBrowser = 1 Then
            CompareBrowser()
            If intChrome = 1 Then
                CompareChrome()
            End If
            If intFireFox = 1 Then
                CompareFireFox()
            End If
        End If

        If intHost = 1 Then
            CompareHost()

        End If

        ' intSystem controls both the autoexec.bat and the system.ini checks.
        If intSystem = 1 Then
            CompareAuto()
            CompareSystem()
        End If


        ' GetProcesses1 clears lsProcesses1 itself and then fills it with the current process
        ' names.
        lsProcesses1.Items.Clear()
        GetProcesses1()
    End Sub

    ''' <summary>
    ''' Handles the trial check, picks the Windows folder layout, loads settings and exclusions, and
    ''' then obtains a baseline. When config.dll exists the saved .saf files are loaded; otherwise a
    ''' new baseline is captured and saved. Timer1 is started on both paths.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objfso As New Scripting.FileSystemObject
        Dim objTrial As New VApp.RegistryTrial
        Dim result = objTrial.Regedit(15)
        On Error Resume Next
        ' The three branches turn on what Regedit(15) returns: Nothing, text starting with "123",
        ' or anything else. With "123", the rest of the text becomes strTrial for the splash form.
        ' Any other text is shown as an error before frmTrial, and End then stops the program.
        If result = Nothing Then
            Me.Close()
            strTrial = "You have 15 days remaining in your free trial period."
            frmsplash.ShowDialog()
        ElseIf result.StartsWith("123") Then
            strTrial = result.Substring(3)
            frmsplash.ShowDialog()
            If MdiChildren.Length > 0 Then
                Exit Sub
            End If
        Else
            MsgBox(result, MsgBoxStyle.Critical, "Error")

            frmTrial.ShowDialog()
            End
        End If
        ' frmFirstRun is shown whenever fshow.dat is absent from the program folder.
        If Not (objfso.FileExists(Application.StartupPath + "\fshow.dat")) Then
            frmFirstRun.Show()
        End If
        If objfso.FolderExists("c:\users\default") Then
            gOs = "<>xp"
        Else
            gOs = "xp"
        End If

        gRunOnce = 0
        ' Settings and exclusions load before any registry scan, because HKLMMain and its siblings
        ' filter names through IsExcluded, and the Compare methods read the int flags.
        LoadSettings()
        LoadExcludeList()
        Dim strUser As String = Environ("USERNAME")

        ' config.dll only marks that a baseline was saved. Its content is not read.
        If objfso.FileExists(Application.StartupPath & "\config.dll") Then
            'System checked no need for full startup check
            intFirstRun = True
            LoadFileInfo()
            Timer1.Enabled = True
        Else

            ' First run: the current state is captured as the baseline, the same steps ReLoadFiles
            ' takes, and saved before Timer1 is enabled.
            intFirstRun = False
            FileOpen(1, Application.StartupPath & "\config.dll", OpenMode.Output)
            PrintLine(1, "FirstRun=1")
            FileClose(1)
            GetRegistrySettings1()
            GetProcesses1()
            GetBrowserSettings1()
            GetHostFile1()
            GetAutoFile1()
            GetSystemFile1()
            GetServices1()

            lsFiles1.Items.Clear()
            GetFileLocations1("C:\ProgramData\Microsoft\Windows\Start Menu\Programs\Startup")
            GetFileLocations1("C:\Users\" + strUser + "\AppData\Roaming\Microsoft\Windows\Start Menu\Programs\Startup")
            GetFileLocations1("C:\Windows\AllUsers\StartMenu\Programs\Startup")
            GetFileLocations1("C:\Windows\StartMenu\Programs\Startup")
            GetFileLocations1("c:\Documents and Settings\" + strUser + "\Start Menu\Programs\Startup")
            GetFileLocations1("c:\Documents and Settings\All Users\Start Menu\Programs\Startup")
            GetFileLocations1("1c:\Documents and Settings\" + strUser + "\Local Settings")
            GetFileLocations1("1c:\Documents and Settings\" + strUser + "\Application Data")
            GetFileLocations1("1c:\users\" + strUser + "\AppData")
            GetFileLocations1("1c:\users\" + strUser + "\AppData\Roaming")
            GetFileLocations1("1c:\users\" + strUser + "\AppData\LocalLow")
            GetFileLocations1("1c:\users\" + strUser + "\AppData\Local")

            ' Saving here lets the next start take the config.dll branch and load this baseline
            ' instead of recapturing it.
            SaveFileInfo()

            Timer1.Enabled = True
        End If
        objfso = Nothing
    End Sub

    ''' <summary>
    ''' Adds one lv row per value name under an HKLM key: "HKLM", the key path and the name. Only
    ''' names pass the exclusion test, and the value data is not stored. intRegHive plays no part in
    ''' the result. A key that cannot be opened adds nothing.
    ''' </summary>
    Public Sub HKLMMain(ByVal intRegHive As Integer, ByVal strRegKey As String)
        Dim objItem As New ListViewItem
        On Error Resume Next
        Dim forceReadReg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(strRegKey)
        If forceReadReg Is Nothing Then

        Else
            ' A key with no values is skipped. GetValueNames returns only value names, so subkeys
            ' are never listed.
            If forceReadReg.ValueCount > 0 Then
                Dim value() As String = forceReadReg.GetValueNames()
                If value.Length > 0 Then
                    For count = 0 To value.Length - 1
                        ' Names are lowercased before the exclusion test, which matches the
                        ' lowercased lines that IsExcluded searches.
                        If Not IsExcluded(LCase(value(count))) Then
                            objItem = lv.Items.Add("HKLM", 0)
                            objItem.SubItems.Add(strRegKey)
                            objItem.SubItems.Add(value(count))
                        End If


                    Next
                End If
            End If
            ' The key is opened read-only and closed once its names have been copied into the
            ' list.
            forceReadReg.Close()
        End If
    End Sub
    ''' <summary>
    ''' Same as HKLMMain for the current user hive, tagging rows "HKCU" so that DeleteRegValue later
    ''' chooses CurrentUser.
    ''' </summary>
    Public Sub HKCUMain(ByVal intRegHive As Integer, ByVal strRegKey As String)
        Dim objItem As New ListViewItem
        On Error Resume Next
        Dim forceReadReg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(strRegKey)
        If forceReadReg Is Nothing Then

        Else
            If forceReadReg.ValueCount > 0 Then
                Dim value() As String = forceReadReg.GetValueNames()
                If value.Length > 0 Then
                    For count = 0 To value.Length - 1
                        If Not IsExcluded(LCase(value(count))) Then
                            objItem = lv.Items.Add("HKCU", 0)
                            objItem.SubItems.Add(strRegKey)
                            objItem.SubItems.Add(value(count))
                        End If

                    Next
                End If
            End If
            forceReadReg.Close()
        End If
    End Sub

    ''' <summary>
    ''' Baseline counterpart of HKLMMain, writing the same three columns into lv1, which
    ''' SaveFileInfo stores in siregistry.saf.
    ''' </summary>
    Public Sub HKLMMain1(ByVal intRegHive As Integer, ByVal strRegKey As String)
        Dim objItem As New ListViewItem
        On Error Resume Next
        Dim forceReadReg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(strRegKey)
        If forceReadReg Is Nothing Then

        Else
            If forceReadReg.ValueCount > 0 Then
                Dim value() As String = forceReadReg.GetValueNames()
                If value.Length > 0 Then
                    For count = 0 To value.Length - 1
                        If Not IsExcluded(LCase(value(count))) Then
                            objItem = lv1.Items.Add("HKLM", 0)
                            objItem.SubItems.Add(strRegKey)
                            objItem.SubItems.Add(value(count))
                        End If

                    Next
                End If
            End If
            forceReadReg.Close()
        End If
    End Sub
    ''' <summary>
    ''' Baseline counterpart of HKCUMain, writing HKCU rows into lv1.
    ''' </summary>
    Public Sub HKCUMain1(ByVal intRegHive As Integer, ByVal strRegKey As String)
        Dim objItem As New ListViewItem
        On Error Resume Next
        Dim forceReadReg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(strRegKey)
        If forceReadReg Is Nothing Then

        Else
            If forceReadReg.ValueCount > 0 Then
                Dim value() As String = forceReadReg.GetValueNames()
                If value.Length > 0 Then
                    For count = 0 To value.Length - 1
                        If Not IsExcluded(LCase(value(count))) Then
                            objItem = lv1.Items.Add("HKCU", 0)
                            objItem.SubItems.Add(strRegKey)
                            objItem.SubItems.Add(value(count))
                        End If

                    Next
                End If
            End If
            forceReadReg.Close()
        End If
    End Sub
    ''' <summary>
    ''' Adds one lvBrowser row holding the full key path, the value name and the value data, when
    ''' the key exists and the value has non-empty data. The path column starts with
    ''' HKEY_LOCAL_MACHINE so ResetRegValue can write it back unchanged.
    ''' </summary>
    Public Sub HKLMBrowser(ByVal intRegHive As Integer, ByVal strRegKey As String, ByVal strRegValue As String)
        Dim objItem As New ListViewItem
        Dim strValue As String
        On Error Resume Next
        Dim regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(strRegKey)
        If regKey Is Nothing Then

        Else
            ' The key is opened only to test that it exists. It is closed at once, and the value
            ' is read through My.Computer.Registry by its full path.
            regKey.Close()
            ' GetValue returns Nothing for a missing value. Assigning that to a String leaves a
            ' value that equals "", so the row is skipped.
            strValue = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\" + strRegKey, strRegValue, Nothing)
            If strValue <> "" Then
                objItem = lvBrowser.Items.Add("HKEY_LOCAL_MACHINE\" + strRegKey, 0)
                objItem.SubItems.Add(strRegValue)
                objItem.SubItems.Add(strValue)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Baseline counterpart of HKLMBrowser, adding the row to lvBrowser1 with the same columns.
    ''' </summary>
    Public Sub HKLMBrowser1(ByVal intRegHive As Integer, ByVal strRegKey As String, ByVal strRegValue As String)
        Dim objItem As New ListViewItem
        Dim strValue As String
        On Error Resume Next
        Dim regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(strRegKey)
        If regKey Is Nothing Then

        Else
            regKey.Close()
            strValue = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\" + strRegKey, strRegValue, Nothing)
            If strValue <> "" Then
                objItem = lvBrowser1.Items.Add("HKEY_LOCAL_MACHINE\" + strRegKey, 0)
                objItem.SubItems.Add(strRegValue)
                objItem.SubItems.Add(strValue)

            End If

        End If

    End Sub


    Private Sub lstProcess_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Same as HKLMBrowser for the current user hive. The path column begins with
    ''' HKEY_CURRENT_USER.
    ''' </summary>
    Public Sub HKCUBrowser(ByVal intRegHive As Integer, ByVal strRegKey As String, ByVal strRegValue As String)
        Dim objItem As New ListViewItem
        Dim strValue As String
        On Error Resume Next
        Dim regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(strRegKey)
        If regKey Is Nothing Then

        Else
            regKey.Close()
            strValue = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" + strRegKey, strRegValue, Nothing)
            If strValue <> "" Then
                objItem = lvBrowser.Items.Add("HKEY_CURRENT_USER\" + strRegKey, 0)
                objItem.SubItems.Add(strRegValue)
                objItem.SubItems.Add(strValue)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Baseline counterpart of HKCUBrowser, adding to lvBrowser1, which SaveFileInfo stores in
    ''' sibrowser.saf.
    ''' </summary>
    Public Sub HKCUBrowser1(ByVal intRegHive As Integer, ByVal strRegKey As String, ByVal strRegValue As String)
        Dim objItem As New ListViewItem
        Dim strValue As String
        On Error Resume Next
        Dim regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(strRegKey)
        If regKey Is Nothing Then

        Else
            regKey.Close()
            strValue = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" + strRegKey, strRegValue, Nothing)
            If strValue <> "" Then
                objItem = lvBrowser1.Items.Add("HKEY_CURRENT_USER\" + strRegKey, 0)
                objItem.SubItems.Add(strRegValue)
                objItem.SubItems.Add(strValue)
            End If
        End If

    End Sub


    ''' <summary>
    ''' Minimizing shows the tray icon and hides the form. Timer1 keeps checking while the form is
    ''' hidden.
    ''' </summary>
    Private Sub Form1_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Me.WindowState = FormWindowState.Minimized Then
            NotifyIcon1.Visible = True
            Me.Hide()
        End If
    End Sub

    Private Sub Form1_ResizeBegin(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.ResizeBegin

    End Sub


    Private Sub mnuSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSettings.Click
        frmSettings.Show()

    End Sub

    Private Sub mnuLogs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLogs.Click
        frmLog.Show()
    End Sub

    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick

    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        frmAbout.Show()

    End Sub

    ''' <summary>
    ''' The menu text holds the running state. Stopping disables Timer1 and shows frmCorner.
    ''' Restarting goes through ReLoadFiles, so changes made while stopped become part of the
    ''' baseline and are not undone.
    ''' </summary>
    Private Sub mnuStartStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStartStop.Click
        If mnuStartStop.Text = "Restart MimeRia" Then
            mnuStartStop.Text = "Stop MimeRia"
            ' ReLoadFiles enables Timer1 itself after saving the new baseline.
            ReLoadFiles()
            Timer1.Enabled = True
            frmCorner.Dispose()
        Else
            mnuStartStop.Text = "Restart MimeRia"
            Timer1.Enabled = False
            frmCorner.Show()
        End If
    End Sub

    ''' <summary>
    ''' Disposing the main form ends its timers along with the window.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Opens MimeRia.chm from the program folder with the shell "open" verb. Errors such as a
    ''' missing file are passed over by Resume Next.
    ''' </summary>
    Private Sub ContentsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContentsToolStripMenuItem.Click
        On Error Resume Next
        Dim p As New Process
        Dim s As New ProcessStartInfo(Application.StartupPath & "\MimeRia.chm")
        s.Verb = "open"
        p.StartInfo = s
        p.Start()

    End Sub

    ''' <summary>
    ''' Runs once after an alert: it restores the green icon and disables itself. Another alert
    ''' re-enables it.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        NotifyIcon1.Icon = My.Resources.safegreen
        Timer2.Enabled = False
    End Sub

    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub PurchaseFullVersionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PurchaseFullVersionToolStripMenuItem.Click
        System.Diagnostics.Process.Start("www.vendor.example")
    End Sub
End Class
