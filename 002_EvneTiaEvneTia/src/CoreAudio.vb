' Discovers the machine's playback and recording devices through the shared AudioSoundRecorder
' instance and routes audio between a real default output, a real microphone and a virtual device
' pair whose sound card names contain ZenvitorAudioDevice. The constructor must run first. It sets
' the shared isXP flag and ASR, builds Playback and Recording from them, then pairs the virtual
' devices and falls back to a microphone. Start moves the default output through DefaultDevice and
' then launches hidden repeater processes through AudioRepeater, using command lines built from
' the chosen device names. Stop calls toRealPlaybackDevice and kills the repeaters. On XP-era
' systems (OS major version below 6) DefaultDevice switches the default output through the Sound
' Mapper registry values; elsewhere it only reads the default, through core audio calls or a
' helper program.
Imports System.ComponentModel
Imports System.IO
Imports System.Windows.Forms

Imports WaveLib

Imports AudioSoundRecorder
Imports System.Runtime.InteropServices
Imports System.Text

''' <summary>
''' Holds the device lists and repeater settings for one routing session. ASR, isXP and
''' changedPlaybackDevice are shared by every instance and by the nested classes, so constructing a
''' second instance replaces the recorder and OS flag that the first one relies on.
''' </summary>
Public Class CoreAudio

	''' <summary>
	''' Name passed to Process.GetProcessesByName to find and kill repeater processes; the same text
	''' also begins each repeater command line launched by AudioRepeater.Start.
	''' </summary>
	Public Const ZenvitorAudioRepeater As String = "ZenvitorAudioRepeater.dll"
	''' <summary>
	''' Substring that marks a device as virtual. Playback, recording and default-output entries
	''' whose names contain it are classed as virtual, and getDefaultPlaybackDevice refuses to
	''' report a default that contains it.
	''' </summary>
	Public Const ZenvitorAudioDevice As String = "Zenvitor_AudioDevice"
	''' <summary>
	''' Set by the constructor from the OS major version. Playback.New, DefaultDevice and both
	''' ToString methods branch on it, so it must be set before they run.
	''' </summary>
	Public Shared Property isXP As Boolean = False

	Public Property PlaybackDevice As CoreAudio.Playback
	Public Property RecordingDevice As CoreAudio.Recording

	Public Property AudioRepeaterArgs As AudioRepeaterArgs

	''' <summary>
	''' Shared recorder used by every nested class and shared function. It stays Nothing until the
	''' constructor assigns it, so any device query made before then throws a null reference error.
	''' </summary>
	Public Shared Property ASR As AudioSoundRecorder.AudioSoundRecorder = Nothing

    ''' <summary>
    ''' Set True by toVirtualPlaybackDevice only on XP-era systems, after it writes the registry
    ''' default. Cleared by toRealPlaybackDevice on every system.
    ''' </summary>
    Public Shared changedPlaybackDevice As Boolean = False

    ''' <summary>
    ''' Fixed string written to the log each time an instance is constructed.
    ''' </summary>
    Public ReadOnly Property Version As String
        Get
            Return ("20130626")
        End Get
    End Property

	''' <summary>
	''' Builds a new two-element array on every read, so a caller that changes an element does not
	''' affect later readers.
	''' </summary>
	Public Shared ReadOnly Property BytescoutCaptureVirtualAudioCapturerNames() As String()
		Get
			Dim virtualAudioCapturers(1) As String
			virtualAudioCapturers(0) = "virtual-audio-capturer"
			virtualAudioCapturers(1) = "Virtual audio sniffer1"
			Return virtualAudioCapturers
		End Get
	End Property

	''' <summary>
	''' Looks for a stereo-mix channel from which to record the default playback device. Only when
	''' Tools.isXP is set, it takes the first entry that has channel type cctMixDirectSound, a
	''' FullName containing defaultPlaybackDevice, and a StereoMixVolume above zero. It copies that
	''' entry's ID and ChannelID into the ByRef arguments. Recording.New retypes a mix channel to
	''' cctNone when setting its volume fails, so such a channel never matches. On False the ByRef
	''' arguments are left untouched.
	''' </summary>
	Public Shared Function canRecordFromStereoMixDevice(
 ByRef recordingDeviceID As Integer,
 ByRef recordingDeviceChannelID As Integer,
 ByVal defaultPlaybackDevice As String,
 ByVal allRecordingDevices() As RecordingDeviceInfo) As Boolean

		If Tools.isXP Then
			For Each recordingDevice As RecordingDeviceInfo In allRecordingDevices
				If (recordingDevice.ChannelType = enumInputChannelTypes.cctMixDirectSound) Then

					' Contains is a substring test. A mix entry named "Stereo Mix (Speakers)"
					' matches a default of "Speakers", and an empty defaultPlaybackDevice matches
					' every mix entry, leaving the volume test to decide.
					If (recordingDevice.FullName.Contains(defaultPlaybackDevice)) Then

						' The level is the one Recording.New read at startup; an entry whose level
						' was zero is never chosen.
						If (recordingDevice.StereoMixVolume > 0) Then
							recordingDeviceID = recordingDevice.ID
							recordingDeviceChannelID = recordingDevice.ChannelID
							Tools.Log("record from stereo mix: " & recordingDevice.FullName)
							Return True
						End If
					End If
				End If
			Next
		End If
		Return False
	End Function

	''' <summary>
	''' Picks a WASAPI device index for the recorder and writes it to audioInputDevice. It first
	''' switches the recorder to the core audio and WASAPI driver type. It then compares trimmed
	''' WASAPI descriptions with names taken from the coreAudio device lists, so coreAudio must be a
	''' constructed instance. It returns True on the first match; otherwise it returns False and
	''' leaves audioInputDevice unchanged.
	''' </summary>
	Public Shared Function canRecordFromWASAPIDevice(ByVal recordFrom As Global.EvneTia.EvneTia.RecordFrom,
 ByRef audioInputDevice As Integer,
 ByVal coreAudio As CoreAudio
	) As Boolean
		Dim microphoneName As String = coreAudio.RecordingDevice.MicrophoneName
		Dim microphoneID As Integer = coreAudio.RecordingDevice.MicrophoneID

		Dim defaultOutputDeviceName As String = coreAudio.PlaybackDevice.DefaultPlaybackDevice_Name
		Dim defaultOutputDeviceID As Integer = coreAudio.PlaybackDevice.DefaultPlaybackDevice_ID

		Dim iErr As enumErrorCodes = CoreAudio.ASR.InitDriversType(enumDriverTypes.dtCoreAudioAndWASAPI)

		' Only the code -155 from the driver switch ends the search with False; any other returned
		' code lets the search continue.
		If (iErr = -155) Then
			Return False
		End If

		' For DeviceSound the capture devices are scanned for the microphone name chosen by
		' Recording.New or by the constructor's fallback, and the first index whose description
		' equals it is returned.
		If recordFrom = Global.EvneTia.EvneTia.RecordFrom.DeviceSound Then
			Dim devicesCount As Integer = 0
			CoreAudio.ASR.WASAPI.DeviceGetCount(enumWasapiDeviceTypes.wdtCapture, devicesCount)

			For i As Integer = 0 To devicesCount - 1
				' Tools.TrimByByte is applied here just as it is to the names stored by
				' Recording.New, so both sides of the comparison go through the same trimming.
				Dim deviceName As String = Tools.TrimByByte(CoreAudio.ASR.WASAPI.DeviceGetDesc(i, enumWasapiDeviceTypes.wdtCapture))
				If deviceName = microphoneName Then
					Tools.Log(String.Format("record from WASAPI: {0}, {1}", i, deviceName))
					audioInputDevice = i
					Return True
				End If
			Next
		Else 'record from mic
			' Every other RecordFrom value scans loopback devices. A match needs two things: the
			' description must equal the default output name, and the device's core audio playback
			' index must equal the default output ID. Two outputs that share a name are therefore
			' told apart by index.
			Dim devicesCount As Integer = 0
			CoreAudio.ASR.WASAPI.DeviceGetCount(enumWasapiDeviceTypes.wdtLoopback, devicesCount)
			For i As Integer = 0 To devicesCount - 1
				Dim deviceName As String = Tools.TrimByByte(CoreAudio.ASR.WASAPI.DeviceGetDesc(i, enumWasapiDeviceTypes.wdtLoopback))

				Dim CoreAudioIndex As Integer = 0
				' The index is looked up with the playback type for loop position i and compared
				' with DefaultPlaybackDevice_ID, which Playback.New took from the core audio
				' output list.
				CoreAudio.ASR.WASAPI.DeviceCoreAudioIndexGet(i, enumWasapiDeviceTypes.wdtPlayback, CoreAudioIndex)

				If (deviceName = defaultOutputDeviceName AndAlso CoreAudioIndex = defaultOutputDeviceID) Then
					Tools.Log(String.Format("record from WASAPI: {0}, {1}", CoreAudioIndex, deviceName))
					audioInputDevice = i
					Return True
				End If
			Next
		End If

		Return False
	End Function


#Region "##########   NEW "
	''' <summary>
	''' get All Playback Devices and get the Defalut Playback Device (realDevice's Name)
	''' </summary>
	''' <remarks></remarks>
	''' 
	sub new(
		AudioSoundRecorder As AudioSoundRecorder.AudioSoundRecorder,
		Optional LogFile As String = "",
		Optional Debug as Boolean = False)

		' The order matters here. isXP and ASR are set first because Playback.New reads both and
		' Recording.New reads ASR. The virtual pairing and the microphone fallback come after
		' those constructors because they read their Devices arrays. Any exception is only logged,
		' so the constructor never throws, and fields not yet reached keep their defaults.
		Try

			' A major version below 6 selects the XP-era paths. For example, version 6.1 gives
			' False and version 5.1 gives True.
			If (System.Environment.OSVersion.Version.Major < 6) Then
				isXP = True
			Else
				isXP = False
			End If

			' Tools.fileLog is set before the first Tools.Log call so that the header lines
			' already go to the requested log file.
			Tools.fileLog = LogFile
			Tools.Log("===============================================================")
			Tools.Log("New EvneTia, Version: " & Version)
			Tools.Log("Operating system: " & Tools.getOSDisplayString)

			CoreAudio.ASR = AudioSoundRecorder

			' Repeater settings start at the AudioRepeaterArgs defaults. Callers can change them
			' before Start, which reads them on every call.
			Me.AudioRepeaterArgs = New AudioRepeaterArgs

			Me.PlaybackDevice = New CoreAudio.Playback
			Me.RecordingDevice = New CoreAudio.Recording


			' Pairs the first recording and playback devices whose SoundCard contains the Zenvitor
			' name and are identical. The first pair wins and overwrites the virtual ID and name
			' that Playback.New chose. Both Devices arrays must be non-Nothing here. Otherwise the
			' loop throws, the outer Catch only logs, and the microphone fallback below is
			' skipped.
			For Each recordDevice As RecordingDeviceInfo In Me.RecordingDevice.Devices

				For Each playDevice As PlaybackDeviceInfo In Me.PlaybackDevice.Devices
					' Example: a recording entry and a playback entry whose SoundCard values are
					' both "Zenvitor_AudioDevice 1" pair up. A recording entry on that card and a
					' playback entry on "Zenvitor_AudioDevice 2" do not pair, because the cards
					' differ.
					If (recordDevice.SoundCard.Contains(ZenvitorAudioDevice)) AndAlso
					 (playDevice.SoundCard.Contains(ZenvitorAudioDevice)) AndAlso
					 (recordDevice.SoundCard = playDevice.SoundCard) Then
						' Playback.New never sets HasVirtualPlaybackDevice True, so this test lets
						' exactly one pair through. The inner Exit For and the outer check below
						' then stop both loops.
						If (Not Me.PlaybackDevice.HasVirtualPlaybackDevice) Then
							Me.PlaybackDevice.VirtualPlaybackDevice_Name = playDevice.FullName
							Me.PlaybackDevice.VirtualPlaybackDevice_ID = playDevice.ID
							Me.PlaybackDevice.HasVirtualPlaybackDevice = True

							Me.RecordingDevice.VirtualRecordingDevice_ID = recordDevice.ID
							Me.RecordingDevice.VirtualRecordingDevice_Name = recordDevice.FullName
							Me.RecordingDevice.VirtualRecordingDevice_Channel_ID = recordDevice.ChannelID
							Me.RecordingDevice.VirtualRecordingDevice_Channel_Name = recordDevice.ChannelName
							Exit For
						End If
					End If
				Next

				If (Me.PlaybackDevice.HasVirtualPlaybackDevice) Then
					Exit For
				End If

			Next


            If (Not Me.RecordingDevice.HasMicrophone) Then
                Tools.Log("There is no Microphone")
                'when no physical microphone, then try to set the first
                For Each device As RecordingDeviceInfo In Me.RecordingDevice.Devices
					' Example: with entries [virtual card, Line In], the Line In entry becomes the
					' microphone. Entries that were never classified keep their default DeviceType
					' and also qualify.
					If (device.DeviceType <> DeviceType.Recording_ZenvitorDevice) Then
						Me.RecordingDevice.MicrophoneID = device.ID
						Me.RecordingDevice.MicrophoneName = device.FullName
                        Me.RecordingDevice.MicrophoneChannelID = device.ChannelID
                        Me.RecordingDevice.MicrophoneChannelName = device.ChannelName
                        Me.RecordingDevice.HasMicrophone = True
                        Tools.Log(String.Format("set a Microphone device -> ID: {1}, FullName: {0}, ChannelID: {2}, ChannelName: {3}", device.FullName, device.ID, device.ChannelID, device.ChannelName))
						Exit For
					End If
				Next
			End If

			' Both dumps are multi-line text, and each is "" when its Devices array is Nothing.
			Tools.Log(Me.PlaybackDevice.ToString)
			Tools.Log(Me.RecordingDevice.ToString)
			Tools.Log("===============================================================")

		Catch ex As Exception
			Tools.Log(ex.ToString)
		End Try
	End sub

#End Region


	''' <summary>
	''' Routes audio for the chosen source. DeviceSound moves the default output to the virtual
	''' output. Microphone does the same unless onlyRouteMicrophone is set, in which case it leaves
	''' the default alone. SystemAndMicrophone moves the default back to the real output. An
	''' exception returns False without restoring the default output.
	''' </summary>
	Public Function Start(RecordFrom As RecordFrom, Optional onlyRouteMicrophone As Boolean = False) As Boolean
		Try

            Tools.Log("[CoreAudio] Start")
            Tools.Log("[CoreAudio] [Start] Record from=>" & RecordFrom.ToString)

            Dim success As Boolean = False

            Select Case RecordFrom
                Case RecordFrom.DeviceSound

                    success = DefaultDevice.toVirtualPlaybackDevice(Me.PlaybackDevice)

                Case RecordFrom.Microphone

                    If (Not onlyRouteMicrophone) Then
                        success = DefaultDevice.toVirtualPlaybackDevice(Me.PlaybackDevice)
                    End If

                Case RecordFrom.SystemAndMicrophone

                    success = DefaultDevice.toRealPlaybackDevice(Me.PlaybackDevice)

            End Select

            ' success is reassigned here, so the caller gets the repeater outcome only; the result
            ' of the switch above is dropped.
            success = AudioRepeater.Start(RecordFrom, Me.AudioRepeaterArgs, Me.RecordingDevice, Me.PlaybackDevice, onlyRouteMicrophone)

            ' On failure toRealPlaybackDevice undoes the switch (on XP-era systems it writes the
            ' registry default back) and clears changedPlaybackDevice; its own result is ignored.
            If (Not success) Then
                DefaultDevice.toRealPlaybackDevice(Me.PlaybackDevice)
            End If

            Return success

        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Restores the real default output first and then kills every repeater process. Errors are
    ''' logged and never thrown.
    ''' </summary>
    Public Sub [Stop]()
        Try
            Tools.Log("[CoreAudio] Stop")

            DefaultDevice.toRealPlaybackDevice(Me.PlaybackDevice)
            AudioRepeater.killProcess()

        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Lists output devices and records which one is the real default and which one is virtual. The
    ''' constructor fills everything. The CoreAudio constructor may later overwrite the virtual ID
    ''' and name, and it is the only code that sets HasVirtualPlaybackDevice True.
    ''' </summary>
    Public Class Playback

#Region "Property Define"

        ''' <summary>
        ''' PlaybackDevices
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Devices As PlaybackDeviceInfo()

        ''' <summary>
        ''' DefalutPlaybackDevice deviceID
        ''' </summary>
        ''' <remarks></remarks>
        Public Property DefaultPlaybackDevice_ID As Integer = 0

        ''' <summary>
        ''' DefalutPlaybackDevice FullName
        ''' </summary>
        ''' <remarks></remarks>
        Public Property DefaultPlaybackDevice_Name As String = ""

        ''' <summary>
        ''' VirtualPlaybackDevice deviceID
        ''' </summary>
        ''' <remarks></remarks>
        Public Property VirtualPlaybackDevice_ID As Integer = 0

        ''' <summary>
        ''' VirtualPlaybackDevice FullName
        ''' </summary>
        ''' <remarks></remarks>
        Public Property VirtualPlaybackDevice_Name As String = ""


        ''' <summary>
        ''' True once at least one output whose name does not mark it as virtual has been listed.
        ''' </summary>
        Public Property HasPlaybackDevice As Boolean = False

        Public Property HasVirtualPlaybackDevice As Boolean = False
#End Region

        ''' <summary>
        ''' Reads the default output first so that the loop below can mark it. On XP-era systems the
        ''' devices come from the recorder's output list, and FullName doubles as Description and
        ''' SoundCard. Otherwise the active core audio outputs are enumerated, and each gets a full
        ''' name, a description and a sound card name. Devices grows by one slot per device with
        ''' ReDim Preserve, so Devices(i).ID equals i; it stays Nothing when the count is zero.
        ''' </summary>
        Public Sub New()
            Try
                ' DefaultPlaybackDevice_ID is passed ByRef, so Visual Basic copies the core audio
                ' index found on newer systems back into the property; the XP branch leaves it at
                ' 0. A "" result means no default could be read, or that the default is the
                ' virtual device.
                Me.DefaultPlaybackDevice_Name = DefaultDevice.getDefaultPlaybackDevice(DefaultPlaybackDevice_ID)

                Dim devicesCount As Integer = 0
                If (isXP) Then

                    devicesCount = ASR.GetOutputDevicesCount()
                    Tools.Log("[Playback]->[New isxp] devices Count:" & devicesCount)
                    If (devicesCount > 0) Then

                        For i As Integer = 0 To devicesCount - 1

                            ReDim Preserve Me.Devices(i)

                            Me.Devices(i) = New PlaybackDeviceInfo
                            With Me.Devices(i)

                                .ID = i
                                .FullName = Tools.TrimByByte(ASR.GetOutputDeviceDesc(i))
                                .Description = .FullName
                                .SoundCard = .FullName

                                ' Example: outputs [Speakers, a card containing
                                ' ZenvitorAudioDevice] with default "Speakers" leave Speakers as
                                ' the default with ID 0 and the card as the virtual output with ID
                                ' 1.
                                If (.SoundCard.Contains(ZenvitorAudioDevice)) Then
                                    .DeviceType = DeviceType.Playback_ZenvitorDevice

                                    ' Only the first Zenvitor output is kept as the virtual device.
                                    If (Me.VirtualPlaybackDevice_Name = "") Then
                                        Me.VirtualPlaybackDevice_ID = i
                                        Me.VirtualPlaybackDevice_Name = .FullName
                                    End If
                                Else
                                    Me.HasPlaybackDevice = True

                                    ' When the default name is "", the first real output becomes
                                    ' the default. Later real outputs then match only if they have
                                    ' that same name, and a match moves the ID to them.
                                    If (Me.DefaultPlaybackDevice_Name <> "") Then
                                        If (.FullName = Me.DefaultPlaybackDevice_Name) Then
                                            Me.DefaultPlaybackDevice_ID = i
                                            .DeviceType = DeviceType.Playback_SpeakersDefault
                                        End If
                                    Else
                                        Me.DefaultPlaybackDevice_Name = .FullName
                                        Me.DefaultPlaybackDevice_ID = i
                                        .DeviceType = DeviceType.Playback_SpeakersDefault
                                    End If
                                End If
                            End With

                        Next
                    Else
                        Me.HasPlaybackDevice = False
                    End If

                Else
                    Dim iErr As enumErrorCodes

                    ' Only active endpoints are enumerated, so the indexes below are positions in
                    ' the active output list. iErr is not checked; the count query alone decides
                    ' whether the loop runs.
                    iErr = ASR.CoreAudioDevices.Enum(enumCoreAudioDeviceStates.cdsActive)
                    ASR.CoreAudioDevices.CountGet(enumCoreAudioDataFlows.cdfOutput, devicesCount)
                    Tools.Log("[Playback]->[New notxp] devices Count:" & devicesCount)

                    If (devicesCount > 0) Then

                        For i As Integer = 0 To devicesCount - 1

                            ReDim Preserve Me.Devices(i)

                            Me.Devices(i) = New PlaybackDeviceInfo
                            With Me.Devices(i)

                                .ID = i
                                .FullName = Tools.TrimByByte(ASR.CoreAudioDevices.DescGet(enumCoreAudioDataFlows.cdfOutput, i, enumCoreAudioDeviceNames.cdeFull))
                                .Description = ASR.CoreAudioDevices.DescGet(enumCoreAudioDataFlows.cdfOutput, i, enumCoreAudioDeviceNames.cdeDescription)
                                .SoundCard = ASR.CoreAudioDevices.DescGet(enumCoreAudioDataFlows.cdfOutput, i, enumCoreAudioDeviceNames.cdeSoundCard)

                                ' Here the constant is matched in either the sound card or the
                                ' full name. Every matching output has its master volume set to
                                ' 100, not only the first, while only the first becomes the
                                ' virtual output.
                                If (.SoundCard.Contains(ZenvitorAudioDevice) OrElse .FullName.Contains(ZenvitorAudioDevice)) Then

                                    .DeviceType = DeviceType.Playback_ZenvitorDevice

                                    'set volumn 100
                                    ASR.CoreAudioDevices.MasterVolumeSet(enumCoreAudioDataFlows.cdfOutput, i, enumVolumeScales.vsAbsolute, 100.0F)
                                    If (Me.VirtualPlaybackDevice_Name = "") Then

                                        Me.VirtualPlaybackDevice_ID = i
                                        Me.VirtualPlaybackDevice_Name = .FullName

                                    End If

                                Else

                                    Me.HasPlaybackDevice = True

                                    If (Me.DefaultPlaybackDevice_Name <> "") Then
                                        ' Both name and index must match, because
                                        ' getDefaultPlaybackDevice filled DefaultPlaybackDevice_ID
                                        ' with the core audio index. If no output matches both, no
                                        ' entry is typed Playback_SpeakersDefault, though the name
                                        ' and ID keep the values read earlier.
                                        If (.FullName = Me.DefaultPlaybackDevice_Name) _
                                         AndAlso (i = Me.DefaultPlaybackDevice_ID) Then
                                            Me.DefaultPlaybackDevice_ID = i
                                            .DeviceType = DeviceType.Playback_SpeakersDefault
                                        End If
                                    Else
                                        Me.DefaultPlaybackDevice_Name = .FullName
                                        Me.DefaultPlaybackDevice_ID = i
                                        .DeviceType = DeviceType.Playback_SpeakersDefault
                                    End If
                                End If

                            End With
                        Next
                    Else
                        Me.HasPlaybackDevice = False
                        Me.HasVirtualPlaybackDevice = False
                    End If

                End If

            Catch ex As Exception
                Tools.Log(ex.ToString)
            End Try
        End Sub

        ''' <summary>
        ''' Builds the log dump written by the CoreAudio constructor. vbNewLine is joined to each
        ''' value before formatting, which gives the same text as appending it afterwards. On XP-era
        ''' systems the per-device line omits description and sound card, since there both equal
        ''' FullName.
        ''' </summary>
        Public Overrides Function ToString() As String
            Try
                If (Me.Devices Is Nothing) Then Return ""

                Dim sb As New StringBuilder

                sb.Append("#### Playback ###" & vbNewLine)
                sb.Append(String.Format("  HasPlaybackDevice: {0}", Me.HasPlaybackDevice & vbNewLine))
                sb.Append(String.Format("  HasVirtualPlaybackDevice: {0}", Me.HasVirtualPlaybackDevice & vbNewLine))

                sb.Append(String.Format("  DefaultPlaybackDevice_ID: {0}", Me.DefaultPlaybackDevice_ID & vbNewLine))
                sb.Append(String.Format("  DefaultPlaybackDevice_Name: {0}", Me.DefaultPlaybackDevice_Name & vbNewLine))

                sb.Append(String.Format("  VirtualPlaybackDevice_ID: {0}", Me.VirtualPlaybackDevice_ID & vbNewLine))
                sb.Append(String.Format("  VirtualPlaybackDevice_Name: {0}", Me.VirtualPlaybackDevice_Name & vbNewLine))
                sb.Append(vbNewLine)

                For Each d As PlaybackDeviceInfo In Me.Devices
                    If (isXP) Then
                        sb.Append(String.Format("  Device ID: {0}, {1}, {2}", d.ID, d.FullName, d.DeviceType.ToString))
                    Else
                        sb.Append(String.Format("  Device ID: {0}, {1} [{2}, {3}] - {4}", d.ID, d.FullName, d.Description, d.SoundCard, d.DeviceType.ToString))
                    End If
                    sb.Append(vbNewLine)
                Next

                Return sb.ToString

            Catch ex As Exception
                Tools.Log(ex.ToString)
                Return ""
            End Try
        End Function

    End Class

    ''' <summary>
    ''' Lists input devices, one entry per channel where the driver exposes channels, and picks the
    ''' microphone and the virtual recording device. The constructor also sets several system input
    ''' levels while listing, so building it changes volumes as well as reading them.
    ''' </summary>
    Public Class Recording

#Region "Property Define"

        ''' <summary>
        ''' RecordingDevices
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Devices As RecordingDeviceInfo()

        ''' <summary>
        ''' Filled by the per-channel pass for the first recording channel on a virtual card. The
        ''' CoreAudio constructor's pairing runs afterwards and overwrites these values when it
        ''' finds a pair.
        ''' </summary>
        Public Property VirtualRecordingDevice_Name As String = ""
        Public Property VirtualRecordingDevice_ID As Integer = 0
        Public Property VirtualRecordingDevice_Channel_ID As Integer = 0
        Public Property VirtualRecordingDevice_Channel_Name As String = ""

        ''' <summary>
        ''' Set by the first default-endpoint match or microphone channel found here, or by the
        ''' CoreAudio constructor's fallback. The other Microphone fields are only meaningful when
        ''' it is True.
        ''' </summary>
        Public Property HasMicrophone As Boolean = False
        Public Property MicrophoneID As Integer = 0
        Public Property MicrophoneName As String = ""
        Public Property MicrophoneChannelID As Integer = 0
		Public Property MicrophoneChannelName As String = ""

		Public Property HasVirtualRecordingDevice As Boolean = False
        Public Property HasRecordingDevice As Boolean = False

#End Region


        ''' <summary>
        ''' Walks every recorder input device, using two branches. Devices on the core audio and
        ''' WASAPI driver get one entry each, stored at index deviceID. Other devices get one entry
        ''' per channel, stored at the running index i, which only that branch advances. Both
        ''' branches split the sound card out of FullName, flag virtual entries and set levels. The
        ''' first branch picks the microphone from the default capture endpoint; the second picks it
        ''' from microphone-type channels.
        ''' </summary>
        Public Sub New()
            Try
                Dim iErr As enumErrorCodes = enumErrorCodes.erOk
                Dim i As Integer

                i = 0
                Dim devicesCount As Integer = ASR.GetInputDevicesCount()
                If (devicesCount > 0) Then
                    For deviceID As Integer = 0 To devicesCount - 1
                        If (ASR.GetInputDeviceDriverType(deviceID) = enumDriverTypes.dtCoreAudioAndWASAPI) Then
                            ReDim Preserve Me.Devices(deviceID)
                            Me.Devices(deviceID) = New RecordingDeviceInfo

                            With Me.Devices(deviceID)

                                .ID = deviceID
                                .FullName = Tools.TrimByByte(ASR.GetInputDeviceDesc(deviceID))

                                If (.FullName <> "") Then

                                    .Description = .FullName
                                    .SoundCard = .FullName

                                    Try
                                        ' Takes the text inside the last parentheses as the sound
                                        ' card and the rest as the description. Example:
                                        ' "Microphone (USB Audio)" gives indexBegin 12 and len 21
                                        ' - 12 = 9, so SoundCard is "USB Audio" and Description is
                                        ' "Microphone". If the last ")" comes before the last "(",
                                        ' len is negative, Substring throws, the catch logs it,
                                        ' and both fields keep FullName.
                                        If (.FullName.Contains("(") AndAlso .FullName.Contains(")")) Then
                                            Dim indexBegin As Integer = .FullName.LastIndexOf("(") + 1
                                            Dim len As Integer = .FullName.LastIndexOf(")") - indexBegin
                                            .SoundCard = .FullName.Substring(indexBegin, len).Trim
                                            .Description = .FullName.Replace(String.Format("({0})", .SoundCard), "").Trim
                                        End If
                                    Catch ex As Exception
                                        Tools.Log(ex.ToString)
                                    End Try

                                    If (.SoundCard.Contains(ZenvitorAudioDevice)) Then
                                        .DeviceType = DeviceType.Recording_ZenvitorDevice
                                        Me.HasVirtualRecordingDevice = True
                                    Else
                                        Me.HasRecordingDevice = True

                                        Try

                                            Dim defaultDeviceID As Integer = 0
                                            Dim defaultDeviceName As String = ""
                                            ' The default capture endpoint for the multimedia role
                                            ' is queried again for each real device, and its
                                            ' trimmed full name is compared with this entry's
                                            ' FullName. Only the first match becomes the
                                            ' microphone, with channel ID 0.
                                            ASR.CoreAudioDevices.DefaultGet(enumCoreAudioDataFlows.cdfInput, enumCoreAudioRoles.crMultimedia, defaultDeviceID)
                                            defaultDeviceName = Tools.TrimByByte(ASR.CoreAudioDevices.DescGet(enumCoreAudioDataFlows.cdfInput, defaultDeviceID, enumCoreAudioDeviceNames.cdeFull))
                                            If (Not Me.HasMicrophone) Then
                                                If (defaultDeviceName = .FullName) Then
                                                    Me.HasMicrophone = True
                                                    Me.MicrophoneID = deviceID
                                                    Me.MicrophoneName = .FullName
                                                    Me.MicrophoneChannelID = 0
                                                    Me.MicrophoneChannelName = .ChannelName
                                                    .DeviceType = DeviceType.Recording_Microphone
                                                    Tools.Log("Found microphone device: " & defaultDeviceName)

                                                    Try

                                                        Dim channelCount As Integer = 0
                                                        ' Channel 0 of the record capture part on the
                                                        ' default endpoint is set to 10, but only when the
                                                        ' part reports at least one channel. A failure here
                                                        ' is logged and does not undo the microphone choice.
                                                        ASR.CoreAudioDevices.CapturePartChannelCountGet(defaultDeviceID, enumCoreAudioCaptureParts.ccpRecord, channelCount)
                                                        If (channelCount > 0) Then
                                                            ASR.CoreAudioDevices.CapturePartChannelVolumeSet(defaultDeviceID, enumCoreAudioCaptureParts.ccpRecord, 0, 10.0F)
                                                        End If
                                                    Catch ex As Exception
                                                        Tools.Log(ex.ToString)
                                                    End Try

                                                End If
                                            End If
                                        Catch ex As Exception
                                            Tools.Log(ex.ToString)
                                        End Try

                                    End If

                                    'set volumn 80
                                    iErr = ASR.CoreAudioDevices.MasterVolumeSet(enumCoreAudioDataFlows.cdfInput, deviceID, enumVolumeScales.vsAbsolute, 80.0F)
                                    If (iErr = enumErrorCodes.erOk) Then
                                        Tools.Log(String.Format("CoreAudioDevices '[{0}]' MasterVolumeSet to 80", .FullName))
                                    Else
                                        Tools.Log(String.Format("CoreAudioDevices '[{0}]' MasterVolumeSet to 80, with error: {1}", .FullName, iErr.ToString))
                                    End If

                                End If

                            End With
                        Else

                            ' Each channel becomes its own entry carrying the device's ID. A
                            ' device with three channels therefore adds three entries that share
                            ' ID and differ in ChannelID.
                            Dim channelsCount As Integer = ASR.GetInputDeviceChannelsCount(deviceID)
                            If (channelsCount > 0) Then
                                For channelID As Integer = 0 To channelsCount - 1

                                    ReDim Preserve Me.Devices(i)

                                    Me.Devices(i) = New RecordingDeviceInfo
                                    With Me.Devices(i)

                                        .ID = deviceID
                                        .FullName = Tools.TrimByByte(ASR.GetInputDeviceDesc(deviceID))

                                        ' An entry whose name is empty skips the name parsing and
                                        ' classification below.
                                        If (.FullName <> "") Then

                                            .Description = .FullName
                                            .SoundCard = .FullName

                                            Try
                                                If (.FullName.Contains("(") AndAlso .FullName.Contains(")")) Then
                                                    Dim indexBegin As Integer = .FullName.LastIndexOf("(") + 1
                                                    Dim len As Integer = .FullName.LastIndexOf(")") - indexBegin
                                                    .SoundCard = .FullName.Substring(indexBegin, len).Trim
                                                    .Description = .FullName.Replace(String.Format("({0})", .SoundCard), "").Trim
                                                End If
                                            Catch ex As Exception
                                                Tools.Log(ex.ToString)
                                            End Try

                                            If (.SoundCard.Contains(ZenvitorAudioDevice)) Then
                                                .DeviceType = DeviceType.Recording_ZenvitorDevice
                                                Me.HasVirtualRecordingDevice = True
                                            Else
                                                Me.HasRecordingDevice = True
                                            End If
                                        End If

                                        .ChannelID = channelID
                                        .ChannelName = Tools.TrimByByte(ASR.GetInputDeviceChannelDesc(deviceID, channelID))
                                        .ChannelType = ASR.GetInputDeviceChannelType(deviceID, channelID)

                                        Select Case .ChannelType
                                            ' The first channel typed as a DirectSound microphone
                                            ' becomes the microphone, and its channel volume is
                                            ' set to 100. Later microphone channels are listed but
                                            ' not chosen.
                                            Case enumInputChannelTypes.cctDirectSoundWithMicrophone
                                                If (Not Me.HasMicrophone) Then
                                                    Me.HasMicrophone = True
                                                    Me.MicrophoneID = deviceID
                                                    Me.MicrophoneName = .FullName
                                                    Me.MicrophoneChannelID = channelID
                                                    Me.MicrophoneChannelName = .ChannelName
                                                    .DeviceType = DeviceType.Recording_Microphone
                                                    ASR.SetInputDeviceChannelVolume(deviceID, channelID, 100S)
                                                End If

                                            Case enumInputChannelTypes.cctRecording
                                                ' Every recording channel on a virtual card is set
                                                ' to volume 100. Only the first one fills the
                                                ' virtual recording ID and name; its channel fields
                                                ' are left for the CoreAudio constructor's pairing.
                                                If (.SoundCard.Contains(ZenvitorAudioDevice)) Then
                                                    ASR.SetInputDeviceChannelVolume(deviceID, channelID, 100S)
                                                    If (Me.VirtualRecordingDevice_Name = "") Then
                                                        Me.VirtualRecordingDevice_ID = deviceID
                                                        Me.VirtualRecordingDevice_Name = .FullName
                                                    End If
                                                End If

                                            Case enumInputChannelTypes.cctMixDirectSound

                                                'when switch sound at Windows Sound Control Panel
                                                'ASR class will change the said stereo mix level to 0
                                                'so need to check that value is 0 or not
                                                If (.FullName <> ZenvitorAudioDevice) Then
                                                    iErr = ASR.VerifyDirectSoundInputDevice(deviceID)
                                                    Tools.Log(String.Format("Verify direct sound from input device {0},{1} : {2} ", deviceID, .FullName, iErr))
                                                    .StereoMixVolume = ASR.GetInputDeviceChannelVolume(deviceID, channelID)
                                                    Tools.Log(String.Format("{0} stereo mix volume is {1} ", .FullName, .StereoMixVolume))
                                                    ' A level from 1 to 29 is raised to 30, and any
                                                    ' other level is written back unchanged, which still
                                                    ' tests whether the channel accepts a volume. For
                                                    ' example, 12 becomes 30, while 0 and 55 stay as
                                                    ' read. StereoMixVolume keeps the value read, so 12
                                                    ' stays stored after the raise. A failed write
                                                    ' retypes the channel to cctNone.
                                                    If (.StereoMixVolume > 0 AndAlso .StereoMixVolume < 30) Then
                                                        iErr = ASR.SetInputDeviceChannelVolume(deviceID, channelID, 30S)
                                                        Tools.Log(String.Format("set {0} stereo mix volume to 30, {1}", .FullName, iErr.ToString))
                                                    Else
                                                        iErr = ASR.SetInputDeviceChannelVolume(deviceID, channelID, .StereoMixVolume)
                                                    End If
                                                    If (iErr <> enumErrorCodes.erOk) Then
                                                        .ChannelType = enumInputChannelTypes.cctNone
                                                    End If
                                                End If
                                        End Select

                                        i += 1
                                    End With

                                Next
                            End If

                        End If
                    Next
                Else
                    ' Devices stays Nothing on this path, so ToString returns "".
                    Me.HasMicrophone = False
                    Me.HasVirtualRecordingDevice = False
                    Me.HasRecordingDevice = False
                End If

            Catch ex As Exception
                Tools.Log(ex.ToString)
            End Try
        End Sub

		''' <summary>
		''' Same layout as Playback.ToString. The non-XP line prints description and sound card
		''' last, through placeholders 6 and 7.
		''' </summary>
		Public Overrides Function ToString() As String
			Try
				If (Me.Devices Is Nothing) Then Return ""

				Dim sb As New StringBuilder

				sb.Append("#### Recording ###" & vbNewLine)

				sb.Append(String.Format("  VirtualRecordingDevice_ID: {0}", Me.VirtualRecordingDevice_ID & vbNewLine))
				sb.Append(String.Format("  VirtualRecordingDevice_Name: {0}", Me.VirtualRecordingDevice_Name & vbNewLine))
				sb.Append(String.Format("  VirtualRecordingDevice_Channel_ID: {0}", Me.VirtualRecordingDevice_Channel_ID & vbNewLine))
				sb.Append(String.Format("  VirtualRecordingDevice_Channel_Name: {0}", Me.VirtualRecordingDevice_Channel_Name & vbNewLine))

				sb.Append(String.Format("  HasMicrophone: {0}", Me.HasMicrophone & vbNewLine))
				sb.Append(String.Format("  MicrophoneID: {0}", Me.MicrophoneID & vbNewLine))
				sb.Append(String.Format("  MicrophoneName: {0}", Me.MicrophoneName & vbNewLine))
				sb.Append(String.Format("  MicrophoneChannelID: {0}", Me.MicrophoneChannelID & vbNewLine))
				sb.Append(String.Format("  MicrophoneChannelName: {0}", Me.MicrophoneChannelName & vbNewLine))
				sb.Append(vbNewLine)

				For Each d As RecordingDeviceInfo In Me.Devices
					If (isXP) Then
						sb.Append(String.Format("  Device ID: {0}, {1} | Channel ID: {2}, {3}, {4} | {5}", d.ID, d.FullName, d.ChannelID, d.ChannelName, d.ChannelType.ToString, d.DeviceType.ToString))
					Else
						sb.Append(String.Format("  Device ID: {0}, {1}, {2} [{6}, {7}] | Channel ID: {3}, {4}, {5}", d.ID, d.FullName, d.DeviceType.ToString, d.ChannelID, d.ChannelName, d.ChannelType.ToString, d.Description, d.SoundCard))
					End If
					sb.Append(vbNewLine)
				Next

				Return sb.ToString

			Catch ex As Exception
				Tools.Log(ex.ToString)
				Return ""
			End Try
		End Function
	End Class

	''' <summary>
	''' Runs the ZenvitorAudioRepeater helper processes. lastArgs lets Start avoid restarting
	''' repeaters that already run with the same command lines.
	''' </summary>
	Public Class AudioRepeater

		''' <summary>
		''' Holds the command line, or the two joined command lines, of the repeaters last launched;
		''' it is cleared when DeviceSound stops them. Start compares against it to leave matching
		''' processes running.
		''' </summary>
		Private Shared lastArgs As String = ""

		''' <summary>
		''' Set from checkStartSuccessfully on every Start that finds a repeater running: "" on
		''' success, or the dialog text or exception text on failure. A DeviceSound call, or a Start
		''' that finds no repeater running, leaves it unchanged.
		''' </summary>
		Public Shared Property LastError As String = ""

		''' <summary>
		''' Detects a start failure by finding a top-level window of the standard dialog class
		''' "#32770" titled "Error" and reading the text of its control &amp;HFFFF. Text starting
		''' with Invalid, Bad or No counts as a failure: every repeater process is killed and the
		''' text is returned. Any other text, or no such window, returns "". An exception returns
		''' its own text, which Start also treats as a failure.
		''' </summary>
		Private Shared Function checkStartSuccessfully() As String
			Try
				Dim errorDialogHandle As Integer = Tools.API.FindWindow("#32770", "Error")

				If errorDialogHandle > 0 Then
					Dim Hwnd As IntPtr = Tools.API.GetDlgItem(errorDialogHandle, &HFFFF)

					If Hwnd.ToInt32 > 0 Then
						Dim errorMsg As String = Tools.API.GetMessageBoxTextAPI(Hwnd)
						If errorMsg.StartsWith("Invalid") Or errorMsg.StartsWith("Bad") Or errorMsg.StartsWith("No") Then
							killProcess()
							Return errorMsg
						End If
						Return ""
					Else
						Return ""
					End If
				Else
					Return ""
				End If
			Catch ex As Exception
				Return ex.ToString
			End Try
		End Function

		''' <summary>
		''' Returns True as soon as one process with the repeater name exists. A failed lookup is
		''' logged and counted as running, so Start goes on to the error-dialog check.
		''' </summary>
		Private Shared Function checkIsRunning() As Boolean
            Try
                Dim p() As Process = Process.GetProcessesByName(ZenvitorAudioRepeater)
                For Each proc As Process In p
                    Return True
                Next
                Return False
            Catch ex As Exception
                Tools.Log(ex.ToString)
                Return True
            End Try
        End Function

        ''' <summary>
        ''' Kills every process with the repeater name. An exception from any Kill is logged and
        ''' stops the loop.
        ''' </summary>
        Public Shared Sub killProcess()
            Try
                Dim p() As Process = Process.GetProcessesByName(ZenvitorAudioRepeater)
                For Each proc As Process In p
                    proc.Kill()
                Next
            Catch ex As Exception
                Tools.Log(ex.ToString)
            End Try
        End Sub

		''' <summary>
		''' Launches the repeaters for a recording source and reports whether they started.
		''' DeviceSound needs no repeater, so it clears lastArgs, kills all repeaters and returns
		''' True. Otherwise two command lines are built. Args_VRD carries the virtual recording
		''' device to the default output. Args_Microphone carries the real microphone to the virtual
		''' output, or to the default output when onlyRouteMicrophone is set.
		''' </summary>
		Public Shared Function Start(
		 RecordFrom As RecordFrom,
		 Args As AudioRepeaterArgs,
		 RecordingDevice As Recording,
		 PlaybackDevice As Playback,
		 onlyRouteMicrophone As Boolean
		) As Boolean

			Try
				If (RecordFrom = Global.EvneTia.EvneTia.RecordFrom.DeviceSound) Then
					'no need to start AudioRepeater
					lastArgs = ""
					killProcess()
					Return True
				End If

				' Channel layouts and priorities with no matching case keep the defaults "Stereo"
				' and "Normal".
				Dim ChanCfg As String = "Stereo"
				Select Case Args.Channels
					Case AudioRepeaterArgs.Channel.HomeTheater71
						ChanCfg = "7.1 home theater"
					Case AudioRepeaterArgs.Channel.Mono
						ChanCfg = "Mono"
					Case AudioRepeaterArgs.Channel.Stereo
						ChanCfg = "Stereo"
					Case AudioRepeaterArgs.Channel.Surround
						ChanCfg = "Surround"
					Case AudioRepeaterArgs.Channel.Surround51
						ChanCfg = "5.1 surround"
				End Select

				Dim Priority As String = "Normal"
				Select Case Args.PriorityLevel
					Case AudioRepeaterArgs.Priority.High
						Priority = "High"
					Case AudioRepeaterArgs.Priority.Normal
						Priority = "Normal"
					Case AudioRepeaterArgs.Priority.Realtime
						Priority = "Realtime"
				End Select

                ' Each name goes through Tools.Get31String and has its double quotes removed. The
                ' names are wrapped in double quotes on the command line, and an inner quote would
                ' end the argument early.
                Dim vrdName As String = Replace(Tools.Get31String(RecordingDevice.VirtualRecordingDevice_Name), """", "")
                Dim defaultPlaybackDeviceName As String = Replace(Tools.Get31String(PlaybackDevice.DefaultPlaybackDevice_Name), """", "")

                Dim realMicrophoneName As String = Replace(Tools.Get31String(RecordingDevice.MicrophoneName), """", "")
                Dim vrdPlaybackName As String = Replace(Tools.Get31String(PlaybackDevice.VirtualPlaybackDevice_Name), """", "")


                If (onlyRouteMicrophone) Then
                    vrdPlaybackName = Replace(Tools.Get31String(PlaybackDevice.DefaultPlaybackDevice_Name), """", "")
                End If

                ' Numbers are joined by Visual Basic string conversion, so, for example, a
                ' SamplingRate of 44100 appears as "/SamplingRate:44100".
                Dim Args_VRD As String = "ZenvitorAudioRepeater.dll /Input:""" & vrdName & """ /Output:""" & defaultPlaybackDeviceName & """ /SamplingRate:" & Args.SamplingRate & " /BitsPerSample:" & Args.BitsPerSample & " /ChanCfg:""" & ChanCfg & """ /BufferMs:" & Args.BufferMs & " /Buffers:" & Args.Buffers & " /Priority:" & Priority & " /AutoStart"
                Dim Args_Microphone As String = "ZenvitorAudioRepeater.dll /Input:""" & realMicrophoneName & """ /Output:""" & vrdPlaybackName & """ /SamplingRate:" & Args.SamplingRate & " /BitsPerSample:" & Args.BitsPerSample & " /ChanCfg:""" & ChanCfg & """ /BufferMs:" & Args.BufferMs & " /Buffers:" & Args.Buffers & " /Priority:" & Priority & " /AutoStart"

				Select Case RecordFrom
					Case RecordFrom.DeviceSound
						Dim processes As Process() = Process.GetProcessesByName(ZenvitorAudioRepeater)

						If (Args_VRD <> lastArgs) Or (processes.Length <> 1) Then
							killProcess()
                            Tools.Log("[AudioRepeater] [Start] Args_SystemSound => " & Args_VRD)
							Dim proID As Integer = Shell(Args_VRD, AppWinStyle.Hide)
                            Tools.Log("[AudioRepeater] [Start] proID => " & proID.ToString)
                            lastArgs = Args_VRD
                        End If
					Case RecordFrom.Microphone
						Dim processes As Process() = Process.GetProcessesByName(ZenvitorAudioRepeater)

						' With onlyRouteMicrophone the microphone repeater is always restarted,
						' with no check of lastArgs or the process count; lastArgs then holds only
						' Args_Microphone.
						If (onlyRouteMicrophone) Then
							killProcess()
                            Tools.Log("[AudioRepeater] [Start] Args_Microphone => " & Args_Microphone)
                            Dim proID3 As Integer = Shell(Args_Microphone, AppWinStyle.Hide)
                            Tools.Log("[AudioRepeater] [Start] Microphone proID => " & proID3.ToString)
                            lastArgs = Args_Microphone
						Else
							' Both repeaters are left alone only when lastArgs equals the two
							' joined command lines and exactly two repeater processes exist. If
							' one process has exited (count 1) or a device name changed, all
							' repeaters are killed and both are launched again.
							If (Args_VRD + Args_Microphone <> lastArgs) Or (processes.Length <> 2) Then
								killProcess()
                                Tools.Log("[AudioRepeater] [Start] Args_SystemSound => " & Args_VRD)
                                Tools.Log("[AudioRepeater] [Start] Args_Microphone => " & Args_Microphone)

                                Dim proID1 As Integer = Shell(Args_VRD, AppWinStyle.Hide)
                                Dim proID2 As Integer = Shell(Args_Microphone, AppWinStyle.Hide)
                                Tools.Log("[AudioRepeater] [Start] proID1 =>" & proID1.ToString)
                                Tools.Log("[AudioRepeater] [Start] proID2 => " & proID2.ToString)

                                lastArgs = Args_VRD + Args_Microphone

                            End If
                        End If
                End Select

                ' Reached for every source except DeviceSound. For SystemAndMicrophone nothing is
                ' launched above, so the result depends only on repeaters already running. With
                ' none running the result is False.
                Dim Running As Boolean = checkIsRunning()
                Tools.Log("[AudioRepeater] [Start] Running => " & Running.ToString)

                If (Running) Then
                    Dim startError As String = checkStartSuccessfully()
                    If startError = "" Then
                        Tools.Log("[AudioRepeater] [Start] Success => True")
                    Else
                        Tools.Log("[AudioRepeater] [Start] Success => " & startError)
                    End If

                    If (startError = "") Then
                        LastError = ""
                        Return True
                    Else
                        LastError = startError
                        Return False
                    End If
                Else
                    Return False
                End If

            Catch ex As Exception
                Tools.Log("[AudioRepeater] " & ex.ToString)
                Return False
            End Try
        End Function

    End Class

    ''' <summary>
    ''' Reads the current default output and, on XP-era systems only, switches it by writing the
    ''' Sound Mapper registry values. On newer systems the two switch functions change no device and
    ''' report True.
    ''' </summary>
    Public Class DefaultDevice

#Region "Vars"
        Private Const xpRegisterKeySoundMapper = "HKEY_CURRENT_USER\Software\Microsoft\Multimedia\Sound Mapper"
        Private Const xpRegisterKeyNamePlayback = "Playback"
        Private Const xpRegisterKeyNamePreferredOnly = "PreferredOnly"
#End Region

#Region "public function"

        ''' <summary>
        ''' Returns the default output's full name, or "" when it cannot be read or when it contains
        ''' ZenvitorAudioDevice. On XP-era systems it reads the Sound Mapper Playback value. It
        ''' creates and seeds the key when it is missing, and falls back to WaveLib when the value
        ''' is empty; deviceID is not touched. On newer systems deviceID receives the core audio
        ''' default output index, and the helper program is the fallback for an empty name.
        ''' </summary>
        Public Shared Function getDefaultPlaybackDevice(Optional ByRef deviceID As Integer = 0) As String
            Try

                Dim reStr As String = ""
                If (CoreAudio.isXP) Then
                    Try
                        Dim regKey As Microsoft.Win32.RegistryKey
                        regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Multimedia\Sound Mapper")
                        ' OpenSubKey only tests that the key exists and is closed at once; the
                        ' value itself is read with GetValue by full key path.
                        If (Not regKey Is Nothing) Then
                            regKey.Close()
                            reStr = My.Computer.Registry.GetValue(xpRegisterKeySoundMapper, xpRegisterKeyNamePlayback, "")
                            If (reStr = "") Then
                                reStr = getXPDefaultDeviceUseWaveLib()
                            End If
                        Else
                            ' A missing key is created and filled with the WaveLib name and
                            ' PreferredOnly = 1, the same pair of values that the switch functions
                            ' write.
                            Tools.Log("[DefaultDevice] [getDefaultPlaybackDevice] Create [HKEY_CURRENT_USER\Software\Microsoft\Multimedia\Sound Mapper]")
                            Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Microsoft\Multimedia\Sound Mapper")
                            Tools.Log("[DefaultDevice] [getDefaultPlaybackDevice] Use WaveLib")
                            reStr = getXPDefaultDeviceUseWaveLib()
                            My.Computer.Registry.SetValue(xpRegisterKeySoundMapper, xpRegisterKeyNamePlayback, reStr, Microsoft.Win32.RegistryValueKind.String)
                            My.Computer.Registry.SetValue(xpRegisterKeySoundMapper, xpRegisterKeyNamePreferredOnly, 1, Microsoft.Win32.RegistryValueKind.DWord)
                        End If
                    Catch ex As Exception
                        Tools.Log("[DefaultDevice] [getDefaultPlaybackDevice] " & ex.ToString)
                        Tools.Log("[DefaultDevice] [getDefaultPlaybackDevice] Use WaveLib")
                        reStr = getXPDefaultDeviceUseWaveLib()
                    End Try
                Else
                    ' win7, win8
                    ASR.CoreAudioDevices.DefaultGet(enumCoreAudioDataFlows.cdfOutput, enumCoreAudioRoles.crMultimedia, deviceID)
                    ' Trim runs before the empty test, so a name made only of spaces also falls
                    ' back to the helper program.
                    Dim defaultDeviceName As String = ASR.CoreAudioDevices.DescGet(enumCoreAudioDataFlows.cdfOutput, deviceID, enumCoreAudioDeviceNames.cdeFull).Trim
                    If (defaultDeviceName <> "") Then
                        reStr = Tools.TrimByByte(defaultDeviceName)
                    Else
                        reStr = getWin7DefaultDeviceUseEndPointController()
                    End If
                End If

                ' Example: a default named "Speakers" is returned as is. A default containing
                ' ZenvitorAudioDevice returns "" and is logged, and Playback.New then replaces it
                ' with the first real output.
                If (Not reStr.Contains(ZenvitorAudioDevice)) Then
                    Return reStr
                Else
                    Tools.Log("[DefaultDevice] [getDefaultPlaybackDevice] *** could not get Default Playback Device ***")
                    Return ""
                End If

            Catch ex As Exception
                Tools.Log("[DefaultDevice] [getDefaultPlaybackDevice] " & ex.ToString)
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' On XP-era systems makes the virtual output the default through the Sound Mapper values
        ''' and then sets changedPlaybackDevice. On other systems it does nothing and returns True.
        ''' Registry write errors are logged and still return True; only an error outside that inner
        ''' block returns False.
        ''' </summary>
        Public Shared Function toVirtualPlaybackDevice(ByVal PlaybackDevice As Playback) As Boolean
            Try

                If (CoreAudio.isXP) Then
                    Dim currentDefaultDevice As String = ""
                    Tools.Log("[DefaultDevice] [toVirtualPlaybackDevice]")
                    currentDefaultDevice = getDefaultPlaybackDevice()
                    Tools.Log("[DefaultDevice] [toVirtualPlaybackDevice]  currentDefaultDevice: " & currentDefaultDevice)
                    Tools.Log("[DefaultDevice] [toVirtualPlaybackDevice] virtualPlaybackDevice: " & PlaybackDevice.VirtualPlaybackDevice_Name)
                    ' getDefaultPlaybackDevice returns "" while the virtual device is the current
                    ' default, so this comparison is also unequal then and the value is written
                    ' again. The value written is the constant ZenvitorAudioDevice, not the full
                    ' device name.
                    If (currentDefaultDevice <> PlaybackDevice.VirtualPlaybackDevice_Name) Then
                        Try
                            My.Computer.Registry.SetValue(xpRegisterKeySoundMapper, xpRegisterKeyNamePlayback, ZenvitorAudioDevice, Microsoft.Win32.RegistryValueKind.String)
                            My.Computer.Registry.SetValue(xpRegisterKeySoundMapper, xpRegisterKeyNamePreferredOnly, 1, Microsoft.Win32.RegistryValueKind.DWord)
                        Catch ex As Exception
                            Tools.Log("[DefaultDevice] [getDefaultPlaybackDevice] " & ex.ToString)
                        End Try
                    End If
                    changedPlaybackDevice = True
                End If
                Return True

            Catch ex As Exception
                Tools.Log("[DefaultDevice] [getDefaultPlaybackDevice] " & ex.ToString)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' On XP-era systems writes the saved DefaultPlaybackDevice_Name back as the Sound Mapper
        ''' Playback value, with PreferredOnly = 1, when the current default differs from it. It
        ''' clears changedPlaybackDevice and returns True on every system. Registry errors are only
        ''' logged, so a failed restore cannot be seen from the result.
        ''' </summary>
        Public Shared Function toRealPlaybackDevice(ByVal PlaybackDevice As Playback) As Boolean

            If (CoreAudio.isXP) Then
				Dim currentDefaultDevice As String = ""
                Tools.Log("[DefaultDevice] [toRealPlaybackDevice]")
                Try
                    Dim deviceID As Integer = 0
                    currentDefaultDevice = getDefaultPlaybackDevice(deviceID)
                    Tools.Log("[DefaultDevice] [toRealPlaybackDevice]  currentDefaultDevice: " & currentDefaultDevice)
                    Tools.Log("[DefaultDevice] [toRealPlaybackDevice] defaultPlaybackDevice: " & PlaybackDevice.DefaultPlaybackDevice_Name)
                    ' Example: after toVirtualPlaybackDevice, getDefaultPlaybackDevice returns ""
                    ' because the stored value contains ZenvitorAudioDevice. "" differs from
                    ' "Speakers", so "Speakers" is written back. If the saved name is also "",
                    ' nothing is written.
                    If (currentDefaultDevice <> PlaybackDevice.DefaultPlaybackDevice_Name) Then
                        My.Computer.Registry.SetValue(xpRegisterKeySoundMapper, xpRegisterKeyNamePlayback, PlaybackDevice.DefaultPlaybackDevice_Name, Microsoft.Win32.RegistryValueKind.String)
                        My.Computer.Registry.SetValue(xpRegisterKeySoundMapper, xpRegisterKeyNamePreferredOnly, 1, Microsoft.Win32.RegistryValueKind.DWord)
                    End If
                Catch ex As Exception
                    Tools.Log("[DefaultDevice] [toRealPlaybackDevice] " & ex.ToString)
                End Try
            End If
            changedPlaybackDevice = False
            Return True
        End Function

#End Region


#Region "private function xp"

		''' <summary>
		''' Asks WaveLib's playback mixer for its default device ID and returns that device's text,
		''' or "" when the mixer lists no devices. The ID is used directly as an index into Devices.
		''' </summary>
		Private Shared Function getXPDefaultDeviceUseWaveLib() As String
            Tools.Log("[DefaultDevice] [getDefaultPlaybackDevice] Use WaveLib")

            Dim m As New WaveLib.AudioMixer.Mixer(WaveLib.AudioMixer.MixerType.Playback)
            Dim count As Integer = m.Devices.Count
            If (count > 0) Then

                Dim deviceID As Integer = m.DeviceIdDefault

                Return (m.Devices.Item(deviceID).ToString)
            End If
            Return ""
        End Function

#End Region

#Region "private function win7, win8"

		''' <summary>
		''' Runs the helper from the startup folder, falling back to a .dll name, and only when
		''' msvcr100d.dll is also present. Returns the first reported device that is not the Zenvitor
		''' device, or "".
		''' </summary>
		Private Shared Function getWin7DefaultDeviceUseEndPointController() As String
            Tools.Log("[DefaultDevice] [getDefaultPlaybackDevice] Use EndPointController")
            Dim PhysicalDeviceExePath As String = String.Format("{0}\ZenvitorEndPointController.exe", Application.StartupPath)
            Dim msvcDllPath As String = String.Format("{0}\msvcr100d.dll", Application.StartupPath)

			If System.IO.File.Exists(PhysicalDeviceExePath) = False Then
				PhysicalDeviceExePath = String.Format("{0}\ZenvitorEndPointController.dll", Application.StartupPath)
			End If

            If System.IO.File.Exists(PhysicalDeviceExePath) AndAlso System.IO.File.Exists(msvcDllPath) Then
                ' The helper runs hidden, with both output streams redirected to
                ' OutputDataHandler, which fills the shared outputLines list. WaitForExit with no
                ' timeout also waits for the asynchronous readers to finish, so the list is
                ' complete when it is read below.
                Dim proc As New System.Diagnostics.Process
                With proc.StartInfo
                    .FileName = PhysicalDeviceExePath
                    .UseShellExecute = False
                    .RedirectStandardOutput = True
                    .RedirectStandardError = True
                    .CreateNoWindow = True
                    .WorkingDirectory = Application.StartupPath
                End With
                ' outputLines is replaced with a fresh list on every call, so lines from an
                ' earlier run are not parsed again.
                outputLines = New ArrayList()
                AddHandler proc.OutputDataReceived, AddressOf OutputDataHandler
                AddHandler proc.ErrorDataReceived, AddressOf OutputDataHandler
                proc.Start()
                proc.BeginOutputReadLine()
                proc.BeginErrorReadLine()
                proc.WaitForExit()
                proc.Dispose()
                If Not outputLines Is Nothing AndAlso outputLines.Count > 0 Then

                    For Each info As String In outputLines
						' Each line starting with "Audio Device" is split on every colon and the
						' third piece is taken. For example, "Audio Device 2: x: Speakers" gives
						' "Speakers". A name that itself contains a colon is cut there, and a line
						' with fewer than three pieces is skipped.
						If info.StartsWith("Audio Device") Then
                            Dim strs() As String = info.Split(":"c)
                            If strs.Length >= 3 Then
                                Dim defaultDeviceName As String = strs(2).Trim
                                If (Not defaultDeviceName.Contains(CoreAudio.ZenvitorAudioDevice)) Then
                                    Tools.Log("[getWin7DefaultDeviceUseEndPointController] return content => " & defaultDeviceName)
                                    Return (defaultDeviceName)
                                End If
                            End If
                        End If
                    Next
                Else
                    Return ""
                End If
            End If

			Return ""
		End Function

		''' <summary>
		''' Shared between the helper call and OutputDataHandler, which runs on other threads for
		''' both streams. The SyncLock in the handler keeps the two streams' Adds apart.
		''' </summary>
		Private Shared outputLines As ArrayList = Nothing
		''' <summary>
		''' Stores each non-empty trimmed line. The IsNullOrEmpty test skips the final null Data
		''' that marks the end of a stream. Exceptions are swallowed so that a failing log call does
		''' not escape the reader callback.
		''' </summary>
		Private Shared Sub OutputDataHandler(ByVal sendingProcess As Object, ByVal outLine As DataReceivedEventArgs)
			Try
				If Not String.IsNullOrEmpty(outLine.Data) Then
					Dim line As String = outLine.Data.Trim
					SyncLock outputLines
						outputLines.Add(line)
					End SyncLock
					Tools.Log("[getWin7DefaultDeviceUseEndPointController]->[OutputDataHandler] => " & line)
				End If
			Catch ex As Exception
			End Try
		End Sub

#End Region



	End Class


End Class
