Imports System.Globalization
Imports FreeMusicDownloader

''' <summary>
''' Sets the trial's first run (kept by ZenvitorReg in the data folder and the registry) and makes
''' Reg count the days again, for tests of what the program does in and after the trial.
''' </summary>
Public Module Trial
    Public Sub StartedDaysAgo(ByVal days As Integer)
        Dim text = Now.AddDays(-days).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        File.WriteAllText(Path.Combine(Config.UserAppDataPath, "firstrun.dat"), text)
        Using key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\" & App.ReportAppName)
            key.SetValue("FirstRun", text)
        End Using
        GetType(Reg).GetField("_hasGetDays", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, False)
    End Sub
End Module
