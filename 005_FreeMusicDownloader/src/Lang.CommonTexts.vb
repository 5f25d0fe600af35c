' Holds the user-interface text for common messages, buttons, menus, settings and registration as
' Shared String properties, grouped into regions by where the text is shown. Because the
' properties are Shared, the whole process has one copy of each value, and every reader sees the
' most recent assignment. Nothing in this part of the class assigns a value, so each property is
' Nothing until it is set. Assigning a new set of values switches the text that code reads from
' then on.
Partial Class Lang

#Region "comm"

    ''' <summary>
    ''' Each auto-implemented property starts as Nothing. Concatenating with &amp; treats Nothing as
    ''' an empty string, but calling a member such as Length on an unassigned value throws
    ''' NullReferenceException, so the properties should be filled before any form reads them.
    ''' </summary>
    Public Shared Property commSearching As String

    Public Shared Property commEnjoyMusic As String

    Public Shared Property commNowPlaying As String

    Public Shared Property commIsStillRunning As String

    Public Shared Property commErrorNoVirtualSoundCard As String

    Public Shared Property commInstalledSuccess As String

    Public Shared Property commInstalledFailed As String

    Public Shared Property commExitConfirm As String

    Public Shared Property commInputKeywords As String

    Public Shared Property commAllTasks As String

    Public Shared Property commRadio As String

    Public Shared Property commInstalling As String

    Public Shared Property commProcess As String

    Public Shared Property commSelectCriterion As String

    Public Shared Property commAddToFavorite As String

    ''' <summary>
    ''' The names commDonntAsk and commMyFovorite must be kept exactly as spelled. Visual Basic
    ''' ignores case in identifiers but not spelling, so renaming either one breaks every reference
    ''' to it.
    ''' </summary>
    Public Shared Property commDonntAsk As String

    Public Shared Property commGenre As String

    Public Shared Property commMyFovorite As String

    Public Shared Property commShare As String

    Public Shared Property commShareItOn As String

    Public Shared Property commRecordRadioTips As String

    Public Shared Property commCopiedToClipboard As String

    Public Shared Property commFileInformation As String

    Public Shared Property commSaveAs As String

    Public Shared Property commIdentifying As String

#End Region

#Region "button"

    ''' <summary>
    ''' The button texts are a separate group from the menu texts, so a button and a menu entry can
    ''' show different wording for the same action, such as btnAddToFavorite and commAddToFavorite.
    ''' </summary>
    Public Shared Property btnOn As String

    Public Shared Property btnOff As String

    Public Shared Property btnPause As String

    Public Shared Property btnResume As String

    Public Shared Property btnRemove As String

    Public Shared Property btnSettings As String

    Public Shared Property btnPlay As String

    Public Shared Property btnEdit As String

    Public Shared Property btnOpenFolder As String

    Public Shared Property btnStart As String

    Public Shared Property btnConvert As String

    Public Shared Property btnBurnToCD As String

    Public Shared Property btnRename As String

    Public Shared Property btnCreate As String

    Public Shared Property btnDelete As String

    Public Shared Property btnOK As String

    Public Shared Property btnCancel As String

    Public Shared Property btnShutDown As String

    Public Shared Property btnYes As String

    Public Shared Property btnNo As String

    Public Shared Property btnRegister As String

    Public Shared Property btnOrderNow As String

    Public Shared Property btnEvaluate As String

    Public Shared Property btnClose As String

    Public Shared Property btnOpen As String

    Public Shared Property btnTest As String

    Public Shared Property btnHelp As String

    Public Shared Property btnStop As String

    Public Shared Property btnAdd As String

    Public Shared Property btnClear As String

    Public Shared Property btnMoveUp As String

    Public Shared Property btnMoveDown As String


    ''' <summary>
    ''' The blank line above this property does not end the group: btnSave and the properties after
    ''' it still belong to the button region.
    ''' </summary>
    Public Shared Property btnSave As String

    Public Shared Property btnExit As String

    Public Shared Property btnSearchMusic As String

    Public Shared Property btnAddToFavorite As String

    Public Shared Property btnRemoveFromFavorite As String

    Public Shared Property btnCopyToClipboard As String

    Public Shared Property btnAddToDownload As String

    Public Shared Property btnViewLogs As String

    Public Shared Property btnIdentifyID3 As String

#End Region

#Region "menus"

    ''' <summary>
    ''' These properties hold only the captions of menu entries. Enabling, disabling or handling a
    ''' menu entry does not happen here.
    ''' </summary>
    Public Shared Property menuFile As String

    Public Shared Property menuEdit As String


    Public Shared Property menuRemoveSelected As String

    Public Shared Property menuClearAll As String

    Public Shared Property menuCheckAll As String


    Public Shared Property menuUncheckAll As String

    Public Shared Property menuCut As String

    Public Shared Property menuCopy As String

    Public Shared Property menuSelectAll As String

    Public Shared Property menuSettings As String

    Public Shared Property menuLanguage As String

    Public Shared Property menuTools As String

    Public Shared Property menuAudioRecorder As String

    Public Shared Property menuAudioConverter As String

    Public Shared Property menuAudioEditor As String

    Public Shared Property menuCDRipper As String

    Public Shared Property menuCDBurner As String

    Public Shared Property menuID3 As String

    Public Shared Property menuCreateScheduleTask As String

    Public Shared Property menuHelp As String

    Public Shared Property menuOnlineSupport As String

    Public Shared Property menuRegister As String

    Public Shared Property menuCheckforUpdates As String

    Public Shared Property menuSupport As String

    Public Shared Property menuAbout As String

    Public Shared Property menuShowMainWindow As String

    Public Shared Property menuDownloadLogs As String

    Public Shared Property menuDeleteFromDisk As String

    Public Shared Property menuCommunity As String

#End Region

#Region "settings"

    ''' <summary>
    ''' In the settings region, the number comments such as 1 to 6 follow the order of the options
    ''' within each section. The number before DOWNLOAD and RECORD gives the order of the sections
    ''' themselves.
    ''' </summary>
    Public Shared Property settingsGeneral As String
    '1 when user clicks exit, ask
    Public Shared Property settingsExitConfirm As String

    Public Shared Property settingsCheckForUpdates As String

    Public Shared Property settingsShowShareButton As String

    Public Shared Property settingsSetLanguage As String

    Public Shared Property settingsHotkey As String

    Public Shared Property settingsHotkeyStart As String

    Public Shared Property settingsHotkeyPause As String

    Public Shared Property settingsHotkeyStop As String

    ''' <summary>
    ''' This property is only the message text for a duplicate hotkey. The check that two hotkeys
    ''' are the same is not done by this class.
    ''' </summary>
    Public Shared Property settingsHotkeyErrorDuplicate As String

    '2DOWNLOAD
    Public Shared Property settingsDownload As String
    '1
    Public Shared Property settingsDownloadMaxCount As String


    ''' <summary>
    ''' The underscore after the section name, as in settingsDownload_ and settingsRecord_, marks
    ''' entries inside a section. Names without it, such as settingsDownloadMaxCount, are part of
    ''' the same section all the same.
    ''' </summary>
    Public Shared Property settingsDownload_RemoveConfirm As String

    Public Shared Property settingsDownload_PlaySound As String

    '3RECORD
    Public Shared Property settingsRecord As String
    '1
    Public Shared Property settingsRecord_AutoName As String

    ''' <summary>
    ''' This entry falls between numbered options 1 and 2 but has no number of its own, so the
    ''' numbers count only the options below it.
    ''' </summary>
    Public Shared Property settingsRecord_Advanced As String
    '2
    Public Shared Property settingsRecord_SkipSilent As String
    '3
    Public Shared Property settingsRecord_AGC As String
    '4
    Public Shared Property settingsRecord_SplitBySilence As String
    '5
    Public Shared Property settingsRecord_SplitByInterval As String
    '6
    Public Shared Property settingsRecord_SaveFilter As String

    Public Shared Property settingsRecord_PlaybackDevice As String

    Public Shared Property settingsRecord_SystemSound As String

    Public Shared Property settingsRecord_Microphone As String

    Public Shared Property settingsRecord_Both As String

    ''' <summary>
    ''' The three tip texts match the three source choices above in order: system sound, microphone,
    ''' and both. Adding a new source means adding a label and a tip as a pair.
    ''' </summary>
    Public Shared Property settingsRecord_AudioSourceTipsSystemSound As String

    Public Shared Property settingsRecord_AudioSourceTipsMic As String

    Public Shared Property settingsRecord_AudioSourceTipsBoth As String


    Public Shared Property settingsRecord_OpenSoundDialog As String

    Public Shared Property settingsRecord_AudioSource As String

    Public Shared Property settingsRecord_AutoIdentifyID3 As String


    Public Shared Property settingsRecord_RecordFromVirtualSoundCard As String

    Public Shared Property settingsRecord_RemoveEchoRecordBoth As String


#End Region

#Region "register"
    ''' <summary>
    ''' Register and unregister have separate texts, so code can switch the caption by reading one
    ''' property or the other.
    ''' </summary>
    Public Shared Property registerUnRegister As String

    Public Shared Property registerRegister As String

    Public Shared Property registerBenefits As String

    ''' <summary>
    ''' The benefits are five fixed properties, not a collection. A sixth benefit needs a new
    ''' property plus code that reads it, because nothing here loops over them.
    ''' </summary>
    Public Shared Property registerBenefits1 As String

    Public Shared Property registerBenefits2 As String

    Public Shared Property registerBenefits3 As String

    Public Shared Property registerBenefits4 As String

    Public Shared Property registerBenefits5 As String

    Public Shared Property registerThankYou As String

    ''' <summary>
    ''' registerCaseSensitive is kept apart from the benefit lines so it can be shown on its own,
    ''' separate from the list of benefits.
    ''' </summary>
    Public Shared Property registerCaseSensitive As String

#End Region

End Class
