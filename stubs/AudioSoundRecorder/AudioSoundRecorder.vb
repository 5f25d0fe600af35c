' Stand-in for the commercial recording component (a device: the sound devices of a Windows machine
' and a recorder). Its device calls answer for one sound card, "Stand-in Audio" (speakers and a
' microphone, the defaults), and the virtual "Zenvitor_AudioDevice" pair (a playback device and the
' recording device that hears it), so that CoreAudio finds its default, virtual and microphone
' devices. Its recorder (Recorder.vb) writes silence as long as the recording ran.

Partial Public Class AudioSoundRecorder
    Public Const SoundCard As String = "Stand-in Audio"
    Public Const VirtualSoundCard As String = "Zenvitor_AudioDevice"

    ''' <summary>
    ''' One device of the machine: "Description (SoundCard)", with one input channel for the
    ''' listing by channels and the volume set on that channel.
    ''' </summary>
    Friend Class Device
        Public ReadOnly Description, SoundCard, ChannelName As String
        Public ReadOnly ChannelType As enumInputChannelTypes
        Public ChannelVolume As Short = 50

        Public Sub New(ByVal description As String, ByVal soundCard As String, Optional ByVal channelName As String = "", Optional ByVal channelType As enumInputChannelTypes = enumInputChannelTypes.cctNone)
            Me.Description = description
            Me.SoundCard = soundCard
            Me.ChannelName = channelName
            Me.ChannelType = channelType
        End Sub

        Public ReadOnly Property FullName As String
            Get
                Return String.Format("{0} ({1})", Description, SoundCard)
            End Get
        End Property
    End Class

    Friend ReadOnly Outputs As Device() = {New Device("Speakers", VirtualSoundCard), New Device("Speakers", SoundCard)}
    Friend ReadOnly Inputs As Device() = {
        New Device("Line 1", VirtualSoundCard, "Line 1", enumInputChannelTypes.cctRecording),
        New Device("Microphone", SoundCard, "Microphone", enumInputChannelTypes.cctDirectSoundWithMicrophone)}

    Private driverType As enumDriverTypes = enumDriverTypes.dtDirectSound

    Public ReadOnly Property CoreAudioDevices As CoreAudioDevices
    Public ReadOnly Property WASAPI As Wasapi

    Public Sub New()
        CoreAudioDevices = New CoreAudioDevices With {.owner = Me}
        WASAPI = New Wasapi With {.owner = Me}
    End Sub

    ''' <summary>The device at index, or Nothing where the list has none.</summary>
    Friend Shared Function Item(ByVal list As Device(), ByVal index As Integer) As Device
        If index < 0 OrElse index >= list.Length Then Return Nothing
        Return list(index)
    End Function

    Friend Function List(ByVal flow As enumCoreAudioDataFlows) As Device()
        Return If(flow = enumCoreAudioDataFlows.cdfInput, Inputs, Outputs)
    End Function

    Public Function InitDriversType(ByVal type As enumDriverTypes) As enumErrorCodes
        driverType = type
        Return enumErrorCodes.erOk
    End Function

    Public Function GetOutputDevicesCount() As Integer
        Return Outputs.Length
    End Function

    ''' <summary>An output's name as the Windows multimedia devices give it: its sound card's.</summary>
    Public Function GetOutputDeviceDesc(ByVal index As Integer) As String
        Dim d As Device = Item(Outputs, index)
        Return If(d Is Nothing, "", d.SoundCard)
    End Function

    Public Function GetInputDevicesCount() As Integer
        Return Inputs.Length
    End Function

    Public Function GetInputDeviceDriverType(ByVal index As Integer) As enumDriverTypes
        Return driverType
    End Function

    Public Function GetInputDeviceDesc(ByVal index As Integer) As String
        Dim d As Device = Item(Inputs, index)
        Return If(d Is Nothing, "", d.FullName)
    End Function

    Public Function GetInputDeviceChannelsCount(ByVal index As Integer) As Integer
        Return If(Item(Inputs, index) Is Nothing, 0, 1)
    End Function

    Private Function Channel(ByVal index As Integer, ByVal channelIndex As Integer) As Device
        Return If(channelIndex = 0, Item(Inputs, index), Nothing)
    End Function

    Public Function GetInputDeviceChannelDesc(ByVal index As Integer, ByVal channelIndex As Integer) As String
        Dim d As Device = Channel(index, channelIndex)
        Return If(d Is Nothing, "", d.ChannelName)
    End Function

    Public Function GetInputDeviceChannelType(ByVal index As Integer, ByVal channelIndex As Integer) As enumInputChannelTypes
        Dim d As Device = Channel(index, channelIndex)
        Return If(d Is Nothing, enumInputChannelTypes.cctNone, d.ChannelType)
    End Function

    Public Function GetInputDeviceChannelVolume(ByVal index As Integer, ByVal channelIndex As Integer) As Short
        Dim d As Device = Channel(index, channelIndex)
        Return If(d Is Nothing, 0S, d.ChannelVolume)
    End Function

    Public Function SetInputDeviceChannelVolume(ByVal index As Integer, ByVal channelIndex As Integer, ByVal volume As Short) As enumErrorCodes
        Dim d As Device = Channel(index, channelIndex)
        If d Is Nothing Then Return enumErrorCodes.erInvalidIndex
        d.ChannelVolume = volume
        Return enumErrorCodes.erOk
    End Function

    ''' <summary>Every input of the stand-in can be opened for recording.</summary>
    Public Function VerifyDirectSoundInputDevice(ByVal index As Integer) As enumErrorCodes
        Return If(Item(Inputs, index) Is Nothing, enumErrorCodes.erInvalidIndex, enumErrorCodes.erOk)
    End Function
End Class

''' <summary>The machine's Core Audio endpoints (inputs and outputs), all of them active.</summary>
Public Class CoreAudioDevices
    Friend owner As AudioSoundRecorder

    Public Function [Enum](ByVal state As enumCoreAudioDeviceStates) As enumErrorCodes
        Return enumErrorCodes.erOk
    End Function

    Public Function CountGet(ByVal flow As enumCoreAudioDataFlows, ByRef count As Integer) As enumErrorCodes
        count = owner.List(flow).Length
        Return enumErrorCodes.erOk
    End Function

    Public Function DescGet(ByVal flow As enumCoreAudioDataFlows, ByVal index As Integer, ByVal name As enumCoreAudioDeviceNames) As String
        Dim d = AudioSoundRecorder.Item(owner.List(flow), index)
        If d Is Nothing Then Return ""
        Select Case name
            Case enumCoreAudioDeviceNames.cdeDescription : Return d.Description
            Case enumCoreAudioDeviceNames.cdeSoundCard : Return d.SoundCard
            Case Else : Return d.FullName
        End Select
    End Function

    Public Function DefaultGet(ByVal flow As enumCoreAudioDataFlows, ByVal role As enumCoreAudioRoles, ByRef index As Integer) As enumErrorCodes
        ' The sound card's device is the default of each list.
        index = Array.FindIndex(owner.List(flow), Function(d) d.SoundCard = AudioSoundRecorder.SoundCard)
        Return enumErrorCodes.erOk
    End Function

    ''' <summary>The stand-in plays and hears nothing, so volumes are only checked for their device.</summary>
    Public Function MasterVolumeSet(ByVal flow As enumCoreAudioDataFlows, ByVal index As Integer, ByVal scale As enumVolumeScales, ByVal volume As Single) As enumErrorCodes
        Return If(AudioSoundRecorder.Item(owner.List(flow), index) Is Nothing, enumErrorCodes.erInvalidIndex, enumErrorCodes.erOk)
    End Function

    ''' <summary>An input's record part has two channels (left and right).</summary>
    Public Function CapturePartChannelCountGet(ByVal index As Integer, ByVal part As enumCoreAudioCaptureParts, ByRef count As Integer) As enumErrorCodes
        If AudioSoundRecorder.Item(owner.Inputs, index) Is Nothing Then Return enumErrorCodes.erInvalidIndex
        count = 2
        Return enumErrorCodes.erOk
    End Function

    Public Function CapturePartChannelVolumeSet(ByVal index As Integer, ByVal part As enumCoreAudioCaptureParts, ByVal channelIndex As Integer, ByVal volume As Single) As enumErrorCodes
        Dim count As Integer = 0
        If CapturePartChannelCountGet(index, part, count) <> enumErrorCodes.erOk OrElse channelIndex < 0 OrElse channelIndex >= count Then Return enumErrorCodes.erInvalidIndex
        Return enumErrorCodes.erOk
    End Function
End Class

''' <summary>
''' The WASAPI devices: capture devices are the inputs, loopback and playback devices the outputs,
''' each in the Core Audio order.
''' </summary>
Public Class Wasapi
    Friend owner As AudioSoundRecorder

    Private Function List(ByVal type As enumWasapiDeviceTypes) As AudioSoundRecorder.Device()
        Return If(type = enumWasapiDeviceTypes.wdtCapture, owner.Inputs, owner.Outputs)
    End Function

    Public Function DeviceGetCount(ByVal type As enumWasapiDeviceTypes, ByRef count As Integer) As enumErrorCodes
        count = List(type).Length
        Return enumErrorCodes.erOk
    End Function

    Public Function DeviceGetDesc(ByVal index As Integer, ByVal type As enumWasapiDeviceTypes) As String
        Dim d = AudioSoundRecorder.Item(List(type), index)
        Return If(d Is Nothing, "", d.FullName)
    End Function

    Public Function DeviceCoreAudioIndexGet(ByVal index As Integer, ByVal type As enumWasapiDeviceTypes, ByRef coreAudioIndex As Integer) As enumErrorCodes
        If AudioSoundRecorder.Item(List(type), index) Is Nothing Then Return enumErrorCodes.erInvalidIndex
        coreAudioIndex = index
        Return enumErrorCodes.erOk
    End Function
End Class
