' Checks about every fortnight whether a newer add-in build exists and offers to open the download
' page. CheckForTask4MapsUpdate keeps the last-check time in the LastUpdateCheck setting and asks
' CheckUpdates, which probes the site and then an address built from the major.minor Version, both
' through UrlIsValid.
Namespace Modules
Module MCheckForUpdates

    Public Sub CheckForTask4MapsUpdate()
        Dim t4mLastCheck = My.Settings.LastUpdateCheck
        ' An unset setting reads as the minimum date; it is seeded with now, so the first check
        ' can come no sooner than 14 days later.
        If t4mLastCheck.Date = Date.MinValue Then
            t4mLastCheck = DateTime.UtcNow
            My.Settings.LastUpdateCheck = t4mLastCheck
            My.Settings.Save()
        End If
        Dim dateDiff As TimeSpan = New TimeSpan(0)
        dateDiff = DateTime.UtcNow - t4mLastCheck
        ' Days counts whole days only, so 14 days and 23 hours does not qualify but 15 days does.
        If dateDiff.Days > 14 Then
            If CheckUpdates() = True Then
                Dim msg = MsgBox("There is a Task4Maps update available!" + vbNewLine + vbNewLine + "Do you want to download it now?", MsgBoxStyle.YesNo, "Task4Maps Update")
                If msg = MsgBoxResult.Yes Then
                    Try
                        System.Diagnostics.Process.Start("http://support.norritro-limited.co.uk/updates/task4maps/")
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                    ' The check time is stored only when the user accepts, so declining or finding
                    ' no update leaves later calls checking again.
                    My.Settings.LastUpdateCheck = DateTime.UtcNow
                    My.Settings.Save()
                End If
            End If
        End If
    End Sub

    Public Function Version() As String
        Dim t4mVersion As FileVersionInfo = FileVersionInfo.GetVersionInfo(Reflection.Assembly.GetExecutingAssembly.Location)
        Dim t4mMainVersion As String = t4mVersion.FileMajorPart
        Dim t4mMinorVersion As String = t4mVersion.FileMinorPart
        Return t4mMainVersion & "." & t4mMinorVersion
    End Function

    Public Function CheckUpdates() As Boolean

        Dim internetHTTPCheckURL As String = "http://www.norritro-limited.co.uk"
        Dim t4mCheckURL As String = "http://support.norritro-limited.co.uk/Add-inUpdateChecks/TM." & Version() & ".txt"

        ' An unreachable site means no connection and is reported as no update; with a connection,
        ' a missing version-named file is read as an update being available.
        Dim internetCheck As Boolean = UrlIsValid(internetHTTPCheckURL)
        If internetCheck = True Then
            Dim t4mCheck As Boolean = UrlIsValid(t4mCheckURL)
            If t4mCheck = True Then
                Return False
            Else
                Return True
            End If
        Else
            Return False
        End If
    End Function

    Public Function UrlIsValid(ByVal url As String) As Boolean
        If url.ToLower.StartsWith("www.") Then _
                   url = "http://" & url
        Dim request As System.Net.HttpWebRequest
        Dim response As System.Net.HttpWebResponse = Nothing

        Try
            request = System.Net.WebRequest.Create(url)
            response = request.GetResponse
            Return True
        Catch ex As System.Net.WebException
            ' An error status carries its response, which Finally closes as well.
            response = ex.Response
            Return False
        Catch
            Return False
        Finally
            If Not response Is Nothing Then response.Close()
        End Try
    End Function

End Module
End Namespace
