Imports System.Windows.Forms
Imports System.Drawing
Imports System

''' <summary>
''' Builds a fixed list of share targets and loads them as clickable items into whichever WinForms
''' menu host the caller passes. Every member is Shared, so no instance is needed.
''' </summary>
Public Class CommShare

	''' <summary>
	''' Holds one share target: a display name, a 24x24 icon and a fully formatted share URL.
	''' ToString returns Name, so list-style controls show the target's name.
	''' </summary>
	Public Class ShareToInfo
		Public Property Name As String = ""
		Public Property Image As Image = Nothing
		Public Property URL As String = ""
		Public Overrides Function ToString() As String
			Return Name
		End Function
	End Class
	''' <summary>
	''' Returns the localized phrase shown next to a service name in each item's tooltip. Most
	''' entries are prefixes, but the Turkish text follows the name, and _LoadShareTo handles this
	''' by swapping the format order. Any unlisted language name, including Nothing, falls through
	''' to English.
	''' </summary>
	Private Shared Function getLanguageTextShareTo(ByVal lang As String) As String
		Select Case lang
			Case "French", "Français"
				Return "Partager sur"
			Case "German", "Deutsch"
				Return "Teilen auf"
			Case "Italian"
				Return "Condividi con"
			Case "Spanish", "Español"
				Return "Compartir en"
			Case "PortugueseBrazil", "Portugese"
				Return "Partihar no"
			Case "Dutch", "Nederlands"
				Return "Delen via"
			Case "ChineseSimplified", "ChineseTraditional"
				Return "分享至"
			Case "Japanese"
				Return "Facebook で共有します"
			Case "Polish", "Polski"
				Return "Udostępnij w usłudze"
			Case "Русский", "Russian"
				Return "Отправить в"
			Case "Türkçe", "Turkish"
				Return "ortamında paylaş"
			Case "Ukrainian"
				Return "Опублікувати на"
			Case Else
				Return "Share to"
		End Select
	End Function

	''' <summary>
	''' Returns the localized label used as the host control's Text. It uses the same language keys
	''' as getLanguageTextShareTo and defaults to English.
	''' </summary>
	Private Shared Function getLanguageTextShare(ByVal lang As String) As String
		Select Case lang
			Case "German", "Deutsch"
				Return "Teilen"
			Case "Spanish", "Español"
				Return "Compartir"
			Case "French", "Français"
				Return "Partager"
			Case "Italian"
				Return "Condividi"
			Case "PortugueseBrazil", "Portugese"
				Return "Partihar"
			Case "Dutch", "Nederlands"
				Return "Delen"
			Case "ChineseSimplified", "ChineseTraditional"
				Return "分享"
			Case "Japanese"
				Return "共有"
			Case "Polish", "Polski"
				Return "Udostępnij"
			Case "Русский", "Russian"
				Return "Поделиться"
			Case "Türkçe", "Turkish"
				Return "Paylaş"
			Case "Ukrainian"
				Return "Опублікувати"
			Case Else
				Return "Share"
		End Select
	End Function
	''' <summary>
	''' Each public overload fills one host type by passing it in its matching slot of _LoadShareTo,
	''' with Nothing in the other two.
	''' </summary>
	Public Shared Sub LoadShareTo(ByVal shareButton As ContextMenuStrip, ByVal shareText As String, ByVal shareUrl As String, ByVal lang As String)
		_LoadShareTo(Nothing, Nothing, shareButton, shareText, shareUrl, lang)
	End Sub
	Public Shared Sub LoadShareTo(ByVal shareButton As ToolStripDropDownButton, ByVal shareText As String, ByVal shareUrl As String, ByVal lang As String)
		_LoadShareTo(Nothing, shareButton, Nothing, shareText, shareUrl, lang)
	End Sub
	Public Shared Sub LoadShareTo(ByVal shareButton As ToolStripMenuItem, ByVal shareText As String, ByVal shareUrl As String, ByVal lang As String)
		_LoadShareTo(shareButton, Nothing, Nothing, shareText, shareUrl, lang)
	End Sub
	''' <summary>
	''' Rebuilds the host's items from scratch, so calling it again, for example after a language
	''' change, replaces the entries rather than duplicating them. Only the non-Nothing host among
	''' the three is touched.
	''' </summary>
	Private Shared Sub _LoadShareTo(ByVal shareButtonMenuItem As ToolStripMenuItem, ByVal shareButtonDropDown As ToolStripDropDownButton, ByVal shareButtonContextMenu As ContextMenuStrip, ByVal shareText As String, ByVal shareUrl As String, ByVal lang As String)
		If shareButtonMenuItem IsNot Nothing Then
			shareButtonMenuItem.DropDownItems.Clear()
			shareButtonMenuItem.Text = getLanguageTextShare(lang)
		End If
		If shareButtonDropDown IsNot Nothing Then
			shareButtonDropDown.DropDownItems.Clear()
			shareButtonDropDown.Text = getLanguageTextShare(lang)
		End If
		If shareButtonContextMenu IsNot Nothing Then
			shareButtonContextMenu.Items.Clear()
			shareButtonContextMenu.Text = getLanguageTextShare(lang)
		End If
		' getShare URL-encodes shareText and shareUrl itself, so callers pass them raw. The array
		' order sets the menu order.
		Dim shares = getShare(shareText, shareUrl)

		For Each shareInfo In shares
			If shareInfo IsNot Nothing Then
				Dim menuItem = New ToolStripMenuItem(shareInfo.Name, shareInfo.Image)
				menuItem.Tag = shareInfo
				' Keeps the 24x24 icons from getShare at their own size instead of scaling them to
				' the strip's image size.
				menuItem.ImageScaling = ToolStripItemImageScaling.None
				' Japanese and Turkish put the service name first. For example, German with
				' Facebook gives "Teilen auf Facebook", while Turkish gives "Facebook ortamında
				' paylaş".
				If lang <> "Japanese" AndAlso lang <> "Turkish" AndAlso lang <> "Türkçe" Then
					menuItem.ToolTipText = String.Format("{0} {1}", getLanguageTextShareTo(lang), shareInfo.Name)
				Else
					menuItem.ToolTipText = String.Format("{1} {0}", getLanguageTextShareTo(lang), shareInfo.Name)
				End If

				' The handler reads the target back from Tag rather than from the loop variable,
				' and passes its URL to tools.Open.
				AddHandler menuItem.Click, Sub(s As Object, e As EventArgs)
												tools.Open(CType(menuItem.Tag, ShareToInfo).URL)
											End Sub
				' Only one host is non-Nothing, so each new item is added to a single collection.
				If shareButtonMenuItem IsNot Nothing Then
					shareButtonMenuItem.DropDownItems.Add(menuItem)
				End If
                If shareButtonDropDown IsNot Nothing Then
                    shareButtonDropDown.DropDownItems.Add(menuItem)
                End If
                If shareButtonContextMenu IsNot Nothing Then
                    shareButtonContextMenu.Items.Add(menuItem)
                End If
            End If
        Next
    End Sub

	''' <summary>
	''' Returns ten share targets built from the given text and link. Both inputs are URL-encoded
	''' once with tools.UrlEncode before going into each service's query string, and each icon is
	''' scaled to 24x24 with tools.ZoomImage.
	''' </summary>
	Public Shared Function getShare(ByVal appText As String, ByVal appUrl As String) As ShareToInfo()
		appUrl = tools.UrlEncode(appUrl)
		appText = tools.UrlEncode(appText)
		' num is the upper bound, not the count: Dim shareto(9) gives 10 slots, indices 0 to 9,
		' matching the ten targets filled below.
		Dim num As Integer = 9
		Dim imgsize As New Size(24, 24)
		Dim shareto(num) As ShareToInfo
		' Every slot is created up front, so each alias below can set properties directly.
		For i As Integer = 0 To num
			shareto(i) = New ShareToInfo()
		Next
		
		Dim fb = shareto(0)
		fb.Name = "Facebook"
		fb.Image = tools.ZoomImage(My.Resources.Resources.facebook, imgsize)
		fb.URL = String.Format("http://www.facebook.com/sharer/sharer.php?u={0}", appUrl)
		' Clears only the local alias; the object itself stays in shareto.
		fb = Nothing

		Dim twitter = shareto(1)
		twitter.Name = "Twitter"
		twitter.Image = tools.ZoomImage(My.Resources.Resources.twitter, imgsize)
		twitter.URL = String.Format("https://twitter.com/intent/tweet?url={0}&text={1}", appUrl, appText)
		twitter = Nothing

		Dim google = shareto(2)
		google.Name = "Google+"
		google.Image = tools.ZoomImage(My.Resources.Resources.google, imgsize)
		google.URL = String.Format("https://plusone.google.com/_/+1/confirm?hl=en-US&url={0}", appUrl)
		google = Nothing


		Dim tumblr = shareto(3)
		tumblr.Name = "Tumblr"
		tumblr.Image = tools.ZoomImage(My.Resources.Resources.tumblr, imgsize)
		tumblr.URL = String.Format("http://www.tumblr.com/share?v=3&u={0}", appUrl)
		tumblr = Nothing


		Dim myspace = shareto(4)
		myspace.Name = "Myspace"
		myspace.Image = tools.ZoomImage(My.Resources.Resources.myspace, imgsize)
		' The placeholders are reversed in this template: {1} puts the encoded text into t and {0}
		' puts the encoded link into u.
		myspace.URL = String.Format("http://www.myspace.com/Modules/PostTo/Pages/?t={1}&u={0}", appUrl, appText)
		myspace = Nothing


		Dim stumbleupon = shareto(5)
		stumbleupon.Name = "StumbleUpon"
		stumbleupon.Image = tools.ZoomImage(My.Resources.Resources.stumbleupon, imgsize)
		stumbleupon.URL = String.Format("http://www.stumbleupon.com/badge/?url={0}", appUrl, appText)

		stumbleupon = Nothing

		Dim linkedin = shareto(6)
		linkedin.Name = "LinkedIn"
		linkedin.Image = tools.ZoomImage(My.Resources.Resources.linkedin, imgsize)
		linkedin.URL = String.Format("http://www.linkedin.com/shareArticle?mini=true&url={0}&title={1}", appUrl, appText)

		linkedin = Nothing

		Dim pinterest = shareto(7)
		pinterest.Name = "Pinterest"
		pinterest.Image = tools.ZoomImage(My.Resources.Resources.pinterest, imgsize)
		pinterest.URL = String.Format("http://pinterest.com/pin/create/button/?url={0}", appUrl)

		pinterest = Nothing

		Dim digg = shareto(8)
		digg.Name = "Digg"
		digg.Image = tools.ZoomImage(My.Resources.Resources.digg, imgsize)
		digg.URL = String.Format("http://digg.com/submit?phase=2&url={0}&title={1}", appUrl, appText)

		digg = Nothing

		Dim bebo = shareto(9)
		bebo.Name = "Bebo"
		bebo.Image = tools.ZoomImage(My.Resources.Resources.bebo, imgsize)
		bebo.URL = String.Format("http://www.bebo.com/c/share?Url={0}&Title={1}", appUrl, appText)

		bebo = Nothing

		Return shareto

	End Function
End Class
