Imports NAudio.Wave

''' <summary>
''' The MP3 frame decompressor that AudioHelp hands to NAudio's Mp3FileReader: Windows' ACM codec
''' where it is there, else (under Mono) the managed decoder of the NLayer package, giving 16-bit PCM.
''' </summary>
Friend Class Mp3FrameDecompressor
    Implements IMp3FrameDecompressor

    Private ReadOnly decoder As New NLayer.MpegFrameDecoder()
    Private ReadOnly samples(1152 * 2 - 1) As Single
    Public ReadOnly Property OutputFormat As WaveFormat Implements IMp3FrameDecompressor.OutputFormat

    Public Shared Function Create(ByVal mp3Format As WaveFormat) As IMp3FrameDecompressor
        If Type.GetType("Mono.Runtime") Is Nothing Then Return New AcmMp3FrameDecompressor(mp3Format)
        Return New Mp3FrameDecompressor(mp3Format)
    End Function

    Private Sub New(ByVal mp3Format As WaveFormat)
        _OutputFormat = New WaveFormat(mp3Format.SampleRate, 16, mp3Format.Channels)
    End Sub

    Public Function DecompressFrame(ByVal frame As Mp3Frame, ByVal dest As Byte(), ByVal destOffset As Integer) As Integer Implements IMp3FrameDecompressor.DecompressFrame
        Dim count As Integer = decoder.DecodeFrame(New MpegFrame(frame), samples, 0)
        For i As Integer = 0 To count - 1
            Dim value As Integer = CInt(Math.Max(-1.0F, Math.Min(1.0F, samples(i))) * Short.MaxValue)
            dest(destOffset + 2 * i) = CByte(value And &HFF)
            dest(destOffset + 2 * i + 1) = CByte((value >> 8) And &HFF)
        Next
        Return count * 2
    End Function

    Public Sub Reset() Implements IMp3FrameDecompressor.Reset
        decoder.Reset()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

    ''' <summary>An NAudio frame as NLayer reads one: the bits after the header (and CRC).</summary>
    Private Class MpegFrame
        Implements NLayer.IMpegFrame

        Private ReadOnly frame As Mp3Frame
        Private bit As Integer

        Public Sub New(ByVal frame As Mp3Frame)
            Me.frame = frame
            Reset()
        End Sub

        Public Sub Reset() Implements NLayer.IMpegFrame.Reset
            bit = If(frame.CrcPresent, 6, 4) * 8
        End Sub

        Public Function ReadBits(ByVal bitCount As Integer) As Integer Implements NLayer.IMpegFrame.ReadBits
            Dim value As Integer = 0
            For i As Integer = 1 To bitCount
                Dim index As Integer = bit >> 3
                Dim b As Integer = If(index < frame.RawData.Length, (frame.RawData(index) >> (7 - (bit And 7))) And 1, 0)
                value = (value << 1) Or b
                bit += 1
            Next
            Return value
        End Function

        Public ReadOnly Property BitRate As Integer Implements NLayer.IMpegFrame.BitRate
            Get
                Return frame.BitRate
            End Get
        End Property

        Public ReadOnly Property BitRateIndex As Integer Implements NLayer.IMpegFrame.BitRateIndex
            Get
                Return frame.BitRateIndex
            End Get
        End Property

        Public ReadOnly Property ChannelMode As NLayer.MpegChannelMode Implements NLayer.IMpegFrame.ChannelMode
            Get
                Return CType(CInt(frame.ChannelMode), NLayer.MpegChannelMode)
            End Get
        End Property

        Public ReadOnly Property ChannelModeExtension As Integer Implements NLayer.IMpegFrame.ChannelModeExtension
            Get
                Return frame.ChannelExtension
            End Get
        End Property

        Public ReadOnly Property FrameLength As Integer Implements NLayer.IMpegFrame.FrameLength
            Get
                Return frame.FrameLength
            End Get
        End Property

        Public ReadOnly Property HasCrc As Boolean Implements NLayer.IMpegFrame.HasCrc
            Get
                Return frame.CrcPresent
            End Get
        End Property

        Public ReadOnly Property IsCopyrighted As Boolean Implements NLayer.IMpegFrame.IsCopyrighted
            Get
                Return frame.Copyright
            End Get
        End Property

        Public ReadOnly Property IsCorrupted As Boolean Implements NLayer.IMpegFrame.IsCorrupted
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property Layer As NLayer.MpegLayer Implements NLayer.IMpegFrame.Layer
            Get
                ' NAudio counts Layer3..Layer1 as 1..3, NLayer LayerI..LayerIII as 1..3.
                Return CType(4 - CInt(frame.MpegLayer), NLayer.MpegLayer)
            End Get
        End Property

        Public ReadOnly Property SampleCount As Integer Implements NLayer.IMpegFrame.SampleCount
            Get
                Return frame.SampleCount
            End Get
        End Property

        Public ReadOnly Property SampleRate As Integer Implements NLayer.IMpegFrame.SampleRate
            Get
                Return frame.SampleRate
            End Get
        End Property

        Public ReadOnly Property SampleRateIndex As Integer Implements NLayer.IMpegFrame.SampleRateIndex
            Get
                Return (frame.RawData(2) >> 2) And 3
            End Get
        End Property

        Public ReadOnly Property Version As NLayer.MpegVersion Implements NLayer.IMpegFrame.Version
            Get
                Select Case frame.MpegVersion
                    Case MpegVersion.Version1
                        Return NLayer.MpegVersion.Version1
                    Case MpegVersion.Version2
                        Return NLayer.MpegVersion.Version2
                    Case Else
                        Return NLayer.MpegVersion.Version25
                End Select
            End Get
        End Property
    End Class
End Class
