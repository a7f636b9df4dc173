''' <summary>
''' Settings flags shared by frmMain and frmSettings. The first eight are read from safe.ini by
''' position; intChrome and intFireFox are set when the browser settings are read. strTrial holds
''' the trial text that the splash shows.
''' </summary>
Module modSettings
    Public intStartup As Integer
    Public intBrowser As Integer
    Public intHost As Integer
    Public intSystem As Integer
    Public intServices As Integer
    Public intWarning As Integer
    Public intSilent As Integer
    Public intLog As Integer
    Public intChrome As Integer
    Public intFireFox As Integer
    Public strTrial As String
End Module
