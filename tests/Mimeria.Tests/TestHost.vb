Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Lays out the stand-ins that the program runs against (../shared/NOTES.md) and drives frmMain
''' as Form1_Load does once the trial check has passed. The runner is started from the test
''' folder, so that folder is both Application.StartupPath and the working directory.
''' </summary>
Friend Module TestHost
    Friend ReadOnly Folder As String = Application.StartupPath
    Friend Const UserName As String = "tester"
    Friend Const RunKey As String = "Software\Microsoft\Windows\CurrentVersion\Run"
    Friend ReadOnly StartupFolder As String = Path.Combine(Folder, "C:/ProgramData/Microsoft/Windows/Start Menu/Programs/Startup")
    Friend ReadOnly WindowsFolder As String = Path.Combine(Folder, "C:/Windows")
    Friend ReadOnly LogFile As String = Path.Combine(Folder, "safe.log")
    Private mtmrAnswer As Timer

    ''' <summary>
    ''' A fresh drive C: with the stand-in Windows folder, autoexec.bat and an empty startup
    ''' folder; no files left from an earlier test beside Mimeria.exe; safe.ini with every check on.
    ''' </summary>
    Friend Sub Stage()
        CloseForms()
        If mtmrAnswer IsNot Nothing Then mtmrAnswer.Dispose()
        Environment.CurrentDirectory = Folder
        For Each strFile As String In Directory.GetFiles(Folder)
            If strFile.EndsWith(".saf") OrElse strFile.EndsWith(".dat") OrElse strFile.EndsWith(".log") OrElse strFile.EndsWith("config.dll") Then
                File.Delete(strFile)
            End If
        Next
        Dim strDrive As String = Path.Combine(Folder, "C:")
        If Directory.Exists(strDrive) Then Directory.Delete(strDrive, True)
        My.Computer.FileSystem.CopyDirectory(Path.Combine(Folder, "windows"), WindowsFolder)
        File.WriteAllText(Path.Combine(strDrive, "autoexec.bat"), "@echo off" & vbCrLf)
        Directory.CreateDirectory(StartupFolder)
        Process.Start("ln", "-sfn C: " & Path.Combine(Folder, "c:")).WaitForExit()
        Environment.SetEnvironmentVariable("windir", WindowsFolder)
        Environment.SetEnvironmentVariable("USERNAME", UserName)
        Environment.SetEnvironmentVariable("USERPROFILE", Path.Combine(strDrive, "Users", UserName))
        WriteSettings(1, 1, 1, 1, 1, 1, 0, 1)
        File.WriteAllText(Path.Combine(Folder, "fexclude.dll"), "")
        Registry.CurrentUser.DeleteSubKeyTree("Software\Microsoft", False)
    End Sub

    ''' <summary>safe.ini in its order: startup, browser, host, system, services, warnings, silent, logs.</summary>
    Friend Sub WriteSettings(ByVal ParamArray values() As Integer)
        Dim names() As String = {"Startup", "Browser", "Host", "System", "Services", "Warnings", "Silent", "Logs"}
        File.WriteAllLines(Path.Combine(Folder, "safe.ini"), names.Select(Function(n, i) n & "=" & values(i)))
    End Sub

    ''' <summary>
    ''' What Form1_Load does after the trial check on a first start: settings, exclusions, then a
    ''' baseline of the current state. The test raises each tick itself, so Timer1 is stopped.
    ''' </summary>
    Friend Function StartMain() As Mimeria.frmMain
        Dim frm As New Mimeria.frmMain
        CallPrivate(frm, "LoadSettings")
        CallPrivate(frm, "LoadExcludeList")
        frm.ReLoadFiles()
        frm.Timer1.Enabled = False
        Return frm
    End Function

    Friend Sub CallPrivate(ByVal target As Object, ByVal strMethod As String, ByVal ParamArray args() As Object)
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly
        Dim objType As Type = target.GetType()
        Do While objType.GetMethod(strMethod, flags) Is Nothing
            objType = objType.BaseType
        Loop
        objType.GetMethod(strMethod, flags).Invoke(target, args)
    End Sub

    ''' <summary>Raises the timer's Tick event as its own ticking does.</summary>
    Friend Sub Tick(ByVal tmr As Timer)
        CallPrivate(tmr, "OnTick", EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Answers the next modal windows (message boxes, dialogs, forms shown with ShowDialog) from
    ''' inside their own message loops, one result each, and returns the captions of those answered.
    ''' The newest modal window is answered first; OK presses its accept button where it has one,
    ''' as a file dialog takes a name only from its Save button; the press comes after this tick, as
    ''' the timer does not tick inside its own handler. The results that an earlier call has not used
    ''' are dropped.
    ''' </summary>
    Friend Function Answer(ByVal ParamArray results() As DialogResult) As List(Of String)
        Dim answered As New List(Of String)
        If mtmrAnswer IsNot Nothing Then mtmrAnswer.Dispose()
        Dim tmr As New Timer With {.Interval = 100}
        mtmrAnswer = tmr
        AddHandler tmr.Tick, Sub()
                                 Dim frm = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal)
                                 If frm Is Nothing Then Exit Sub
                                 answered.Add(frm.Text)
                                 If answered.Count = results.Length Then tmr.Dispose()
                                 If results(answered.Count - 1) = DialogResult.OK AndAlso frm.AcceptButton IsNot Nothing Then
                                     frm.BeginInvoke(New MethodInvoker(AddressOf frm.AcceptButton.PerformClick))
                                 Else
                                     frm.DialogResult = results(answered.Count - 1)
                                 End If
                             End Sub
        tmr.Start()
        Return answered
    End Function

    Friend Function IsOpen(Of T As Form)() As Boolean
        Return Application.OpenForms.OfType(Of T)().Any(Function(frm) frm.Visible)
    End Function

    Friend Sub CloseForms()
        For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            frm.Dispose()
        Next
    End Sub

    Friend Function LogLines() As String()
        If Not File.Exists(LogFile) Then Return New String() {}
        Return File.ReadAllLines(LogFile)
    End Function

    ''' <summary>Runs the steps on a thread of their own and tells whether they end within 10 s.</summary>
    Friend Function Returns(ByVal steps As Threading.ThreadStart) As Boolean
        Dim thrSteps As New Threading.Thread(steps) With {.IsBackground = True}
        thrSteps.Start()
        Return thrSteps.Join(10000)
    End Function
End Module
