' A custom-drawn tab button that paints a background, an icon for its tab and, when selected or
' hovered, a centered line image, all taken from embedded resources according to WhichTab. A mouse
' press on the control or its label sets Selected. Setting Selected to True recolors the label,
' repaints and raises SelectedChanged with the tab. The hover flag only changes while the button
' is not selected and is cleared on deselect. Setting Title lays out the label and resizes the
' control to fit it.
Imports System.Drawing.Drawing2D

Public Class myTabButton

    Public Property ColorNormal As Color = Color.FromArgb(131, 184, 221)
    Public Property ColorSelected As Color = Color.FromArgb(46, 152, 226)

    Public Sub New()
        ' This call is required by the Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        ' With user painting, double buffering and redraw on resize, the Paint handler below draws
        ' the whole control on each repaint without flicker.
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)

    End Sub

    Private _tab As Tab = Tab.Record
    Property WhichTab() As Tab
        Get
            Return _tab
        End Get
        Set(ByVal value As Tab)
            _tab = value
            ' Repaint so the icon for the new tab is drawn.
            Me.Invalidate()
        End Set
    End Property

    Property Title() As String
        Get
            Return lblTitle.Text.Trim
        End Get
        Set(ByVal value As String)
            lblTitle.Text = value.Trim
            ' Centers the label vertically from the current height, for example Height 40 and
            ' label height 14 give Top 13. Later height changes do not recenter it.
            lblTitle.Top = (Me.Height - lblTitle.Height) / 2
            lblTitle.Left = 40
            Dim ctrl_width As Integer
            Dim min_ctrl_width As Integer = 120
            ' The width is the label's right edge plus 10, floored at 120. A 50-pixel label at
            ' Left 40 gives 100, which is raised to 120.
            ctrl_width = lblTitle.Right + 10
            If ctrl_width < min_ctrl_width Then ctrl_width = min_ctrl_width
            Me.Width = ctrl_width
        End Set
    End Property

    Private _selected As Boolean = False
    Property Selected() As Boolean
        Get
            Return _selected
        End Get
        Set(ByVal value As Boolean)
            _selected = value
            If _selected Then
                lblTitle.ForeColor = ColorSelected
                Me.Invalidate()
                ' The event is raised on every set to True, even if the button was already
                ' selected, but never on deselect.
                RaiseEvent SelectedChanged(Me, WhichTab)
            Else
                lblTitle.ForeColor = ColorNormal
                ' Clearing the hover flag makes a deselected button draw the normal background
                ' again.
                _isMouseEnter = False
                Me.Invalidate()
            End If
        End Set
    End Property

    Event SelectedChanged(ByVal sender As myTabButton, ByVal whichtab As Tab)

    ''' <summary>
    ''' Handling the label's MouseDown too means a click on the text also selects the button.
    ''' </summary>
    Private Sub myTabbtnMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, lblTitle.MouseDown
        Selected = True
    End Sub

    Dim _isMouseEnter As Boolean = False
    Private Sub myTabbtnMouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter, lblTitle.MouseEnter
        ' A selected button ignores hover, so it keeps its selected colour.
        If Selected Then

        Else
            lblTitle.ForeColor = ColorNormal
            _isMouseEnter = True
            Me.Invalidate()
        End If
    End Sub

    Private Sub myTabbtnMouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave, lblTitle.MouseLeave
        If Selected Then

        Else
            lblTitle.ForeColor = ColorNormal
            _isMouseEnter = False
        End If
        ' Repaints even when selected.
        Me.Invalidate()
    End Sub

    Private Sub myTabButton_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim g As Graphics = e.Graphics
        g.SmoothingMode = SmoothingMode.HighQuality
        g.InterpolationMode = InterpolationMode.NearestNeighbor
        g.PixelOffsetMode = PixelOffsetMode.Half

        Dim bg As System.Drawing.Image = Nothing
        Dim icon As System.Drawing.Image = Nothing
        Dim linecenter As System.Drawing.Image = Nothing

        ' Hover uses the same background and icons as selection. Only these states load the center
        ' line.
        If Selected Or _isMouseEnter Then
            bg = My.Resources.Resources.tabSwitchButtonSelected_background
            linecenter = My.Resources.Resources.tabSwitchButtonCenter
            Select Case Me.WhichTab
                Case Tab.Record
                    icon = My.Resources.Resources.tab_record_selected
                Case Tab.Search
                    icon = My.Resources.Resources.tab_search_selected
                Case Tab.Download
                    icon = My.Resources.Resources.tab_download_selected
                Case Tab.Playlist
                    icon = My.Resources.Resources.tab_playlist_selected
            End Select
        Else
            bg = My.Resources.Resources.tabSwitchButtonNormal_background
            Select Case Me.WhichTab
                Case Tab.Record
                    icon = My.Resources.Resources.tab_record_normal
                Case Tab.Search
                    icon = My.Resources.Resources.tab_search_normal
                Case Tab.Download
                    icon = My.Resources.Resources.tab_download_normal
                Case Tab.Playlist
                    icon = My.Resources.Resources.tab_playlist_normal
            End Select
        End If

        g.DrawImage(bg, New Rectangle(0, 0, Me.Width, Me.Height))
        ' The icon is drawn at its own size at the top-left corner.
        g.DrawImage(icon, New Rectangle(0, 0, icon.Width, icon.Height))

        If linecenter IsNot Nothing Then
            ' Centers the line horizontally, for example a width of 120 and a line width of 20
            ' give x = 50.
            Dim lineX As Integer = (Me.Width - linecenter.Width) / 2
            g.DrawImage(linecenter, New Rectangle(lineX, 0, linecenter.Width, linecenter.Height))
            ' Each access to My.Resources yields a new Image, so every image loaded in this paint
            ' is disposed once drawn.
            linecenter.Dispose()
        End If
        bg.Dispose()
        icon.Dispose()
    End Sub
End Class
