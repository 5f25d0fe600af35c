Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Public Class clsTrackBar
    Dim _selstart As Integer = 0
    Dim _selend As Integer = 0
    Dim _max As Integer = 100
    Dim _min As Integer = 0
    Public Sub SetSelection(ByVal _start As Integer, ByVal _end As Integer)
        Me.SelStart = _start
        Me.SelEnd = _end
        DrawSelection()
    End Sub
    Public Property Max() As Integer
        Get
            Max = _max
        End Get
        Set(ByVal value As Integer)
            _max = value
            _selend = _max
            tb.Maximum = _max
        End Set
    End Property
    Public Property Min() As Integer
        Get
            Min = _min
        End Get
        Set(ByVal value As Integer)
            _min = value
            tb.Minimum = _min
        End Set
    End Property
    Public Property Value() As Integer
        Get
            Value = tb.Value
        End Get
        Set(ByVal value As Integer)
            tb.Value = value
        End Set
    End Property
    Public Property SelStart() As Integer
        Get
            SelStart = _selstart
        End Get
        Set(ByVal value As Integer)
            _selstart = value
            DrawSelection()
        End Set
    End Property
    Public Property SelEnd() As Integer
        Get

            SelEnd = _selend
        End Get
        Set(ByVal value As Integer)
            _selend = value
            DrawSelection()
        End Set
    End Property
    Public Property SelectionBackgroundColor() As Color = Color.FromArgb(209, 231, 249)
    Public Event PlayAll()
    Public Event PlaySelection(ByVal begin_time As Integer, ByVal end_time As Integer)
    Public Event StopPlay()
    Private Sub DrawSelection()

        Dim selstartPt As Decimal = New Decimal(Me.SelStart / (tb.Maximum - tb.Minimum))
        Dim selendPt As Decimal = New Decimal(Me.SelEnd / (tb.Maximum - tb.Minimum))
        Dim Pt1 As Decimal = lblSelectcionRegion.Width * selstartPt
        Dim Pt2 As Decimal = lblSelectcionRegion.Width * selendPt
        Dim g As Graphics = lblSelectcionRegion.CreateGraphics()
        Dim y = New System.Drawing.Pen(Brushes.Blue, 20)
        g.Clear(Me.SelectionBackgroundColor)
        g.DrawLine(y, Convert.ToSingle(Pt1), 0, Convert.ToSingle(Pt2), 0)
    End Sub

    Private Sub btnSetEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetEnd.Click
        SelEnd = tb.Value
        DrawSelection()
    End Sub
    Private Sub btnSetStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetStart.Click
        SelStart = tb.Value
        DrawSelection()
    End Sub

    Private Sub btnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        RaiseEvent PlayAll()

    End Sub
    Private Sub btnPlaySelection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        RaiseEvent PlaySelection(Me.SelStart, Me.SelEnd)

    End Sub

    Private Sub clsTrackBar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _selend = _max
    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        RaiseEvent StopPlay()
    End Sub

End Class
