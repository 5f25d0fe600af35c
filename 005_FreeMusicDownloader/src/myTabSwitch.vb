''' <summary>
''' A horizontal strip of four tab buttons that keeps exactly one selected and reports the choice
''' through TabChange. The constructor turns on double-buffered user painting, selects the record
''' tab and fixes the button order in tabButtons. That order drives Change2Tab's indexing,
''' ChangeTitle's left-to-right relayout and the separator lines drawn in Paint.
''' </summary>
Public Class myTabSwitch

    Public Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.SetStyle(Windows.Forms.ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(Windows.Forms.ControlStyles.UserPaint, True)
        Me.SetStyle(Windows.Forms.ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(Windows.Forms.ControlStyles.ResizeRedraw, True)
        tabRecord.Selected = True
        ' The array order is the layout order and the index that Change2Tab looks up.
        tabButtons = New myTabButton() {tabRecord, tabSearch, tabDownload, tabPlaylist}

    End Sub


    Private _status As Tab = Tab.Record
    Public Event TabChange(ByVal sender As myTabButton, ByVal which As Tab)
    Private imgBackgroundLeft As Image = My.Resources.tabSwitch_left
    Private imgBackgroundRight As Image = My.Resources.tabSwitch_right
    Private imgBackgroundMid As Image = My.Resources.tabSwitch_background
    Private tabButtons() As myTabButton = Nothing

    Public Sub Change2Tab(ByVal which As Tab)
        ' The Tab value is used directly as an array index, so the enum's values must match the
        ' order set in the constructor.
        tabButtons(which).Selected = True
    End Sub

    Public Sub ChangeTitle(ByVal recordTitle As String, ByVal searchTitle As String, ByVal downloadTitle As String, ByVal playlistTitle As String)
        tabRecord.Title = recordTitle
        tabSearch.Title = searchTitle
        tabDownload.Title = downloadTitle
        tabPlaylist.Title = playlistTitle

        Dim LastTab As myTabButton
        ' Each button is placed one pixel right of the previous one, so a first button ending at
        ' 80 puts the second at left 81.
        For idx As Integer = 1 To tabButtons.Length - 1
            LastTab = tabButtons(idx - 1)
            tabButtons(idx).Left = LastTab.Right + 1
        Next
        ' The strip is sized to the last button plus two pixels, and Paint then redraws the
        ' background at that width.
        Me.Width = tabButtons(tabButtons.Length - 1).Right + 2
        Me.Invalidate()
    End Sub

    Private Sub SelectedChanged(ByVal sender As myTabButton, ByVal whichtab As Tab) Handles tabRecord.SelectedChanged, tabSearch.SelectedChanged, tabDownload.SelectedChanged, tabPlaylist.SelectedChanged
        For Each ctrl As Control In Me.Controls
            ' Buttons are recognised by type name, so other child controls are left alone.
            If ctrl.GetType.Name = "myTabButton" Then
                If ctrl IsNot sender Then CType(ctrl, myTabButton).Selected = False
            End If
        Next
        RaiseEvent TabChange(sender, whichtab)
    End Sub

    Private Sub myTabSwitch_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        With e.Graphics
            .SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            .InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
            .PixelOffsetMode = Drawing2D.PixelOffsetMode.Half

            .DrawImage(imgBackgroundLeft, New Rectangle(0, 0, imgBackgroundLeft.Width, imgBackgroundLeft.Height))
            .DrawImage(imgBackgroundRight, New Rectangle(Width - imgBackgroundRight.Width, 0, imgBackgroundRight.Width, imgBackgroundRight.Height))
            ' The middle image is stretched to fill whatever width the two end caps leave.
            .DrawImage(imgBackgroundMid, New Rectangle(imgBackgroundLeft.Width, 0, Width - (imgBackgroundLeft.Width + imgBackgroundRight.Width), imgBackgroundMid.Height))

            Dim cSeparator As Color = Color.FromArgb(94, 176, 233)
            Dim pSeparator As New Pen(cSeparator, 1)
            Dim btt As myTabButton, X As Integer
            ' The loop stops before the last button, so separators fall only between tabs.
            For idx As Integer = 0 To tabButtons.Length - 2
                btt = tabButtons(idx)
                X = btt.Right
                .DrawLine(pSeparator, New Point(X, btt.Top), New Point(X, Height))
            Next
            pSeparator.Dispose()
        End With
    End Sub
End Class
