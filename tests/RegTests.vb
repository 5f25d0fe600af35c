Imports FreeMusicDownloader

''' <summary>
''' Registration, the licence file read at start and the trial reminder through the program's own
''' forms. The licence check stays in force: no valid code is made, so every test ends at it.
''' </summary>
Public Class RegTests

    <Fact>
    Public Sub RegisterRefusesAWrongCodeAndAMalformedEmailWithTheirMessages()
        FreeMusicDownloaderApp.Ensure()
        Main.BeginInvoke(New MethodInvoker(AddressOf Main.menuRegister.PerformClick))
        Dim dialog As frmReg = OpenForm(Of frmReg)()
        Try
            For Each entry As String() In {New String() {"someone@mail.example", Lang.registerInvalidCode}, New String() {"someone.mail.example", Lang.registerInvalidEmail}}
                OnUI(Sub()
                         dialog.txtEmail.Text = entry(0)
                         dialog.txtLicenseCode.Text = "12345678901234567890"
                     End Sub)
                Main.BeginInvoke(New MethodInvoker(AddressOf dialog.btnReg.PerformClick))
                Assert.Equal(entry(1), CloseMessage())
                Assert.False(Reg.Registered)
                Assert.True(OnUI(Function() dialog.gUnregistred.Visible))
            Next
            Assert.False(File.Exists(Config.file_reg))
            Assert.EndsWith(Lang.registerUnRegister, OnUI(Function() Main.Text))
        Finally
            OnUI(AddressOf dialog.Close)
        End Try
    End Sub

    <Fact>
    Public Sub ALicenceFileWithAWrongCodeIsNotTakenAtStart()
        FreeMusicDownloaderApp.Ensure()
        Try
            Assert.True(LorviVio.ZenvitorReg.SaveRegToFile(Config.file_reg, "someone@mail.example", "12345678901234567890"))
            ' What the main window does as it loads.
            Assert.False(Reg.Verify())
            Assert.False(Reg.Registered)
            Assert.Equal("", Reg.UserEmail)
        Finally
            File.Delete(Config.file_reg)
        End Try
    End Sub

    <Fact>
    Public Sub TheReminderShowsTheLimitsAndLetsOkGoOnOnlyAfterFiveSeconds()
        FreeMusicDownloaderApp.Ensure()
        Dim result As DialogResult = DialogResult.None
        ' As the gated jobs ask for it: the default instance, over its owner.
        Dim remind As New MethodInvoker(Sub()
                                            FreeMusicDownloader.My.MyProject.Forms.frmTrialVersionReminder.Owner = Main
                                            result = FreeMusicDownloader.My.MyProject.Forms.frmTrialVersionReminder.ShowDialog()
                                        End Sub)
        Main.BeginInvoke(remind)
        Dim reminder As frmTrialVersionReminder = OpenForm(Of frmTrialVersionReminder)()
        Dim shown As Stopwatch = Stopwatch.StartNew()
        Assert.Contains(Lang.registerLimitations2, OnUI(Function() String.Join(vbLf, reminder.Controls.OfType(Of Label).Select(Function(l) l.Text))))
        Dim ok As Button = OnUI(Function() reminder.Controls.OfType(Of Button).Single(Function(b) b.Text.StartsWith(Lang.btnOK)))
        ' Its buttons (OK, Register, Cancel) all sit inside the window.
        Assert.True(OnUI(Function() reminder.Controls.OfType(Of Button).All(Function(b) b.Left >= 0 AndAlso b.Right <= reminder.ClientSize.Width)))
        Threading.Thread.Sleep(Math.Max(0, 4000 - CInt(shown.ElapsedMilliseconds)))
        Assert.False(OnUI(Function() ok.Enabled))
        WaitUntil(Function() OnUI(Function() ok.Enabled))
        Assert.True(shown.Elapsed.TotalSeconds > 4.5)
        OnUI(AddressOf ok.PerformClick)
        WaitUntil(Function() result <> DialogResult.None)
        Assert.Equal(DialogResult.OK, result)
        ' Asked again for the next job, closed without OK: that job doesn't go on.
        result = DialogResult.None
        Main.BeginInvoke(remind)
        OnUI(AddressOf OpenForm(Of frmTrialVersionReminder)().Close)
        WaitUntil(Function() result <> DialogResult.None)
        Assert.Equal(DialogResult.Cancel, result)
    End Sub
End Class
