Imports EvneTia.EvneTia
Imports AudioSoundRecorder

Public Class EvneTiaTests
    Private Const SoundMapper As String = "HKEY_CURRENT_USER\Software\Microsoft\Multimedia\Sound Mapper"

    Private Shared Function NewLog() As String
        Return Path.Combine(Path.GetTempPath(), "evnetia-" & Guid.NewGuid().ToString("N") & ".log")
    End Function

    Private Shared Function SoundMapperPlayback() As String
        Return CStr(Microsoft.Win32.Registry.GetValue(SoundMapper, "Playback", ""))
    End Function

    ''' <summary>
    ''' Runs the test on a CoreAudio (on the stand-in, logging to log) on its XP path, where the default
    ''' playback device is switched (through the Sound Mapper registry key; elsewhere the switch only
    ''' returns True).
    ''' </summary>
    Private Shared Sub OnXPPath(ByVal test As Action(Of CoreAudio, String))
        Dim log As String = NewLog()
        Dim aca As New CoreAudio(New AudioSoundRecorder.AudioSoundRecorder(), log)
        Dim wasXP As Boolean = CoreAudio.isXP
        CoreAudio.isXP = True
        Try
            test(aca, log)
        Finally
            CoreAudio.isXP = wasXP
        End Try
    End Sub

    ''' <summary>
    ''' Runs the test with aca on the path of the systems after XP (Core Audio and WASAPI), its playback
    ''' devices listed again on that path, whichever path the machine's system version gave it.
    ''' </summary>
    Friend Shared Sub OnWasapiPath(ByVal aca As CoreAudio, ByVal test As Action)
        Dim wasXP As Boolean = CoreAudio.isXP
        Dim playback As CoreAudio.Playback = aca.PlaybackDevice
        CoreAudio.isXP = False
        Try
            aca.PlaybackDevice = New CoreAudio.Playback
            test()
        Finally
            aca.PlaybackDevice = playback
            CoreAudio.isXP = wasXP
        End Try
    End Sub

    Private Shared Sub AssertRealDeviceIsBack(ByVal aca As CoreAudio)
        Assert.Equal(aca.PlaybackDevice.DefaultPlaybackDevice_Name, SoundMapperPlayback())
        Assert.False(CoreAudio.changedPlaybackDevice)
    End Sub

    <Fact>
    Public Sub FindsTheVirtualPairAndTheMicrophoneListedByDeviceOrByChannel()
        Dim asr As New AudioSoundRecorder.AudioSoundRecorder()
        For Each listing In {enumDriverTypes.dtDirectSound, enumDriverTypes.dtCoreAudioAndWASAPI}
            asr.InitDriversType(listing)
            Dim log As String = NewLog()
            Dim aca As New CoreAudio(asr, log)
            Assert.True(aca.PlaybackDevice.HasVirtualPlaybackDevice)
            Assert.Contains(CoreAudio.ZenvitorAudioDevice, aca.PlaybackDevice.VirtualPlaybackDevice_Name)
            Assert.Contains("Stand-in Audio", aca.PlaybackDevice.DefaultPlaybackDevice_Name)
            Assert.Equal("Line 1 (Zenvitor_AudioDevice)", aca.RecordingDevice.VirtualRecordingDevice_Name)
            Assert.True(aca.RecordingDevice.HasMicrophone)
            Assert.Equal(1, aca.RecordingDevice.MicrophoneID)
            Assert.Equal("Microphone (Stand-in Audio)", aca.RecordingDevice.MicrophoneName)
            Dim text As String = File.ReadAllText(log)
            Assert.Contains("New EvneTia, Version: 20130626", text)
            Assert.Contains("VirtualRecordingDevice_Name: Line 1 (Zenvitor_AudioDevice)", text)
            Assert.DoesNotContain("Exception", text)
        Next
    End Sub

    <Fact>
    Public Sub StartRoutesToTheVirtualDeviceAndStopRestoresTheRealOne()
        OnXPPath(Sub(aca, log)
                     ' Without the Sound Mapper key, the default device is read from the mixer and kept there.
                     Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\Microsoft\Multimedia\Sound Mapper", False)
                     Assert.True(aca.Start(RecordFrom.DeviceSound))
                     Assert.Contains("currentDefaultDevice: Stand-in Audio", File.ReadAllText(log))
                     Assert.Equal(CoreAudio.ZenvitorAudioDevice, SoundMapperPlayback())
                     Assert.True(CoreAudio.changedPlaybackDevice)
                     aca.Stop()
                     AssertRealDeviceIsBack(aca)
                 End Sub)
    End Sub

    <Fact>
    Public Sub StartFailsWhenNoRepeaterRunsAndRestoresTheRealDevice()
        OnXPPath(Sub(aca, log)
                     ' The repeater helper is a Windows program: starting it fails here.
                     Assert.False(aca.Start(RecordFrom.Microphone))
                     AssertRealDeviceIsBack(aca)
                     Assert.Contains("[AudioRepeater] System.IO.FileNotFoundException", File.ReadAllText(log))
                     ' System and microphone starts no repeater and finds none running.
                     Assert.False(aca.Start(RecordFrom.SystemAndMicrophone))
                     Assert.Contains("[AudioRepeater] [Start] Running => False", File.ReadAllText(log))
                 End Sub)
    End Sub

    <Fact>
    Public Sub WasapiDeviceIsTheMicrophoneForDeviceSoundAndTheDefaultOutputsLoopbackOtherwise()
        Dim aca As New CoreAudio(New AudioSoundRecorder.AudioSoundRecorder(), NewLog())
        OnWasapiPath(aca, Sub()
                              Dim device As Integer = -1
                              Assert.True(CoreAudio.canRecordFromWASAPIDevice(RecordFrom.DeviceSound, device, aca))
                              Assert.Equal("Microphone (Stand-in Audio)", CoreAudio.ASR.WASAPI.DeviceGetDesc(device, enumWasapiDeviceTypes.wdtCapture))
                              device = -1
                              Assert.True(CoreAudio.canRecordFromWASAPIDevice(RecordFrom.Microphone, device, aca))
                              Assert.Equal(aca.PlaybackDevice.DefaultPlaybackDevice_ID, device)
                              Assert.Equal("Speakers (Stand-in Audio)", CoreAudio.ASR.WASAPI.DeviceGetDesc(device, enumWasapiDeviceTypes.wdtLoopback))
                          End Sub)
    End Sub

    <Fact>
    Public Sub ToolsCutNamesTo31BytesAndDropZeroBytes()
        Assert.Equal("Speakers (Zenvitor_AudioDevice)", Tools.Get31String("Speakers (Zenvitor_AudioDevice)"))
        Assert.Equal("Microphone (High Definition Aud", Tools.Get31String("Microphone (High Definition Audio Device)"))
        Assert.Equal("", Tools.Get31String(""))
        Assert.Equal("Speakers", Tools.TrimByByte("Speakers " & Chr(0) & Chr(0)))
        Assert.Equal("", Tools.TrimByByte(Chr(0) & Chr(0)))
        Assert.Equal("INPUT_CHANNEL_TYPE_MIC", Tools.GetInputChannelType(1))
        Assert.Equal("12", Tools.GetInputChannelType(12))
    End Sub
End Class
