Imports System.Globalization

''' <summary>
''' The add-in licence. A key passes only frmTrialWarning.ValidateKey; without one the add-in runs
''' for a trial that begins at the first check, recorded in My.Settings.InstallDate.
''' </summary>
Public Class ClsLicense
    Public Enum EnumLicenseKeyStatus
        LksNonExpiring
        LksTrial
        LksTrialExpired
        LksInvalidKey
    End Enum

    Private Const nStandardTrialDays As Integer = 30

    ''' <summary>
    ''' The entered key, kept in My.Settings.LicenceKey and saved when set.
    ''' </summary>
    Public Property KeyText As String
        Get
            Return My.Settings.LicenceKey
        End Get
        Set(ByVal value As String)
            My.Settings.LicenceKey = value
            My.Settings.Save()
        End Set
    End Property

    ''' <summary>
    ''' True while the key passes ValidateKey or while the trial of nTrialDays (-1 for the standard
    ''' 30) lasts. Also sets appStatusTrial.
    ''' </summary>
    Default Public ReadOnly Property IsLicensed(ByVal nTrialDays As Integer) As Boolean
        Get
            If nTrialDays < 0 Then nTrialDays = nStandardTrialDays
            If frmTrialWarning.ValidateKey(KeyText) Then
                appStatusTrial = False
                Return True
            End If
            appStatusTrial = f_TrialDaysLeft(nTrialDays) > 0
            Return appStatusTrial
        End Get
    End Property

    Public ReadOnly Property LicenseStatus As EnumLicenseKeyStatus
        Get
            If frmTrialWarning.ValidateKey(KeyText) Then Return EnumLicenseKeyStatus.LksNonExpiring
            If KeyText <> "" Then Return EnumLicenseKeyStatus.LksInvalidKey
            If f_TrialDaysLeft(nStandardTrialDays) > 0 Then Return EnumLicenseKeyStatus.LksTrial
            Return EnumLicenseKeyStatus.LksTrialExpired
        End Get
    End Property

    Public ReadOnly Property LicenseStatusAsString As String
        Get
            Select Case LicenseStatus
                Case EnumLicenseKeyStatus.LksNonExpiring
                    Return "Licensed: thank you for purchasing Task4Maps."
                Case EnumLicenseKeyStatus.LksTrial
                    Return "Trial version: " & f_TrialDaysLeft(nStandardTrialDays) & " day(s) left. Enter your licence key below."
                Case EnumLicenseKeyStatus.LksInvalidKey
                    Return "The licence key is not valid. Please check it and try again."
                Case Else
                    Return "The trial period has ended. Please purchase a licence key to go on using Task4Maps."
            End Select
        End Get
    End Property

    Public ReadOnly Property LicenseStatusAsColor As Color
        Get
            Select Case LicenseStatus
                Case EnumLicenseKeyStatus.LksNonExpiring
                    Return Color.PaleGreen
                Case EnumLicenseKeyStatus.LksTrial
                    Return Color.LightYellow
                Case Else
                    Return Color.LightCoral
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Days of the trial left; the first call records today as its start. A start date that cannot
    ''' be read, or lies in the future, leaves no days.
    ''' </summary>
    Private Function f_TrialDaysLeft(ByVal nTrialDays As Integer) As Integer
        If My.Settings.InstallDate = "" Then
            My.Settings.InstallDate = Date.Today.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
            My.Settings.Save()
        End If
        Dim dStart As Date
        If Not Date.TryParseExact(My.Settings.InstallDate, "yyyy-MM-dd", CultureInfo.InvariantCulture, DateTimeStyles.None, dStart) Then Return 0
        Dim nUsed As Integer = (Date.Today - dStart).Days
        If nUsed < 0 Then Return 0
        Return Math.Max(0, nTrialDays - nUsed)
    End Function
End Class
