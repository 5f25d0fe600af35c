' Stand-in for the ID3 tag library (namespace Tags.ID3), which can't be had here: the members its
' callers use, handing the reading and writing of the tags on to TagLibSharp.
Imports System.Drawing
Imports System.IO
Imports TagLib

Namespace ID3
    Public Enum FrameFlags
        AllFlagsCleared = 0
    End Enum

    Public Enum TextEncodings
        Latin1 = StringType.Latin1
    End Enum

    ''' <summary>A file's ID3v1 and ID3v2 tags, read when made and written by Save.</summary>
    Public Class ID3Info
        Private ReadOnly file As TagLib.File
        Public ReadOnly Property ID3v1Info As ID3v1
        Public ReadOnly Property ID3v2Info As ID3v2

        Public Sub New(ByVal filePath As String, ByVal loadData As Boolean)
            file = TagLib.File.Create(filePath)
            _ID3v1Info = New ID3v1(file)
            _ID3v2Info = New ID3v2(file)
        End Sub

        ''' <summary>Writes both tags to the file, leaving out a tag whose HaveTag is False.</summary>
        Public Function Save() As Boolean
            ID3v2Info.StorePictures()
            If Not ID3v1Info.HaveTag Then file.RemoveTags(TagTypes.Id3v1)
            If Not ID3v2Info.HaveTag Then file.RemoveTags(TagTypes.Id3v2)
            file.Save()
            Return True
        End Function
    End Class

    Public Class ID3v1
        Private ReadOnly tag As TagLib.Id3v1.Tag
        Public Property HaveTag As Boolean

        Friend Sub New(ByVal file As TagLib.File)
            HaveTag = file.GetTag(TagTypes.Id3v1, False) IsNot Nothing
            tag = CType(file.GetTag(TagTypes.Id3v1, True), TagLib.Id3v1.Tag)
        End Sub

        Public Property Title As String
            Get
                Return If(tag.Title, "")
            End Get
            Set(ByVal value As String)
                tag.Title = value
            End Set
        End Property

        Public Property Artist As String
            Get
                Return If(tag.FirstPerformer, "")
            End Get
            Set(ByVal value As String)
                tag.Performers = {value}
            End Set
        End Property

        Public Property Album As String
            Get
                Return If(tag.Album, "")
            End Get
            Set(ByVal value As String)
                tag.Album = value
            End Set
        End Property

        Public Property Year As String
            Get
                Return If(tag.Year = 0, "", tag.Year.ToString())
            End Get
            Set(ByVal value As String)
                Dim number As UInteger = 0
                UInteger.TryParse(value, number)
                tag.Year = number
            End Set
        End Property

        ''' <summary>The genre's number in the ID3v1 list; 255 for none.</summary>
        Public Property Genre As Byte
            Get
                Return TagLib.Genres.AudioToIndex(tag.FirstGenre)
            End Get
            Set(ByVal value As Byte)
                Dim name As String = TagLib.Genres.IndexToAudio(value)
                tag.Genres = If(name Is Nothing, New String() {}, {name})
            End Set
        End Property

        Public Sub ClearAll()
            tag.Clear()
        End Sub
    End Class

    Public Class ID3v2
        Private ReadOnly tag As TagLib.Id3v2.Tag
        Public Property HaveTag As Boolean
        Public ReadOnly Property AttachedPictureFrames As New List(Of ID3v2Frames.BinaryFrames.AttachedPictureFrame)

        Friend Sub New(ByVal file As TagLib.File)
            HaveTag = file.GetTag(TagTypes.Id3v2, False) IsNot Nothing
            tag = CType(file.GetTag(TagTypes.Id3v2, True), TagLib.Id3v2.Tag)
            For Each picture As IPicture In tag.Pictures
                AttachedPictureFrames.Add(New ID3v2Frames.BinaryFrames.AttachedPictureFrame(picture))
            Next
        End Sub

        ''' <summary>The tag's version: 2.3 or 2.4 (Minor is the ID3v2 revision).</summary>
        Public ReadOnly Property Version As Version
            Get
                Return New Version(2, tag.Version)
            End Get
        End Property

        Public Function GetTextFrame(ByVal frameId As String) As String
            Return If(tag.GetTextAsString(Stored(frameId)), "")
        End Function

        ''' <summary>Sets a text frame; empty text removes it.</summary>
        Public Sub SetTextFrame(ByVal frameId As String, ByVal text As String)
            tag.SetTextFrame(Stored(frameId), text)
        End Sub

        ''' <summary>TagLib holds the ID3v2.3 year (TYER) as TDRC and writes it as TYER to a 2.3 tag.</summary>
        Private Shared Function Stored(ByVal frameId As String) As String
            Return If(frameId = "TYER", "TDRC", frameId)
        End Function

        Public Sub ClearAll()
            For Each frame As TagLib.Id3v2.Frame In tag.GetFrames().ToList()
                tag.RemoveFrame(frame)
            Next
            AttachedPictureFrames.Clear()
        End Sub

        Friend Sub StorePictures()
            tag.Pictures = AttachedPictureFrames.Select(Function(frame) frame.Data).ToArray()
        End Sub
    End Class
End Namespace

Namespace ID3.ID3v2Frames.BinaryFrames
    Public Class AttachedPictureFrame
        Public Enum PictureTypes
            Cover = PictureType.FrontCover
        End Enum

        Friend ReadOnly Data As IPicture

        Friend Sub New(ByVal data As IPicture)
            Me.Data = data
        End Sub

        Public Sub New(ByVal flags As FrameFlags, ByVal description As String, ByVal encoding As TextEncodings, ByVal mimeType As String, ByVal type As PictureTypes, ByVal data As MemoryStream)
            Me.Data = New TagLib.Picture(New ByteVector(data.ToArray())) With {.Description = description, .MimeType = mimeType, .Type = CType(type, PictureType)}
        End Sub

        Public ReadOnly Property Picture As Image
            Get
                Return Image.FromStream(New MemoryStream(Data.Data.Data))
            End Get
        End Property
    End Class
End Namespace
