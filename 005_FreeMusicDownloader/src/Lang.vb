' Builds the list of available interface languages from XML files in a Lang folder, and holds the
' English wording of the interface as shared properties. InitLanguage reads each XML file's
' Zenvitor root for a display name and a culture, pairs it with a same-named PNG if one exists,
' and appends a LanguageInfo to the shared Languages array. A file that fails to load is logged
' and skipped. The strings get English values from the property initializers and from the shared
' constructor, which runs once before any shared member of Lang is first used.
Imports System.Xml

Partial Class Lang

    ''' <summary>
    ''' Declared Shared, so handlers subscribe on the class itself rather than on an instance.
    ''' </summary>
    Public Shared Event onLangugeChagned As onLangugeChagnedEventHandler

    ''' <summary>
    ''' InitLanguage fills this with one entry for each XML file that loaded without error, in the
    ''' order Directory.GetFiles returned them, which the framework does not guarantee to be sorted.
    ''' It stays Nothing if no file has ever loaded, so callers that loop over it need a Nothing
    ''' check.
    ''' </summary>
    Public Shared Property Languages() As LanguageInfo()

    ''' <summary>
    ''' No exception leaves this method. A failure on one file is logged and that file is skipped. A
    ''' failure to list the folder is logged and leaves Languages as it was.
    ''' </summary>
    Public Shared Sub InitLanguage()
        Try
            ' Lists only the top level of the Lang folder under the startup path. If the folder is
            ' missing, GetFiles throws, control jumps to the outer Catch, and no language is
            ' added.
            Dim Files() As String = System.IO.Directory.GetFiles(Application.StartupPath + "\Lang")
            ' i counts the languages stored so far and is also the next free index in Languages.
            ' It advances only after a file is fully read, so skipped files leave no empty slots.
            Dim i As Integer = 0
            For Each file In Files
                ' Lower-casing the extension makes the match case-insensitive, so "French.XML" is
                ' picked up as well as "French.xml". Any other file in the folder is ignored.
                If System.IO.Path.GetExtension(file).ToLower = ".xml" Then
                    ' This inner Try covers a single file, so an error at any step from loading
                    ' the XML to storing the entry skips only that file and the loop continues
                    ' with the next one.
                    Try

                        ' The base name without folder or extension: "C:\App\Lang\French.xml"
                        ' gives "French". The same base name is used below to find the image.
                        Dim FileSafeName As String = System.IO.Path.GetFileNameWithoutExtension(file)
                        ' create a new xml document
                        Dim doc As New XmlDocument()
                        ' Load throws on malformed XML or an unreadable file, and the inner Catch
                        ' then logs the message.
                        doc.Load(file)
                        ' If there is no Zenvitor root element, SelectSingleNode returns Nothing
                        ' and the next line throws. The file is then skipped by the inner Catch.
                        Dim xnZenvitor As XmlNode = doc.SelectSingleNode("/Zenvitor")

                        ' If either attribute is absent, Attributes(...) yields Nothing and
                        ' reading .Value throws, so a file missing LangName or Culture is skipped
                        ' just like one without the root. Trim removes surrounding whitespace, so
                        ' " German " becomes "German".
                        Dim DisplayName As String = xnZenvitor.Attributes("LangName").Value.Trim
                        Dim Culture As String = xnZenvitor.Attributes("Culture").Value.Trim

                        ' img stays Nothing when no image file exists, so users of
                        ' LanguageInfo.Image must allow for a missing picture.
                        Dim img As Image = Nothing
                        ' The image path is built from Config.dir_language rather than from the
                        ' scanned path, with the XML base name plus ".png": French.xml leads to
                        ' French.png in that folder.
                        Dim ImageFullName As String = Config.dir_language + "\" + System.IO.Path.GetFileNameWithoutExtension(file) + ".png"
                        If System.IO.File.Exists(ImageFullName) Then
                            ' Image.FromFile keeps the PNG file open for as long as the Image
                            ' object lives, so the file cannot be replaced while this language
                            ' entry holds it.
                            img = Image.FromFile(ImageFullName)
                        End If
                        ' ReDim Preserve resizes the array to i + 1 elements and keeps the earlier
                        ' entries. On a repeat call i starts again at 0, so the first ReDim cuts
                        ' an existing array down to one element and the list is rebuilt; if no
                        ' file loads on that call, the old array stays.
                        ReDim Preserve Languages(i)
                        ' The entry is created only after all parsing above has succeeded, so a
                        ' file that fails never leaves a half-filled LanguageInfo in the array.
                        Languages(i) = New LanguageInfo
                        With Languages(i)
                            .DisplayName = DisplayName
                            .FileSafeName = FileSafeName
                            .Image = img
                            .FileFullName = file
                            ' ImageFullName is stored even when the PNG does not exist, so it
                            ' holds the expected path, not proof that an image is present.
                            .ImageFullName = ImageFullName
                            .Culture = Culture
                        End With
                        i += 1
                    Catch ex As Exception
                        Tools.Log(ex.Message)
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Reached when the folder cannot be listed. Languages then keeps whatever value it had
            ' before the call.
            Tools.Log(ex.Message)
        End Try
    End Sub


    ' Common format (Avoid duplicate translation)
    Public Shared Property commFileName As String = "File name"
    Public Shared Property commSize As String = "Size"
    Public Shared Property commStatus As String = "Status"
    Public Shared Property commDuration As String = "Duration"
    ''' <summary>
    ''' The [#FileName#] marker is part of the text; a translated version should keep the marker
    ''' spelled exactly the same.
    ''' </summary>
    Public Shared Property commFileIncorrect As String = "The '[#FileName#]' file is incorrect!"
    Public Shared Property commCancelOperate As String = "Are you sure you want to cancel operation?"
    Public Shared Property commDone As String = "Done"
    Public Shared Property commFinishedSuccessfully As String = "Finished successfully!"
    Public Shared Property commFormat As String = "Format"
    Public Shared Property commNoCDDVD As String = "No CD or DVD driver has been detected!"
    Public Shared Property commTitle As String = "Title"
    Public Shared Property commOutput As String = "Output"
    Public Shared Property commPreparing As String = "Preparing"
    Public Shared Property commAnalyzing As String = "Analyzing"
    Public Shared Property commConverting As String = "Converting"
    Public Shared Property commMerging As String = "Merging"
    Public Shared Property commExporting As String = "Exporting"
    Public Shared Property commLoading As String = "Loading"
    Public Shared Property commEditing As String = "Editing"
    Public Shared Property commBitrate As String = "Bitrate"
    Public Shared Property commCompleted As String = "Complete"
    Public Shared Property commSpeed As String = "Speed"
    Public Shared Property commRemoveConfim As String = "Are you sure you want to remove it?"
    Public Shared Property commSelectFolder As String = "Please select a folder"
    Public Shared Property commSeconds As String = "second(s)"
    Public Shared Property commMilliseconds As String = "milliseconds"

    ''' <summary>
    ''' VB runs this shared constructor once, before the first use of any shared member of Lang, and
    ''' the property initializers above run before its body. All these English values are therefore
    ''' in place before InitLanguage or any other caller reads a string.
    ''' </summary>
    Shared Sub New()
        ' Main
        commSearching = "Searching... Please wait"
        commEnjoyMusic = "Enjoy music, enjoy life."
        commNowPlaying = "Now playing:"
        commIsStillRunning = "The [#AppName#] is still running  ..."
        commErrorNoVirtualSoundCard = "Virtual sound card can't be detected, install it now? Otherwise the program can not run normally."
        commInstalledSuccess = "Installed Success"
        commInstalledFailed = "Install failed, please reboot the computer and then reinstall it."
        commExitConfirm = "Are you sure you want to exit?"
        commInputKeywords = "Input keywords of the music..."
        commAllTasks = "All tasks"
        commRadio = "Radio"
        commInstalling = "Installing"
        commProcess = "Process"
        commSelectCriterion = "Please select at least one criterion!"
        commAddToFavorite = "Successfully added to my favorites"
        commDonntAsk = "Don't show this again"
        commGenre = "Genre"
        commMyFovorite = "My favorites"
        commShare = "Share"
        commShareItOn = "Share it on [#Twitter#]"
        commRecordRadioTips = "Audio Recorder is turned on, you can check and control it from here!"
        commCopiedToClipboard = "The content has been copied to clipboard."
        commFileInformation = "File information"
        commSaveAs = "Save as"
        commIdentifying = "Identifying"


        ' Button
        btnOn = "On"
        btnOff = "Off"
        btnPause = "Pause"
        btnResume = "Resume"
        btnRemove = "Remove"
        btnSettings = "Settings"
        btnPlay = "Play"
        btnEdit = "Edit"
        btnOpenFolder = "Open folder"
        btnStart = "Start"
        btnConvert = "Convert"
        btnBurnToCD = "Burn to CD"
        btnRename = "Rename"
        btnCreate = "Create"
        btnDelete = "Delete"
        btnOK = "OK"
        btnCancel = "Cancel"
        btnShutDown = "Shut down"
        btnYes = "Yes"
        btnNo = "No"
        btnRegister = "Register"
        btnOrderNow = "Order now"
        btnEvaluate = "Evaluate"
        btnClose = "Close"
        btnOpen = "Open"
        btnTest = "Test"
        btnHelp = "Help"
        btnStop = "Stop"
        btnAdd = "Add"
        btnClear = "Clear"
        btnMoveUp = "Move Up"
        btnMoveDown = "Move Down"
        btnSave = "Save"
        btnExit = "Exit"
        btnSearchMusic = "Search Music"
        btnAddToFavorite = "Added to My favorites"
        btnRemoveFromFavorite = "Remove from My favorites"
        btnCopyToClipboard = "Copy to clipboard"
        btnAddToDownload = "Add to Download"
        btnViewLogs = "View logs"
        btnIdentifyID3 = "Identify"

        'Menu
        menuFile = "File"
        menuEdit = "Edit"
        menuRemoveSelected = "Remove selected"
        menuClearAll = "Cleal all"
        menuCheckAll = "Check all"
        menuUncheckAll = "Uncheck all"
        menuCut = "Cut"
        menuCopy = "Copy"
        menuSelectAll = "Select all"
        menuSettings = "Settings"
        menuLanguage = "Language"
        menuTools = "Tools"
        menuAudioRecorder = "Audio Recorder"
        menuAudioConverter = "Audio Converter"
        menuAudioEditor = "Audio Editor"
        menuCDRipper = "CD Ripper"
        menuCDBurner = "CD Burner"
        menuID3 = "ID3 Tag Editor"
        menuCreateScheduleTask = "Create schedule task"
        menuHelp = "Help"
        menuOnlineSupport = "Online Support"
        menuRegister = "Register"
        menuCheckforUpdates = "Check for updates"
        menuSupport = "Support"
        menuAbout = "About"
        menuShowMainWindow = "Show Main Window"
        menuDownloadLogs = "Download Logs"
        menuDeleteFromDisk = "Delete from Hard Disk"
        menuCommunity = "Community"

        ' Settings
        settingsGeneral = "General settings"
        settingsExitConfirm = "Confirm before exiting the application"
        settingsCheckForUpdates = "Check for updates during startup"
        settingsShowShareButton = "Show Twitter and Facebook button on top of the program"
        settingsSetLanguage = "Set program language to [#English#]"
        settingsHotkey = "Enable keyboard shortcuts"
        settingsHotkeyStart = "Start audio recording"
        settingsHotkeyPause = "Pause audio recording"
        settingsHotkeyStop = "Stop audio recording"
        settingsHotkeyErrorDuplicate = "Error: duplicate hotkey"
        settingsDownload = "Download settings"
        settingsDownloadMaxCount = "Maximum simultaneous downloads"
        settingsDownload_RemoveConfirm = "Confirm item removal in download queue"
        settingsDownload_PlaySound = "Play sound when music finishes downloading"
        settingsRecord = "Record settings"
        settingsRecord_AutoName = "Automatic file name"
        settingsRecord_Advanced = "Advanced"
        settingsRecord_SkipSilent = "Skipping silent passages during a recording session."
        settingsRecord_AGC = "Automatic Gain Controller( AGC )"
        ' The figures inside these markers (1000 milliseconds, 240, 5 seconds) are only text.
        ' Nothing in this class ties them to a setting value.
        settingsRecord_SplitBySilence = "Automatically split when the silence is more than [#1000 milliseconds#]"
        settingsRecord_SplitByInterval = "Automatically split in every [#240#] seconds"
        settingsRecord_SaveFilter = "Do not save if the track is less than [#5 seconds#]"
        settingsRecord_PlaybackDevice = "Default Playback Device"
        settingsRecord_SystemSound = "System Sound"
        settingsRecord_Microphone = "Microphone"
        settingsRecord_Both = "Both System Sound and Microphone"
        settingsRecord_AudioSourceTipsSystemSound = "Click the Test button and make sure you can hear the sound."
        settingsRecord_AudioSourceTipsMic = "If you are recording using a microphone, press the Test button and speak into the microphone and make sure you can hear the sound."
        settingsRecord_AudioSourceTipsBoth = "Click the Test button, speak into the microphone, make sure you can hear the sound."
        settingsRecord_OpenSoundDialog = "Click to open the Sound dialog"
        settingsRecord_AudioSource = "Audio Source"
        settingsRecord_AutoIdentifyID3 = "Automatically identify ID3 tags after recording completed"
        settingsRecord_RecordFromVirtualSoundCard = "Recording system sound from Virtual Sound Card first"
        settingsRecord_RemoveEchoRecordBoth = "Remove echo while recording from both system sound and microphone"

        'Register
        registerUnRegister = "Unregistered"
        registerRegister = "Register"
        registerBenefits = "Purchase now and get these benefits:"
        registerBenefits1 = "1, You will not see any more reminders."
        registerBenefits2 = "2, All trial version limitations will be removed."
        registerBenefits3 = "3, Free updates within the same major version."
        registerBenefits4 = "4, Free lifetime technical support by email."
        registerBenefits5 = "5, 30-day money back guarantee."
        registerThankYou = "Thank you for your registration"
        registerCaseSensitive = "Note: Email address is case-sensitive."
        registerEmailAddress = "Email Address"
        registerRegistrationCode = "Registration Code"
        registerChangeLicense = "Change license code"
        registerRegistredFor = "Registered for [#email@email.com#]"
        registerTechnicalSupport = "Technical support"
        ' vbNewLine splits this message into two lines at the moment the string is built here.
        registerInvalidEmail = "Invalid Email address!" + vbNewLine + "Please make sure you enter a correct E-mail address."
        registerInvalidCode = "Invalid registeration code!"
        registerTrialVersionReminder = "Trial Version Reminder"
        registerLimitations = "Trial version limitations"
        ' The figures in these trial texts (one download, 3 minutes, 5 seconds) are literal
        ' wording with no link to any value in this class, so changing a limit means editing the
        ' text as well.
        registerLimitations1 = "1, You can download only one piece of music at the same time."
        registerLimitations2 = "2, You can only record 3 minutes audio and music."
        registerLimitations3 = "3, Pop up trial version reminder and wait 5 seconds."
        registerLearMore = "Learn more about it"

        'ScheduleTask
        scheduleTitle = "Schedule Task"
        scheduleCreateTak = "Create task"
        scheduleTrigger = "Trigger"
        scheduleTaskList = "Task list"
        scheduleTaskName = "Task name"
        scheduleStartTime = "Start time"
        scheduleShutdown = "Shut down after recording"
        scheduleErrorEnterTaskName = "Please enter task name."
        scheduleErrorDuration = "The duration must greater than 3 second."
        scheduleErrorStarTime = "The start time must greater than now."
        scheduleNoScheduleTask = "No schedule task"
        ' Unlike the square-bracketed markers elsewhere, #taskname# and #seconds# appear here
        ' bare. A translation must copy each marker in exactly the form shown.
        scheduleClosestScheduleTask = "The closest schedule task [ #taskname# ] remains #seconds#"

        'CD Burner
        CDBurner_Title = "CD Burner"
        CDBurner_Writer = "Writer"
        CDBurner_WritingSpeed = "Writing speed"
        ' Two separate markers sit in one string. Both must stay distinct and intact in a
        ' translation.
        CDBurner_ItemsMinutes = "[#num_items#] items, [#num_mins#] minutes"
        CDBurner_CDinfo = "Standard CDs  can hold up to 80 minutes of uncompressed audio (700 MB of data)."
        CDBurner_NoDevice = "No Devices were found"

        'CD Ripper
        CDRipper_Title = "CD Ripper"
        CDRipper_RipCheckedTrack = "Rip checked track"
        CDRipper_CancelRipping = "Cancel ripping"
        CDRipper_Refresh = "Refresh trakcs list"
        CDRipper_SelectDrive = "Select the CD drive"
        CDRipper_NotReady = "CD drive not ready"
        CDRipper_OpenDoor = "Open Door"
        CDRipper_CloseDoor = "Close Door"
        CDRipper_Tips = "Check the track you want to rip"
        CDRipper_Index = "Index"
        CDRipper_Status = "Rip status"
        CDRipper_Information = "CD information"
        CDRipper_Author = "Author"
        CDRipper_Album = "Album"
        CDRipper_Genre = "Genre"
        CDRipper_Year = "Year"
        CDRipper_RipSettings = "Rip settings"
        CDRipper_Output = "Rip music to this location"
        CDRipper_EjectCD = "Eject CD after ripping"
        CDRipper_SeparateOutputFile = "Generate a separate output file for each track"
        CDRipper_SingleOutputFile = "Generate a single output file containing all of the selected tracks"
        CDRipper_BetweenMillseconds = "Amount of silence between ripped tracks (in milliseconds)"
        CDRipper_TrackProgress = "Track advancement"
        CDRipper_TotalProgress = "Automation advancement"
        CDRipper_RippingStopped = "Ripping stopped"
        CDRipper_InfoNotAvailable = "Not available"

        'Converter
        Converter_Title = "Audio Converter"
        Converter_Merge = "Merge into one file"

        'Editor
        Editor_Title = "Audio Editor"
        Editor_menuLoadFile = "Load file"
        Editor_menuExport = "Resample and export"
        Editor_menuAppend = "Paste in 'Append mode'"
        Editor_menuInsert = "Paste in 'Insert mode'"
        Editor_menuMix = "Paste in 'Mix mode'"
        Editor_menuDelete = "Delete selection"
        Editor_menuReduce = "Reduce to selection"
        Editor_menuInvertSelection = "Invert selection"
        Editor_menuInsertSilence = "Insert silence"
        Editor_menuAppendSound = "Append sound file"
        Editor_menuInsertSound = "&Insert sound file"
        Editor_menuMixSound = "&Mix sound file"
        Editor_menuOverwrite = "Overwrite with sound &file"
        Editor_menuZoom = "Zoom"
        Editor_menuZoomToSelection = "Zoom to &selection"
        Editor_menuZoomToFull = "Zoom to full &waveform"
        Editor_menuZoomIn = "Zoom in"
        Editor_menuZoomOut = "Zoom out"
        Editor_LoadAudioFile = "Please load an audio file"
        Editor_LoadFileToEdit = "Load an audio file to edit"
        Editor_Postions = "Postions"
        Editor_SoundDuration = "Sound duration"
        Editor_Selection = "Selection"
        Editor_VisibleRange = "Visible range"
        Editor_Begin = "Begin"
        Editor_End = "End"
        Editor_Playback = "Playback"
        Editor_PlayAll = "Play all"
        Editor_PlaySelection = "Play selection"
        Editor_Volume = "Volume"
        Editor_EnterSilenceLength = "Enter silence length in milliseconds"
        Editor_CannotPasteFromClipboard = "Cannot paste from system clipboard"
        Editor_SoundExportedTo = "Sound exported to [#FileName#]"
        Editor_ExportFailed = "Export failed with the following error code: [#ErrorCode#]"
        Editor_AnalyzingWaveform = "Analyzing waveform"
        Editor_NowEditing = "Now editing"
        Editor_Finalizing = "Finalizing loading session"

        'Export
        Export_Title = "Export"
        Export_Format = "Export format"
        Export_Output = "Export output"
        Export_AskforFilename = "Ask for filename"
        Export_Range = "Export range"
        Export_Full = "Full sound"
        Export_Selection = "Selection only"
        Export_ResampleSettings = "Resample settings"
        Export_Frequencies = "Frequencies"
        Export_Channels = "Channels"
        Export_Bits = "Bit depth"
        Export_ID3 = "ID3 tag information (optional)"
        Export_Start = "Export start"
        Export_Stereo = "Stereo"
        Export_Mono = "Mono"
        Export_Artist = "Artist"

        'ID3
        ID3_Title = "Track Info"
        ID3_Success = "Updated successfully!"
        ID3_TagsIdentify = "ID3 Tags Identifier"

        'Tabs
        tab_Record = "Record"
        tab_Search = "Search"
        tab_Download = "Download"
        tab_Playlist = "Play"

        'Record
        TabRecord_RecordedSoundDuration = "Recorded sound duration"
        TabRecord_NoInputDeviceDetected = "No input device detected and/or connected." + vbNewLine + "Please try to plug a microphone into the sound card or enable your speakers."
        TabRecord_RecorderIsNotReady = "The recorder is still not ready!"
        TabRecord_CouldNotStartRecording = "Error: could not start recording."
        TabRecord_Status = "Status"
        TabRecord_StatusRecording = "Recording"
        TabRecord_StatusPaused = "Paused"
        TabRecord_StatusIdle = "Idle"

        'Search
        TabSearch_Top10Songs = "Top 10 Songs"
        TabSearch_Top10Albums = "Top 10 Albums"
        TabSearch_AddToDownload = "Add to download"
        TabSearch_Audition = "Audition"
        TabSearch_SearchResults = "Search Results"
        TabSearch_NoMusic = "Sorry, no related music has been found!"

        'Download
        TabDownload_DownloadTask = "Download Task"
        TabDownload_Downloading = "Downloading"
        TabDownload_Completed = "Completed"
        TabDownload_Jobs = "Jobs"

        'Playlist
        TabPlaylist_Playlist = "Playlist"
        TabPlaylist_PlaylistName = "Name"
        TabPlaylist_PlaylistAdding = "Adding"
        TabPlaylist_CreatePlaylist = "Creat Playlist"
        TabPlaylist_CreateNewPlaylist = "Creat new playlist"
        TabPlaylist_RemovePlaylist = "Remove playlist"
        TabPlaylist_AddLocalMusic = "Add local music"
        TabPlaylist_AddFolder = "Add folder"
        TabPlaylist_AddFiles = "Add files"
        TabPlaylist_RemoveFromPlaylist = "Remove from playlist"
        TabPlaylist_MoveToPlaylist = "Move to playlist"
        TabPlaylist_AddToPlaylist = "Add to playlist"
        TabPlaylist_ClearAll = "Clear all"
        TabPlaylist_OpenFileLocation = "Open file location"
        TabPlaylist_NoFile = "Sorry, the file doesn't exist!"

        'Update
        updateNewVersion = "A new version of [#AppName#] is available." + "[#NewLine#]Do you want to upgrade now?"
        updateLatestVersion = "You are using the latest version!"

        'iTunes
        iTunesNotAvailable = "iTunes is not available"
        iTunesTitle = "Transfer music to iTunes"
        iTunesVersion = "iTunes version"
        iTunesTracksCount = "Tracks count"
        iTunesTracksDuration = "Total duration"
        iTunesAddTo = "Add to iTunes"

        'Video to Mp3
        video2mp3Title = "Video to Mp3"
        video2mp3Extract = "Extract MP3 from online video"
        video2mp3StandardQuality = "Standard Quality"
        video2mp3HighQuality = "High Quality"
        video2mp3DeleteVideo = "Don't delete video file after converting complete"
        video2mp3ExampleUrl = "e.g: http://www.youtube.com/watch?v=Y1xs_xPb46M"
        video2mp3ConvertLocalFile = "Convert local video file"
    End Sub

End Class
