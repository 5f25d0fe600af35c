' Holds one track's metadata and maps genres between names and their index in a fixed table. The
' m_genre setter accepts a name or a number, optionally in parentheses, and always stores a name.
' getGenre maps the stored name back to its index and falls back to the final, empty entry. Genres
' and the picture filter are shared read-only helpers.
Imports System.Drawing

Public Class GNTags
	Public Property m_albumTitle As String = ""
	Public Property m_albumName As String = ""
	Public Property m_title As String = ""
	Public Property m_artist As String = ""
	Public Property m_year As String = ""
	Public Property m_coverArtImgPath As String = ""
	Public Property m_coverImage As Image = Nothing

    Public Shared ReadOnly Property Genres() As String()
        Get
            ' The table holds indices 0 to 148 and ends with an empty string. A new array is built
            ' on every read, so a caller can change its copy freely, but loops that read Genres
            ' rebuild it on each pass.
            Dim asrGenres() As String = New String(148) {"Blues", "Classic Rock", "Country", "Dance", "Disco", "Funk", "Grunge", "Hip-Hop", "Jazz", "Metal", "New Age", "Oldies", "Other", "Pop", "R&B", "Rap", "Reggae", "Rock", "Techno", "Industrial", "Alternative", "Ska", "Death Metal", "Pranks", "Soundtrack", "Euro-Techno", _
            "Ambient", "Trip-Hop", "Vocal", "Jazz+Funk", "Fusion", "Trance", "Classical", "Instrumental", "Acid", "House", "Game", "Sound Clip", "Gospel", "Noise", "Alternative Rock", "Bass", "Soul", "Punk", _
            "Space", "Meditative", "Instrumental Pop", "Instrumental Rock", "Ethnic", "Gothic", "Darkwave", "Techno-Industrial", "Electronic", "Pop-Folk", _
            "Eurodance", "Dream", "Southern Rock", "Comedy", "Cult", "Gangsta", "Top 40", "Christian Rap", "Pop/Funk", "Jungle", "Native US", "Cabaret", _
             "New Wave", "Psychadelic", "Rave", "Showtunes", "Trailer", "Lo-Fi", "Tribal", "Acid Punk", "Acid Jazz", "Polka", "Retro", "Musical", "Rock & Roll", _
             "Hard Rock", "Folk", "Folk-Rock", "National Folk", "Swing", "Fast Fusion", "Bebob", "Latin", "Revival", "Celtic", "Bluegrass", "Avantgarde", "Gothic Rock", _
             "Progressive Rock", "Psychedelic Rock", "Symphonic Rock", "Slow Rock", "Big Band", "Chorus", "Easy Listening", "Acoustic", "Humour", "Speech", "Chanson", _
             "Opera", "Chamber Music", "Sonata", "Symphony", "Booty Bass", "Primus", "Porn Groove", "Satire", "Slow Jam", "Club", "Tango", "Samba", "Folklore", _
           "Ballad", "Power Ballad", "Rhythmic Soul", "Freestyle", "Duet", "Punk Rock", "Drum Solo", "Acapella", "Euro-House", "Dance Hall", "Goa", "Drum & Bass", _
           "Club - House", "Hardcore", "Terror", "Indie", "BritPop", "Negerpunk", "Polsk Punk", "Beat", "Christian Gangsta Rap", "Heavy Metal", "Black Metal", "Crossover", "Contemporary Christian", "Christian Rock", "Merengue", "Salsa", "Thrash Metal", "Anime", "JPop", "Synthpop", _
             ""}

            Return asrGenres
        End Get
    End Property

    Public Shared ReadOnly Property ID3MusicPicturesFilter() As String
        Get
            ' Uses the file dialog filter format: a label, a bar, then patterns separated by
            ' semicolons.
            Return "All picture files|*.jpg;*.jpeg;*.jpe;*.png;*.bmp;*.gif;*.tiff;*.tif;*.ico"
        End Get
    End Property

	Private _genre As String = ""
	Public Property m_genre() As String
		Get
			Return _genre
		End Get
		Set(ByVal value As String)
			' For example "(17)" becomes "17" and then Genres(17), "Rock". Non-numeric text such
			' as "Rock" is kept unchanged. A Nothing value throws on Replace.
			value = value.Replace("(", "").Replace(")", "").Trim()
			If IsNumeric(value) Then
				' A negative or out-of-range number clears the genre. The bound uses Math.Round,
				' like the CInt lookup, so 148.6 is rejected rather than indexing past the end.
				If CDbl(value) >= 0 AndAlso Math.Round(CDbl(value)) < Genres.Length Then
					_genre = Genres(CInt(value))
				Else
					_genre = ""
				End If
			Else
				_genre = value
			End If
		End Set
	End Property


	Public ReadOnly Property getGenre() As Integer
		Get
			For index = 0 To Genres.Length - 1
				If _genre = Genres(index) Then
					Return index
				End If
			Next
			' Unknown names, including free text the setter kept, map to the last index, whose
			' entry is the empty string.
			Return Genres.Length - 1
		End Get
	End Property
End Class
