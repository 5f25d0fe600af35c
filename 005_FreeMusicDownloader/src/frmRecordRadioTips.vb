''' <summary>
''' Shows a tip window that fades in, stays up for a few ticks of the close timer, then fades out
''' and closes itself. TimerShow raises the opacity step by step, then stops and starts TimerClose.
''' The user can close it early through the link, and can turn future showings off.
''' </summary>
Public Class frmRecordRadioTips
    ''' <summary>
    ''' Number of TimerClose ticks to wait at full opacity before the fade-out starts.
    ''' </summary>
    Private closeCountDown As Integer = 3

    Private Sub frmRecordRadioTips_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Icon = My.Resources.Resources.logo
        ' Starts fully transparent so TimerShow can fade it in.
        Me.Opacity = 0
        Me.TopMost = Config.AppOnTop
        frmMain.ActiveMe()

        cbDontShow.Text = Lang.commDonntAsk
        btnClose.Text = Lang.btnClose
        lblTitle.Text = Lang.commRecordRadioTips

        btnClose.Left = p.Width - btnClose.Width - 5

        TimerShow.Enabled = True
    End Sub

    Private Sub frmRecordRadioTips_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Runs for every way the form closes, so frmMain's reference is always cleared.
        frmMain.RecordRadioTips = Nothing
    End Sub

    Private Sub TimerShow_Tick(sender As Object, e As EventArgs) Handles TimerShow.Tick
        Dim o As Double = Me.Opacity + Func.OpacityStep
        If o >= 1 Then
            Me.Opacity = 1
            TimerShow.Enabled = False
            TimerClose.Enabled = True
        Else
            Me.Opacity = o
        End If
    End Sub

    Private Sub TimerClose_Tick(sender As Object, e As EventArgs) Handles TimerClose.Tick
        If closeCountDown = 0 Then
            ' Once the countdown ends, the interval drops to 1 ms so the fade runs quickly.
            TimerClose.Interval = 1
            Me.Opacity -= Func.OpacityStep
            ' Closes once opacity is one step or less, not only when it reaches zero.
            If Me.Opacity <= Func.OpacityStep Then
                TimerClose.Enabled = False
                Me.Close()
            End If
        Else
            closeCountDown -= 1
        End If
    End Sub

    Private Sub btnClose_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnClose.LinkClicked
        Me.Close()
    End Sub

    Private Sub cbDontShow_CheckedChanged(sender As Object, e As EventArgs) Handles cbDontShow.CheckedChanged
        ' A checked box means "don't show", so the setting stores the inverse.
        Config.Radio_ShowRecordTip = Not cbDontShow.Checked
    End Sub
End Class
