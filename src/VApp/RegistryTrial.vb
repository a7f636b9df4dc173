Imports Microsoft.Win32

''' <summary>
''' Tracks a trial period in the current user's registry key Software\SSecurity. On first run
''' Regedit creates the key, and WriteValue stores a start/end date pair and a last-use timestamp,
''' each passed through funcEncrpt_Date. Later runs go through GetValueFromReg, which decodes the
''' pair, counts the days since the start with DiffDate and DisplayApplicationStatus, and asks
''' GetLastAccessDateTime whether the clock was set back. SaveLastAceessDateTime refreshes the
''' timestamp that this check reads. Every outcome is returned as a message string, and fields set
''' by one call are read by later calls on the same instance.
''' </summary>
Public Class RegistryTrial

    ''' <summary>
    ''' Last and First hold the end and start dates cut from the decoded System_In value by
    ''' GetValueFromReg; RemainsDays keeps the message from DisplayApplicationStatus.
    ''' </summary>
    Dim Last, First, RemainsDays As String
    ''' <summary>
    ''' Set only by DisplayApplicationStatus, and only when days remain, to the remaining day count.
    ''' </summary>
    Dim RemainsDays1 As String
    ''' <summary>
    ''' Day, month and year of the stored start date, taken as substrings of the decoded value.
    ''' </summary>
    Dim strOldDay, strOldMonth, strOldYear As String
    Private mintSystem_UsedTrialDays As Integer
    ''' <summary>
    ''' Filled by WriteValue: the start and end dates as dd/MM/yyyy, and FinalDate as their encoded
    ''' forms joined by ';'. FinalDateTime is set by SaveLastAceessDateTime.
    ''' </summary>
    Public StartDate As String
    Public LastDate As String
    Public FinalDate As String
    Public FinalDateTime As String
    Private WebPage_Page As Web.AspNetHostingPermission

    ''' <summary>
    ''' Returns "" on any exception and "setting fail." if the first write fails; when the key
    ''' already exists, the result of GetValueFromReg is passed through unchanged.
    ''' </summary>
    Public Function Regedit(ByVal TrialPeriod As Integer) As String
        Try
            Dim KeyFrameCurrentUser As RegistryKey
            Dim value As String = "0"
            KeyFrameCurrentUser = Registry.CurrentUser.OpenSubKey("SOFTWARE", True)
            KeyFrameCurrentUser = Registry.CurrentUser.OpenSubKey("Software\SSecurity", True)
            ' A missing key is taken as a first run: the key is created under SOFTWARE and then
            ' filled by WriteValue, which reopens it by path.
            If KeyFrameCurrentUser Is Nothing Then
                KeyFrameCurrentUser = Registry.CurrentUser.OpenSubKey("SOFTWARE", True)
                KeyFrameCurrentUser.CreateSubKey("SSecurity")
                KeyFrameCurrentUser.Close()
                If WriteValue(TrialPeriod) = False Then
                    Regedit = "setting fail."
                    Exit Function
                End If
            Else
                value = GetValueFromReg(TrialPeriod)
                Regedit = value
                Exit Function
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function


    ''' <summary>
    ''' GetValue is called on the opened key without a null check, so Regedit calls this only once
    ''' the key exists.
    ''' </summary>
    Public Function GetValueFromReg(ByVal mintTrialPeriod As Integer) As String
        Dim KeyFrameCurrentUser As RegistryKey
        Dim value As String = ""
        KeyFrameCurrentUser = Registry.CurrentUser.OpenSubKey("Software\SSecurity", True)
        Dim ApplicationName As String = KeyFrameCurrentUser.GetValue("System_In")

        If ApplicationName = "" Then
            Return "You have change some module,you are un-authorised to use the application."
        Else
            Dim Date1 = funcDecrpt_Date(ApplicationName)
            ' Decoding keeps the length, so a valid "dd/MM/yyyy;dd/MM/yyyy" pair has 21
            ' characters: 10 for each date plus the separator.
            If Date1.Length = "21" Then
                ' Right with length 21 - 11 = 10 takes the end date; Left 10 below takes the start
                ' date.
                Last = Microsoft.VisualBasic.Right(Date1, Date1.Length - 11)
                strOldDay = Microsoft.VisualBasic.Left(Date1, 2)
                strOldMonth = Microsoft.VisualBasic.Mid(Date1, 4, 2)
                strOldYear = Microsoft.VisualBasic.Mid(Date1, 7, 4)
                First = Microsoft.VisualBasic.Left(Date1, 10)

                ' DiffDate gives whole days from the start date to now; with a 30-day period and
                ' 12 days used, RemainsDays1 becomes 18.
                RemainsDays = DisplayApplicationStatus(DiffDate(strOldDay, strOldMonth, strOldYear), mintTrialPeriod)

                mintSystem_UsedTrialDays = DiffDate(strOldDay, strOldMonth, strOldYear)
                Dim appDate As String = Format(Today(), "dd/MM/yyyy")
                If RemainsDays1 = 0 Then
                    Return "Trial period ended. Please purchase MimeRia."
                Else
                    ' Characters 4 and 5 of dd/MM/yyyy are the month, so this compares the stored
                    ' end month with today's month, as strings.
                    Dim AppDay1 As String = Me.Last.Substring(3, 2)
                    Dim CurrentDay1 As String = appDate.Substring(3, 2)
                    If AppDay1 > CurrentDay1 Then
                        ' The dates are compared as dd/MM/yyyy strings by character codes, so the
                        ' day digits are compared first.
                        If Me.Last = appDate Or Me.First > appDate Then
                            Return "Sorry,Your trial period is over!!Please purchase this software."
                        Else
                            value = GetLastAccessDateTime()
                            ' Any result other than "LogIn" is a refusal message from the
                            ' timestamp check and is returned as is; only the two success messages
                            ' below carry the "123" prefix.
                            If value <> "LogIn" Then
                                Return value
                            Else
                                If RemainsDays1 = Nothing Then
                                    Return "123Today is your last day in your free trial period."
                                Else
                                    Return "123You have " & RemainsDays1 & " days remaining in your free trial period."
                                End If
                            End If
                        End If
                    Else
                        If Me.Last = appDate Or Me.Last < appDate Or First > appDate Then
                            Return "Sorry,Your trial period is over. Please purchase this software."
                        Else
                            value = GetLastAccessDateTime()
                            If value <> "LogIn" Then
                                Return value
                            Else
                                If RemainsDays1 = Nothing Then
                                    Return "123Today is your last day in your free trial period."
                                Else
                                    Return "123You have " & RemainsDays1 & " days remaining in your free trial period."
                                End If
                            End If
                        End If
                    End If
                End If
            Else
                Return "This is an invalid copy. Please purchase the full version."
            End If
        End If
    End Function

    ''' <summary>
    ''' Shifts each character down: '1' by 5 and every other character by 10, so '2' (code 50)
    ''' becomes '(' (code 40). funcDecrpt_Date reverses this, and the output keeps the input length
    ''' unless the quote is appended. On an exception, whatever was built so far is returned.
    ''' </summary>
    Public Function funcEncrpt_Date(ByVal mDate As String) As String
        Dim intCnt As Integer = 0
        Dim finalVal As String = ""
        Try
            For intCnt = 1 To Len(mDate)
                If Mid(Trim(mDate), intCnt, 1) = "1" Then
                    finalVal = finalVal & ChrW(Asc(Mid(Trim(mDate), intCnt, 1)) - 5)
                Else
                    finalVal = finalVal & ChrW(Asc(Mid(Trim(mDate), intCnt, 1)) - 10)
                End If
            Next

            'this done for some bug in foxpro because of ' byte
            If InStr(finalVal, "'") Then
                finalVal = finalVal & "'"
            End If
        Catch ex As Exception

        End Try
        Return finalVal
    End Function
    ''' <summary>
    ''' Reverses funcEncrpt_Date: ',' goes up by 5 back to '1', and every other character goes up by
    ''' 10.
    ''' </summary>
    Public Function funcDecrpt_Date(ByVal mDate As String) As String
        Dim intCnt As Integer = 0
        Dim finalVal As String = ""
        Try
            For intCnt = 1 To Len(mDate)
                If Mid(Trim(mDate), intCnt, 1) = "," Then
                    finalVal = finalVal & ChrW(Asc(Mid(Trim(mDate), intCnt, 1)) + 5)
                Else
                    finalVal = finalVal & ChrW(Asc(Mid(Trim(mDate), intCnt, 1)) + 10)
                End If
            Next
        Catch ex As Exception

        End Try
        Return finalVal
    End Function

    ''' <summary>
    ''' Writes all three values in one pass and reports False on any exception, such as the key
    ''' failing to open.
    ''' </summary>
    Public Function WriteValue(ByVal TrialPeriod As Integer) As Boolean
        Try
            Dim KeyFrameCurrentUser As RegistryKey
            KeyFrameCurrentUser = Registry.CurrentUser.OpenSubKey("Software\SSecurity", True)
            StartDate = Format(Today(), "dd/MM/yyyy")
            ' The end date is today plus TrialPeriod days, so a 30-day period stores an end date
            ' 30 days after the start.
            LastDate = Format(Today.AddDays(TrialPeriod), "dd/MM/yyyy")
            FinalDate = funcEncrpt_Date(StartDate) + ";" + funcEncrpt_Date(LastDate)
            KeyFrameCurrentUser.SetValue("System_In", FinalDate)

            ' The timestamp format "dd/MM/yyyy;hh:mm:ss tt" is 22 characters, which is the length
            ' GetLastAccessDateTime expects of the stored value.
            Dim date1 As String = Format(Today(), "dd/MM/yyyy") + ";" + Format(TimeOfDay, "hh:mm:ss tt")
            KeyFrameCurrentUser.SetValue("System_Used", funcEncrpt_Date(date1))
            KeyFrameCurrentUser.SetValue("AppName", "SSecurity")
            KeyFrameCurrentUser.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function GetLastAccessDateTime() As String
        Try
            Dim KeyFrameCurrentUser As RegistryKey
            KeyFrameCurrentUser = Registry.CurrentUser.OpenSubKey("SOFTWARE", True)

            KeyFrameCurrentUser = Registry.CurrentUser.OpenSubKey("Software\SSecurity", True)
            Dim value As String = KeyFrameCurrentUser.GetValue("System_Used")
            ' A missing value or a wrong length is treated as a changed module.
            If value = "" Or value.Length <> "22" Then
                Return "You have change some module,you are un-authorised to use the application."
            Else
                Dim date1 As String = Format(Today(), "dd/MM/yyyy") + ";" + Format(TimeOfDay, "hh:mm:ss tt")
                ' The current and stored timestamps are compared as strings; a smaller current
                ' value is read as the date having been set back. Exceptions return "".
                If date1 < funcDecrpt_Date(value) Then
                    Return "You have change your system Date mannually,you are un-authorised to use the application."
                Else
                    Return "LogIn"
                End If
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Overwrites System_Used with the current encoded timestamp, which the next
    ''' GetLastAccessDateTime compares against; failures are ignored.
    ''' </summary>
    Public Sub SaveLastAceessDateTime()
        Try
            Dim KeyFrameCurrentUser As RegistryKey
            KeyFrameCurrentUser = Registry.CurrentUser.OpenSubKey("SOFTWARE", True)

            KeyFrameCurrentUser = Registry.CurrentUser.OpenSubKey("Software\SSecurity", True)

            Dim date1 As String = Format(Today(), "dd/MM/yyyy") + ";" + Format(TimeOfDay, "hh:mm:ss tt")
            Me.FinalDateTime = funcEncrpt_Date(date1)
            KeyFrameCurrentUser.SetValue("System_Used", FinalDateTime)
            KeyFrameCurrentUser.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' When days remain, stores the count in RemainsDays1, which GetValueFromReg reads; a negative
    ''' total returns before either comparison.
    ''' </summary>
    Function DisplayApplicationStatus(ByVal pDaysSystem_Used As Integer, ByVal pTotalDays As Integer) As String

        If pTotalDays < 0 Then
            Return "An error has occurred! The author has alloted you a trial period less than zero days, which is impossible. Please contact the author and tell him/her of this error."
        End If

        If pDaysSystem_Used >= pTotalDays Then
            Return "Your trial has expired!"
        Else
            RemainsDays1 = pTotalDays - pDaysSystem_Used
            Return "You have " + (pTotalDays - pDaysSystem_Used).ToString() + " days remaining in your free trial period."
        End If

    End Function

    ''' <summary>
    ''' Counts days from the given date to now with DateDiff; an unparsable or out-of-range part
    ''' returns 0, which counts as no days used.
    ''' </summary>
    Function DiffDate(ByVal OrigDay As String, ByVal OrigMonth As String, ByVal OrigYear As String) As Integer
        Try
            Dim DateFrom As Date
            DateFrom = New Date(Convert.ToInt32(OrigYear), Convert.ToInt32(OrigMonth), Convert.ToInt32(OrigDay))

            Return Convert.ToInt32(Microsoft.VisualBasic.DateDiff(DateInterval.Day, DateFrom, System.DateTime.Now))

        Catch
            Return 0
        End Try
    End Function


End Class
