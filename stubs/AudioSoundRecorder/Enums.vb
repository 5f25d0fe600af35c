' Stand-in for the commercial recording component's enumerations: the members CoreAudio and
' DeviceInfoAndTools.vb use, and the error codes that the stand-in answers with.

Public Enum enumErrorCodes
    erOk = 0
    ''' <summary>A device, WASAPI or channel index that the machine does not have.</summary>
    erInvalidIndex = -1
    ''' <summary>A recording call that the recorder's state does not allow (pause while paused, ...).</summary>
    erWrongState = -2
    ''' <summary>The recorded file could not be written.</summary>
    erFileNotWritten = -3
End Enum

''' <summary>How input devices are listed: one entry a channel (the default) or one a Core Audio device.</summary>
Public Enum enumDriverTypes
    dtDirectSound
    dtCoreAudioAndWASAPI
End Enum

Public Enum enumWasapiDeviceTypes
    wdtCapture
    wdtLoopback
    wdtPlayback
End Enum

Public Enum enumCoreAudioDeviceStates
    cdsActive
End Enum

Public Enum enumCoreAudioDataFlows
    cdfInput
    cdfOutput
End Enum

Public Enum enumCoreAudioDeviceNames
    cdeFull
    cdeDescription
    cdeSoundCard
End Enum

Public Enum enumVolumeScales
    vsAbsolute
End Enum

Public Enum enumCoreAudioRoles
    crMultimedia
End Enum

Public Enum enumCoreAudioCaptureParts
    ccpRecord
End Enum

Public Enum enumInputChannelTypes
    cctNone
    cctMixDirectSound
    cctDirectSoundWithMicrophone
    cctRecording
End Enum
