Imports System.Drawing.Drawing2D

''' <summary>
''' A speech bubble filling its control: a rounded box with a pointer on the side MyOrientation
''' names, at the end MyCurveOrientation names. With AutoClose, a click on it closes Form (else
''' the form it is on).
''' </summary>
Public Class ctl_message_window
    Inherits Control

    Public Sub New()
        SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
    End Sub

    Public Property AutoClose As Boolean = False
    Public Property Form As Form = Nothing
    Public Property MyBorderWidth As Integer = 1
    Public Property MycornerRadius As Integer = 5
    Public Property MycurveHeight As Integer = 20
    Public Property MycurveWidth As Integer = 20
    Public Property MyleftSpace As Integer = 20
    Public Property MyrightSpace As Integer = 20
    Public Property MycolorBackground As Color = Color.White
    Public Property MycolorBorder As Color = Color.Gray
    Public Property MyCurveOrientation As CurveOrientation = CurveOrientation.Left
    Public Property MyOrientation As Orientation = Orientation.Bottom

    Protected Overrides Sub OnClick(ByVal e As EventArgs)
        MyBase.OnClick(e)
        If AutoClose Then Call If(Form, FindForm()).Close()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim half As Integer = MyBorderWidth \ 2 + 1
        Dim box As New Rectangle(half, half, Width - 2 * half, Height - 2 * half - MycurveHeight)
        If MyOrientation = Orientation.Top Then box.Y += MycurveHeight
        ' The pointer: a triangle from the box's edge to its tip, MyleftSpace or MyrightSpace in.
        Dim baseY As Integer = If(MyOrientation = Orientation.Top, box.Top, box.Bottom)
        Dim tipY As Integer = If(MyOrientation = Orientation.Top, half, Height - half)
        Dim x1 As Integer = If(MyCurveOrientation = CurveOrientation.Left, box.Left + MyleftSpace, box.Right - MyrightSpace - MycurveWidth)
        Dim tipX As Integer = If(MyCurveOrientation = CurveOrientation.Left, x1, x1 + MycurveWidth)
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
        Using path As GraphicsPath = ctl_inputbox_background.RoundedRectangle(box, MycornerRadius),
              fill As New SolidBrush(MycolorBackground), border As New Pen(MycolorBorder, MyBorderWidth)
            path.AddPolygon({New Point(x1, baseY), New Point(tipX, tipY), New Point(x1 + MycurveWidth, baseY)})
            path.FillMode = FillMode.Winding
            e.Graphics.FillPath(fill, path)
            e.Graphics.DrawPath(border, path)
        End Using
    End Sub
End Class
