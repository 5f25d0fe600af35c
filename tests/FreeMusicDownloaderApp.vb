Imports System.Threading
Imports FreeMusicDownloader

''' <summary>
''' The program's main window for the tests: started once per run, as the program starts it, on a
''' UI thread of its own with a message loop, with the per-user data folder (and the download,
''' recording and conversion folders) in a new temporary folder and the web stand-in as proxy.
''' Tests run their steps on that thread with OnUI.
''' </summary>
Public Module FreeMusicDownloaderApp
    Private ui As Thread = Nothing
    Private ReadOnly ready As New ManualResetEvent(False)
    Private startError As Exception = Nothing
    Private window As frmMain = Nothing

    Public ReadOnly Property DataFolder As String = Path.Combine(Path.GetTempPath(), "fmd-tests-" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' frmMain's default instance on the UI thread (default instances are kept per thread).
    ''' </summary>
    Public ReadOnly Property Main As frmMain
        Get
            Ensure()
            Return window
        End Get
    End Property

    Public Sub Ensure()
        SyncLock ready
            If ui Is Nothing Then
                StandIn.Ensure()
                Environment.SetEnvironmentVariable("FREEMUSICDOWNLOADER_DATA", DataFolder)
                ui = New Thread(AddressOf Run) With {.IsBackground = True}
                ui.SetApartmentState(ApartmentState.STA)
                ui.Start()
                ready.WaitOne(TimeSpan.FromMinutes(1))
                AddHandler AppDomain.CurrentDomain.DomainUnload, AddressOf Quit
            End If
        End SyncLock
        If startError IsNot Nothing Then Throw New Exception("The main window didn't start", startError)
    End Sub

    Private Sub Run()
        Try
            Config.Download_OutputFolder = Path.Combine(DataFolder, "Downloads")
            Config.Record_OutputFolder = Path.Combine(DataFolder, "Recordings")
            Config.Convert_OutputFolder = Path.Combine(DataFolder, "Converted")
            window = FreeMusicDownloader.My.MyProject.Forms.frmMain
            AddHandler window.Shown, Sub() ready.Set()
            Application.Run(window)
        Catch ex As Exception
            startError = ex
            ready.Set()
        End Try
    End Sub

    ''' <summary>
    ''' Ends the UI thread's message loop before the tests' domain goes.
    ''' </summary>
    Private Sub Quit(ByVal sender As Object, ByVal e As EventArgs)
        If window IsNot Nothing AndAlso window.IsHandleCreated Then window.Invoke(New MethodInvoker(AddressOf Application.ExitThread))
        ui.Join(TimeSpan.FromSeconds(10))
        Try
            Directory.Delete(DataFolder, True)
        Catch ex As IOException
        End Try
    End Sub

    ''' <summary>
    ''' Runs a step on the main window's thread and waits for it.
    ''' </summary>
    Public Sub OnUI(ByVal action As Action)
        Main.Invoke(action)
    End Sub

    Public Function OnUI(Of T)(ByVal f As Func(Of T)) As T
        Return CType(Main.Invoke(f), T)
    End Function
End Module
