' Collects audio files into a list view, then identifies and shows their ID3 tags, with a tag
' panel for the selected file. Files come from the dialogs in the nested op class and are loaded
' on a worker thread (_add), which sends every UI change back through the DoSomething delegate
' with Me.Invoke. mapFiles holds the full paths already listed so duplicates are refused.
' Identification runs on another thread in startIdentify, which walks the checked items;
' stopIdentify sets a flag that the loop reads between items. Two guard flags keep the check-all
' box and the per-item checks from re-triggering each other.
Imports System.Threading
Imports System.ComponentModel
Public Class frmBatchIdentifyID3
    ''' <summary>
    ''' True while startIdentify's loop runs; ChangeLanguageText, btnStart_Click,
    ''' lv_SelectedIndexChanged and cms_Opening read it to pick the Stop or Identify label and to
    ''' lock editing.
    ''' </summary>
    Private isIdentifying As Boolean = False
    ''' <summary>
    ''' Set by stopIdentify; startIdentify reads it before each item and resets it to False after
    ''' its loop, so one stop request ends only the current run.
    ''' </summary>
    Private stoppedIdentify As Boolean = False
    ''' <summary>
    ''' Keys and values are both the full path. It is created in appLoad, so add must not run before
    ''' Load, and _add, remove and clear keep it in step with the items in lv.
    ''' </summary>
    Private mapFiles As Hashtable = Nothing
    ''' <summary>
    ''' Hand-off from add to the worker thread _add; each add call overwrites it.
    ''' </summary>
    Private addedFiles() As String = Nothing
    ''' <summary>
    ''' Cleared by eventItemCheckedStatusChanged while it sets cbCheckAll, so
    ''' cbCheckAll_CheckedChanged does not then push that state back onto every item.
    ''' </summary>
    Private canFireCheckedBoxEvent As Boolean = True
    ''' <summary>
    ''' Cleared by cbCheckAll_CheckedChanged while it checks each item, so the ItemChecked event of
    ''' each item does not rescan the whole list once per item.
    ''' </summary>
    Private canFireListviewCheckedStatusEvent As Boolean = True

    ''' <summary>
    ''' Reapplies all localized captions and is also hooked to Lang.onLangugeChagned in appLoad; the
    ''' Start caption depends on isIdentifying at the moment of the call.
    ''' </summary>
    Public Overloads Sub ChangeLanguageText()
        Try
            Me.Text = Lang.ID3_TagsIdentify
            With Me.lv
                .Columns(0).Text = Lang.commFileName
                .Columns(1).Text = Lang.commDuration
                .Columns(2).Text = Lang.Export_Artist
                .Columns(3).Text = Lang.CDRipper_Album
                .Columns(4).Text = Lang.commTitle
                .Columns(5).Text = Lang.commGenre
                .Columns(6).Text = Lang.CDRipper_Year
            End With

            cbCheckAll.Text = Lang.menuCheckAll
            btnAddMusics.Text = Lang.TabPlaylist_AddFiles
            btnAddFolder.Text = Lang.TabPlaylist_AddFolder
            btnClose.Text = Lang.btnClose
            btnRemove.Text = Lang.btnRemove
            btnClear.Text = Lang.btnClear
            ' GrowAndShrink lets the button width follow its caption, which differs between the
            ' Stop and Identify texts.
            btnStart.AutoSizeMode = Windows.Forms.AutoSizeMode.GrowAndShrink
            If isIdentifying Then
                btnStart.Text = Lang.btnStop
            Else
                btnStart.Text = Lang.btnIdentifyID3
            End If

            Lang.Layout.Align2Previous(cbCheckAll, btnAddMusics, btnAddFolder, btnRemove, btnClear, Nothing, Nothing)
            Lang.Layout.Align2RightWindow(Me, btnClose, btnStart, Nothing, Nothing, Nothing)

            ctlID3tag.ChangeLanguageText()
            ' With an item selected, the group title is left showing the file name that
            ' lv_SelectedIndexChanged set.
            If Me.lv.SelectedItems.Count = 0 Then
                gID3.Text = Lang.ID3_Title
            End If

            menuAddMusic.Text = Lang.TabPlaylist_AddFiles
            menuAddFolder.Text = Lang.TabPlaylist_AddFolder
            menuPlay.Text = Lang.btnPlay
            menuRemove.Text = Lang.btnRemove
            menuClear.Text = Lang.btnClear
            menuSelectall.Text = Lang.menuSelectAll
            menuOpenFolder.Text = Lang.btnOpenFolder
            menuFileInformation.Text = Lang.commFileInformation
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub


#Region "functions"

    ''' <summary>
    ''' Returns at once when the dialog was cancelled, because the op helpers then return Nothing.
    ''' Otherwise the list is stored in addedFiles and processed on a new thread, so the caller is
    ''' not blocked while each file is opened.
    ''' </summary>
    Private Sub add(ByVal files() As String)
        Try
            If files Is Nothing Then
                Return
            Else
                Me.addedFiles = files
                Dim tmp As Threading.Thread
                tmp = New Threading.Thread(AddressOf _add)
                tmp.Start()
            End If
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs off the UI thread, so every control change goes through Me.Invoke(DoSomething, ...),
    ''' which waits until Do_Something finishes on the UI thread. Accepted items are collected first
    ''' and added in one AddRange at the end. Example: adding a.mp3 and b.mp3 while a.mp3 is already
    ''' listed shows the duplicate message for a.mp3 and adds only b.mp3.
    ''' </summary>
    Private Sub _add()
        Try
            Me.Invoke(Me.DoSomething, "start_adding_files", Nothing)

            Dim item() As myMusicID3Item = Nothing
            Dim pos As Integer = 0
            Dim f As myMusicID3Item
            For Each file As String In Me.addedFiles
                ' Hashtable string keys compare exactly, so the same file given with different
                ' letter case counts as a new path.
                If Not Me.mapFiles.ContainsKey(file) Then
                    f = New myMusicID3Item(file)

                    ' Files whose item reports canAdded as False are skipped silently and never
                    ' enter mapFiles.
                    If f.canAdded Then
                        ' These handlers feed item events back to the form: a finished
                        ' identification refreshes the tag panel, and a check change refreshes the
                        ' Start button and the check-all box.
                        AddHandler f.onIdentifyCompleted, AddressOf Me.eventIdentifyCompleted
                        AddHandler f.onCheckedStatusChanged, AddressOf Me.eventItemCheckedStatusChanged
                        Me.Invoke(Me.DoSomething, "show_loading_file", file)
                        ' The array grows by one slot per accepted file; pos is the next free slot
                        ' and ends equal to the number accepted.
                        ReDim Preserve item(pos)
                        item(pos) = f
                        pos += 1
                        ' Recorded at once, so a path repeated later in the same batch is also
                        ' refused.
                        Me.mapFiles.Add(file, file)
                    End If
                Else
                    Me.Invoke(Me.DoSomething, "show_already_exist_error", file)
                End If
            Next

            ' item stays Nothing when no file was accepted, so no AddRange is made.
            If Not (item Is Nothing) Then
                Me.Invoke(Me.DoSomething, "add_items", item)
            End If

            Me.Invoke(Me.DoSomething, "end_adding_files", Nothing)
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' For each selected item, stops its identification if it is running and drops its path from
    ''' mapFiles so the file can be added again, then removes it from the list. The button states
    ''' are then recomputed from what remains.
    ''' </summary>
    Private Sub remove()
        Try
            If Me.lv.SelectedItems.Count > 0 Then
                Me.lv.SuspendLayout()
                Dim f As myMusicID3Item
                For Each f In Me.lv.SelectedItems
                    If f.isIdentifying Then
                        f.stopIdentify()
                    End If
                    If Me.mapFiles.ContainsKey(f.fullName) Then
                        Me.mapFiles.Remove(f.fullName)
                    End If
                    Me.lv.Items.Remove(f)
                Next
                Me.lv.ResumeLayout()
            End If
            Me.btnRemove.Enabled = (Me.lv.SelectedItems.Count > 0)
            Me.btnClear.Enabled = (Me.lv.Items.Count > 0)
            Me.cbCheckAll.Enabled = (Me.lv.Items.Count > 0)
            Me.btnStart.Enabled = (Me.lv.CheckedItems.Count > 0)


        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Empties the list and mapFiles together, clears and disables the tag panel, and disables the
    ''' actions that need items.
    ''' </summary>
    Private Sub clear()
        Try
            Me.lv.Items.Clear()
            Me.mapFiles.Clear()
            Me.btnClear.Enabled = False
            Me.cbCheckAll.Enabled = False
            Me.btnStart.Enabled = False
            Me.ctlID3tag.showID3tags(Nothing)
            Me.gID3.Text = Lang.ID3_Title
            Me.gID3.Enabled = False
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Only selects the items; their checked state is not changed.
    ''' </summary>
    Private Sub selectAll()
        Try
            Me.lv.SuspendLayout()
            Dim f As myMusicID3Item
            For Each f In Me.lv.Items
                f.Selected = True
            Next
            Me.lv.ResumeLayout()
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Acts on the first selected item only, and shows an error instead of playing when the file is
    ''' no longer on disk; openfolder and fileInformation follow the same pattern.
    ''' </summary>
    Private Sub play()
        Try
            If Me.lv.SelectedItems.Count > 0 Then
                Dim f As myMusicID3Item = Me.lv.SelectedItems(0)
                Dim file As String = f.fullName
                If IO.File.Exists(file) Then
                    frmMain.PlayMedia(PlayAudioFrom.Local, file, "")
                Else
                    Msgbox.Show(Lang.TabPlaylist_NoFile, MsgBoxStyle.Critical, False, False)
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub

    Private Sub openfolder()
        Try
            If Me.lv.SelectedItems.Count > 0 Then
                Dim f As myMusicID3Item = Me.lv.SelectedItems(0)
                Dim file As String = f.fullName
                If IO.File.Exists(file) Then
                    BrowseAndSeletedFile(file)
                Else
                    Msgbox.Show(Lang.TabPlaylist_NoFile, MsgBoxStyle.Critical, False, False)
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub

    Private Sub fileInformation()
        Try
            If Me.lv.SelectedItems.Count > 0 Then
                Dim f As myMusicID3Item = Me.lv.SelectedItems(0)
                Dim file As String = f.fullName
                If IO.File.Exists(file) Then
                    ShowFileInformation(file)
                Else
                    Msgbox.Show(Lang.TabPlaylist_NoFile, MsgBoxStyle.Critical, False, False)
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Raised by an item when its identification ends. The panel is refreshed only if that item is
    ''' the first selected one, so completions of other items do not replace what the user is
    ''' viewing.
    ''' </summary>
    Private Sub eventIdentifyCompleted(ByVal item As myMusicID3Item)
        Try
            If Me.lv.SelectedItems.Count > 0 Then
                Dim f As myMusicID3Item = Me.lv.SelectedItems(0)
                If f Is item Then
                    Me.ctlID3tag.showID3tags(item)
                End If
            End If
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Scans all items: Start is enabled when at least one is checked, and check-all is ticked only
    ''' when none is unchecked. Example: with three items and two checked, both flags become True,
    ''' so Start is enabled and check-all is cleared. With an empty list both stay False, so Start
    ''' is disabled and check-all is ticked.
    ''' </summary>
    Private Sub eventItemCheckedStatusChanged()
        Try
            If Me.canFireListviewCheckedStatusEvent Then
                ' Keeps cbCheckAll_CheckedChanged from reapplying the new box state to every item.
                Me.canFireCheckedBoxEvent = False
                Dim hasChecked As Boolean = False
                Dim hasUnchecked As Boolean = False
                Dim m As myMusicID3Item
                For Each m In Me.lv.Items
                    If Not (m Is Nothing) Then
                        If m.Checked Then
                            hasChecked = True
                        Else
                            hasUnchecked = True
                        End If
                    End If
                Next

                Me.btnStart.Enabled = hasChecked

                If hasUnchecked Then
                    Me.cbCheckAll.Checked = False
                Else
                    Me.cbCheckAll.Checked = True
                End If
                Me.canFireCheckedBoxEvent = True
            End If

        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the thread started by btnStart_Click. The editing buttons are disabled for the run,
    ''' and each checked item not yet at success gets one startIdentify call, in list order. The
    ''' stop flag is read before each item, so a stop request takes effect before the next item
    ''' starts. Afterwards the buttons are restored and the flag is reset.
    ''' </summary>
    Private Sub startIdentify()
        Try
            'begin to identify the first,if success,go to the next,until all were success
            'if fail,count it as a fail,and do not idenfity it immediately,posting the failed ones to last,
            'go to the identify next one,until all were identifyed
            Me.btnAddMusics.Enabled = False
            Me.btnAddFolder.Enabled = False
            Me.btnRemove.Enabled = False
            Me.btnClear.Enabled = False
            Me.isIdentifying = True
            Me.btnStart.Text = Lang.btnStop
            Me.btnStart.ImageIndex = 1
            Lang.Layout.Align2RightWindow(Me, Me.btnClose, Me.btnStart, Nothing, Nothing, Nothing)

            Dim f As myMusicID3Item
            For Each f In Me.lv.Items
                If Me.stoppedIdentify Then
                    Exit For
                Else
                    ' Items already at success are skipped, so a rerun retries only the failed or
                    ' untried ones.
                    If f.Checked AndAlso f.Status <> myMusicID3Item.actionStatus.success Then
                        f.startIdentify()
                    End If
                End If
            Next

            Me.btnStart.Enabled = True
            Me.btnStart.ImageIndex = 0
            Me.btnStart.Text = Lang.btnIdentifyID3
            Lang.Layout.Align2RightWindow(Me, Me.btnClose, Me.btnStart, Nothing, Nothing, Nothing)

            Me.isIdentifying = False
            Me.btnAddMusics.Enabled = True
            Me.btnAddFolder.Enabled = True
            Me.btnRemove.Enabled = (Me.lv.SelectedItems.Count > 0)
            Me.btnClear.Enabled = True
            Me.stoppedIdentify = False
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Only requests a stop. Disabling Start blocks further clicks until startIdentify's loop exits
    ''' and enables the button again.
    ''' </summary>
    Private Sub stopIdentify()
        Me.stoppedIdentify = True
        Me.btnStart.Enabled = False
    End Sub

#End Region


#Region "form events"
    Private Sub appLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.logo
        ' Points the shared op.lv property at this form's list.
        op.lv = Me.lv
        Me.mapFiles = New Hashtable
        Me.gID3.Enabled = False
        Me.gID3.Text = Lang.ID3_Title
        ' Paired with the RemoveHandler in appClosing, so a closed form no longer receives
        ' language changes.
        AddHandler Lang.onLangugeChagned, AddressOf Me.ChangeLanguageText
        ChangeLanguageText()

    End Sub

    Private Sub appClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        RemoveHandler Lang.onLangugeChagned, AddressOf Me.ChangeLanguageText

        ' Closing during a run sets the stop flag, so the loop stops before its next item.
        If Me.isIdentifying Then
            stopIdentify()
        End If
    End Sub

    ''' <summary>
    ''' The panel shows the tags of the first selected item, with the file name as title; with no
    ''' selection it is cleared and disabled. Remove stays disabled during a run whatever the
    ''' selection.
    ''' </summary>
    Private Sub lv_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lv.SelectedIndexChanged
        Try
            If Me.lv.SelectedItems.Count > 0 Then
                Dim tag As myMusicID3Item = Me.lv.SelectedItems(0)
                If Not (tag Is Nothing) Then
                    Me.ctlID3tag.showID3tags(tag)
                    Me.gID3.Text = IO.Path.GetFileName(tag.fullName)
                    Me.gID3.Enabled = True
                End If
            Else
                Me.ctlID3tag.showID3tags(Nothing)
                Me.gID3.Text = Lang.ID3_Title
                Me.gID3.Enabled = False
            End If

            If Me.isIdentifying Then
                Me.btnRemove.Enabled = False
            Else
                Me.btnRemove.Enabled = (Me.lv.SelectedItems.Count > 0)
            End If
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub

    Private Sub lv_ItemChecked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lv.ItemChecked
        eventItemCheckedStatusChanged()
    End Sub

    Private Sub btnAddMusics_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddMusics.Click
        add(op.getMusics)
    End Sub

    Private Sub btnAddFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFolder.Click
        add(op.getFolder)
    End Sub

    ''' <summary>
    ''' Works as a toggle. During a run it requests a stop. Otherwise, for an unregistered copy with
    ''' zero or fewer trial days left, the reminder dialog must return OK to continue, and a run
    ''' starts on a new thread only if at least one item is checked.
    ''' </summary>
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        Try
            If Me.isIdentifying Then
                Me.stoppedIdentify = False
                stopIdentify()
            Else
                If (Not Reg.Registered) AndAlso Reg.DaysLeft <= 0 Then
                    ' Called on the UI thread, Invoke runs Do_Something synchronously, and CBool
                    ' unwraps its Boolean result.
                    Dim flag As Boolean = CBool(Invoke(DoSomething, "show_trial_version", Nothing))
                    If Not (flag) Then
                        Return
                    End If
                End If

                If Me.lv.CheckedItems.Count > 0 Then
                    Dim T As New Threading.Thread(AddressOf startIdentify)
                    T.Start()
                End If
            End If
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        remove()
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        clear()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Applies the box state to every item while the listview flag is cleared, so
    ''' eventItemCheckedStatusChanged skips each per-item event; Start is then set straight from the
    ''' box state.
    ''' </summary>
    Private Sub cbCheckAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbCheckAll.CheckedChanged
        Try
            If Me.canFireCheckedBoxEvent Then
                Me.canFireListviewCheckedStatusEvent = False
                Me.lv.SuspendLayout()
                Dim m As myMusicID3Item
                For Each m In Me.lv.Items
                    m.Checked = cbCheckAll.Checked
                Next
                Me.lv.ResumeLayout()
                Me.canFireListviewCheckedStatusEvent = True
                Me.btnStart.Enabled = Me.cbCheckAll.Checked
            End If
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Signature used with Me.Invoke from the worker threads. The type of Args depends on
    ''' ActionType: a file path string, a myMusicID3Item array, or Nothing.
    ''' </summary>
    Private Delegate Function delegateDoSomething(ByVal ActionType As String, ByVal Args As Object) As Boolean
    Private DoSomething As New delegateDoSomething(AddressOf Do_Something)

    ''' <summary>
    ''' Dispatches UI work on the UI thread. Only "show_trial_version" returns a chosen value; the
    ''' other cases, and any unknown action name, end with the default False.
    ''' </summary>
    Private Function Do_Something(ByVal ActionType As String, ByVal Args As Object) As Boolean
        Try
            Select Case ActionType
                Case "start_adding_files"
                    ploading.Visible = True
                Case "end_adding_files"
                    ploading.Visible = False
                Case "show_loading_file"
                    Me.lblloadingFileName.Text = IO.Path.GetFileName(CStr(Args))
                    Me.btnClear.Enabled = True
                    Me.cbCheckAll.Enabled = True
                    ' Start follows the checked count, since items added earlier may already be
                    ' checked.
                    Me.btnStart.Enabled = Me.lv.CheckedItems.Count > 0
                Case "add_items"
                    Me.lv.SuspendLayout()
                    Me.lv.Items.AddRange(CType(Args, myMusicID3Item()))
                    Me.lv.ResumeLayout()
                Case "show_already_exist_error"
                    ' MsgBox is modal, so through Invoke the worker thread waits until the user
                    ' dismisses each duplicate message.
                    Interaction.MsgBox(String.Format("'{0}' is already in list.", Args), MsgBoxStyle.Critical, App.AppName)
                Case "show_trial_version"
                    frmTrialVersionReminder.Owner = Me
                    ' Returns True only when the reminder closes with OK.
                    If Not frmTrialVersionReminder.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Function

#End Region

    Private Sub menuAddMusic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuAddMusic.Click
        add(op.getMusics)
    End Sub

    Private Sub menuAddFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuAddFolder.Click
        add(op.getFolder)
    End Sub

    Private Sub menuRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuRemove.Click
        remove()
    End Sub

    Private Sub menuPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuPlay.Click
        play()
    End Sub

    Private Sub menuClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuClear.Click
        clear()
    End Sub

    Private Sub menuSelectall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuSelectall.Click
        selectAll()
    End Sub

    Private Sub menuOpenFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuOpenFolder.Click
        openfolder()
    End Sub

    Private Sub menuFileInformation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuFileInformation.Click
        fileInformation()
    End Sub

    ''' <summary>
    ''' Entries that change the list are disabled during a run; Play, Open Folder and File
    ''' Information need a selection.
    ''' </summary>
    Private Sub cms_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cms.Opening
        menuClear.Enabled = (Not Me.isIdentifying) And (Me.lv.Items.Count > 0)
        menuRemove.Enabled = (Not Me.isIdentifying) And (Me.lv.SelectedItems.Count > 0)
        menuAddMusic.Enabled = (Not Me.isIdentifying)
        menuAddFolder.Enabled = (Not Me.isIdentifying)
        menuPlay.Enabled = (Me.lv.SelectedItems.Count > 0)
        menuSelectall.Enabled = (Me.lv.Items.Count > 0)
        menuOpenFolder.Enabled = (Me.lv.SelectedItems.Count > 0)
        menuFileInformation.Enabled = (Me.lv.SelectedItems.Count > 0)
    End Sub

    ''' <summary>
    ''' Shared helpers that return the paths chosen by the user; lv is assigned in appLoad.
    ''' </summary>
    Public Class op
        Public Shared Property lv As ListView = Nothing

        ''' <summary>
        ''' Returns the chosen paths, or Nothing on cancel or error, which add treats as nothing to
        ''' do.
        ''' </summary>
        Public Shared Function getMusics() As String()
            Try
                Dim f As New OpenFileDialog
                With f
                    .Multiselect = True
                    ' The dialog offers only .mp3 and .aac files.
                    .Filter = "All valid files(*.mp3,*.aac)|*.mp3;*.aac"
                    If .ShowDialog = DialogResult.OK Then
                        Return .FileNames
                    End If
                End With
            Catch ex As Exception
                Log(ex.ToString)
            End Try
            Return Nothing
        End Function

        ''' <summary>
        ''' Returns every file directly inside the chosen folder, without subfolders and without
        ''' filtering by extension; the canAdded check in _add decides which files are kept.
        ''' </summary>
        Public Shared Function getFolder() As String()
            Try
                Dim f As New FolderBrowserDialog
                With f
                    .Description = Lang.commSelectFolder
                    If .ShowDialog = DialogResult.OK Then
                        If IO.Directory.Exists(.SelectedPath) Then
                            Return IO.Directory.GetFiles(.SelectedPath)
                        End If
                    End If
                End With
            Catch ex As Exception
                Log(ex.ToString)
            End Try
            Return Nothing
        End Function
    End Class
End Class
