Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.IO
Imports System.Xml
Imports System.Threading
Imports Tags
Imports System.Runtime.InteropServices
Imports Tags.ID3
Imports Tags.ID3.ID3v2Frames.BinaryFrames

''' <summary>
''' Identifies audio files through a native recognition library and reads, writes and clears their
''' ID3 tags. License entries (client ID, tag and license text) come from a Base64-encoded XML file
''' under the user's application data, or from an embedded resource when that file is absent or
''' unreadable, and are parsed into a shared array. The first initialisation also starts a
''' background refresh that may rewrite that file and rebuild the array. get_tags_from_Gracenote
''' converts the input to WAV, probes several seek offsets with a randomly chosen license entry
''' until one yields text, and hands back a temp cover-art path. get_tags_from_File reads ID3v2 and
''' fills gaps from ID3v1, while write_tags_to_file and clear_tags_from_file rewrite both tag
''' versions of MP3 or AAC files and raise eventID3TagsChanged after a successful save.
''' </summary>
Public Class AudioIdentify
    ''' <summary>
    ''' Raised only after a tag save succeeds: write_tags_to_file passes the tag it wrote, while
    ''' clear_tags_from_file passes Nothing so handlers can treat it as tags removed.
    ''' </summary>
    Public Shared Event eventID3TagsChanged(ByVal [file] As String, ByVal tag As GNTags)

    ''' <summary>
    ''' Application.UserAppDataPath ends in company, product and version folders; the two GetParent
    ''' calls drop the version and product levels, so the license file sits in the company-level
    ''' folder and is shared by every version.
    ''' </summary>
    Private Shared Property UserAppDataPath As String = System.IO.Directory.GetParent(System.IO.Directory.GetParent(System.Windows.Forms.Application.UserAppDataPath).ToString()).ToString()
    ''' <summary>
    ''' Stays Nothing until initGracenoteInfos accepts at least one complete item; getGracenoteInfo
    ''' relies on that Nothing to signal that no license is available.
    ''' </summary>
    Private Shared Property GracenoteInfos As GracenoteInfo() = Nothing
    ''' <summary>
    ''' Zero means not read yet or unreadable; the property below caches only positive values, so a
    ''' missing or non-numeric version is read again on every access.
    ''' </summary>
    Private Shared _GracenoteLicenseVersionID As Integer = 0

    ''' <summary>
    ''' Prefers the downloaded license file, which holds Base64 text of the XML; if it is absent or
    ''' fails to decode or parse, the embedded resource is loaded instead.
    ''' </summary>
    Private Shared Function getGNLicenseXMLDocument() As XmlDocument
        Dim xmlDoc As New XmlDocument
        ' Turns off resolution of external DTDs and entities, so loading reads only the given
        ' stream.
        xmlDoc.XmlResolver = Nothing
        If File.Exists(GracenoteLicensePath) Then
            Try
                xmlDoc.Load(Tools.GetStreamFromString(Tools.Base64.Decoder(File.ReadAllText(GracenoteLicensePath))))
            Catch ex As Exception
                xmlDoc.Load(Tools.GetResource("ZenvitorGNLicense.xml"))
            End Try
        Else
            xmlDoc.Load(Tools.GetResource("ZenvitorGNLicense.xml"))
        End If

        Return xmlDoc
    End Function

    Public Shared ReadOnly Property GracenoteLicenseVersionID As Integer
        Get
            If _GracenoteLicenseVersionID > 0 Then
                Return _GracenoteLicenseVersionID
            End If

            Dim xmlDoc = getGNLicenseXMLDocument()
            Try
                ' Reads the version attribute on the root element; a missing element or attribute
                ' throws, the exception is swallowed and 0 is returned.
                Dim vID As String = xmlDoc.SelectSingleNode("Zenvitor").Attributes("version").Value
                ' For example version="7" caches 7, while "" or "abc" leaves 0, which also keeps
                ' initGracenoteInfos from starting the server refresh.
                If vID <> "" AndAlso IsNumeric(vID) Then
                    _GracenoteLicenseVersionID = CInt(vID)
                    Return _GracenoteLicenseVersionID
                End If
            Catch ex As Exception
            End Try

            Return _GracenoteLicenseVersionID
        End Get
    End Property

    Public Shared ReadOnly Property GracenoteLicensePath() As String
        Get
            ' The file has no extension; _updateGracenoteLicenseFromServer writes it and
            ' getGNLicenseXMLDocument reads it.
            Return String.Format("{0}\ZenvitorGNLicense", UserAppDataPath)
        End Get
    End Property

    ''' <summary>
    ''' Reads the whole stream as text using StreamReader's default encoding detection.
    ''' </summary>
    Private Shared Function GetStringFromStream(ByVal stream As Stream) As String
        Dim r As StreamReader = New StreamReader(stream)
        Dim content As String = r.ReadToEnd()
        Return content
    End Function

    ''' <summary>
    ''' get_tags_from_Gracenote calls this with no argument before every identification, while the
    ''' background updater calls it with True after storing a newer license.
    ''' </summary>
    Public Shared Sub initGracenoteInfos(Optional reInitialize As Boolean = False)
        ' Only the first initialisation with a known positive version triggers a refresh; the
        ' refresh runs on its own thread, so the parse below still uses whatever license is on
        ' disk now.
        If GracenoteInfos Is Nothing AndAlso Not reInitialize AndAlso GracenoteLicenseVersionID > 0 Then
            updateGracenoteLicenseFromServer()
        End If

        ' Without reInitialize, an already populated array is kept and the XML is not parsed
        ' again.
        If GracenoteInfos Is Nothing OrElse reInitialize Then
            Dim xmlDoc = getGNLicenseXMLDocument()
            Dim items As XmlNodeList = xmlDoc.SelectNodes("/Zenvitor/item")
            Dim count As Integer = 0
            Dim infoItem As GracenoteInfo
            For Each item As XmlNode In items
                infoItem = New GracenoteInfo
                ' An item lacking the clientID or clientTag attribute, or a license child, throws
                ' here and the exception propagates to the caller.
                infoItem.clientID = item.Attributes("clientID").Value.Trim()
                infoItem.clientTag = item.Attributes("clientTag").Value.Trim()
                ' VB string literals have no escape sequences, so the suffix is the two characters
                ' backslash and zero and the license text is never empty; only clientID and
                ' clientTag decide the test below.
                infoItem.clientLicenseData = item.Item("license").InnerText.Trim() & "\0"
                If infoItem.clientID <> "" AndAlso infoItem.clientTag <> "" AndAlso infoItem.clientLicenseData <> "" Then
                    ' Grows the shared array by one slot per accepted item, so three valid items
                    ' give sizes 1, 2 and 3. On reinitialisation the first ReDim Preserve to index
                    ' 0 cuts the old array down to its first slot, which is then overwritten, so
                    ' the result holds only the new items; if no item is accepted the old array
                    ' stays as it was.
                    Dim geninfo() As GracenoteInfo = AudioIdentify.GracenoteInfos
                    ReDim Preserve geninfo(count)
                    AudioIdentify.GracenoteInfos = geninfo
                    AudioIdentify.GracenoteInfos(count) = infoItem
                    count += 1
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns at once; the download, checks and file write happen on a new thread, and every
    ''' failure there is swallowed.
    ''' </summary>
    Public Shared Sub updateGracenoteLicenseFromServer()
        Dim worker As New Thread(AddressOf _updateGracenoteLicenseFromServer)
        worker.Start()
    End Sub

    Private Shared Sub _updateGracenoteLicenseFromServer()
        Try
            ' Sends the current version number so the server can report whether a newer license
            ' exists.
            Dim url As String = String.Format("http://support.vendor.example/update/gn-license.php?ver={0}", GracenoteLicenseVersionID)
            Dim response As String = EasyHttp.Send(url, "", EasyHttp.HTTPMethod.HTTP_GET, "").Trim()
            Dim latestStr As String = ""
            ' Three reply forms are handled: "redirect={url}" fetches the payload from that
            ' address, "updates={payload}" carries it inline, and "latest=" or anything else means
            ' no update. regGet takes the first brace-delimited block, matched non-greedily, and
            ' the braces are then stripped.
            If response.StartsWith("redirect=") Then
                Dim redirect = Tools.regGet(response, "\{[\s\S]+?\}").Replace("{", "").Replace("}", "")
                If redirect <> "" Then
                    latestStr = EasyHttp.Send(redirect, "", EasyHttp.HTTPMethod.HTTP_GET, "")
                End If
            ElseIf response.StartsWith("updates=") Then
                'response = updates={very large string}
                latestStr = Tools.regGet(response, "\{[\s\S]+?\}").Replace("{", "").Replace("}", "")
            ElseIf response.StartsWith("latest=") Then
                latestStr = ""
            End If

            If latestStr <> "" Then
                ' The payload is Base64 XML; it must contain the root element's opening and
                ' closing tags, parse, and hold at least one item before it replaces the stored
                ' file.
                Dim xmlStr As String = Tools.Base64.Decoder(latestStr)
                If xmlStr.Contains("<Zenvitor") AndAlso xmlStr.Contains("</Zenvitor>") Then
                    Try
                        Dim xmlDoc As New XmlDocument
                        xmlDoc.XmlResolver = Nothing
                        xmlDoc.Load(Tools.GetStreamFromString(xmlStr))
                        Dim items As XmlNodeList = xmlDoc.SelectNodes("/Zenvitor/item")
                        If items.Count > 0 Then
                            ' Stores the still-encoded text, the same form getGNLicenseXMLDocument
                            ' decodes, then rebuilds GracenoteInfos from it.
                            System.IO.File.WriteAllText(GracenoteLicensePath, latestStr)
                            initGracenoteInfos(True)
                        End If
                    Catch ex As Exception
                    End Try
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Picks one entry uniformly at random to spread lookups across license entries; Random.Next
    ''' excludes its upper bound, so three entries give index 0, 1 or 2. Returns Nothing when no
    ''' license was loaded.
    ''' </summary>
    Private Shared Function getGracenoteInfo() As GracenoteInfo
        If GracenoteInfos IsNot Nothing Then
            Dim rnd As New Random
            Dim i As Integer = rnd.Next(0, GracenoteInfos.Length)
            Return GracenoteInfos(i)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Cleanup never deletes the input file, even when the WAV path equals it. Empty paths are
    ''' skipped, and delete errors are ignored so cleanup cannot replace the function's own result
    ''' with an exception.
    ''' </summary>
    Private Shared Sub deleteTempFiles(ByVal filePath As String, ByVal wavPath As String, ByVal coverPath As String)
        Try
            If wavPath <> "" AndAlso wavPath <> filePath AndAlso File.Exists(wavPath) Then File.Delete(wavPath)
        Catch ex As Exception
        End Try
        Try
            If coverPath <> "" AndAlso File.Exists(coverPath) Then File.Delete(coverPath)
        Catch ex As Exception
        End Try
    End Sub

    '返回音乐的标签信息
    '如果出现异常返回 null
    Public Shared Function get_tags_from_Gracenote(ByVal filePath As String, ByRef errorMessage As String) As GNTags
        ' Both temp paths start empty so the catch block's cleanup is harmless if a failure comes
        ' before they are set. The method returns Nothing on any error, or an empty GNTags with a
        ' message when the audio is under 3 seconds. Otherwise it returns the decoded fields plus
        ' the cover temp path, which the caller must delete.
        Dim tempCoverArtImgPath As String = ""
        Dim wav_path As String = ""
        Try
            initGracenoteInfos()

            ' Fixed 255-byte buffers for the native call; they are reused for every seek attempt
            ' and decoded as UTF-8 with NUL padding removed.
            Dim m_albumTitle As Byte() = New Byte(254) {}
            Dim m_albumLabel As Byte() = New Byte(254) {}
            Dim m_trackTitle As Byte() = New Byte(254) {}
            Dim m_artist As Byte() = New Byte(254) {}
            Dim m_yearInfo As Byte() = New Byte(254) {}
            Dim m_genre As Byte() = New Byte(254) {}
            ' GetTempFileName already creates a zero-byte file, which is why every failure path
            ' deletes it and why write_tags_to_file skips an empty cover file.
            tempCoverArtImgPath = Path.GetTempFileName()
            wav_path = AudioHelp.get_wav_from_any_file(filePath, errorMessage)
            ' A non-empty message after conversion means the conversion failed.
            If errorMessage <> "" Then
                deleteTempFiles(filePath, wav_path, tempCoverArtImgPath)
                Return Nothing
            End If
            If wav_path <> "" AndAlso File.Exists(wav_path) Then
                Dim duration = AudioHelp.getDuration(wav_path)
                ' Falls back to the native library's duration reader when AudioHelp reports 0.
                If duration = 0 Then
                    duration = GetDuration(wav_path)
                End If

                Dim tryTimes As Integer = 0
                Dim rlt As New GNTags
                ' Shorter clips are rejected; unlike the other failures, this returns an empty
                ' non-Nothing result.
                If duration < 3 Then
                    errorMessage = "duration is incorrect"
                    deleteTempFiles(filePath, wav_path, tempCoverArtImgPath)
                    Return rlt
                End If
                Dim aryIdxs() As Integer
                Dim aryIdxCount As Integer = 0
                ' Chooses start offsets in seconds. Above 30 s the clip is split into about five
                ' steps: 100 s gives step 20 and offsets 0, 20, 40, 60, 80, while 33 s gives 33/5
                ' = 6.6, rounded to 7, and offsets 0, 7, 14, 21, 28. Up to 30 s the offsets are 6
                ' s apart: 20 s gives 0, 6, 12, 18, and 3 s gives only 0.
                If duration > 30 Then
                    Dim seekStep As Integer = duration / 5
                    For seekIdx As Integer = 0 To duration - 1 Step seekStep
                        ReDim Preserve aryIdxs(aryIdxCount)
                        aryIdxs(aryIdxCount) = seekIdx
                        aryIdxCount += 1
                    Next
                Else
                    For seekIdx As Integer = 0 To duration - 1 Step 6
                        ReDim Preserve aryIdxs(aryIdxCount)
                        aryIdxs(aryIdxCount) = seekIdx
                        aryIdxCount += 1
                    Next
                End If

                ' Each attempt draws a fresh license entry. Any non-empty album, title, artist or
                ' year ends the search; genre alone does not, and the loop also stops after six
                ' empty attempts.
                For Each seekIdx As Integer In aryIdxs
                    Dim geninfo = getGracenoteInfo()
                    If geninfo IsNot Nothing Then
                        Dim result As Short = GetTags(wav_path, geninfo.clientID, geninfo.clientTag, geninfo.clientLicenseData, m_albumTitle, m_albumLabel, m_trackTitle, m_artist, m_yearInfo, m_genre, seekIdx, tempCoverArtImgPath)
                        rlt.m_albumTitle = System.Text.Encoding.UTF8.GetString(m_albumTitle).Replace(vbNullChar, "")
                        rlt.m_title = System.Text.Encoding.UTF8.GetString(m_trackTitle).Replace(vbNullChar, "")
                        rlt.m_artist = System.Text.Encoding.UTF8.GetString(m_artist).Replace(vbNullChar, "")
                        rlt.m_year = System.Text.Encoding.UTF8.GetString(m_yearInfo).Replace(vbNullChar, "")
                        rlt.m_genre = System.Text.Encoding.UTF8.GetString(m_genre).Replace(vbNullChar, "")
                        ' Overwritten on every attempt, so once a lookup has run the message is
                        ' this status line, not an error.
                        errorMessage = String.Format("* Identifying with clientID: {0} *", geninfo.clientID)
                        If rlt.m_albumTitle.Length > 0 OrElse rlt.m_title.Length > 0 OrElse rlt.m_artist.Length > 0 OrElse rlt.m_year.Length > 0 Then
                            Exit For
                        Else
                            tryTimes += 1
                            If tryTimes > 5 Then
                                Exit For
                            End If
                        End If
                    Else
                        ' Reached when no complete license item was loaded.
                        errorMessage = "GracenoteInfo is nothing"
                        deleteTempFiles(filePath, wav_path, tempCoverArtImgPath)
                        Return Nothing
                    End If
                Next
                rlt.m_coverArtImgPath = tempCoverArtImgPath
                ' The cover file is the caller's now; only the converted WAV goes.
                deleteTempFiles(filePath, wav_path, "")
                Return rlt
            Else
                ' Conversion reported no error but produced no file.
                errorMessage = "wav path is null"
                deleteTempFiles(filePath, wav_path, tempCoverArtImgPath)
                Return Nothing
            End If
        Catch ex As Exception
            ' Any exception, including one from license parsing, ends in Nothing with the
            ' exception's message.
            errorMessage = ex.Message
            deleteTempFiles(filePath, wav_path, tempCoverArtImgPath)
            Return Nothing
        End Try
    End Function


    ' The recognition service's Windows DLLs are reached through their stand-in, stubs/GNWrapper.
    Private Shared Function GetTags(ByVal filePath As String, ByVal clientId As String, _
                                    ByVal clientIdTag As String, ByVal license_data As String, _
                                    ByVal albumTitle As Byte(), ByVal albumLabel As Byte(), _
                                    ByVal trackTitle As Byte(), ByVal artist As Byte(), _
                                    ByVal yearInfo As Byte(), ByVal gener As Byte(), _
                                    ByVal seekIdx As Integer, ByVal coverartPath As String) As Integer
        ' Passes every argument through unchanged. Arrays are reference types, so the callee can
        ' write into the same buffers that get_tags_from_Gracenote decodes after the call.
        Return GNWrapper.Recognition.GetTags(filePath, clientId, clientIdTag, license_data, albumTitle, albumLabel, trackTitle, artist, yearInfo, gener, seekIdx, coverartPath)
    End Function

    Private Shared Function GetDuration(ByVal filePath As String) As Integer
        ' Used only when AudioHelp.getDuration returns 0.
        Return GNWrapper.Recognition.GetDuration(filePath)
    End Function

    ' ReSharper disable once InconsistentNaming
    Public Shared Function get_tags_from_File(ByVal filePath As String) As GNTags
        ' Never returns Nothing: every failure is swallowed, so an unreadable file yields a GNTags
        ' with nothing filled in.
        Dim rlt As New GNTags
        Try
            Dim tagInfo As New ID3.ID3Info(filePath, True)
            'id3v2
            Try
                Dim id3frame As ID3v2 = tagInfo.ID3v2Info
                If id3frame.HaveTag Then
                    Try
                        ' Only the first embedded picture is used, whatever its picture type.
                        If id3frame.AttachedPictureFrames.Count > 0 Then
                            Dim attachedPicture As AttachedPictureFrame = id3frame.AttachedPictureFrames.Item(0)
                            rlt.m_coverImage = attachedPicture.Picture
                        End If
                    Catch ex As Exception
                    End Try
                    rlt.m_title = id3frame.GetTextFrame("TIT2")
                    rlt.m_artist = id3frame.GetTextFrame("TPE1")
                    ' Falls back to the album-artist frame when the lead-artist frame is empty.
                    If rlt.m_artist = "" Then
                        rlt.m_artist = id3frame.GetTextFrame("TPE2")
                    End If
                    rlt.m_albumTitle = id3frame.GetTextFrame("TALB")
                    rlt.m_year = id3frame.GetTextFrame("TYER")
                    rlt.m_genre = id3frame.GetTextFrame("TCON")
                End If
                id3frame = Nothing
            Catch ex As Exception
            End Try

            'id3v1
            Try
                Dim v1Tag As ID3v1 = tagInfo.ID3v1Info
                If v1Tag.HaveTag Then
                    ' ID3v1 only fills fields that ID3v2 left empty, so ID3v2 values take
                    ' priority.
                    If rlt.m_title = "" Then
                        rlt.m_title = v1Tag.Title
                    End If
                    If rlt.m_artist = "" Then
                        rlt.m_artist = v1Tag.Artist
                    End If
                    If rlt.m_albumTitle = "" Then
                        rlt.m_albumTitle = v1Tag.Album
                    End If
                    If rlt.m_year = "" Then
                        rlt.m_year = v1Tag.Year
                    End If
                    If rlt.m_genre = "" Then
                        ' A Byte's ToString is never empty, so the genre becomes the numeric code
                        ' as text, such as "17", not a genre name.
                        Dim genre As Byte = v1Tag.Genre
                        If genre.ToString() <> "" Then
                            rlt.m_genre = v1Tag.Genre.ToString()
                        End If
                    End If
                End If
                v1Tag = Nothing
            Catch ex As Exception
            End Try

            tagInfo = Nothing
        Catch ex As Exception
            Dim str As String = ex.ToString()
        End Try

        Return rlt
    End Function

    ''' <summary>
    ''' Looks up the extension's key under HKEY_CLASSES_ROOT and returns its Content Type value; an
    ''' unregistered extension gives "".
    ''' </summary>
    Private Shared Function GetMIMEType(ByVal fileName As String) As String
        Dim mime As String = ""
        Dim fileExtension As String = Path.GetExtension(fileName)
        Dim regkey As Microsoft.Win32.RegistryKey
        regkey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(fileExtension)

        If regkey Is Nothing Then
            Return ""
        End If
        mime = regkey.GetValue("Content Type").ToString()
        Return mime
    End Function


    ''' <summary>
    ''' Scales the image so its longer side becomes 300 while keeping the aspect ratio: 600x400
    ''' gives factor 2 and 300x200, and 400x1000 gives factor 3.33 and 120x300. An image already
    ''' within 300x300 comes back as the same instance, which write_tags_to_file relies on when
    ''' deciding whether to dispose.
    ''' </summary>
    Private Shared Function correctMusicCoverImage(ByVal imgToResize As Image) As Image
        Dim maxSize As Integer = 300
        If imgToResize.Width <= maxSize AndAlso imgToResize.Height <= maxSize Then
            Return imgToResize
        End If

        Dim sourceWidth As Integer = imgToResize.Width
        Dim sourceHeight As Integer = imgToResize.Height

        Dim nPercent As Double = 1
        If sourceWidth > sourceHeight Then
            nPercent = CDbl(sourceWidth) / CDbl(maxSize)
        Else
            nPercent = CDbl(sourceHeight) / CDbl(maxSize)
        End If
        Dim destWidth As Integer = sourceWidth / nPercent
        Dim destHeight As Integer = sourceHeight / nPercent
        Return New Bitmap(imgToResize, New Size(destWidth, destHeight))
    End Function

    ' ReSharper disable once InconsistentNaming
    Private Shared Function lessThan30(ByVal [content] As String) As String
        ' Keeps ID3v1 text within its 30-byte fields: a 45-character or exactly 30-character
        ' string becomes its first 28 characters, while a 29-character string is unchanged.
        If content.Length >= 30 Then
            content = content.Substring(0, 28)
        End If
        Return content
    End Function

    ''' <summary>
    ''' Writes only MP3 and AAC files; other types fall through to False, with errorMsg as
    ''' getAudioType left it. Both tag versions are cleared and rewritten from the tag, and the
    ''' event fires only after a successful save.
    ''' </summary>
    Public Shared Function write_tags_to_file(ByVal filePath As String, ByVal tag As GNTags, ByRef errorMsg As String) As Boolean
        Try
            Dim atype = AudioHelp.getAudioType(filePath, errorMsg)
            If atype = AudioHelp.audioType.AAC Or atype = AudioHelp.audioType.MP3 Then
                ' A tag whose fields and both cover sources are all empty is treated as a request
                ' to remove the tags.
                If tag.m_title = "" AndAlso tag.m_artist = "" AndAlso tag.m_albumTitle = "" AndAlso tag.m_year = "" AndAlso tag.m_genre = "" AndAlso tag.m_coverArtImgPath = "" AndAlso tag.m_coverImage Is Nothing Then
                    Return clear_tags_from_file(filePath)
                End If
                Dim tagInfo As New ID3.ID3Info(filePath, True)

                Dim v1Tag As ID3v1 = tagInfo.ID3v1Info
                If v1Tag.HaveTag Then
                    v1Tag.ClearAll()
                End If
                v1Tag.Title = lessThan30(tag.m_title)
                v1Tag.Artist = lessThan30(tag.m_artist)
                v1Tag.Album = lessThan30(tag.m_albumTitle)
                ' A non-numeric year, such as "unknown", is left out of ID3v1.
                If IsNumeric(tag.m_year) Then
                    v1Tag.Year = tag.m_year
                End If
                If tag.m_genre <> "" Then
                    ' CByte throws when getGenre's value falls outside 0 to 255, and the outer
                    ' catch then returns False.
                    v1Tag.Genre = CByte(tag.getGenre)
                End If
                v1Tag.HaveTag = True
                v1Tag = Nothing

                Dim id3v2Bool As Boolean = True
                If id3v2Bool Then
                    Dim v2Tag As ID3v2 = tagInfo.ID3v2Info
                    If v2Tag.HaveTag Then
                        v2Tag.ClearAll()
                    End If
                    Dim versionText As String = v2Tag.Version.ToString()
                    v2Tag.SetTextFrame("TIT2", tag.m_title)
                    v2Tag.SetTextFrame("TPE1", tag.m_artist)
                    v2Tag.SetTextFrame("TPE2", tag.m_artist)

                    v2Tag.SetTextFrame("TALB", tag.m_albumTitle)
                    Try
                        ' ID3v2.4 replaced the TYER frame, so the year is written only for
                        ' versions below 2.4; errors while reading the version are ignored.
                        If v2Tag.Version.Minor < 4 Then
                            v2Tag.SetTextFrame("TYER", tag.m_year)
                        End If
                    Catch ex As Exception
                    End Try
                    v2Tag.SetTextFrame("TCON", tag.m_genre)

                    Dim loadedImage As Image = Nothing
                    Try
                        ' A cover file takes priority over an image already in m_coverImage;
                        ' zero-byte files, such as an unused temp file from
                        ' get_tags_from_Gracenote, are skipped.
                        If tag.m_coverArtImgPath <> "" AndAlso File.Exists(tag.m_coverArtImgPath) Then
                            Dim info As New FileInfo(tag.m_coverArtImgPath)
                            If info.Length > 0 Then
                                Try
                                    tag.m_coverImage = Image.FromFile(tag.m_coverArtImgPath)
                                    loadedImage = tag.m_coverImage
                                Catch ex As Exception
                                End Try
                            End If
                        End If
                        If tag.m_coverImage IsNot Nothing AndAlso tag.m_coverImage.Width > 0 AndAlso tag.m_coverImage.Height > 0 Then
                            tag.m_coverImage = correctMusicCoverImage(tag.m_coverImage)
                            ' Image.FromFile keeps the file open until the image is disposed. When
                            ' resizing produced a new bitmap, the loaded original is released
                            ' here; when no resize happened, it is the image being saved and must
                            ' stay.
                            If loadedImage IsNot Nothing AndAlso loadedImage IsNot tag.m_coverImage Then loadedImage.Dispose()
                            Dim ms As New MemoryStream
                            ' The cover is always re-encoded as JPEG to match the MIME type given
                            ' in the frame.
                            tag.m_coverImage.Save(ms, ImageFormat.Jpeg)
                            Dim attachedPrictureFrame As AttachedPictureFrame = New AttachedPictureFrame(FrameFlags.AllFlagsCleared, "cover", TextEncodings.Latin1, "image/jpeg", AttachedPictureFrame.PictureTypes.Cover, ms)
                            v2Tag.AttachedPictureFrames.Add(attachedPrictureFrame)
                        End If
                    Catch ex As Exception
                    End Try
                    v2Tag.HaveTag = True
                    v2Tag = Nothing
                End If

                ' Writes the edited tags; its result becomes the function's result and decides
                ' whether the event is raised.
                Dim saved As Boolean = tagInfo.Save()
                If saved Then
                    RaiseEvent eventID3TagsChanged(filePath, tag)
                End If
                tagInfo = Nothing
                Return saved
            End If
        Catch ex As Exception
            errorMsg = ex.ToString()
            Return False
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Loads the whole file into memory and returns the stream rewound to the start, so callers can
    ''' read it without seeking; the file handle is closed even if reading throws.
    ''' </summary>
    Public Shared Function GetMemoryStream(ByVal FilePath As String) As MemoryStream
        Dim destinationMemoryStream As New MemoryStream
        ' Create A File stream object
        Dim fs As New FileStream(FilePath, FileMode.Open, FileAccess.Read)
        Try
            ' Initilize a byte array  
            Dim byteArray(fs.Length - 1) As Byte

            ' Read the file in to the byte array
            fs.Read(byteArray, 0, byteArray.Length)
            ' Write the byte array to the destination memory stream
            destinationMemoryStream.Write(byteArray, 0, byteArray.Length)
        Finally
            ' Close the FileStream object
            fs.Close()
        End Try
        destinationMemoryStream.Position = 0
        'Feed back the destination memorystream
        Return destinationMemoryStream
    End Function

    ''' <summary>
    ''' Removes both ID3 versions from MP3 or AAC files; other types, a failed save or any exception
    ''' return False, and on success the event carries Nothing as the tag.
    ''' </summary>
    Public Shared Function clear_tags_from_file(ByVal filePath As String) As Boolean
        Try
            Dim atype As AudioHelp.audioType = AudioHelp.getAudioType(filePath, "")
            If atype = AudioHelp.audioType.AAC Or atype = AudioHelp.audioType.MP3 Then
                Dim tagInfo As New ID3.ID3Info(filePath, True)
                Dim v1Tag As ID3v1 = tagInfo.ID3v1Info
                If v1Tag.HaveTag Then
                    v1Tag.ClearAll()
                    v1Tag.HaveTag = False
                End If
                v1Tag = Nothing

                Dim v2Tag As ID3v2 = tagInfo.ID3v2Info
                If v2Tag.HaveTag Then
                    v2Tag.ClearAll()
                    v2Tag.HaveTag = False
                End If
                v2Tag = Nothing
                If Not tagInfo.Save() Then Return False
                RaiseEvent eventID3TagsChanged(filePath, Nothing)
                Return True
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
