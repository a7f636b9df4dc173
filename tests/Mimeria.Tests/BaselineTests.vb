Imports System.IO

Public Class BaselineTests
    <Fact>
    Public Sub ReLoadFiles_WritesConfigAndTheSavedCopies()
        Stage()
        ' The startup file must exist before StartMain so that the baseline records it.
        File.WriteAllText(Path.Combine(StartupFolder, "updater.lnk"), "")
        StartMain()
        Assert.Equal({"FirstRun=1"}, File.ReadAllLines(Path.Combine(Folder, "config.dll")))
        Assert.Equal(File.ReadAllLines(Path.Combine(WindowsFolder, "system32/drivers/etc/hosts")), File.ReadAllLines(Path.Combine(Folder, "sihost.saf")))
        Assert.Equal(File.ReadAllLines(Path.Combine(WindowsFolder, "system.ini")), File.ReadAllLines(Path.Combine(Folder, "sisystem.saf")))
        Assert.Equal({"@echo off"}, File.ReadAllLines(Path.Combine(Folder, "siauto.saf")))
        ' sifiles.saf lists each startup file by its Windows path with backslashes, not by the
        ' path it has on this disk.
        Assert.Equal({"C:\ProgramData\Microsoft\Windows\Start Menu\Programs\Startup\updater.lnk"}, File.ReadAllLines(Path.Combine(Folder, "sifiles.saf")))
    End Sub
End Class
