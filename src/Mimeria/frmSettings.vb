''' <summary>
''' Lets the user view, save and reset eight on/off options kept in safe.ini beside the executable,
''' with one Key=0/1 line each in a fixed order: Startup, Browser, Host, System, Services, Warnings,
''' Silent, Logs. Loading fills each checkbox from the file. Saving or restoring defaults rewrites
''' the whole file and sets the matching int variable alongside each checkbox. Loading reads by
''' position and ignores the key names, so the save and default routines must keep writing the lines
''' in this same order. When the user clicks Warnings or Silent, the other box is set to the
''' opposite state.
''' </summary>
Public Class frmSettings

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Disposing the form closes it without writing anything, so unsaved checkbox changes are
        ' dropped.
        Me.Dispose()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim Response As MsgBoxResult

        Response = MsgBox("Are you sure you want to revert to the Default Settings?", MsgBoxStyle.YesNo, "Confirm Defaults")
        ' Only a No answer leaves the file, the checkboxes and the int variables untouched.
        If Response = MsgBoxResult.No Then
            'Ignore the command.
        Else
            ' Output mode truncates safe.ini, so the eight lines written below replace any earlier
            ' contents; file number 1 is the handle that each PrintLine writes to.
            FileOpen(1, Application.StartupPath + "\safe.ini", OpenMode.Output)

                chkstartup.Checked = True
                PrintLine(1, "Startup=1")
                intStartup = 1

                chkbrowser.Checked = True
                PrintLine(1, "Browser=1")
                intBrowser = 1

                chkhost.Checked = True
                PrintLine(1, "Host=1")
                intHost = 1

                chksystem.Checked = True
                PrintLine(1, "System=1")
                intSystem = 1

                chkservices.Checked = True
                PrintLine(1, "Services=1")
                intServices = 1

                chkwarnings.Checked = True
                PrintLine(1, "Warnings=1")
                intWarning = 1

                ' Silent is the only option that defaults to off, which keeps it opposite to
                ' Warnings as the two click handlers expect.
                chksilent.Checked = False
                PrintLine(1, "Silent=0")
                intSilent = 0

                chklogs.Checked = True
                PrintLine(1, "Logs=1")
                intLog = 1

            ' FileClose with no arguments closes every file opened with FileOpen, including number
            ' 1.
            FileClose()
            MsgBox("The default settings have been restored.", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Writes the current checkbox states in the same order the Load handler reads them, so
        ' moving or adding a line here needs the matching change there and in the defaults
        ' routine.
        FileOpen(1, Application.StartupPath + "\safe.ini", OpenMode.Output)
        If chkstartup.Checked = True Then
            PrintLine(1, "Startup=1")
            intStartup = 1
        Else
            PrintLine(1, "Startup=0")
            intStartup = 0
        End If
        If chkbrowser.Checked = True Then
            PrintLine(1, "Browser=1")
            intBrowser = 1
        Else
            PrintLine(1, "Browser=0")
            intBrowser = 0
        End If
        If chkhost.Checked = True Then
            PrintLine(1, "Host=1")
            intHost = 1
        Else
            PrintLine(1, "Host=0")
            intHost = 0
        End If
        If chksystem.Checked = True Then
            PrintLine(1, "System=1")
            intSystem = 1
        Else
            PrintLine(1, "System=0")
            intSystem = 0
        End If
        If chkservices.Checked = True Then
            PrintLine(1, "Services=1")
            intServices = 1
        Else
            PrintLine(1, "Services=0")
            intServices = 0
        End If
        If chkwarnings.Checked = True Then
            PrintLine(1, "Warnings=1")
            intWarning = 1
        Else
            PrintLine(1, "Warnings=0")
            intWarning = 0
        End If
        If chksilent.Checked = True Then
            PrintLine(1, "Silent=1")
            intSilent = 1
        Else
            PrintLine(1, "Silent=0")
            intSilent = 0
        End If
        If chklogs.Checked = True Then
            PrintLine(1, "Logs=1")
            intLog = 1
        Else
            PrintLine(1, "Logs=0")
            intLog = 0


        End If
        FileClose()
        MsgBox("Your settings have been saved.", MsgBoxStyle.Information)

    End Sub

    Private Sub chkwarnings_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkwarnings.CheckedChanged

    End Sub

    Private Sub chkwarnings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkwarnings.Click
        ' Click is raised only by user interaction, so setting chksilent here does not raise
        ' chksilent_Click in return and the two handlers cannot trigger each other.
        If chkwarnings.Checked = True Then
            chksilent.Checked = False
        Else
            chksilent.Checked = True
        End If
    End Sub

    Private Sub chksilent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chksilent.CheckedChanged

    End Sub

    Private Sub chksilent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chksilent.Click
        ' Checking Silent clears Warnings, and unchecking it sets Warnings again.
        If chksilent.Checked = True Then
            chkwarnings.Checked = False
        Else
            chkwarnings.Checked = True
        End If
    End Sub

    Private Sub frmSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any failure, such as a missing safe.ini or a short or malformed line, is skipped; a
        ' failed CInt leaves the int variable at its earlier value, and the checkbox then follows
        ' that value.
        On Error Resume Next
        ' Load the Saved Settings.
        Dim mainstring As String
        Dim setstring As String
        Dim eqSign As Integer

        FileOpen(1, Application.StartupPath + "\safe.ini", OpenMode.Input)

        ' Each block takes the text after the first '=': for "Startup=1" InStr gives 8, Mid from 9
        ' yields "1", CInt gives 1 and the box is checked. Any nonzero number counts as checked.
        mainstring = LineInput(1)
        ' A line without '=' makes InStr return 0, so Mid starts at 1 and CInt receives the whole
        ' line.
        eqSign = InStr(mainstring, "=")
        setstring = Mid(mainstring, eqSign + 1)
        intStartup = CInt(setstring)
        If intStartup = 0 Then
            chkstartup.Checked = False
        Else
            chkstartup.Checked = True
        End If

        mainstring = LineInput(1)
        eqSign = InStr(mainstring, "=")
        setstring = Mid(mainstring, eqSign + 1)
        intBrowser = CInt(setstring)
        If intBrowser = 0 Then
            chkbrowser.Checked = False
        Else
            chkbrowser.Checked = True
        End If

        mainstring = LineInput(1)
        eqSign = InStr(mainstring, "=")
        setstring = Mid(mainstring, eqSign + 1)
        intHost = CInt(setstring)
        If intHost = 0 Then
            chkhost.Checked = False
        Else
            chkhost.Checked = True
        End If

        mainstring = LineInput(1)
        eqSign = InStr(mainstring, "=")
        setstring = Mid(mainstring, eqSign + 1)
        intSystem = CInt(setstring)
        If intSystem = 0 Then
            chksystem.Checked = False
        Else
            chksystem.Checked = True
        End If

        mainstring = LineInput(1)
        eqSign = InStr(mainstring, "=")
        setstring = Mid(mainstring, eqSign + 1)
        intServices = CInt(setstring)
        If intServices = 0 Then
            chkservices.Checked = False
        Else
            chkservices.Checked = True
        End If

        mainstring = LineInput(1)
        eqSign = InStr(mainstring, "=")
        setstring = Mid(mainstring, eqSign + 1)
        intWarning = CInt(setstring)
        If intWarning = 0 Then
            chkwarnings.Checked = False
        Else
            chkwarnings.Checked = True
        End If

        ' Warnings and Silent are each set straight from the file here, without the click
        ' handlers' pairing.
        mainstring = LineInput(1)
        eqSign = InStr(mainstring, "=")
        setstring = Mid(mainstring, eqSign + 1)
        intSilent = CInt(setstring)
        If intSilent = 0 Then
            chksilent.Checked = False
        Else
            chksilent.Checked = True
        End If

        mainstring = LineInput(1)
        eqSign = InStr(mainstring, "=")
        setstring = Mid(mainstring, eqSign + 1)
        intLog = CInt(setstring)
        If intLog = 0 Then
            chklogs.Checked = False
        Else
            chklogs.Checked = True
        End If

        ' Closes file number 1; it is reached even after an error because of On Error Resume Next.
        FileClose()

    End Sub
End Class
