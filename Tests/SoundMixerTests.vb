Imports Ralletor.Runtime.InteropServices

Public Class SoundMixerTests

    <Fact>
    Public Sub LevelKeepsBalanceIsClampedAndMutes()
        Dim mixer As New SoundMixerXP()
        Dim mi As NativeMethodManaged.MixerInfo = NativeMethodManaged.GetMixerControls()
        Dim v As NativeMethodManaged.Volume
        v.left = 32768
        v.right = 16384
        NativeMethodManaged.SetVolume(mi, v)
        Assert.Equal(0.5, mixer.MasterVolume, 3)

        mixer.MasterVolume = 0.25
        v = NativeMethodManaged.GetVolume(mi)
        Assert.InRange(v.left, 16383, 16385)
        Assert.InRange(v.right, 8191, 8193)

        mixer.VolumeUp(2)
        Assert.Equal(1.0F, mixer.MasterVolume)
        Assert.InRange(NativeMethodManaged.GetVolume(mi).right, 32766, 32768)

        mixer.VolumeDown(3)
        Assert.Equal(0.0F, mixer.MasterVolume)

        mixer.Mute = True
        Assert.True(mixer.Mute)
        mixer.Mute = False
        Assert.False(mixer.Mute)
    End Sub

End Class
