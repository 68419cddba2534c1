Option Strict On
Option Explicit On

Namespace My.Resources

    'The strongly typed resources of My\Resources.resx.
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Task4Maps.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property T_SplashCaption() As String
            Get
                Return ResourceManager.GetString("T_SplashCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property T_SplashTitle() As String
            Get
                Return ResourceManager.GetString("T_SplashTitle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property T_SplashVersion() As String
            Get
                Return ResourceManager.GetString("T_SplashVersion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property T_SplashBody() As String
            Get
                Return ResourceManager.GetString("T_SplashBody", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property T_SplashCopy() As String
            Get
                Return ResourceManager.GetString("T_SplashCopy", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property T_SplashLicense() As String
            Get
                Return ResourceManager.GetString("T_SplashLicense", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property T_BtnEnterCaption() As String
            Get
                Return ResourceManager.GetString("T_BtnEnterCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property T_BtnEnterTip() As String
            Get
                Return ResourceManager.GetString("T_BtnEnterTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property T_ChkShowSplashCaption() As String
            Get
                Return ResourceManager.GetString("T_ChkShowSplashCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property T_TabCaption() As String
            Get
                Return ResourceManager.GetString("T_TabCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property T_ChkShowSplashTip() As String
            Get
                Return ResourceManager.GetString("T_ChkShowSplashTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property T_BtnHelpCaption() As String
            Get
                Return ResourceManager.GetString("T_BtnHelpCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property T_BtnHelpTip() As String
            Get
                Return ResourceManager.GetString("T_BtnHelpTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property T_BtnPurchaseCaption() As String
            Get
                Return ResourceManager.GetString("T_BtnPurchaseCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property T_BtnPurchaseTip() As String
            Get
                Return ResourceManager.GetString("T_BtnPurchaseTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property T_BtnOKCaption() As String
            Get
                Return ResourceManager.GetString("T_BtnOKCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property T_BtnOKTip() As String
            Get
                Return ResourceManager.GetString("T_BtnOKTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property T_BtnContinueCaption() As String
            Get
                Return ResourceManager.GetString("T_BtnContinueCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property T_BtnContinueTip() As String
            Get
                Return ResourceManager.GetString("T_BtnContinueTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Buy_URL() As String
            Get
                Return ResourceManager.GetString("Buy_URL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Download_URL() As String
            Get
                Return ResourceManager.GetString("Download_URL", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
