' Stand-in for the XPExplorerBar library (outside code that can't be had): Expando is a
' collapsible panel with a painted header and a column of TaskItems, a TaskItem a flat button
' drawn as a link. Only the members the program's files use.
Imports System.ComponentModel

Public Class ExpandoEventArgs
    Inherits EventArgs
    Public Sub New(ByVal expando As Expando)
        Me.Expando = expando
    End Sub
    Public ReadOnly Property Expando As Expando
    Public ReadOnly Property Collapsed As Boolean
        Get
            Return Expando.Collapsed
        End Get
    End Property
End Class

Public Delegate Sub ExpandoEventHandler(ByVal sender As Object, ByVal e As ExpandoEventArgs)

Public Class HeaderSettings
    Public Property Margin As Integer = 10
    Public Property NormalArrowDown As Image
    Public Property NormalArrowDownHot As Image
    Public Property NormalArrowUp As Image
    Public Property NormalArrowUpHot As Image
    Public Property NormalBackImage As Image
    Public Property NormalTitleColor As Color = SystemColors.ControlText
    Public Property NormalTitleHotColor As Color = SystemColors.HotTrack
    Public Property TitleFont As Font
End Class

Public Class ExpandoSettings
    Public Property NormalBackColor As Color = Color.White
    Public Property SpecialBackColor As Color = Color.White
End Class

Public Class Expando
    Inherits Panel
    Implements ISupportInitialize

    Private Const HeaderHeight As Integer = 25
    Private ReadOnly list As New ItemCollection(Me)
    Private _collapsed As Boolean = False
    Private _expandedHeight As Integer = 100
    Private hot As Boolean = False
    Private updating As Integer = 0

    Public Event StateChanged As ExpandoEventHandler

    Public Sub New()
        SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        BackColor = Color.White
    End Sub

    Public Property Animate As Boolean
    Public Property AutoLayout As Boolean
    Public Property CanCollapse As Boolean = True
    Public ReadOnly Property CustomHeaderSettings As New HeaderSettings
    Public ReadOnly Property CustomSettings As New ExpandoSettings
    Public ReadOnly Property Items As ItemCollection
        Get
            Return list
        End Get
    End Property

    Public Property ExpandedHeight As Integer
        Get
            Return _expandedHeight
        End Get
        Set(ByVal value As Integer)
            _expandedHeight = value
            If Not _collapsed AndAlso Dock <> DockStyle.Fill Then Height = value
        End Set
    End Property

    Public Property Collapsed As Boolean
        Get
            Return _collapsed
        End Get
        Set(ByVal value As Boolean)
            If value = _collapsed Then Return
            _collapsed = value
            For Each c As Control In list
                c.Visible = Not value
            Next
            If Dock <> DockStyle.Fill Then Height = If(value, HeaderHeight, _expandedHeight)
            Invalidate()
            RaiseEvent StateChanged(Me, New ExpandoEventArgs(Me))
        End Set
    End Property

    Public Sub Expand()
        Collapsed = False
    End Sub

    Public Sub Collapse()
        Collapsed = True
    End Sub

    Public Sub BeginUpdate()
        updating += 1
        SuspendLayout()
    End Sub

    Public Sub EndUpdate()
        updating = Math.Max(0, updating - 1)
        ResumeLayout()
        LayoutItems()
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        BeginUpdate()
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
        EndUpdate()
    End Sub

    ''' <summary>
    ''' Stacks the items under the header; with AutoLayout the expanded height follows them.
    ''' </summary>
    Friend Sub LayoutItems()
        If updating > 0 Then Return
        Dim y As Integer = HeaderHeight + CustomHeaderSettings.Margin
        For Each c As Control In list
            c.Visible = Not _collapsed
            If AutoLayout Then
                c.SetBounds(12, y, Math.Max(20, ClientSize.Width - 24), c.Height)
            End If
            y = c.Bottom + 4
        Next
        If AutoLayout Then ExpandedHeight = y + 6
        Invalidate()
    End Sub

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        If AutoLayout Then LayoutItems()
    End Sub

    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        MyBase.OnTextChanged(e)
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        Dim overHeader As Boolean = e.Y < HeaderHeight
        If overHeader <> hot Then
            hot = overHeader
            Invalidate(New Rectangle(0, 0, Width, HeaderHeight))
        End If
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)
        hot = False
        Invalidate(New Rectangle(0, 0, Width, HeaderHeight))
    End Sub

    Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
        MyBase.OnMouseClick(e)
        If e.Button = MouseButtons.Left AndAlso e.Y < HeaderHeight AndAlso CanCollapse Then Collapsed = Not Collapsed
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        g.Clear(CustomSettings.NormalBackColor)
        Dim header As New Rectangle(0, 0, Width, HeaderHeight)
        With CustomHeaderSettings
            If .NormalBackImage IsNot Nothing Then g.DrawImage(.NormalBackImage, header)
            Dim arrow As Image = Nothing
            If CanCollapse Then
                If _collapsed Then arrow = If(hot, .NormalArrowDownHot, .NormalArrowDown) Else arrow = If(hot, .NormalArrowUpHot, .NormalArrowUp)
            End If
            Dim textRect As New Rectangle(.Margin, 0, Width - .Margin * 2, HeaderHeight)
            If arrow IsNot Nothing Then
                g.DrawImage(arrow, Width - arrow.Width - 4, (HeaderHeight - arrow.Height) \ 2, arrow.Width, arrow.Height)
                textRect.Width -= arrow.Width + 4
            End If
            TextRenderer.DrawText(g, Text, If(.TitleFont, Font), textRect, If(hot, .NormalTitleHotColor, .NormalTitleColor),
                                  TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
        End With
    End Sub

    ''' <summary>
    ''' The task items of an Expando, kept in the order added; each is one of its child controls.
    ''' </summary>
    Public Class ItemCollection
        Implements IEnumerable

        Private ReadOnly owner As Expando
        Private ReadOnly items As New List(Of Control)

        Friend Sub New(ByVal owner As Expando)
            Me.owner = owner
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As Control
            Get
                Return items(index)
            End Get
        End Property

        Public Sub Add(ByVal value As Control)
            items.Add(value)
            owner.Controls.Add(value)
            owner.LayoutItems()
        End Sub

        Public Sub AddRange(ByVal values As Control())
            owner.BeginUpdate()
            For Each c As Control In values
                Add(c)
            Next
            owner.EndUpdate()
        End Sub

        Public Sub Remove(ByVal value As Control)
            items.Remove(value)
            owner.Controls.Remove(value)
            owner.LayoutItems()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return items.ToArray().GetEnumerator()
        End Function
    End Class
End Class

Public Class TaskItemSettings
    Private ReadOnly owner As TaskItem
    Private _decoration As FontStyle = FontStyle.Regular
    Private _link As Color = Color.Empty
    Private _hot As Color = Color.Empty

    Friend Sub New(ByVal owner As TaskItem)
        Me.owner = owner
    End Sub

    Public Property FontDecoration As FontStyle
        Get
            Return _decoration
        End Get
        Set(ByVal value As FontStyle)
            _decoration = value
            owner.Invalidate()
        End Set
    End Property

    Public Property LinkColor As Color
        Get
            Return _link
        End Get
        Set(ByVal value As Color)
            _link = value
            owner.Invalidate()
        End Set
    End Property

    Public Property HotLinkColor As Color
        Get
            Return _hot
        End Get
        Set(ByVal value As Color)
            _hot = value
            owner.Invalidate()
        End Set
    End Property
End Class

Public Class TaskItem
    Inherits Button

    Private hot As Boolean = False

    Public Sub New()
        CustomSettings = New TaskItemSettings(Me)
        FlatStyle = FlatStyle.Flat
        FlatAppearance.BorderSize = 0
        Cursor = Cursors.Hand
        SetStyle(ControlStyles.UserPaint Or ControlStyles.OptimizedDoubleBuffer, True)
    End Sub

    Public ReadOnly Property CustomSettings As TaskItemSettings

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        hot = True
        Invalidate()
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        hot = False
        Invalidate()
        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim back As Color = BackColor
        If back = Color.Transparent AndAlso Parent IsNot Nothing Then back = Parent.BackColor
        g.Clear(back)
        Dim x As Integer = 0
        If Image IsNot Nothing Then
            g.DrawImage(Image, 0, (Height - Image.Height) \ 2, Image.Width, Image.Height)
            x = Image.Width + 4
        End If
        Dim textColor As Color = If(hot AndAlso Not CustomSettings.HotLinkColor.IsEmpty, CustomSettings.HotLinkColor, CustomSettings.LinkColor)
        If textColor.IsEmpty Then textColor = ForeColor
        Dim style As FontStyle = Font.Style Or CustomSettings.FontDecoration
        If hot Then style = style Or FontStyle.Underline
        Using f As New Font(Font, style)
            TextRenderer.DrawText(g, Text, f, New Rectangle(x, 0, Width - x, Height), textColor,
                                  TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
        End Using
    End Sub
End Class
