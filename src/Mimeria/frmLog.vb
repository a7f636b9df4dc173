''' <summary>
''' Shows the lines of safe.log in the startup folder as list view rows with date, activity and
''' target columns. The rows can be reloaded, saved to a chosen text file under a header line, or
''' cleared by deleting the log. Every handler uses file number 1 and closes it when done.
''' </summary>
Public Class frmLog
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Dispose()
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub frmLog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim data As String
        Dim spl() As String
        Dim lvt As New ListViewItem
        ' Errors are passed over, so a line with fewer than three tab fields still adds a row and
        ' leaves the missing columns blank.
        On Error Resume Next

        FileOpen(1, Application.StartupPath & "\safe.log", OpenMode.Input)
        ' A missing or unreadable log makes the open fail, and the list stays empty.
        If Err.Number <> 0 Then
            FileClose(1)
            Exit Sub
        End If
        ' Each line becomes one row: the first tab field is the item text with image index 0, and
        ' the next two are subitems. For example, "a", tab, "b", tab, "c" shows as columns a, b,
        ' c.
        Do Until EOF(1) = True
            data = LineInput(1)
            spl = Split(data, vbTab)
            lvt = lv.Items.Add(spl(0), 0)
            lvt.SubItems.Add(spl(1))
            lvt.SubItems.Add(spl(2))
        Loop
        FileClose(1)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error Resume Next
        sdlg.Filter = "Tab Delimited Files (*.txt)|*.txt"
        ' A cancelled dialog keeps the last name, so only OK saves.
        If sdlg.ShowDialog() <> DialogResult.OK Then Exit Sub
        If sdlg.FileName <> "" Then
            FileOpen(1, sdlg.FileName, OpenMode.Output)
        Else
            Exit Sub
        End If
        ' The header names the same three columns in order, so the export matches the log layout
        ' plus one heading line.
        PrintLine(1, "Date" & vbTab & "Activity" & vbTab & "Target")
        For i As Integer = 0 To Me.lv.Items.Count - 1
            PrintLine(1, Me.lv.Items(i).Text & vbTab & Me.lv.Items(i).SubItems(1).Text & vbTab & Me.lv.Items(i).SubItems(2).Text)
        Next
        ' Resume Next passes over a failed open or write, so Err tells whether the file was saved.
        If Err.Number <> 0 Then
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Error")
        Else
            MsgBox("Save Complete", MsgBoxStyle.Information, "Complete")
        End If
        FileClose(1)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        On Error Resume Next
        Dim res As MsgBoxResult
        res = MsgBox("Are you sure you want to cler the log file (this cannot be undone once it is complete)?", MsgBoxStyle.YesNo, "Clear Log File - Confirm")
        If res = vbYes Then
            ' The file is deleted rather than emptied, so the next load finds no file and shows an
            ' empty list. A file that could not be deleted keeps its rows on show.
            Kill(Application.StartupPath & "\safe.log")
            If Err.Number = 0 Then Me.lv.Items.Clear()
        End If
    End Sub

    Private Sub lv_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lv.SelectedIndexChanged

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim data As String
        Dim spl() As String
        Dim lvt As New ListViewItem
        On Error Resume Next
        ' Clearing first keeps a reload from adding a second copy of every row already shown.
        Me.lv.Items.Clear()
        FileOpen(1, Application.StartupPath & "\safe.log", OpenMode.Input)
        If Err.Number <> 0 Then
            FileClose(1)
            Exit Sub
        End If
        Do Until EOF(1) = True
            data = LineInput(1)
            spl = Split(data, vbTab)
            lvt = lv.Items.Add(spl(0), 0)
            lvt.SubItems.Add(spl(1))
            lvt.SubItems.Add(spl(2))
        Loop
        FileClose(1)
    End Sub
End Class
