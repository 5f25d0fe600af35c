<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScheduleTask
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    Friend WithEvents GroupBoxCreateTask As System.Windows.Forms.GroupBox
    Friend WithEvents lblTaskName As System.Windows.Forms.Label
    Friend WithEvents txtTaskName As System.Windows.Forms.TextBox
    Friend WithEvents cbShutdown As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxTigger As System.Windows.Forms.GroupBox
    Friend WithEvents lblSeconds As System.Windows.Forms.Label
    Friend WithEvents dtpDuration As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpStartTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblDuration As System.Windows.Forms.Label
    Friend WithEvents lblStartTime As System.Windows.Forms.Label
    Friend WithEvents GroupBoxTaskList As System.Windows.Forms.GroupBox
    Friend WithEvents lvTaskList As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader_TaskName As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader_StartTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader_Duration As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader_Action As System.Windows.Forms.ColumnHeader
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private components As System.ComponentModel.IContainer
    Friend WithEvents btnCreate As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.GroupBoxCreateTask = New System.Windows.Forms.GroupBox
        Me.btnCreate = New System.Windows.Forms.Button
        Me.cbShutdown = New System.Windows.Forms.CheckBox
        Me.lblTaskName = New System.Windows.Forms.Label
        Me.txtTaskName = New System.Windows.Forms.TextBox
        Me.GroupBoxTigger = New System.Windows.Forms.GroupBox
        Me.lblSeconds = New System.Windows.Forms.Label
        Me.dtpDuration = New System.Windows.Forms.DateTimePicker
        Me.dtpStartTime = New System.Windows.Forms.DateTimePicker
        Me.lblDuration = New System.Windows.Forms.Label
        Me.lblStartTime = New System.Windows.Forms.Label
        Me.GroupBoxTaskList = New System.Windows.Forms.GroupBox
        Me.lvTaskList = New System.Windows.Forms.ListView
        Me.ColumnHeader_TaskName = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader_StartTime = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader_Duration = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader_Action = New System.Windows.Forms.ColumnHeader
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.btnOK = New System.Windows.Forms.Button
        Me.GroupBoxCreateTask.SuspendLayout()
        Me.GroupBoxTigger.SuspendLayout()
        Me.GroupBoxTaskList.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBoxCreateTask
        '
        Me.GroupBoxCreateTask.BackColor = System.Drawing.Color.Transparent
        Me.GroupBoxCreateTask.Controls.Add(Me.btnCreate)
        Me.GroupBoxCreateTask.Controls.Add(Me.cbShutdown)
        Me.GroupBoxCreateTask.Controls.Add(Me.lblTaskName)
        Me.GroupBoxCreateTask.Controls.Add(Me.txtTaskName)
        Me.GroupBoxCreateTask.Controls.Add(Me.GroupBoxTigger)
        Me.GroupBoxCreateTask.Location = New System.Drawing.Point(11, 7)
        Me.GroupBoxCreateTask.Name = "GroupBoxCreateTask"
        Me.GroupBoxCreateTask.Size = New System.Drawing.Size(473, 173)
        Me.GroupBoxCreateTask.TabIndex = 11
        Me.GroupBoxCreateTask.TabStop = False
        Me.GroupBoxCreateTask.Text = "Create task"
        '
        'btnCreate
        '
        Me.btnCreate.AutoSize = True
        Me.btnCreate.Location = New System.Drawing.Point(387, 142)
        Me.btnCreate.Name = "btnCreate"
        Me.btnCreate.Size = New System.Drawing.Size(75, 23)
        Me.btnCreate.TabIndex = 16
        Me.btnCreate.Text = "Create"
        Me.btnCreate.UseVisualStyleBackColor = True
        '
        'cbShutdown
        '
        Me.cbShutdown.AutoSize = True
        Me.cbShutdown.Location = New System.Drawing.Point(11, 146)
        Me.cbShutdown.Name = "cbShutdown"
        Me.cbShutdown.Size = New System.Drawing.Size(152, 17)
        Me.cbShutdown.TabIndex = 3
        Me.cbShutdown.Text = "Shut down after recording"
        Me.cbShutdown.UseVisualStyleBackColor = True
        '
        'lblTaskName
        '
        Me.lblTaskName.AutoSize = True
        Me.lblTaskName.Location = New System.Drawing.Point(14, 28)
        Me.lblTaskName.Name = "lblTaskName"
        Me.lblTaskName.Size = New System.Drawing.Size(62, 13)
        Me.lblTaskName.TabIndex = 0
        Me.lblTaskName.Text = "Task name:"
        '
        'txtTaskName
        '
        Me.txtTaskName.Location = New System.Drawing.Point(94, 25)
        Me.txtTaskName.MaxLength = 20
        Me.txtTaskName.Name = "txtTaskName"
        Me.txtTaskName.Size = New System.Drawing.Size(297, 21)
        Me.txtTaskName.TabIndex = 1
        '
        'GroupBoxTigger
        '
        Me.GroupBoxTigger.Controls.Add(Me.lblSeconds)
        Me.GroupBoxTigger.Controls.Add(Me.dtpDuration)
        Me.GroupBoxTigger.Controls.Add(Me.dtpStartTime)
        Me.GroupBoxTigger.Controls.Add(Me.lblDuration)
        Me.GroupBoxTigger.Controls.Add(Me.lblStartTime)
        Me.GroupBoxTigger.Location = New System.Drawing.Point(12, 54)
        Me.GroupBoxTigger.Name = "GroupBoxTigger"
        Me.GroupBoxTigger.Size = New System.Drawing.Size(450, 77)
        Me.GroupBoxTigger.TabIndex = 5
        Me.GroupBoxTigger.TabStop = False
        Me.GroupBoxTigger.Text = "Trigger"
        '
        'lblSeconds
        '
        Me.lblSeconds.AutoSize = True
        Me.lblSeconds.Location = New System.Drawing.Point(272, 51)
        Me.lblSeconds.Name = "lblSeconds"
        Me.lblSeconds.Size = New System.Drawing.Size(75, 13)
        Me.lblSeconds.TabIndex = 6
        Me.lblSeconds.Text = "( 60 seconds )"
        '
        'dtpDuration
        '
        Me.dtpDuration.CustomFormat = "HH:mm:ss"
        Me.dtpDuration.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDuration.Location = New System.Drawing.Point(88, 47)
        Me.dtpDuration.Name = "dtpDuration"
        Me.dtpDuration.ShowUpDown = True
        Me.dtpDuration.Size = New System.Drawing.Size(160, 21)
        Me.dtpDuration.TabIndex = 5
        Me.dtpDuration.Value = New Date(2011, 11, 23, 0, 1, 0, 0)
        '
        'dtpStartTime
        '
        Me.dtpStartTime.CustomFormat = "MM/dd/yyyy HH:mm:ss"
        Me.dtpStartTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpStartTime.Location = New System.Drawing.Point(88, 20)
        Me.dtpStartTime.Name = "dtpStartTime"
        Me.dtpStartTime.ShowUpDown = True
        Me.dtpStartTime.Size = New System.Drawing.Size(160, 21)
        Me.dtpStartTime.TabIndex = 3
        '
        'lblDuration
        '
        Me.lblDuration.AutoSize = True
        Me.lblDuration.Location = New System.Drawing.Point(20, 51)
        Me.lblDuration.Name = "lblDuration"
        Me.lblDuration.Size = New System.Drawing.Size(52, 13)
        Me.lblDuration.TabIndex = 4
        Me.lblDuration.Text = "Duration:"
        '
        'lblStartTime
        '
        Me.lblStartTime.AutoSize = True
        Me.lblStartTime.Location = New System.Drawing.Point(20, 24)
        Me.lblStartTime.Name = "lblStartTime"
        Me.lblStartTime.Size = New System.Drawing.Size(58, 13)
        Me.lblStartTime.TabIndex = 2
        Me.lblStartTime.Text = "Start time:"
        '
        'GroupBoxTaskList
        '
        Me.GroupBoxTaskList.BackColor = System.Drawing.Color.Transparent
        Me.GroupBoxTaskList.Controls.Add(Me.lvTaskList)
        Me.GroupBoxTaskList.Location = New System.Drawing.Point(11, 196)
        Me.GroupBoxTaskList.Name = "GroupBoxTaskList"
        Me.GroupBoxTaskList.Size = New System.Drawing.Size(473, 162)
        Me.GroupBoxTaskList.TabIndex = 10
        Me.GroupBoxTaskList.TabStop = False
        Me.GroupBoxTaskList.Text = "Task list"
        '
        'lvTaskList
        '
        Me.lvTaskList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader_TaskName, Me.ColumnHeader_StartTime, Me.ColumnHeader_Duration, Me.ColumnHeader_Action})
        Me.lvTaskList.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lvTaskList.FullRowSelect = True
        Me.lvTaskList.Location = New System.Drawing.Point(11, 24)
        Me.lvTaskList.Name = "lvTaskList"
        Me.lvTaskList.Size = New System.Drawing.Size(452, 132)
        Me.lvTaskList.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvTaskList.TabIndex = 0
        Me.lvTaskList.UseCompatibleStateImageBehavior = False
        Me.lvTaskList.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader_TaskName
        '
        Me.ColumnHeader_TaskName.Text = "Task name"
        Me.ColumnHeader_TaskName.Width = 111
        '
        'ColumnHeader_StartTime
        '
        Me.ColumnHeader_StartTime.Text = "Start time"
        Me.ColumnHeader_StartTime.Width = 134
        '
        'ColumnHeader_Duration
        '
        Me.ColumnHeader_Duration.Text = "Duration"
        Me.ColumnHeader_Duration.Width = 71
        '
        'ColumnHeader_Action
        '
        Me.ColumnHeader_Action.Text = "Shut down"
        Me.ColumnHeader_Action.Width = 117
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(148, 26)
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Image = My.Resources.Resources.recording_remove
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.AutoSize = True
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Location = New System.Drawing.Point(409, 367)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 17
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmScheduleTask
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.CancelButton = Me.btnOK
        Me.ClientSize = New System.Drawing.Size(496, 397)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GroupBoxCreateTask)
        Me.Controls.Add(Me.GroupBoxTaskList)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmScheduleTask"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Schedule Task"
        Me.GroupBoxCreateTask.ResumeLayout(False)
        Me.GroupBoxCreateTask.PerformLayout()
        Me.GroupBoxTigger.ResumeLayout(False)
        Me.GroupBoxTigger.PerformLayout()
        Me.GroupBoxTaskList.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
