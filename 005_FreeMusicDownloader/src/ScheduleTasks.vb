' Stores scheduled tasks in an XML file under the user's application-data folder. Each task has a
' name, a start time, a duration and a shutdown flag. LoadTask reads the file into the shared
' Tasks array and keeps only tasks whose start is still in the future. SaveTask overwrites the
' file with a given array. Dates are written and parsed in the current culture's default format,
' so saving and loading must use the same culture.
Imports System.Xml

Public Class ScheduleTasks
    Public Class clsTasks
        Public Property name As String = ""
        Public Property start_time As DateTime
        Public Property duration As Long
        Public Property shutdown As Boolean = False
    End Class
    Private Shared task_path As String = Config.UserAppDataPath & "\ScheduleTasks.xml"
    Public Shared Tasks As clsTasks() = Nothing
    Public Shared CurrentRunningTask As clsTasks = Nothing

    Public Enum enumTaskAction As Integer
        FromSystemSound = 0
        FromMicrophone = 1
    End Enum

    Public Shared Sub LoadTask()
        Try
            If IO.File.Exists(task_path) Then
                Dim xmlDoc As New XmlDocument()
                xmlDoc.Load(task_path)
                Dim XmlNodes As XmlNodeList = xmlDoc.SelectNodes("/Tasks/task")
                Dim k As Integer = 0
                For i = 0 To XmlNodes.Count - 1
                    Dim NodeValue As String = XmlNodes(i).Attributes("start").Value.Trim
                    Dim start_time As DateTime = DateTime.Parse(NodeValue)
                    ' Seconds from now until the start, used only as a filter; zero or less means
                    ' the start has passed.
                    Dim duration As Long = DateDiff(DateInterval.Second, Now, start_time)
                    If duration > 0 Then
                        ' Grows the shared array by one slot for each kept task; if no task
                        ' qualifies, Tasks is left as it was.
                        ReDim Preserve Tasks(k)
                        Tasks(k) = New clsTasks
                        With Tasks(k)
                            .name = XmlNodes(i).Attributes("name").Value.Trim
                            .shutdown = CBool(XmlNodes(i).Attributes("shutdown").Value.Trim)
                            .duration = CLng(XmlNodes(i).Attributes("duration").Value.Trim)
                            .start_time = start_time
                        End With
                        k += 1
                    End If
                Next
            End If
        Catch ex As Exception
            ' A bad date or a missing attribute stops the rest of the load, keeps the tasks
            ' already added, and is only logged.
            Tools.Log(ex.ToString)
        End Try
    End Sub

    Public Shared Sub SaveTask(tasks() As clsTasks)
        If Not tasks Is Nothing Then
            Dim str As String = ""
            For Each task In tasks
                ' Only the name is XML-escaped; the Boolean is written as True or False, which
                ' CBool reads back.
                Dim s As String = vbTab & "<task name=""" & Tools.XML.Encode(task.name) & """ start=""" & task.start_time.ToString & """ duration=""" & task.duration & """ shutdown=""" & task.shutdown & """ />"
                str &= s & vbCrLf
            Next
            str = "<Tasks>" & vbCrLf & str & "</Tasks>"
            IO.File.WriteAllText(task_path, str, System.Text.Encoding.UTF8)
        Else
            Dim str = "<Tasks></Tasks>"
            IO.File.WriteAllText(task_path, str, System.Text.Encoding.UTF8)
        End If
    End Sub
End Class
