''' <summary>
''' The add-in options that the splash reads and writes.
''' </summary>
Public Class ClsOptions
    Public ReadOnly License As New ClsLicense

    Public Sub New()
        ' Mono's settings provider saves a setting that still holds its default as empty, so each
        ' setting is assigned its own value once, and a save then writes the real value.
        For Each oProperty As Configuration.SettingsProperty In My.Settings.Properties
            My.Settings(oProperty.Name) = My.Settings(oProperty.Name)
        Next
    End Sub

    ''' <summary>
    ''' The user's choice from the splash, kept in My.Settings.
    ''' </summary>
    Public Property ShowSplash As Boolean
        Get
            Return My.Settings.ShowSplash
        End Get
        Set(ByVal value As Boolean)
            My.Settings.ShowSplash = value
            My.Settings.Save()
        End Set
    End Property

    ''' <summary>
    ''' On while the licence is not LksNonExpiring, so the splash shows at each start.
    ''' </summary>
    Public ReadOnly Property ForceSplash As Boolean
        Get
            Return License.LicenseStatus <> ClsLicense.EnumLicenseKeyStatus.LksNonExpiring
        End Get
    End Property
End Class
