' Turns a YouKu page address into per-format lists of segment download URLs. The id_ token in the
' address selects a JSON playlist. Its stream file ids, sizes and per-segment keys are gathered
' into ykInfo and ykSegInfo records. Each file id is decoded through a seed-driven character
' permutation and then combined with a generated session id into one URL per segment. All lists go
' into SegmentVideoUrls, and urlVideo is filled only when some format has a single segment.
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Class YouKu

  Public Shared Function getInfo(url As String) As VideoInfo
    Dim result As VideoInfo = New VideoInfo()
    Try
      Dim videoId = Tools.regGet(url, "id_[A-Za-z0-9]+").Replace("id_", "").Trim()
      ' Without an id_ token in the address nothing is fetched, and the result returns with
      ' neither a URL nor errInfo.
      If Not videoId = "" Then
        Dim media_info_url As String = String.Format("http://v.youku.com/player/getPlayList/VideoIDS/{0}", videoId)
        Dim videoList = EasyHttp.Send(media_info_url)

        Dim video_info As JObject = JObject.Parse(videoList)

        Dim title As String = video_info("data")(0)("title").ToString()
        Dim seed As String = video_info("data")(0)("seed").ToString()
        Dim logo As String = video_info("data")(0)("logo").ToString()

        Dim ykinfos As ykInfo() = Nothing
        Dim infonum As Integer = 0

        ' streamfileids is a JSON object turned into text with braces and quotes removed, roughly
        ' flv:12*3*,mp4:7*1*. The loop below splits it into one ykInfo per stream type.
        Dim streamfileids As String = video_info("data")(0)("streamfileids").ToString().Replace("{", "").Replace("}", "").Replace("""", "").Trim()
        If Not streamfileids = "" Then
          Dim streamfileidsInfos As String() = streamfileids.Split(",")
          If streamfileidsInfos.Length > 0 Then
            For Each s As String In streamfileidsInfos
              s = s.Trim()
              ' The array grows by one slot per entry; Preserve keeps the records already filled.
              ReDim Preserve ykinfos(infonum)
              ykinfos(infonum) = New ykInfo()
              With ykinfos(infonum)
                .streamType = s.Split(":")(0).Trim()
                .streamfileidsID = s.Split(":")(1).Trim()
              End With
              infonum += 1
            Next
          End If
        End If
        If Not ykinfos Is Nothing AndAlso ykinfos.Length > 0 Then
          For Each k In ykinfos
            ' Sizes and segment lists are looked up under the same stream type key read from
            ' streamfileids, so a type missing there throws and ends in errInfo.
            Dim streamsizes As String = video_info("data")(0)("streamsizes")(k.streamType).ToString()
            k.streamsizes = streamsizes
            Dim segs As ykSegInfo() = Nothing
            Dim segNum As Integer = 0
            Dim segInfos = video_info("data")(0)("segs")(k.streamType)
            For Each item In segInfos.Children()
              Dim no As String = item("no").ToString()
              Dim size As String = item("size").ToString()
              Dim seconds As String = item("seconds").ToString()
              Dim kk As String = item("k").ToString()
              Dim k2 As String = item("k2").ToString()

              ReDim Preserve segs(segNum)
              segs(segNum) = New ykSegInfo()
              segs(segNum).no = no
              segs(segNum).size = size
              segs(segNum).seconds = seconds
              segs(segNum).k = kk
              segs(segNum).k2 = k2

              segNum += 1
            Next
            k.segs = segs
          Next
        End If


        Dim sid As String = _gen_sid()
        Dim FileFormatInfos As VideoInfo.VideoSegments() = Nothing
        Dim FileFormatNum As Integer = 0
        For Each k In ykinfos
          Dim format As String = "flv"
          ReDim Preserve FileFormatInfos(FileFormatNum)
          FileFormatInfos(FileFormatNum) = New VideoInfo.VideoSegments()
          FileFormatInfos(FileFormatNum).format = k.streamType
          FileFormatInfos(FileFormatNum).size = k.streamsizes
          Dim segsUrls As ArrayList = New ArrayList()
          If k.streamType = "mp4" Then
            format = "mp4"
          End If
          ' The decoded file id is shared by every segment of this stream; only its characters at
          ' positions 8 and 9 change per segment.
          Dim fileid As String = _get_file_id(k.streamfileidsID, seed)
          For Each seg In k.segs
            Dim no As Integer = seg.no
            Dim segKey As String = seg.k
            ' The segment number goes in as two uppercase hex digits, so no 11 gives 0B and the id
            ' keeps its length.
            Dim newFileId = String.Format("{0}{1:X02}{2}", fileid.Substring(0, 8), no, fileid.Substring(10))
            ' Every segment URL from one call carries the same sid with the segment number
            ' appended. The st part is mp4 only for the mp4 stream type and flv otherwise.
            Dim segUrl = String.Format("http://f.youku.com/player/getFlvPath/sid/{0}_{1:X02}/st/{4}/fileid/{2}?k={3}", sid, no, newFileId, segKey, format)
            segsUrls.Add(segUrl)
          Next
          FileFormatInfos(FileFormatNum).videoUrls = segsUrls
          FileFormatNum += 1
        Next

        If Not title = "" Then
          result.Title = title
        End If
        If Not logo = "" Then
          result.urlImage = logo
          result.Image = Tools.GetImage(logo)
        End If

        result.SegmentVideoUrls = FileFormatInfos

        ' Keeps the first entry, in FileFormatInfos order, whose format is h2, mp4 or flv and
        ' which has exactly one URL. Exit For leaves only the inner loop, so the empty check is
        ' what prevents later overwrites.
        For Each fileformat In FileFormatInfos
          Dim fms As String() = {"h2", "mp4", "flv"}
          For Each fm In fms
            If result.urlVideo = "" Then
              If fileformat.format = fm AndAlso fileformat.videoUrls.Count = 1 Then
                result.urlVideo = fileformat.videoUrls(0)
                Exit For
              End If
            End If
          Next
        Next

        Return result
      End If
    Catch ex As Exception
      result.errInfo = "Excepion:" + ex.Message
    End Try
    Return result
  End Function


  Private Class ykSegInfo
    Public Sub New()
    End Sub
    Public Property no As String = ""
    Public Property size As UInt32 = 0
    Public Property seconds As UInt32 = 0
    Public Property k As String = ""
    Public Property k2 As String = ""
  End Class


  Private Class ykInfo
    Public Sub New()
    End Sub
    Public Property streamType As String = "mp4"
    Public Property streamsizes As UInt32 = 0
    Public Property streamfileidsID As String = ""
    Public Property segs As ykSegInfo() = Nothing
  End Class


  ''' <summary>
  ''' 以key value 的形式从字串中缓存信息
  ''' </summary>
  Private Shared Function getVideoFormats(supported_format As String) As Hashtable
    ' Each comma-separated item must contain a colon. An item without one fails on the index, and
    ' a repeated key makes Hashtable.Add throw.
    Dim result As Hashtable = New Hashtable()
    If Not supported_format = "" Then
      Dim itemStr As String() = supported_format.Split(",")
      If (itemStr.Length > 0) Then
        For Each t As String In itemStr
          t = t.Trim()
          result.Add(t.Split(":")(0).Trim(), t.Split(":")(1).Trim())
        Next
      End If
    End If
    Return result
  End Function

  ''' <summary>
  ''' Concatenates the current epoch time times 1000 with one number from 1000 to 1997 and one from
  ''' 1000 to 9998, since the upper bound of Random.Next is exclusive.
  ''' </summary>
  Private Shared Function _gen_sid()
    Dim nowEpoch As UInt64 = Tools.DateTimeToEpoch(Now)
    Dim sid As Double
    Dim rnd1 As Integer
    Dim rnd2 As Integer
    sid = Convert.ToDouble(nowEpoch * 1000)
    Dim r As Random = New Random()
    rnd1 = r.Next(1000, 1998)
    r = New Random()
    rnd2 = r.Next(1000, 9999)
    Return String.Format("{0}{1}{2}", sid, rnd1, rnd2)
  End Function

  ''' <summary>
  ''' Each '*'-separated number in fileid indexes the permuted alphabet, so "3*0*" yields mixed(3)
  ''' then mixed(0); the empty piece after a trailing star is skipped.
  ''' </summary>
  Private Shared Function _get_file_id(fileid As String, seed As String) As String
    Dim mixed As Char() = _get_file_ID_mix_string(seed).ToCharArray()
    Dim ids As String() = fileid.Split("*")
    Dim realid As StringBuilder = New StringBuilder()
    For Each i In ids
      If Not i = "" Then
        realid.Append(mixed(Int(i)))
      End If
    Next
    Return realid.ToString()
  End Function

  Private Shared Function _get_file_ID_mix_string(randomSeed As String) As String
    Dim mixed As String = ""
    Dim source As String = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ/\:._-1234567890"
    Dim seed As Integer = source.Length
    Dim index As Integer
    Dim mixedChar As Double
    ' Each pass advances the seed, scales it to a position in the remaining alphabet, and removes
    ' the chosen character, so the result is a permutation of source. With seed 1, (211+30031) mod
    ' 65536 = 30242, and 30242/65536 ≈ 0.4615. Multiplied by 68 that is about 31.38, so index 31
    ' picks 'F'.
    For i As Integer = 0 To seed - 1
      mixedChar = 0
      ' randomSeed is a string, so this arithmetic converts it to a number and stores the new seed
      ' back as text.
      randomSeed = (randomSeed * 211 + 30031) Mod 65536
      mixedChar = randomSeed / 65536
      index = Convert.ToInt32(mixedChar * Convert.ToDouble(source.Length) * 1000) \ 1000
      mixed = mixed & source.Substring(index, 1)
      If index = 0 Then
        source = source.Substring(1, source.Length - 1)
      Else If index = source.Length Then
        source = source.Substring(0, source.Length - 1)
      Else
        source = source.Substring(0, index) + source.Substring(index + 1, source.Length - index - 1)
      End If
    Next
    Return mixed
  End Function

  ''' <summary>
  ''' Returns the integers 0 through len inclusive, which is len + 1 items.
  ''' </summary>
  Private Shared Function range(len As Integer) As ArrayList
    Dim rangeAry As ArrayList = New ArrayList()
    For i As Integer = 0 To len
      rangeAry.Add(i)
    Next
    Return rangeAry
  End Function


End Class
