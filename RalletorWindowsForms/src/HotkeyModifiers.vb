''' <summary>
''' ホットキー設定に使われる修飾キーの状態
''' </summary>
<Flags()>
Public Enum HotkeyModifiers
    Alt = &H1
    Control = &H2
    Shift = &H4
End Enum
