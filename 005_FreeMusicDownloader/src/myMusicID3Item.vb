Imports ElmeRen

''' <summary>
''' An MP3 or AAC file in the batch tag identifier: its tags as read from the file, and after
''' identification (by the recognition service) the tags found, written into the file. A row
''' comes unticked; the user ticks those to identify.
''' </summary>
Public Class myMusicID3Item
    Inherits ListViewItem

    Public Enum actionStatus
        waiting
        identifying
        success
        notFound
        [error]
    End Enum

    Public Event onIdentifyCompleted(ByVal item As myMusicID3Item)
    Public Event onCheckedStatusChanged()

    Private _status As actionStatus = actionStatus.waiting
    Private stopped As Boolean = False

    Public Sub New(ByVal file As String)
        MyBase.New(IO.Path.GetFileName(file))
        fullName = file
        For i As Integer = 1 To 6
            SubItems.Add("")
        Next
        canAdded = IO.File.Exists(file) AndAlso Array.IndexOf(New String() {".mp3", ".aac"}, IO.Path.GetExtension(file).ToLower()) >= 0
        If Not canAdded Then Return
        SubItems(1).Text = MediaInfo.getMediaInfo(file).duration
        Tags = AudioIdentify.get_tags_from_File(file)
        ShowTags()
    End Sub

    Public ReadOnly Property fullName As String
    ''' <summary>
    ''' The file is there and is of a kind whose tags can be written.
    ''' </summary>
    Public ReadOnly Property canAdded As Boolean
    Public Property Tags As GNTags = Nothing
    Public Property isIdentifying As Boolean = False

    Public Property Status As actionStatus
        Get
            Return _status
        End Get
        Set(ByVal value As actionStatus)
            _status = value
            Select Case value
                Case actionStatus.identifying
                    ImageKey = "loading0.png"
                Case actionStatus.success
                    ImageKey = "statusSuccess.png"
                Case actionStatus.notFound
                    ImageKey = "statusWarning.png"
                Case actionStatus.error
                    ImageKey = "statusError.png"
                Case Else
                    ImageKey = ""
            End Select
        End Set
    End Property

    Private Sub ShowTags()
        If Tags Is Nothing Then Return
        SubItems(2).Text = Tags.m_artist
        SubItems(3).Text = Tags.m_albumTitle
        SubItems(4).Text = Tags.m_title
        SubItems(5).Text = Tags.m_genre
        SubItems(6).Text = Tags.m_year
    End Sub

    ''' <summary>
    ''' Identifies the music and writes the tags found into the file; runs to its end on the
    ''' caller's thread. A success unticks the row.
    ''' </summary>
    Public Sub startIdentify()
        stopped = False
        isIdentifying = True
        Status = actionStatus.identifying
        Dim message As String = ""
        Dim found As GNTags = AudioIdentify.get_tags_from_Gracenote(fullName, message)
        If stopped Then
            Status = actionStatus.waiting
        ElseIf found Is Nothing Then
            Tools.Log(message)
            Status = actionStatus.error
        ElseIf found.m_title & found.m_artist & found.m_albumTitle & found.m_year = "" Then
            ' The service knows no song that sounds like this one.
            Status = actionStatus.notFound
        ElseIf AudioIdentify.write_tags_to_file(fullName, found, message) Then
            Tags = found
            ShowTags()
            Status = actionStatus.success
            Checked = False
            RaiseEvent onCheckedStatusChanged()
        Else
            Tools.Log(message)
            Status = actionStatus.error
        End If
        isIdentifying = False
        RaiseEvent onIdentifyCompleted(Me)
    End Sub

    ''' <summary>
    ''' Drops the result of an identification under way: nothing is written.
    ''' </summary>
    Public Sub stopIdentify()
        stopped = True
    End Sub
End Class
