Imports System.Drawing.Drawing2D

''' <summary>
''' The rounded frame drawn behind the search box.
''' </summary>
Public Class ctl_inputbox_background
    Inherits Control

    Public Sub New()
        SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        BackColor = Color.Transparent
    End Sub

    ''' <summary>
    ''' A rectangle of the given size with corners of radius r.
    ''' </summary>
    Friend Shared Function RoundedRectangle(ByVal bounds As Rectangle, ByVal r As Integer) As GraphicsPath
        Dim path As New GraphicsPath
        Dim d As Integer = Math.Max(1, r * 2)
        path.AddArc(bounds.Left, bounds.Top, d, d, 180, 90)
        path.AddArc(bounds.Right - d, bounds.Top, d, d, 270, 90)
        path.AddArc(bounds.Right - d, bounds.Bottom - d, d, d, 0, 90)
        path.AddArc(bounds.Left, bounds.Bottom - d, d, d, 90, 90)
        path.CloseFigure()
        Return path
    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
        Using path As GraphicsPath = RoundedRectangle(New Rectangle(0, 0, Width - 1, Height - 1), 5),
              fill As New SolidBrush(Color.FromArgb(229, 246, 252)), border As New Pen(Color.FromArgb(94, 176, 233))
            e.Graphics.FillPath(fill, path)
            e.Graphics.DrawPath(border, path)
        End Using
    End Sub
End Class
