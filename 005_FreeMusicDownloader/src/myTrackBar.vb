' A custom slider whose thumb (PFore) slides across the control, with its pixel offset mapped
' linearly onto the range 0 to Max over the free width, Width minus the thumb width. Setting Value
' moves the thumb, and clicking or dragging moves the thumb and recomputes the stored value.
' Dragging raises Scroll on every accepted move. Releasing the mouse raises ValueChanged and
' clears IsScrolling, so listeners can ignore updates while a drag is in progress. The background
' is painted from three resource images: a left cap, a right cap and a stretched middle.
Imports System.ComponentModel

Public Class myTrackBar
    Private TrackBarValue As Integer = 0
    Private TrackBarMin As Integer = 0
    Private TrackBarMax As Integer = 100
    Public Delegate Sub ScrollEventHandler(ByVal sender As myTrackBar, ByVal value As Integer)
    Public Event Scroll As ScrollEventHandler
    Public Delegate Sub ValueChangedEventHandler(ByVal sender As myTrackBar, ByVal value As Integer)
    Public Event ValueChanged As ValueChangedEventHandler
    Public Property IsScrolling As Boolean = False
    <Category("Custom Properties"), Description("TrackBar最大值")> _
    Public Property Max() As Integer
        Get
            Return TrackBarMax
        End Get
        Set(ByVal value As Integer)
            TrackBarMax = value
        End Set
    End Property
    <Category("Custom Properties"), Description("TrackBar最小值")> _
    Public Property Min() As Integer
        Get
            Return TrackBarMin
        End Get
        Set(ByVal value As Integer)
            TrackBarMin = value
        End Set
    End Property
    <Category("Custom Properties"), Description("TrackBar值")> _
    Public Property Value() As Integer
        Get
            Return TrackBarValue
        End Get
        Set(ByVal value As Integer)
            Try
                TrackBarValue = value
                ' Zero pins the thumb to the left edge and returns before the division below.
                If value = 0 Then
                    PFore.Left = 0
                    Exit Property
                End If
                ' Values at or above Max pin the thumb flush with the right edge, so it never runs
                ' past the track.
                If value >= TrackBarMax Then
                    PFore.Left = Width - PFore.Width
                    Exit Property
                End If
                ' Offset is value times free width over Max: with Width 200, thumb width 20 and
                ' Max 100, the free width is 180, the scale is 1.8, and value 50 gives Left 90.
                Dim temp = Width - PFore.Width
                Dim Normal As Double = temp / TrackBarMax
                Dim Position = Normal * value
                PFore.Left = Position
                Refresh()
            Catch ex As Exception
                Log(ex.ToString)
            End Try
        End Set
    End Property
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.UserPaint, True)
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        SetStyle(ControlStyles.ResizeRedraw, True)
    End Sub
    Private Sub PFore_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PFore.MouseDown
        IsScrolling = True
    End Sub
    Private Sub myTrackBar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        With PFore
            ' Centres the thumb under the click, clamped so it stays fully inside at both ends.
            If e.X >= Width - .Width / 2 Then
                .Left = Width - .Width
            Else
                .Left = e.X - .Width / 2
            End If
            If e.X <= .Width / 2 Then
                .Left = 0
            End If
            Dim temp = Width - .Width
            Dim Normal As Double = temp / TrackBarMax
            Dim position As Double = .Left
            ' This is the inverse of the mapping in Value: Left 90 divided by 1.8 gives 50.
            ' Convert.ToInt64 rounds to the nearest whole number rather than truncating.
            TrackBarValue = Convert.ToInt64(position / Normal)
            IsScrolling = True
        End With

    End Sub
    Private Sub pFore_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PFore.MouseMove
        Try

            With PFore
                If e.Button = Windows.Forms.MouseButtons.Left Then
                    ' e.X is relative to the thumb, so adding the thumb's own Left gives the
                    ' pointer position in control coordinates, and subtracting half the width
                    ' keeps the thumb centred on it.
                    Dim newLeft As Integer = sender.Left + e.X - .Width / 2
                    ' A move that would push the thumb past either end is dropped, and the thumb
                    ' stays where it was.
                    If newLeft <= -1 Or newLeft >= Width - PFore.Width + 2 Then Exit Sub
                    PFore.Left = newLeft
                    Dim temp = Width - .Width
                    Dim Normal As Double = temp / TrackBarMax
                    Dim position As Double = newLeft
                    TrackBarValue = Convert.ToInt64(position / Normal)
                    RaiseEvent Scroll(Me, Value)
                End If
            End With
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Handles mouse-up on both the thumb and the track, so a plain click and a drag both end with
    ''' ValueChanged.
    ''' </summary>
    Private Sub PFore_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PFore.MouseUp, Me.MouseUp
        RaiseEvent ValueChanged(Me, Value)
        IsScrolling = False
    End Sub
    Private Sub myTrackBar_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim img_left As Image = My.Resources.progressbar_bg_left
        Dim img_right As Image = My.Resources.progressbar_bg_right
        Dim img_mid As Image = My.Resources.progressbar_bg_mid
        Dim g As Graphics = e.Graphics
        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        ' Centres the background strip vertically in the control.
        Dim y As Short = (Height - img_left.Height) / 2
        g.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
        g.PixelOffsetMode = Drawing2D.PixelOffsetMode.Half
        g.DrawImage(img_left, New Rectangle(0, y, img_left.Width, img_left.Height))
        g.DrawImage(img_right, New Rectangle(Me.Width - img_right.Width, y, img_right.Width, img_right.Height))
        g.DrawImage(img_mid, New Rectangle(img_left.Width, y, Width - (img_left.Width + img_left.Width), img_mid.Height))
    End Sub
End Class
