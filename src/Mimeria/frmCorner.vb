Public Class frmCorner

    Private Sub frmCorner_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The window sits in the bottom right corner of the working area, above the tray.
        Dim rctArea As Rectangle = Screen.PrimaryScreen.WorkingArea
        Me.Location = New Point(rctArea.Right - Me.Width, rctArea.Bottom - Me.Height)
    End Sub
End Class
