' Stand-in for the Windows Media Player control (AxWMPLib/WMPLib, a host program's output
' device): it fetches the media at URL (a local path, or http through the default proxy), reads
' its length and plays it on a clock, raising the player's state changes.
Imports System.ComponentModel
Imports System.Net
Imports System.Threading
Imports AudioOutput

Namespace WMPLib
    Public Enum WMPPlayState
        wmppsStopped = 1
        wmppsPaused = 2
        wmppsPlaying = 3
        wmppsMediaEnded = 8
        wmppsTransitioning = 9
    End Enum
End Namespace

Namespace AxWMPLib
    Public Class _WMPOCXEvents_PlayStateChangeEvent
        Public newState As Integer
        Public Sub New(ByVal newState As Integer)
            Me.newState = newState
        End Sub
    End Class

    Public Delegate Sub _WMPOCXEvents_PlayStateChangeEventHandler(ByVal sender As Object, ByVal e As _WMPOCXEvents_PlayStateChangeEvent)

    Public Class AxWindowsMediaPlayer
        Inherits Control
        Implements ISupportInitialize

        Friend ReadOnly clock As New Playback
        Private WithEvents endTimer As New System.Windows.Forms.Timer With {.Interval = 200}
        Private generation As Integer = 0
        Private _url As String = ""
        Private _state As WMPLib.WMPPlayState = WMPLib.WMPPlayState.wmppsStopped

        Public Event PlayStateChange As _WMPOCXEvents_PlayStateChangeEventHandler

        Public Sub New()
            Ctlcontrols = New PlayerControls(Me)
            currentMedia = New PlayerMedia(clock)
        End Sub

        Public Property OcxState As AxHost.State
        Public ReadOnly Property Ctlcontrols As PlayerControls
        Public ReadOnly Property currentMedia As PlayerMedia
        Public ReadOnly Property settings As New PlayerSettings

        Public ReadOnly Property playState As WMPLib.WMPPlayState
            Get
                Return _state
            End Get
        End Property

        ''' <summary>
        ''' Setting the address stops what plays; play() then opens it.
        ''' </summary>
        Public Property URL As String
            Get
                Return _url
            End Get
            Set(ByVal value As String)
                Ctlcontrols.stop()
                _url = If(value, "")
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Private Sub SetState(ByVal state As WMPLib.WMPPlayState)
            _state = state
            RaiseEvent PlayStateChange(Me, New _WMPOCXEvents_PlayStateChangeEvent(state))
        End Sub

        Friend Sub Play()
            Select Case _state
                Case WMPLib.WMPPlayState.wmppsPaused
                    clock.Start()
                    SetState(WMPLib.WMPPlayState.wmppsPlaying)
                Case WMPLib.WMPPlayState.wmppsStopped, WMPLib.WMPPlayState.wmppsMediaEnded
                    If _url = "" Then Return
                    If Not IsHandleCreated Then CreateHandle()
                    generation += 1
                    Dim mine As Integer = generation
                    Dim address As String = _url
                    SetState(WMPLib.WMPPlayState.wmppsTransitioning)
                    Dim t As New Thread(Sub() Open(address, mine)) With {.IsBackground = True}
                    t.Start()
            End Select
        End Sub

        ''' <summary>
        ''' Runs off the UI thread: fetches and measures the media, then starts the clock on the
        ''' UI thread unless the player was stopped meanwhile.
        ''' </summary>
        Private Sub Open(ByVal address As String, ByVal mine As Integer)
            Dim seconds As Double = -1
            Dim temp As String = Nothing
            Try
                If IO.File.Exists(address) Then
                    seconds = MediaProbe.Duration(address)
                Else
                    Dim response As WebResponse = WebRequest.Create(address).GetResponse()
                    temp = IO.Path.GetTempFileName()
                    Using input As IO.Stream = response.GetResponseStream(), output As IO.Stream = IO.File.Create(temp)
                        input.CopyTo(output)
                    End Using
                    response.Close()
                    seconds = MediaProbe.Duration(temp)
                End If
            Catch ex As Exception
                seconds = -1
            Finally
                If temp IsNot Nothing Then IO.File.Delete(temp)
            End Try
            OnOwnThread(Sub() Opened(mine, seconds))
        End Sub

        Private Sub Opened(ByVal mine As Integer, ByVal seconds As Double)
            If mine <> generation OrElse _state <> WMPLib.WMPPlayState.wmppsTransitioning Then Return
            If seconds < 0 Then
                SetState(WMPLib.WMPPlayState.wmppsStopped)
                Return
            End If
            clock.Reset()
            clock.Duration = seconds
            clock.Start()
            endTimer.Start()
            SetState(WMPLib.WMPPlayState.wmppsPlaying)
        End Sub

        ''' <summary>
        ''' Hands what the fetching thread found back to the control's own thread, where its events
        ''' are raised; nothing is left to do once the control is gone.
        ''' </summary>
        Private Sub OnOwnThread(ByVal action As Action)
            Try
                BeginInvoke(action)
            Catch ex As InvalidOperationException
            End Try
        End Sub

        Private Sub endTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles endTimer.Tick
            If _state = WMPLib.WMPPlayState.wmppsPlaying AndAlso clock.Ended Then
                endTimer.Stop()
                clock.Pause()
                SetState(WMPLib.WMPPlayState.wmppsMediaEnded)
                SetState(WMPLib.WMPPlayState.wmppsStopped)
            End If
        End Sub

        Friend Sub Pause()
            If _state <> WMPLib.WMPPlayState.wmppsPlaying Then Return
            clock.Pause()
            SetState(WMPLib.WMPPlayState.wmppsPaused)
        End Sub

        Friend Sub [Stop]()
            generation += 1
            endTimer.Stop()
            clock.Reset()
            If _state <> WMPLib.WMPPlayState.wmppsStopped Then SetState(WMPLib.WMPPlayState.wmppsStopped)
        End Sub
    End Class

    Public Class PlayerControls
        Private ReadOnly player As AxWindowsMediaPlayer

        Friend Sub New(ByVal player As AxWindowsMediaPlayer)
            Me.player = player
        End Sub

        Public Sub play()
            player.Play()
        End Sub

        Public Sub pause()
            player.Pause()
        End Sub

        Public Sub [stop]()
            player.Stop()
        End Sub

        ''' <summary>
        ''' Pause can be had while media with a length plays.
        ''' </summary>
        Public Function isAvailable(ByVal name As String) As Boolean
            If name.ToLowerInvariant() = "pause" Then Return player.playState = WMPLib.WMPPlayState.wmppsPlaying AndAlso player.clock.Duration > 0
            Return False
        End Function

        Public Property currentPosition As Double
            Get
                Return player.clock.Position
            End Get
            Set(ByVal value As Double)
                player.clock.Seek(value)
            End Set
        End Property
    End Class

    Public Class PlayerMedia
        Private ReadOnly clock As Playback

        Friend Sub New(ByVal clock As Playback)
            Me.clock = clock
        End Sub

        Public ReadOnly Property duration As Double
            Get
                Return clock.Duration
            End Get
        End Property
    End Class

    Public Class PlayerSettings
        Public Property volume As Integer = 100
    End Class
End Namespace
