''' <summary>
''' Builds and edits a list of timed tasks, each with a name, a future start time, a duration in
''' seconds and a shutdown flag. On load it fills the list view from ScheduleTasks.Tasks, keeping
''' only tasks whose start time is still ahead, and then applies the localized captions and layout.
''' Create checks the inputs and appends a list item, and the context menu removes the selected
''' items. Nothing is stored until OK, which rebuilds the task array from the list view in display
''' order, assigns it to ScheduleTasks.Tasks and passes it to ScheduleTasks.SaveTask before closing.
''' </summary>
Public Class frmScheduleTask

    Public Sub ChangeLanguageText()
        Try
            Me.Text = App.AppName + " - " + Lang.scheduleTitle

            Me.GroupBoxCreateTask.Text = Lang.scheduleCreateTak
            Me.lblTaskName.Text = Lang.scheduleTaskName + ":"
            Me.GroupBoxTigger.Text = Lang.scheduleTrigger
            Me.lblStartTime.Text = Lang.scheduleStartTime + ":"
            Me.lblDuration.Text = Lang.commDuration + ":"
            Me.cbShutdown.Text = Lang.scheduleShutdown
            Me.btnCreate.Text = Lang.btnCreate

            Me.GroupBoxTaskList.Text = Lang.scheduleTaskList
            Me.ColumnHeader_TaskName.Text = Lang.scheduleTaskName
            Me.ColumnHeader_StartTime.Text = Lang.scheduleStartTime
            Me.ColumnHeader_Duration.Text = Lang.commDuration
            Me.ColumnHeader_Action.Text = Lang.btnShutDown
            Me.DeleteToolStripMenuItem.Text = Lang.btnDelete

            Me.btnOK.Text = Lang.btnOK

            ' Alignment runs after the captions are assigned, so the layout helpers measure the
            ' localized text.
            Lang.Layout.Align2RightWindow(Me, btnOK, Nothing, Nothing, Nothing, Nothing)
            Lang.Layout.Align2Label4Textbox(Me.lblTaskName, txtTaskName, Nothing, Nothing, Nothing, Nothing, Nothing)
            Me.btnCreate.Left = Me.GroupBoxTigger.Left + Me.GroupBoxTigger.Width - Me.btnCreate.Width

            ' Both pickers take the larger left edge so they line up in one column; lefts of 120
            ' and 135 both become 135.
            Dim v As Integer = Math.Max(Me.dtpStartTime.Left, Me.dtpDuration.Left)
            Me.dtpDuration.Left = v
            Me.dtpStartTime.Left = v

            Lang.Layout.Align2Label4Textbox(Me.dtpDuration, Me.lblSeconds, Nothing, Nothing, Nothing, Nothing, Nothing)
            ' Called with Nothing arguments only to redraw the seconds label in the current
            ' language; the handler never reads its arguments.
            Me.dtpDuration_ValueChanged(Nothing, Nothing)
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub

    Private Sub LoadTask2Listview()
        Try
            With lvTaskList
                .SuspendLayout()
                .Items.Clear()

                If Not ScheduleTasks.Tasks Is Nothing Then
                    Dim i As Integer
                    Dim dif As Long
                    For i = 0 To ScheduleTasks.Tasks.Length - 1
                        ' Whole seconds from now until the start; a task starting now or earlier
                        ' gives dif <= 0 and is left out, so pressing OK afterwards drops expired
                        ' tasks from the saved list.
                        dif = DateDiff(DateInterval.Second, Now(), ScheduleTasks.Tasks(i).start_time)
                        If dif > 0 Then
                            AddTask2ListView(ScheduleTasks.Tasks(i))
                        End If
                    Next i
                End If

                .ResumeLayout()
            End With

        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub


    Private Sub AddTask2ListView(ByVal task As ScheduleTasks.clsTasks)
        Dim aItem As clsListviewitemTasklist = New clsListviewitemTasklist(task)

        lvTaskList.Items.Add(aItem)
    End Sub


    Private Sub SaveTask()
        Try
            ' Stays Nothing when the list view is empty, so ScheduleTasks.Tasks becomes Nothing
            ' and SaveTask receives Nothing.
            Dim tasks() As ScheduleTasks.clsTasks = Nothing
            With lvTaskList
                Dim i As Integer

                For i = 0 To .Items.Count - 1
                    ' The array grows by one slot per item; the New object is replaced at once by
                    ' the item's own Task, so the array holds the same task objects as the list
                    ' items.
                    ReDim Preserve tasks(i)
                    tasks(i) = New ScheduleTasks.clsTasks
                    tasks(i) = CType(.Items.Item(i), clsListviewitemTasklist).Task
                Next i
            End With

            ScheduleTasks.Tasks = tasks
            ScheduleTasks.SaveTask(tasks)
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub

    Private Sub frmBatchJob_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.logo
        Me.TopMost = AppOnTop

        Me.LoadTask2Listview()
        Me.txtTaskName.Text = ""
        ' Starting at the current time means Create rejects this value until a later time is
        ' picked.
        Me.dtpStartTime.Value = Now
        Me.ChangeLanguageText()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.SaveTask()
        Me.Close()
    End Sub

    Private Sub dtpDuration_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpDuration.ValueChanged
        ' Only the time-of-day part counts and the date is ignored; 01:02:03 gives 3600 + 120 + 3
        ' = 3723 seconds.
        Dim seconds As Long = Me.dtpDuration.Value.Hour * 3600 + Me.dtpDuration.Value.Minute * 60 + Me.dtpDuration.Value.Second
        lblSeconds.Text = seconds & " " & Lang.commSeconds
    End Sub

    Private Sub btnCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreate.Click
        Try
            Dim task As New ScheduleTasks.clsTasks

            Dim taskname As String = Me.txtTaskName.Text.Trim

            If taskname = "" Then
                ErrorProvider1.SetError(Me.txtTaskName, Lang.scheduleErrorEnterTaskName)
                Exit Sub
            Else
                task.name = taskname
            End If

            Dim seconds As Long = Me.dtpDuration.Value.Hour * 3600 + Me.dtpDuration.Value.Minute * 60 + Me.dtpDuration.Value.Second
            ' Three seconds or less is rejected, so the shortest accepted duration is 4 seconds.
            If seconds <= 3 Then
                ErrorProvider1.SetError(Me.dtpDuration, Lang.scheduleErrorDuration)
                Exit Sub
            Else
                task.duration = seconds
            End If

            Dim starttime As DateTime = Me.dtpStartTime.Value
            Dim dif As Long = DateDiff(DateInterval.Second, Now(), starttime)
            ' A start time in the same second as now is rejected here, as the ValueChanged
            ' check flags it.
            If dif <= 0 Then
                ErrorProvider1.SetError(Me.dtpStartTime, Lang.scheduleErrorStarTime)
                Exit Sub
            Else
                task.start_time = starttime
            End If

            task.shutdown = cbShutdown.Checked

            ' The task lives only in the list view until OK saves it; names are not checked for
            ' duplicates.
            Me.AddTask2ListView(task)

        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub

    Private Sub txtTaskName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTaskName.TextChanged
        ' Clear removes every error on the provider, including any duration or start-time error,
        ' not only the one on the name box.
        ErrorProvider1.Clear()
    End Sub

    Private Sub dtpStartTime_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpStartTime.ValueChanged
        Dim dif As Long = DateDiff(DateInterval.Second, Now(), Me.dtpStartTime.Value)
        If dif <= 0 Then
            ErrorProvider1.SetError(Me.dtpStartTime, Lang.scheduleErrorStarTime)
        Else
            ' This also clears errors shown on the other controls.
            ErrorProvider1.Clear()
        End If
    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        Try
            With lvTaskList
                ' Delete is enabled only while at least one row is selected.
                If .SelectedItems.Count > 0 Then
                    Me.DeleteToolStripMenuItem.Enabled = True
                Else
                    Me.DeleteToolStripMenuItem.Enabled = False
                End If

            End With
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        Try
            With lvTaskList
                Dim record As clsListviewitemTasklist
                ' Every item is a clsListviewitemTasklist because AddTask2ListView is the only
                ' place rows are added; removal reaches ScheduleTasks only when OK saves.
                For Each record In .SelectedItems()
                    .Items.Remove(record)
                Next

            End With
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub

End Class
