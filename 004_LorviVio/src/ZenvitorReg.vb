Imports System.IO
Imports System.Globalization
Imports Microsoft.Win32

''' <summary>
''' Trial days and licence storage, and the licence server's checks. All members are Shared.
''' </summary>
Public Class ZenvitorReg

    Private Const LicenseServerUrl As String = "http://license.vendor.example/verify.php"
    Private Const FirstRunFileName As String = "firstrun.dat"
    Private Const FirstRunValueName As String = "FirstRun"
    Private Const DateFormat As String = "yyyy-MM-dd HH:mm:ss"

    ''' <summary>
    ''' Days of the trial left, counted from the first run. The first-run date is kept in a file
    ''' under path and under the application's registry key; the earlier of the two counts, so
    ''' removing one of them does not restart the trial.
    ''' </summary>
    Public Shared Function DaysLeft(ByVal path As String, ByVal appName As String, ByVal trialDays As Integer) As Integer
        Dim file As String = IO.Path.Combine(path, FirstRunFileName)
        Dim fromFile As Date = Date.MaxValue
        Dim fromRegister As Date = Date.MaxValue
        Try
            If IO.File.Exists(file) Then fromFile = ParseDate(IO.File.ReadAllText(file))
        Catch ex As Exception
        End Try
        Try
            Using key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\" & appName)
                fromRegister = ParseDate(CStr(key.GetValue(FirstRunValueName, "")))
            End Using
        Catch ex As Exception
        End Try

        Dim firstRun As Date = If(fromFile < fromRegister, fromFile, fromRegister)
        If firstRun = Date.MaxValue Then firstRun = Now
        Dim text As String = firstRun.ToString(DateFormat, CultureInfo.InvariantCulture)
        Try
            Directory.CreateDirectory(path)
            IO.File.WriteAllText(file, text)
        Catch ex As Exception
        End Try
        Try
            Using key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\" & appName)
                key.SetValue(FirstRunValueName, text)
            End Using
        Catch ex As Exception
        End Try

        Return trialDays - CInt(Math.Floor((Now - firstRun).TotalDays))
    End Function

    Private Shared Function ParseDate(ByVal text As String) As Date
        Dim result As Date
        If Date.TryParseExact(text.Trim(), DateFormat, CultureInfo.InvariantCulture, DateTimeStyles.None, result) Then
            Return result
        End If
        Return Date.MaxValue
    End Function

    ''' <summary>
    ''' The licence file holds the email on its first line and the code on its second.
    ''' </summary>
    Public Shared Function GetRegFromFile(ByVal file As String, ByRef email As String, ByRef license As String) As Boolean
        Try
            Dim lines As String() = IO.File.ReadAllLines(file)
            If lines.Length < 2 Then Return False
            email = lines(0).Trim()
            license = lines(1).Trim()
            Return email <> "" AndAlso license <> ""
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Shared Function SaveRegToFile(ByVal file As String, ByVal email As String, ByVal license As String) As Boolean
        Try
            Directory.CreateDirectory(IO.Path.GetDirectoryName(file))
            IO.File.WriteAllLines(file, New String() {email, license})
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Shared Sub ClearRegFromFile(ByVal file As String)
        If IO.File.Exists(file) Then IO.File.Delete(file)
    End Sub

    ''' <summary>
    ''' Removes the registration values under the application's registry key; the first-run date
    ''' stays.
    ''' </summary>
    Public Shared Sub ClearRegFromRegister(ByVal appName As String)
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\" & appName)
            key.DeleteValue("Email", False)
            key.DeleteValue("License", False)
        End Using
    End Sub

    ''' <summary>
    ''' Asks the licence server whether the email holds a licence of the application.
    ''' </summary>
    Public Shared Function VerifyFromServer(ByVal email As String, ByVal appName As String, ByRef serverException As Boolean) As Boolean
        Return AskServer("verify", email, appName, serverException)
    End Function

    ''' <summary>
    ''' Asks the licence server whether the email may register the application.
    ''' </summary>
    Public Shared Function VerifyEmailWhenRegister(ByVal email As String, ByVal appName As String, ByRef serverException As Boolean) As Boolean
        Return AskServer("register", email, appName, serverException)
    End Function

    ''' <summary>
    ''' Only the answer "ok" passes. An unreachable server sets serverException and does not pass.
    ''' </summary>
    Private Shared Function AskServer(ByVal action As String, ByVal email As String, ByVal appName As String, ByRef serverException As Boolean) As Boolean
        Dim postData As String = String.Format("action={0}&email={1}&app={2}", action, tools.UrlEncode(email), tools.UrlEncode(appName))
        Dim answer As String = EasyHttp.Send(LicenseServerUrl, postData, EasyHttp.HTTPMethod.HTTP_POST)
        serverException = answer Is Nothing OrElse answer.StartsWith("Exception:")
        Return Not serverException AndAlso answer.Trim() = "ok"
    End Function
End Class
