' Stand-in for the CustomComboBox library (outside code that can't be had): a combo box whose
' drop-down shows a control of the caller's in a pop-up instead of the item list.

Public Class CustomComboBox
    Inherits ComboBox

    Private popup As ToolStripDropDown = Nothing
    Private _dropDownControl As Control = Nothing

    Public Property AllowResizeDropDown As Boolean
    Public Property ControlSize As Size
    Public Property DropSize As Size

    ''' <summary>
    ''' The control shown when the box drops down; Nothing keeps the plain list.
    ''' </summary>
    Public Property DropDownControl As Control
        Get
            Return _dropDownControl
        End Get
        Set(ByVal value As Control)
            _dropDownControl = value
            If popup IsNot Nothing Then popup.Dispose()
            popup = Nothing
            If value IsNot Nothing Then
                popup = New ToolStripDropDown With {.AutoSize = False, .Padding = Padding.Empty}
                popup.Items.Add(New ToolStripControlHost(value) With {.AutoSize = False, .Margin = Padding.Empty, .Padding = Padding.Empty})
            End If
        End Set
    End Property

    ''' <summary>
    ''' Opens the pop-up under the box, DropSize large (the control's own size where DropSize is
    ''' empty).
    ''' </summary>
    Public Sub ShowDropDown()
        If popup Is Nothing Then Return
        Dim size As Size = If(DropSize.Width > 0 AndAlso DropSize.Height > 0, DropSize, _dropDownControl.Size)
        _dropDownControl.Size = size
        popup.Items(0).Size = size
        popup.Size = size
        popup.Show(Me, New Point(0, Height))
    End Sub

    Protected Overrides Sub OnDropDown(ByVal e As EventArgs)
        MyBase.OnDropDown(e)
        If popup IsNot Nothing Then
            DroppedDown = False
            ShowDropDown()
        End If
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        If popup IsNot Nothing AndAlso e.Button = MouseButtons.Left Then
            ShowDropDown()
        Else
            MyBase.OnMouseDown(e)
        End If
    End Sub
End Class
