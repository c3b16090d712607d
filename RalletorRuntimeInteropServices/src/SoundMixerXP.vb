''' <summary>
''' SoundMixerXP のインタフェースを提供します。
''' SoundMixerXP class provides a interface.
''' </summary>
Public Class SoundMixerXP

    Inherits SoundMixer

    ''' <summary>
    ''' オーディオデバイスの情報から音量を計算し, 取得します。
    ''' calculate and get the volume from audio device infomation.
    ''' </summary>
    ''' <param name="mi">オーディオ デバイスの情報を格納 / store audio device information object.</param>
    ''' <param name="volume">オーディオ デバイスの音量レベルを格納 / volume level of the audio device</param>
    ''' <returns>調整された音量レベルを返します / return you adjusting volume level.</returns>
    Private Function GetVolumeLevel(ByVal mi As NativeMethodManaged.MixerInfo, ByVal volume As NativeMethodManaged.Volume) As Single

        ' When both channels sit at the device minimum the level is exactly 0, which the
        ' setters treat as having no stored balance to preserve.
        If volume.left = mi.minVolume AndAlso volume.right = mi.minVolume Then
            Return 0
        Else
            Dim vDiff As Integer = mi.maxVolume - mi.minVolume
            Dim nowVolume As Single = Math.Max(volume.left, volume.right)
            ' The louder channel defines the level. For example, with a range of 0 to 65535,
            ' left 32768 and right 16384 give about 0.5.
            Dim percent As Single = (nowVolume - mi.minVolume) / vDiff

            Return percent
        End If

    End Function

    ''' <summary>
    ''' オーディオ デバイスに IEEE 754 浮動小数点スタイルの音量レベルを代入します。
    ''' set the volume level empolyed IEEE 754 to audio device.
    ''' </summary>
    ''' <param name="mi">オーディオ デバイスの情報を格納 / store audio device information object.</param>
    ''' <param name="level">音量レベルを格納 / store the volume level</param>
    ''' <returns>左チャンネルレベルを返します。 / return you adjusting left channel level. </returns>
    Private Function SetLeftVolumeLevel(ByVal mi As NativeMethodManaged.MixerInfo, ByVal level As Single) As Integer
        Dim leftLevel As Integer

        If level = 0 Then
            Return mi.minVolume
        End If

        Dim vLevel As NativeMethodManaged.Volume = NativeMethodManaged.GetVolume(mi)
        Dim oldLevel As Single = GetVolumeLevel(mi, vLevel)

        ' At level 0 there is no channel ratio to recover, so both channels scale from
        ' maxVolume and any earlier left/right balance is lost.
        If oldLevel = 0 Then
            leftLevel = mi.maxVolume
        Else
            ' Dividing by the current level gives this channel's value at full scale. For
            ' example, left 32768 at level 0.5 gives 65535, and right 16384 gives 32767.
            leftLevel = CInt(vLevel.left / oldLevel)
        End If

        ' Scaling the full-scale value keeps the left/right ratio. For example, at level 0.25
        ' the channels above become about 16384 and 8192.
        Return CInt(leftLevel * level)

    End Function

    ''' <summary>
    ''' オーディオ デバイスに IEEE 754 浮動小数点スタイルの音量レベルを代入します。
    ''' set the volume level employed IEEE 754.
    ''' </summary>
    ''' <param name="mi">オーディオ デバイスの情報を格納 / store the audio device information object</param>
    ''' <param name="level"> 音量レベルを格納 / store the volume level</param>
    ''' <returns>右チャンネルレベルを返します。 / return you adjusting right channle level. </returns>
    Private Function SetRightVolumeLevel(ByVal mi As NativeMethodManaged.MixerInfo, ByVal level As Single) As Integer
        Dim rightLevel As Integer

        If level = 0 Then
            Return mi.minVolume
        End If

        Dim vLevel As NativeMethodManaged.Volume = NativeMethodManaged.GetVolume(mi)
        Dim oldLevel As Single = GetVolumeLevel(mi, vLevel)

        If oldLevel = 0 Then
            rightLevel = mi.maxVolume
        Else
            rightLevel = CInt(vLevel.right / oldLevel)
        End If

        Return CInt(rightLevel * level)

    End Function

    ''' <summary>
    ''' マスター音量を取得、設定します。
    ''' set and get the master volume.
    ''' </summary>
    Public Overrides Property MasterVolume() As Single
        Get
            Dim mi As NativeMethodManaged.MixerInfo = NativeMethodManaged.GetMixerControls()
            Dim vLevel As NativeMethodManaged.Volume = NativeMethodManaged.GetVolume(mi)

            Return GetVolumeLevel(mi, vLevel)
        End Get
        Set(ByVal value As Single)
            ' Out-of-range input is clamped rather than rejected, so steps past 0 or 1 stop at
            ' the limit.
            value = Math.Min(Math.Max(value, 0), 1)
            Dim mi As NativeMethodManaged.MixerInfo = NativeMethodManaged.GetMixerControls()
            Dim v As NativeMethodManaged.Volume

            ' Both channels are computed from the device state before SetVolume writes, so the
            ' right channel is never derived from an already-changed left channel.
            v.left = SetLeftVolumeLevel(mi, value)
            v.right = SetRightVolumeLevel(mi, value)

            NativeMethodManaged.SetVolume(mi, v)
        End Set
    End Property

    ''' <summary>
    ''' ミュート状態を取得、設定します。
    ''' set and get the mute status.
    ''' </summary>
    Public Overrides Property Mute() As Boolean
        Get
            Dim mi As NativeMethodManaged.MixerInfo = NativeMethodManaged.GetMixerControls()

            Return NativeMethodManaged.IsMuted(mi)
        End Get
        Set(ByVal value As Boolean)
            Dim mi As NativeMethodManaged.MixerInfo = NativeMethodManaged.GetMixerControls()

            NativeMethodManaged.SetMute(mi, value)
        End Set
    End Property

    ''' <summary>
    ''' 音量を指定されたレベル分上昇させます。
    ''' UP the volume to the specified level.
    ''' </summary>
    ''' <param name="level">上昇させる音量のレベル / The volume level to be raised</param>
    Public Overrides Sub VolumeUp(ByVal level As Single)
        ' This reads the louder channel's level and writes it back through the clamping
        ' setter. A negative step lowers the volume.
        MasterVolume += level
    End Sub

    ''' <summary>
    ''' 音量を指定されたレベル分下降させます。
    ''' DOWN the volume to the specified level.
    ''' </summary>
    ''' <param name="level">下降させる音量のレベル / The volume level to be lowered.</param>
    Public Overrides Sub VolumeDown(ByVal level As Single)
        MasterVolume -= level
    End Sub

End Class
