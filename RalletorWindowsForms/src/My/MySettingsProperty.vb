#If _MyType <> "Empty" Then

Namespace My
    ''' <summary>
    ''' 提供用於將屬性型別定義為一般應用程式設定顯示的項目服務的模組。
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Module MySettingsProperty
        ''' <summary>
        ''' 提供對應用程式之 <see cref="My.MySettings" /> 項目的存取權。
        ''' </summary>
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.Ralletor.Windows.Forms.My.MySettings
            Get
                ' Returns the one shared, synchronized MySettings instance, so every caller reads
                ' and writes the same settings.
                Return Global.Ralletor.Windows.Forms.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace

#End If
