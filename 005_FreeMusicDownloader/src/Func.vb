''' <summary>
''' Holds application-wide shared state: a window handle that starts at zero, three component
''' references that stay Nothing until assigned, helper DLL file names and a recorder window title,
''' an opacity step that reaches the 0.99 ceiling in twenty increments, and task-list colours and an
''' image.
''' </summary>
Module Func
    Public mainWindowHandle As Integer = 0
    Public ACA As EvneTia.EvneTia.CoreAudio = Nothing
    Public RP As LorviVio.ZenvitorReport = Nothing
    Public AV As GarvoVia.GarvoVia = Nothing

    Public ffmpegName As String = "ZenvitorMC.dll"
    Public cdrecordName As String = "ZenvitorCdRecord.dll"
    Public zenvitorHelperRecordingFile As String = "ZenvitorAudioHelperRecorder.dll"
    Public zenvitorHelperRecordingWindowName As String = "Zenvitor Audio Recorder"

    Public OpacityStep As Double = 0.0495
    Public OpacityMax As Double = 0.99

    Public color_SelectedTaskItem_BackgroundColor As Color = Color.FromArgb(159, 225, 248)
    Public color_SelectedTaskItem_ForeColor As Color = Color.White
    Public image_SelectedTaskItem As Image = My.Resources.playlist_now

    Public color_ListviewForeColor As Color = Color.FromArgb(38, 138, 208)
    Public color_TaskItem_BackGroundColor As Color = Color.FromArgb(38, 138, 208)

End Module
