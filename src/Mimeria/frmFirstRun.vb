''' <summary>
''' Closes the form, first writing a marker line to fshow.dat in the startup folder when the
''' checkbox is ticked.
''' </summary>
Public Class frmFirstRun

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If chkFirst.Checked = True Then
            FileOpen(1, Application.StartupPath & "\fshow.dat", OpenMode.Output)
            PrintLine(1, "Done")
            FileClose(1)
        End If
        Me.Dispose()
    End Sub
End Class
