' Holds user-interface text as shared String properties, grouped by name prefix into registration,
' scheduling, CD burning and ripping, conversion, audio editing, export, ID3 tagging and main-tab
' wording. Because every member is Shared, each property has exactly one value for the whole
' application domain, and an assignment is seen by every reader at once with no per-form copy.
' None of the auto-properties has an initializer, so each reads as Nothing until something assigns
' it, and code that reads them must run after the assignment. The members only store and return
' strings; they do no formatting, lookup or validation.
Partial Class Lang
    ''' <summary>
    ''' Registration texts begin here. Every property in the class is an auto-property whose
    ''' compiler-generated setter only writes a backing field, so assigning new text does not
    ''' refresh any control that is already showing the old value.
    ''' </summary>
    Public Shared Property registerEmailAddress As String
    Public Shared Property registerRegistrationCode As String
    Public Shared Property registerChangeLicense As String
    Public Shared Property registerRegistredFor As String
    Public Shared Property registerTechnicalSupport As String
    Public Shared Property registerInvalidEmail As String
    Public Shared Property registerInvalidCode As String
    Public Shared Property registerTrialVersionReminder As String
    Public Shared Property registerLimitations As String
    ''' <summary>
    ''' The numbered properties are separate members from registerLimitations. The digits are part
    ''' of each name and imply no array or indexing, so each one must be assigned and read by its
    ''' own name.
    ''' </summary>
    Public Shared Property registerLimitations1 As String
    Public Shared Property registerLimitations2 As String
    Public Shared Property registerLimitations3 As String
    Public Shared Property registerLearMore As String

    ''' <summary>
    ''' Scheduling texts begin here, including the error messages used when a task name, duration or
    ''' start time is rejected, and the notices for no task and the nearest task.
    ''' </summary>
    Public Shared Property scheduleTitle As String

    Public Shared Property scheduleCreateTak As String

    Public Shared Property scheduleTrigger As String

    Public Shared Property scheduleTaskList As String

    Public Shared Property scheduleTaskName As String

    Public Shared Property scheduleStartTime As String

    Public Shared Property scheduleShutdown As String

    Public Shared Property scheduleErrorEnterTaskName As String

    Public Shared Property scheduleErrorDuration As String

    Public Shared Property scheduleErrorStarTime As String

    Public Shared Property scheduleNoScheduleTask As String

    Public Shared Property scheduleClosestScheduleTask As String

    ''' <summary>
    ''' CD burner texts begin here; CDBurner_NoDevice is the message text for when no writer is
    ''' available.
    ''' </summary>
    Public Shared Property CDBurner_Title As String

    Public Shared Property CDBurner_Writer As String

    Public Shared Property CDBurner_WritingSpeed As String

    Public Shared Property CDBurner_ItemsMinutes As String

    Public Shared Property CDBurner_CDinfo As String

    Public Shared Property CDBurner_NoDevice As String

    ''' <summary>
    ''' CD ripper texts begin here, covering drive selection, door control, track metadata labels,
    ''' output options, progress labels and the stopped and unavailable-information notices.
    ''' </summary>
    Public Shared Property CDRipper_Title As String

    Public Shared Property CDRipper_RipCheckedTrack As String

    Public Shared Property CDRipper_CancelRipping As String

    Public Shared Property CDRipper_Refresh As String

    Public Shared Property CDRipper_SelectDrive As String

    Public Shared Property CDRipper_NotReady As String

    Public Shared Property CDRipper_OpenDoor As String

    Public Shared Property CDRipper_CloseDoor As String

    Public Shared Property CDRipper_Tips As String

    Public Shared Property CDRipper_Index As String

    Public Shared Property CDRipper_Status As String

    Public Shared Property CDRipper_Information As String

    Public Shared Property CDRipper_Author As String

    Public Shared Property CDRipper_Album As String

    Public Shared Property CDRipper_Genre As String

    Public Shared Property CDRipper_Year As String

    Public Shared Property CDRipper_RipSettings As String

    Public Shared Property CDRipper_Output As String

    Public Shared Property CDRipper_EjectCD As String

    Public Shared Property CDRipper_SeparateOutputFile As String

    Public Shared Property CDRipper_SingleOutputFile As String

    Public Shared Property CDRipper_BetweenMillseconds As String

    Public Shared Property CDRipper_TrackProgress As String

    Public Shared Property CDRipper_TotalProgress As String

    Public Shared Property CDRipper_RippingStopped As String

    Public Shared Property CDRipper_InfoNotAvailable As String

    ''' <summary>
    ''' Converter texts: a window title and the merge option.
    ''' </summary>
    Public Shared Property Converter_Title As String

    Public Shared Property Converter_Merge As String

    ''' <summary>
    ''' Audio editor texts begin here; the Editor_menu* properties hold menu captions, and the
    ''' properties that follow them hold labels, prompts and status messages.
    ''' </summary>
    Public Shared Property Editor_Title As String

    Public Shared Property Editor_menuLoadFile As String

    Public Shared Property Editor_menuExport As String

    Public Shared Property Editor_menuAppend As String

    Public Shared Property Editor_menuInsert As String

    Public Shared Property Editor_menuMix As String

    Public Shared Property Editor_menuDelete As String

    Public Shared Property Editor_menuReduce As String

    Public Shared Property Editor_menuInvertSelection As String

    Public Shared Property Editor_menuInsertSilence As String

    Public Shared Property Editor_menuAppendSound As String

    Public Shared Property Editor_menuInsertSound As String

    Public Shared Property Editor_menuMixSound As String

    Public Shared Property Editor_menuOverwrite As String

    Public Shared Property Editor_menuZoom As String

    Public Shared Property Editor_menuZoomToSelection As String

    Public Shared Property Editor_menuZoomToFull As String

    Public Shared Property Editor_menuZoomIn As String

    Public Shared Property Editor_menuZoomOut As String

    Public Shared Property Editor_LoadAudioFile As String

    Public Shared Property Editor_LoadFileToEdit As String

    Public Shared Property Editor_Postions As String

    Public Shared Property Editor_SoundDuration As String

    Public Shared Property Editor_Selection As String

    Public Shared Property Editor_VisibleRange As String

    Public Shared Property Editor_Begin As String

    Public Shared Property Editor_End As String

    Public Shared Property Editor_Playback As String

    Public Shared Property Editor_PlayAll As String

    Public Shared Property Editor_PlaySelection As String

    Public Shared Property Editor_Volume As String

    ''' <summary>
    ''' Prompt and result messages for editor operations: silence length entry, clipboard paste
    ''' failure, export success and failure, and the waveform analysis, editing and finalizing
    ''' status lines.
    ''' </summary>
    Public Shared Property Editor_EnterSilenceLength As String

    Public Shared Property Editor_CannotPasteFromClipboard As String

    Public Shared Property Editor_SoundExportedTo As String

    Public Shared Property Editor_ExportFailed As String

    Public Shared Property Editor_AnalyzingWaveform As String

    Public Shared Property Editor_NowEditing As String

    Public Shared Property Editor_Finalizing As String

    ''' <summary>
    ''' Export dialog texts begin here, covering format, output, range, resampling, channel and ID3
    ''' options.
    ''' </summary>
    Public Shared Property Export_Title As String

    Public Shared Property Export_Format As String

    Public Shared Property Export_Output As String

    Public Shared Property Export_AskforFilename As String

    Public Shared Property Export_Range As String

    Public Shared Property Export_Full As String

    Public Shared Property Export_Selection As String

    Public Shared Property Export_ResampleSettings As String

    Public Shared Property Export_Frequencies As String

    Public Shared Property Export_Channels As String

    Public Shared Property Export_Bits As String

    Public Shared Property Export_ID3 As String

    Public Shared Property Export_Start As String

    Public Shared Property Export_Stereo As String

    Public Shared Property Export_Mono As String

    Public Shared Property Export_Artist As String

    ''' <summary>
    ''' ID3 tag window texts.
    ''' </summary>
    Public Shared Property ID3_Title As String

    Public Shared Property ID3_Success As String

    Public Shared Property ID3_TagsIdentify As String

    ''' <summary>
    ''' Captions for the four main tabs; the TabRecord_ and TabSearch_ groups below hold text used
    ''' inside the record and search tabs.
    ''' </summary>
    Public Shared Property tab_Record As String

    Public Shared Property tab_Search As String

    Public Shared Property tab_Download As String

    Public Shared Property tab_Playlist As String

    Public Shared Property TabRecord_RecordedSoundDuration As String

    Public Shared Property TabRecord_NoInputDeviceDetected As String

    Public Shared Property TabRecord_RecorderIsNotReady As String

    Public Shared Property TabRecord_CouldNotStartRecording As String

    ''' <summary>
    ''' TabRecord_Status is a separate member from the three state texts that follow it. Nothing
    ''' here links any of them to an actual recorder state, so the code that reads them must pick
    ''' the matching property itself.
    ''' </summary>
    Public Shared Property TabRecord_Status As String

    Public Shared Property TabRecord_StatusRecording As String

    Public Shared Property TabRecord_StatusPaused As String

    Public Shared Property TabRecord_StatusIdle As String

    ''' <summary>
    ''' Search tab texts: the two top-ten list labels, the add-to-download and audition actions, and
    ''' the results heading.
    ''' </summary>
    Public Shared Property TabSearch_Top10Songs As String

    Public Shared Property TabSearch_Top10Albums As String

    Public Shared Property TabSearch_AddToDownload As String

    Public Shared Property TabSearch_Audition As String

    Public Shared Property TabSearch_SearchResults As String


End Class
