' Stand-in for WaveLib's audio mixer, a wrapper of Windows' winmm mixer devices (a device). CoreAudio
' reads the default playback mixer's name on its XP path. It answers for the machine that the
' AudioSoundRecorder stand-in answers for: the sound card and the virtual Zenvitor_AudioDevice, the
' sound card the default.
Namespace AudioMixer
    Public Enum MixerType
        Recording
        Playback
    End Enum

    Public Class Mixer
        ''' <summary>The mixer devices' names, as the Windows mixer names them after the sound card.</summary>
        Public ReadOnly Property Devices As New List(Of String) From {"Zenvitor_AudioDevice", "Stand-in Audio"}

        Public ReadOnly Property DeviceIdDefault As Integer = 1

        Public Sub New(ByVal type As MixerType)
        End Sub
    End Class
End Namespace
