' Two WinForms controls. mySource fills a combo box's drop-down with a scrolling panel of link
' labels naming the supported websites, highlights the label under the mouse, and opens a label's
' site when it is clicked. Its CheckVideoType method shows a URL's recognized site in the combo
' box, green when known and red when not. myPanel draws a rubber-band rectangle while a mouse
' button is held down and marks each child item it touches. When the button is released, it clears
' the rectangle and raises its end event.
Imports System.Windows.Forms
Imports System.Drawing
Public Class mySource

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Created by Init and read by LinkLabelMouseEnter, which does nothing while it is still
    ''' Nothing.
    ''' </summary>
    Dim p As Panel = Nothing

    ''' <summary>
    ''' Returns the site index for url and shows that entry in the combo box. Index 0 counts as
    ''' unrecognized and is shown in errorColor. If Func.AV is Nothing, no Return runs, so the
    ''' function gives the default 0. Any exception also yields 0 and leaves the combo box
    ''' unchanged.
    ''' </summary>
    Public Function CheckVideoType(ByVal url As String) As Integer
        Try
            If Func.AV IsNot Nothing Then
                Dim type As Integer = Func.AV.CheckVideoType(url)
                Me.customComboBox1.Text = Func.AV.AllSupportedWebsites(type)
                If type <> 0 Then
                    Me.customComboBox1.ForeColor = okColor
                Else
                    Me.customComboBox1.ForeColor = errorColor
                End If

                Return type
            End If
        Catch ex As Exception

            Return 0
        End Try
    End Function

    Dim adultColor As Color = Color.FromArgb(255, 253, 197)
    Dim enterColor As Color = Color.FromArgb(215, 231, 239)
    Dim okColor As Color = Color.Green
    Dim errorColor As Color = Color.Red
    ''' <summary>
    ''' Init needs Func.AV to be set, because it reads the site lists without a null check. It
    ''' builds a new panel on each call and installs it as the drop-down.
    ''' </summary>
    Public Sub Init()
        p = New Panel()

        With p
            .SuspendLayout()
            .AutoScroll = True
            .BackColor = Color.White
            Dim count As Integer = Func.AV.AllSupportedWebsites.Length - 1
            ' Index 0 is skipped because it is the entry shown for an unrecognized URL. Labels
            ' docked Top stack with the most recently added on top, so adding in descending order
            ' lists index 1 first. For example, with 5 entries, count is 4, and labels for indices
            ' 4, 3, 2 and 1 are added, so 1 ends up at the top.
            For i As Integer = count To 1 Step -1

                Dim lbl As New LinkLabel
                With lbl
                    Dim isAdult As Boolean = False
                    Dim content As String = Func.AV.AllSupportedWebsites(i)
                    ' A site that appears in AllAdultWebsites gets no label because of the
                    ' Continue For below.
                    For Each it As String In Func.AV.AllAdultWebsites
                        If it = content Then
                            isAdult = True
                            Exit For
                        End If
                    Next
                    If isAdult Then
                        'It is an adult website
                        Continue For
                    End If
                    ' LinkLabelMouseEnter reads Tag to choose the resting background color.
                    .Tag = isAdult
                    .AutoSize = False
                    .AutoEllipsis = True

                    .Dock = DockStyle.Top
                    .Text = content

                    .TextAlign = ContentAlignment.MiddleLeft
                    .LinkBehavior = Windows.Forms.LinkBehavior.HoverUnderline

                    AddHandler .MouseEnter, AddressOf LinkLabelMouseEnter
                    AddHandler .LinkClicked, AddressOf LinkLabelLinkClicked

                End With
                .Controls.Add(lbl)
            Next
            .ResumeLayout()
            ' The panel matches the combo box width at build time. Later resizes are handled by
            ' mySource_SizeChanged through DropSize.
            .Width = Me.customComboBox1.Width
            .Height = 400
        End With
        Me.customComboBox1.DropDownControl = p

    End Sub

    Private Sub LinkLabelMouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim lbl As LinkLabel = CType(sender, LinkLabel)
        If Not p Is Nothing Then
            p.SuspendLayout()
            ' The For Each casts every child to LinkLabel, which holds because Init adds only
            ' LinkLabels to p.
            For Each con As LinkLabel In p.Controls

                If con Is lbl Then
                    con.BackColor = enterColor
                Else
                    If con.Tag = True Then
                        con.BackColor = adultColor
                    Else
                        con.BackColor = Color.White
                    End If
                End If

            Next
            p.ResumeLayout()

        End If
    End Sub

    Private Sub LinkLabelLinkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim lbl As LinkLabel = CType(sender, LinkLabel)
        Dim url As String = lbl.Text

        If Not url.Contains("#") Then
            url = "http://" + url
            Tools.Open(url)
        Else
            Tools.Open("http://support.vendor.example/applysite/")
        End If
    End Sub


    Private Sub mySource_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        With Me.customComboBox1
            ' The height of 400 matches the panel height set in Init.
            .DropSize = New Size(.Width - 3, 400)
        End With
    End Sub

End Class


Partial Public Class myPanel
    Inherits Panel

    ''' <summary>
    ''' Occurs when selection ends.
    ''' </summary>
    Public Event eventMouseSelectionEnd As EventHandler

    ''' <summary>
    ''' Occurs when selection begins.
    ''' </summary>
    Public Event eventMouseSelectionBegin As EventHandler

    Private colorSelectionBorder As Color = Color.FromArgb(201, 214, 233)
    Private colorSelectionBackground As Color = Color.FromArgb(236, 241, 248)

    ''' <summary>
    ''' Location of where selection starts.
    ''' </summary>
    Private selectionStart As Point = Point.Empty

    ''' <summary>
    ''' Location of where selection ends.
    ''' </summary>
    Private selectionEnd As Point = Point.Empty

    ''' <summary>
    ''' Rectangle of the selection.
    ''' </summary>
    Private selection As Rectangle = Rectangle.Empty

    ''' <summary>
    ''' Flag used to determine if mouse button is down.
    ''' </summary>
    ''' <remarks>Used because MouseMove event is always called.</remarks>
    Private mouseDowned As Boolean = False

    ''' <summary>
    ''' Gets or sets the control's items type
    ''' </summary>
    Public Property ItemsType As Tab = Tab.Record

    ''' <summary>
    ''' Double buffering and full user painting keep the repeated Invalidate calls made during a
    ''' drag from flickering.
    ''' </summary>
    Public Sub New()
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.UserPaint, True)
    End Sub

    ''' <summary>
    ''' Checks if items intersect with selection. If true item will be selected.
    ''' </summary>
    Private Sub SelectItemsInRectangle()
        ' Cycle through controls.
        Me.SuspendLayout()
        ' Every child is cast to the item class chosen by ItemsType, so a child of any other class
        ' raises InvalidCastException. An ItemsType outside these three cases changes nothing.
        For Each control As Control In Me.Controls
            ' If selection intersects with controls bounds, select it.
            If (selection.IntersectsWith(control.Bounds)) Then
                ' Add control to selected array.
                Select Case ItemsType
                    Case Tab.Record
                        CType(control, myRecordingItem).SelectedByMouseDrag = True
                    Case Tab.Download
                        CType(control, myDownloadItem).SelectedByMouseDrag = True
                    Case Tab.Search
                        CType(control, mySearchItem).Checked = True
                End Select
            Else
                ' Remove control from selected array.
                Select Case ItemsType
                    Case Tab.Record
                        CType(control, myRecordingItem).SelectedByMouseDrag = False
                    Case Tab.Download
                        CType(control, myDownloadItem).SelectedByMouseDrag = False
                    Case Tab.Search
                        CType(control, mySearchItem).Checked = False
                End Select
            End If
        Next
        Me.ResumeLayout()
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        RaiseEvent eventMouseSelectionBegin(Me, Nothing)

        ' Uses the screen cursor position converted to client coordinates rather than e.Location.
        selectionStart = Me.PointToClient(Control.MousePosition)
        mouseDowned = True
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' mouseDowned is cleared before the queued repaint runs, so OnPaint skips the rectangle
        ' and erases it. The selection field itself keeps its last value.
        mouseDowned = False
        Me.Invalidate()

        selectionEnd = Point.Empty
        selectionStart = Point.Empty
        RaiseEvent eventMouseSelectionEnd(Me, Nothing)
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        If Not mouseDowned Then Return

        ' The end point is updated before the selection rectangle is rebuilt, so painting and hit
        ' testing both read the same selection field.
        selectionEnd = Me.PointToClient(Control.MousePosition)
        SetSelectionRect()

        Me.Invalidate()
        SelectItemsInRectangle()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        'Make sure mouse is actually down. WndProc causes some unwanted problems.
        If mouseDowned Then
            'Make sure we're painting the border of the selection rectangle.
            Using p As New Pen(colorSelectionBorder, 1)
                ' The border is drawn over the full selection. The fill then starts one pixel
                ' inside and is one pixel narrower and shorter, so it leaves the left and top
                ' border untouched. For a selection of (10,10,20,20), the border spans x 10 to 30
                ' and the fill spans x 11 to 29.
                p.DashStyle = Drawing2D.DashStyle.Solid

                'Draw the actual selection rectangle.
                e.Graphics.DrawRectangle(p, selection)

                'Get the inner rectangle.
                Dim innerSelection As New Rectangle(selection.Left + 1, selection.Top + 1, selection.Width - 1, _
                                                    selection.Height - 1)

                'Draw the inner selection rectangle.
                Using b As New SolidBrush(colorSelectionBackground)
                    e.Graphics.FillRectangle(b, innerSelection)
                End Using
            End Using
        End If
    End Sub


End Class
