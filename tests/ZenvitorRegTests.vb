Imports LorviVio

Public Class ZenvitorRegTests
    Private Shared Function NewFolder() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "reg-" & Guid.NewGuid().ToString("N"))).FullName
    End Function

    <Fact>
    Public Sub TrialCountsFromTheFirstRun()
        Dim app = "Test App " & Guid.NewGuid().ToString("N")
        Dim folder = NewFolder()
        Assert.Equal(3, ZenvitorReg.DaysLeft(folder, app, 3))
        ' The date stays in the registry when the file goes, so the trial does not start again.
        File.WriteAllText(Path.Combine(folder, "firstrun.dat"), Now.AddDays(-10).ToString("yyyy-MM-dd HH:mm:ss"))
        Assert.True(ZenvitorReg.DaysLeft(folder, app, 3) <= 0)
        Assert.True(ZenvitorReg.DaysLeft(NewFolder(), app, 3) <= 0)
    End Sub

    <Fact>
    Public Sub LicenceFileRoundTrip()
        Dim regFile = Path.Combine(NewFolder(), "reg.dat")
        Dim email = "", code = ""
        Assert.False(ZenvitorReg.GetRegFromFile(regFile, email, code))
        Assert.True(ZenvitorReg.SaveRegToFile(regFile, "user@mail.example", "12345678901234567890"))
        Assert.True(ZenvitorReg.GetRegFromFile(regFile, email, code))
        Assert.Equal("user@mail.example", email)
        Assert.Equal("12345678901234567890", code)
        ZenvitorReg.ClearRegFromFile(regFile)
        Assert.False(File.Exists(regFile))
    End Sub

    <Fact>
    Public Sub LicenceServerRefuses()
        StandIn.Ensure()
        Dim serverException = True
        Assert.False(ZenvitorReg.VerifyEmailWhenRegister("user@mail.example", "Free Music Downloader", serverException))
        Assert.False(serverException)
        Assert.False(ZenvitorReg.VerifyFromServer("user@mail.example", "Free Music Downloader", serverException))
        Assert.False(serverException)
    End Sub

    <Fact>
    Public Sub UsageReportIsAccepted()
        StandIn.Ensure()
        Dim report As New ZenvitorReport("Free Music Downloader", "V3.3.4")
        report.DownloadSuccessUrl_Add("http://www.site-b.example/a.mp3")
        report.ConvertErrorCount_Add()
        Assert.True(report.StartReport("user@mail.example"))
    End Sub
End Class
