''' <summary>
''' A button drawn as one of three pictures: normal, under the mouse, and pressed.
''' </summary>
Public Class myButton
    Inherits Control

    Private Enum MouseState
        Normal
        Over
        Down
    End Enum

    Private state As MouseState = MouseState.Normal
    Private _normal As Image = Nothing
    Private _over As Image = Nothing
    Private _down As Image = Nothing

    Public Sub New()
        SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
        BackColor = Color.Transparent
        Cursor = Cursors.Hand
    End Sub

    Public Property MouseNormal_Image As Image
        Get
            Return _normal
        End Get
        Set(ByVal value As Image)
            _normal = value
            Invalidate()
        End Set
    End Property

    Public Property MouseOver_Image As Image
        Get
            Return _over
        End Get
        Set(ByVal value As Image)
            _over = value
            Invalidate()
        End Set
    End Property

    Public Property MouseDown_Image As Image
        Get
            Return _down
        End Get
        Set(ByVal value As Image)
            _down = value
            Invalidate()
        End Set
    End Property

    Private Sub SetState(ByVal value As MouseState)
        state = value
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        MyBase.OnMouseEnter(e)
        SetState(MouseState.Over)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)
        SetState(MouseState.Normal)
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        If e.Button = MouseButtons.Left Then SetState(MouseState.Down)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        SetState(If(ClientRectangle.Contains(e.Location), MouseState.Over, MouseState.Normal))
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim img As Image = _normal
        If state = MouseState.Over AndAlso _over IsNot Nothing Then img = _over
        If state = MouseState.Down AndAlso _down IsNot Nothing Then img = _down
        If img IsNot Nothing Then e.Graphics.DrawImage(img, (Width - img.Width) \ 2, (Height - img.Height) \ 2, img.Width, img.Height)
    End Sub
End Class
