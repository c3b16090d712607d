Imports Ralletor.Runtime.InteropServices

''' <summary>
''' Ralletor.Runtime.InteropServices の使用例: マスター音量を読み、上げ、下げ、ミュートします。
''' </summary>
Module Program

    Private Sub Print(ByVal action As String, ByVal mixer As SoundMixer)
        Console.WriteLine("{0}: 音量 {1:0.00} ミュート {2}", action, mixer.MasterVolume, mixer.Mute)
    End Sub

    Sub Main()
        Dim mixer As SoundMixer = New SoundMixerXP()
        Print("現在", mixer)

        mixer.VolumeUp(0.2F)
        Print("上げた", mixer)

        mixer.VolumeDown(0.5F)
        Print("下げた", mixer)

        mixer.Mute = True
        Print("ミュート", mixer)
    End Sub

End Module
