''' <summary>
''' A schedule task as a row: name, start, length and whether to shut down after it.
''' </summary>
Public Class clsListviewitemTasklist
    Inherits ListViewItem

    Public Sub New(ByVal task As ScheduleTasks.clsTasks)
        MyBase.New(task.name)
        Me.Task = task
        SubItems.Add(task.start_time.ToString())
        SubItems.Add(Tools.GetDuration(task.duration))
        SubItems.Add(If(task.shutdown, Lang.btnYes, Lang.btnNo))
    End Sub

    Public ReadOnly Property Task As ScheduleTasks.clsTasks
End Class
