Imports Microsoft.Win32

''' <summary>The trial check as written; nothing here depends on today's date.</summary>
Public Class TrialTests
    Private Const TrialKey As String = "Software\SSecurity"

    <Fact>
    Public Sub FirstCallRegistersTheTrial_ALaterCallGivesAStatus()
        ' Deleting without throwing when the key is absent makes the next call a first run.
        Registry.CurrentUser.DeleteSubKeyTree(TrialKey, False)
        ' A first run writes the trial values and returns Nothing rather than a status.
        Assert.Null(New VApp.RegistryTrial().Regedit(15))
        Using key = Registry.CurrentUser.OpenSubKey(TrialKey)
            Assert.Equal("SSecurity", key.GetValue("AppName"))
            Assert.NotEmpty(CStr(key.GetValue("System_In")))
            Assert.NotEmpty(CStr(key.GetValue("System_Used")))
        End Using
        ' Once the values exist, a new instance returns a non-empty status.
        Assert.False(String.IsNullOrEmpty(New VApp.RegistryTrial().Regedit(15)))
    End Sub

    <Fact>
    Public Sub AStoredValueThatWasRemovedOrCutShort_IsRefused()
        Registry.CurrentUser.DeleteSubKeyTree(TrialKey, False)
        Dim objTrial As New VApp.RegistryTrial
        ' The key now exists but holds no values.
        Registry.CurrentUser.CreateSubKey(TrialKey).Close()
        Assert.StartsWith("You have change some module", objTrial.Regedit(15))
        ' A malformed System_In value yields the invalid-copy message instead.
        Registry.SetValue("HKEY_CURRENT_USER\" & TrialKey, "System_In", "&&")
        Assert.Equal("This is an invalid copy. Please purchase the full version.", objTrial.Regedit(15))
        ' Cleanup so later tests find no key.
        Registry.CurrentUser.DeleteSubKeyTree(TrialKey, False)
    End Sub

    <Fact>
    Public Sub DisplayApplicationStatus_DaysLeftExpiredAndBelowZero()
        Dim objTrial As New VApp.RegistryTrial
        ' Five of fifteen days used leaves 15 - 5 = 10.
        Assert.Equal("You have 10 days remaining in your free trial period.", objTrial.DisplayApplicationStatus(5, 15))
        Assert.Equal("Your trial has expired!", objTrial.DisplayApplicationStatus(15, 15))
        ' A negative trial length gives the error message.
        Assert.StartsWith("An error has occurred!", objTrial.DisplayApplicationStatus(0, -1))
    End Sub

    <Fact>
    Public Sub DiffDate_CountsDaysSinceTheDate_AndZeroForNoDate()
        Dim objTrial As New VApp.RegistryTrial
        Dim datFrom As Date = Today.AddDays(-3)
        ' A date three days back, passed as padded day, month and year strings, counts as 3.
        Assert.Equal(3, objTrial.DiffDate(datFrom.ToString("dd"), datFrom.ToString("MM"), datFrom.ToString("yyyy")))
        ' A day the month lacks yields zero rather than an exception.
        Assert.Equal(0, objTrial.DiffDate("31", "02", "2026"))
    End Sub
End Class
