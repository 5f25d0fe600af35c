''' <summary>
''' Shown before a job when the trial has run out: the trial limits, and OK, which goes on with
''' the job, only after five seconds. Registering here also goes on.
''' </summary>
Public Class frmTrialVersionReminder

    Private Const WaitSeconds As Integer = 5

    Private secondsLeft As Integer = WaitSeconds

    Public Sub New()
        InitializeComponent()
        Icon = My.Resources.logo
    End Sub

    Private Sub frmTrialVersionReminder_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Text = App.AppName & " - " & Lang.registerTrialVersionReminder
        TopMost = Config.AppOnTop
        lblLimitations.Text = Lang.registerLimitations
        lblLines.Text = String.Join(Environment.NewLine, Lang.registerLimitations1, Lang.registerLimitations2, Lang.registerLimitations3)
        llLearnMore.Text = Lang.registerLearMore
        btnRegister.Text = Lang.btnRegister
        btnCancel.Text = Lang.btnCancel
        ' The window is shown again for each job, and Mono keeps the last answer until one is given.
        DialogResult = DialogResult.None
        secondsLeft = WaitSeconds
        ShowCountDown()
        countDown.Start()
    End Sub

    Private Sub ShowCountDown()
        btnOK.Enabled = secondsLeft <= 0
        btnOK.Text = If(secondsLeft > 0, String.Format("{0} ({1})", Lang.btnOK, secondsLeft), Lang.btnOK)
        ' The buttons line up leftwards from Cancel's place at the right edge.
        Lang.Layout.Align2RightWindow(Me, btnCancel, btnOK, btnRegister, Nothing, Nothing)
    End Sub

    Private Sub countDown_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles countDown.Tick
        secondsLeft -= 1
        If secondsLeft <= 0 Then countDown.Stop()
        ShowCountDown()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        DialogResult = DialogResult.OK
    End Sub

    Private Sub btnRegister_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRegister.Click
        Using register As New frmReg
            register.ShowDialog(Me)
        End Using
        If Reg.Registered Then DialogResult = DialogResult.OK
    End Sub

    Private Sub llLearnMore_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles llLearnMore.LinkClicked
        Tools.Open(App.URL_Buy)
    End Sub

    Private Sub frmTrialVersionReminder_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        countDown.Stop()
        ' Let go of the owner once answered, so that closing the owner later (its image lists already
        ' disposed) doesn't lay out its buttons again to remove this window.
        Owner = Nothing
    End Sub
End Class
