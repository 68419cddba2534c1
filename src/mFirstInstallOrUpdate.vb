' Tracks install and update history in user settings and offers the download page at most once per
' new version. CheckInstallDate records the first run or a version change, sets or clears
' settUpdateAvailable, then always runs CheckForT4MUpdate, which waits 14 days from the last
' update date before probing for a newer build through this module's own Version, CheckUpdates and
' UrlIsValid.
Imports System.Reflection

Module MFirstInstallOrUpdate

    Public Sub CheckInstallDate()

        Dim t4mFirstInstall As Date = My.Settings.settT4MFirstInstall
        ' An unset first-install date (the minimum date) marks the first run, so the install date,
        ' update date and version are recorded together.
        If t4mFirstInstall = Date.MinValue Then
            My.Settings.settT4MFirstInstall = DateTime.UtcNow
            My.Settings.settT4MLastUpdateDate = DateTime.UtcNow
            My.Settings.settT4MVersion = Version()
            My.Settings.Save()
        Else
            ' Versions are compared by their numeric parts, so 1.10 ranks above 1.9. Setting the
            ' flag True here holds back the prompt in CheckForT4MUpdate until a later run finds
            ' matching versions and clears it.
            If New System.Version(My.Settings.settT4MVersion) < New System.Version(Version()) Then
                My.Settings.settT4MVersion = Version()
                My.Settings.settT4MLastUpdateDate = DateTime.UtcNow
                My.Settings.settUpdateAvailable = True
                My.Settings.Save()
            ElseIf My.Settings.settT4MVersion = Version() Then
                My.Settings.settUpdateAvailable = False
                My.Settings.Save()
            End If
        End If

        ' The update check runs on every call, after the bookkeeping above has settled
        ' settUpdateAvailable.
        mFirstInstallOrUpdate.CheckForT4MUpdate()

    End Sub

    Friend Sub CheckForT4MUpdate()
        'If there is no date stored it means its the first time run.
        Dim t4mLastUpdateDate As DateTime = My.Settings.settT4MLastUpdateDate
        If t4mLastUpdateDate.Date = Date.MinValue Then
            t4mLastUpdateDate = DateTime.UtcNow
            My.Settings.settT4MLastUpdateDate = t4mLastUpdateDate
            My.Settings.Save()
        End If

        Dim dateDiff As TimeSpan = New TimeSpan(0)
        dateDiff = DateTime.UtcNow - t4mLastUpdateDate

        ' Fourteen whole days must pass since the last recorded update, e.g. an update recorded 15
        ' days ago qualifies while one 14.9 days ago does not.
        If dateDiff.Days > 14 Then
            If mFirstInstallOrUpdate.CheckUpdates() = True Then
                ' The prompt shows only while the flag is False, and the flag is set True
                ' afterwards whatever the answer, so each new build is offered once.
                If My.Settings.settUpdateAvailable = False Then
                    Dim msg = MsgBox("There is a Task4Maps update available!" & vbNewLine & vbNewLine & "Do you want to download it now?", _
                                     MsgBoxStyle.YesNo, "Task4Maps Update")
                    If msg = MsgBoxResult.Yes Then
                        Try
                            Process.Start("https://www.norritro-limited.co.uk/download-gateway/downloads-access/")
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                        ' Accepting also stamps LastUpdateCheck, the setting the fortnightly check
                        ' in MCheckForUpdates reads, pushing that check back too.
                        My.Settings.LastUpdateCheck = DateTime.UtcNow
                        My.Settings.Save()
                    End If

                    My.Settings.settUpdateAvailable = True
                    My.Settings.Save()
                End If
            End If
        End If
    End Sub

    Friend Function Version() As String
        ' Returns major.minor of the file version, the form both the System.Version comparison
        ' above and the check address use.
        Dim ver As FileVersionInfo = FileVersionInfo.GetVersionInfo(Assembly.GetExecutingAssembly.Location)
        Dim majorVersion As String = ver.FileMajorPart
        Dim minorVersion As String = ver.FileMinorPart
        Return majorVersion & "." & minorVersion
    End Function

    Friend Function CheckUpdates() As Boolean
        Dim internetHTTPCheckURL As String = "http://www.norritro-limited.co.uk"
        ' Reachability of the site is tested first; when it is reachable, a missing file named for
        ' the current version means a newer build exists.
        Dim t4mCheckURL As String = "http://www.norritro-limited.co.uk/addin_updates/T4M." & Version() & ".txt"

        Dim internetCheck As Boolean = mFirstInstallOrUpdate.UrlIsValid(internetHTTPCheckURL)
        If internetCheck = True Then
            Dim t4mCheck As Boolean = mFirstInstallOrUpdate.UrlIsValid(t4mCheckURL)
            If t4mCheck = True Then
                Return False
            Else
                Return True
            End If
        Else
            Return False
        End If
    End Function

    Friend Function UrlIsValid(ByVal url As String) As Boolean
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
