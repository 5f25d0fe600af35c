''' <summary>
''' Resolves a Metacafe watch page into a VideoInfo. Pages that wrap a YouTube clip, with a
''' /watch/yt-ID/ path, are handed to YouTube.GetInfo. Otherwise the page is fetched for its title
''' and og:image. The video URL is built from a flashVars mediaURL entry that carries a __gda__
''' token. Failing that, a player .swf URL is requested, and the final response address is parsed
''' for mediaURL and title.
''' </summary>
Module Metacafe

	Public Function getInfo(ByVal url As String) As VideoInfo
		Dim vi As New VideoInfo

		Try
			Dim videoUrl As String
			Dim content As String
			' For the path shown below, the inner match is yt-_aUehQsCQtM, which becomes
			' _aUehQsCQtM.
			Dim youtubeID As String = Tools.regGet(Tools.regGet(url, "/watch/yt-[^/]+/"), "yt-[^/]+").Replace("yt-", "").Trim
			'http://www.metacafe.com/watch/yt-_aUehQsCQtM/the_matrix_reloaded_chateau_music_video/
			If youtubeID <> "" Then
				Dim ytb_url As String = "http://www.youtube.com/watch?v=" & youtubeID
				vi = YouTube.GetInfo(ytb_url)
				Return vi
			End If
			content = EasyHttp.Send(url)

			' An empty or ErrMsg page only sets errInfo and parsing continues; only a page
			' starting with "Exception" returns here.
			If content = "" Or content.Contains("ErrMsg") Then vi.errInfo = Func.ErrorMsg
			If content.StartsWith("Exception") Then vi.errInfo = content : Return vi
			Dim title As String = Tools.getTitle(content)
			If title <> "" Then vi.Title = title
			If GarvoVia.ShowImage Then
				Dim imgurl As String = Tools.getUrl(Tools.regGet(content, "property=""og:image"".*"))
				If imgurl <> "" Then vi.urlImage = imgurl : vi.Image = Tools.GetImage(imgurl)
			End If

			videoUrl = ""
			Dim s As String = Tools.UrlDecode(Tools.regGet(content, "id=""flashVars"".*name=""flashvars"".*value="".*?"""))
			If s <> "" Then
				Dim li As ArrayList = Tools.regGetAll(s, "mediaURL.*?}")  'ArrayList
				If li.Count > 0 Then
					For Each i As String In li
						If i.Contains("__gda__") Then
							Dim test_i As String = i.Replace("\", "")
							' Backslashes are removed first. The first quoted http string is the
							' file and the value field is the token, so file F with token T gives
							' F?__gda__=T.
							Dim tmpUrl As String = Tools.regGet(test_i, """http.*?""").Replace("""", "").Trim
							Dim gda As String = Tools.regGet(test_i, """value"":"".*?""").Replace("""", "").Replace("value:", "")
							If tmpUrl <> "" And gda <> "" Then
								videoUrl = String.Format("{0}?__gda__={1}", tmpUrl, gda)
								Exit For
							End If
						End If
					Next
				End If
			End If


			If videoUrl <> "" Then
				videoUrl = videoUrl.Replace("&postRollContentURL", "").Replace("mediaURL=", "").Trim
				vi.urlVideo = videoUrl
				Return vi
			End If
			Dim metaID As String = Tools.regGet(url, "\d{3,10}")
			If metaID <> "" Then
				' A random file name with its dot removed serves as the .swf name.
				Dim metaUrl As String = String.Format("http://www.metacafe.com/fplayer/{0}/{1}.swf", metaID, System.IO.Path.GetRandomFileName.Replace(".", ""))
				Dim rp As Net.HttpWebResponse = EasyHttp.GetWebResponse(metaUrl)
				If Not rp Is Nothing Then
					Try
						' ResponseUri is the address after any redirects; its decoded text is
						' searched for mediaURL and title=.
						Dim realResUrl As String = Tools.UrlDecode(rp.ResponseUri.ToString)
						If realResUrl <> "" Then
							videoUrl = Tools.getUrl(Tools.regGet(realResUrl, """mediaURL"":""http.*?""").Replace("\", "").Trim)
							title = Tools.RemoveInvalidChars(Tools.regGet(realResUrl, "title=.*?&").Replace("title=", "").Replace("&", "").Trim)
							vi.Title = title
						End If
					Finally
						' Closes the response even when parsing throws.
						rp.Close()
					End Try
				End If
			End If
			If videoUrl = "" Then
				vi.errInfo = Func.ErrorMsg  '"err: file is removed, or network is busy, or the video is for premium user only, etc..."
				Return vi
			End If

			vi.urlVideo = videoUrl

		Catch ex As Exception
			vi.errInfo = "Exception:" & ex.Message
		End Try

		Return vi
	End Function

End Module
