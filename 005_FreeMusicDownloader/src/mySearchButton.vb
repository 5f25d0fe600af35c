''' <summary>
''' A button drawn by the control itself that shows one of three bitmaps (normal, hover, pressed).
''' The title label's mouse handlers store a state in mStatus and call Invalidate. The Paint handler
''' then picks the matching bitmap and draws it in three slices, so the button can be any width. A
''' click on the label is raised again as this control's Click event.
''' </summary>
Public Class mySearchButton
    Public Sub New()
        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' Custom painting with double buffering avoids flicker, and ResizeRedraw repaints the
        ' stretched middle whenever the width changes.
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.UserPaint, True)
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        SetStyle(ControlStyles.ResizeRedraw, True)
        BackgroundImage = Nothing
        BackColor = Color.Transparent
        ' Fixes the height to the bitmap's height so the slices are drawn without vertical
        ' scaling; the field initializers have already loaded imgNormal by this point.
        Height = imgNormal.Height
        ' 在 InitializeComponent() 调用之后添加任何初始化。
    End Sub

    Public Property Title() As String
        Get
            Return lblTitle.Text.Trim
        End Get
        Set(ByVal value As String)
            lblTitle.Text = value.Trim()
        End Set
    End Property
    ''' <summary>
    ''' Raised only from the title label's click, with this control as the sender.
    ''' </summary>
    Public Event Click(ByVal sender As Object, ByVal e As System.EventArgs)

    Dim imgNormal As Image = My.Resources.searchmusic1
    Dim imgEnter As Image = My.Resources.searchmusic2
    Dim imgDown As Image = My.Resources.searchmusic3

    ''' <summary>
    ''' The state starts as leave, so the first paint shows the normal bitmap.
    ''' </summary>
    Private mStatus As mouseStatus = mouseStatus.leave

    Private Enum mouseStatus
        leave = 0
        enter = 1
        down = 2
    End Enum

    Private Sub me_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim g As Graphics = e.Graphics
        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        Dim img As Image = imgNormal
        Select Case mStatus
            Case mouseStatus.leave
                img = imgNormal
            Case mouseStatus.enter
                img = imgEnter
            Case mouseStatus.down
                img = imgDown
        End Select
        '画左边
        g.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
        ' Nearest-neighbour sampling with a half-pixel offset keeps the stretched 10-pixel slice
        ' sharp and the seams between slices clean.
        g.PixelOffsetMode = Drawing2D.PixelOffsetMode.Half
        ' For a 100-pixel-wide button, source columns 0–10 go to 0–10 and the last 10 source
        ' columns go to 90–100. Source columns 10–20 are stretched across the middle, 10–90.
        g.DrawImage(img, New Rectangle(0, 0, 10, img.Height), New Rectangle(0, 0, 10, img.Height), GraphicsUnit.Pixel)
        '画右边
        g.DrawImage(img, New Rectangle(Me.Width - 10, 0, 10, img.Height), New Rectangle(img.Width - 10, 0, 10, img.Height), GraphicsUnit.Pixel)

        '画中间
        g.DrawImage(img, New Rectangle(10, 0, Me.Width - 20, img.Height), New Rectangle(10, 0, 10, img.Height), GraphicsUnit.Pixel)
    End Sub

    Private Sub lblTitle_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseDown
        mStatus = mouseStatus.down
        Invalidate()
    End Sub

    Private Sub lblTitle_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTitle.MouseEnter
        mStatus = mouseStatus.enter
        Invalidate()
    End Sub

    Private Sub lblTitle_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTitle.MouseLeave
        mStatus = mouseStatus.leave
        Invalidate()
    End Sub
    Private Sub lblTitle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseUp
        ' Releasing the mouse sets the state back to leave, not enter, so the normal bitmap
        ' returns even while the pointer is still over the label.
        mStatus = mouseStatus.leave
        Invalidate()
    End Sub
    Private Sub lblTitle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTitle.Click
        RaiseEvent Click(Me, e)
    End Sub

End Class
