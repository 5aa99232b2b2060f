Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' Gives My.Settings: the default instance of MySettings.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.MultipleTagsPlugin.My.MySettings
            Get
                Return Global.MultipleTagsPlugin.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
