''' <summary>
''' サウンドミキサーの基本クラスです。
''' base class of the sound mixer.
''' </summary>
Public MustInherit Class SoundMixer

    Public MustOverride Property MasterVolume() As Single

    Public MustOverride Property Mute() As Boolean

    Public MustOverride Sub VolumeUp(ByVal level As Single)

    Public MustOverride Sub VolumeDown(ByVal level As Single)

End Class
