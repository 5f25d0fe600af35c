''' <summary>
''' What a recording takes its sound from: the sound the computer plays, the microphone, or both.
''' </summary>
Public Enum RecordFrom
    DeviceSound
    Microphone
    SystemAndMicrophone
End Enum

''' <summary>
''' The kind of a listed device: a real playback device (the default one marked), the virtual
''' Zenvitor playback or recording device, or the microphone.
''' </summary>
Public Enum DeviceType
    Unknown
    Playback_Speakers
    Playback_SpeakersDefault
    Playback_ZenvitorDevice
    Recording_Microphone
    Recording_ZenvitorDevice
End Enum
