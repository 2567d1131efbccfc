''' <summary>
''' Drives frmMain end to end against a local HttpListener. Each test writes
''' data/CNC3DCommander.Update and shows the wizard, while a WinForms timer answers any other open
''' form by clicking a fixed button and records its title. The tests then read the label, progress
''' bar and files the wizard leaves, and check that its closing timer runs.
''' </summary>
Public Class frmMainTests
    Private ReadOnly AppPath As String = AppDomain.CurrentDomain.BaseDirectory
    ''' <summary>
    ''' xUnit builds a new instance for each test, so this list of answered form titles starts empty
    ''' every time.
    ''' </summary>
    Private ReadOnly Questions As New List(Of String)

    ' Serves each file once on 127.0.0.1 and returns the URL the files stand under.
    Private Function Serve(ByVal files As Dictionary(Of String, String)) As String
        Dim url As String = "http://127.0.0.1:" & FreePort() & "/"
        Dim listener As New HttpListener
        listener.Prefixes.Add(url)
        listener.Start()
        Threading.Tasks.Task.Run(
            Sub()
                ' Exactly files.Count requests are answered before the task ends. The request path
                ' without its leading slash is the dictionary key.
                For n As Integer = 1 To files.Count
                    Dim context As HttpListenerContext = listener.GetContext()
                    Dim body() As Byte = Text.Encoding.UTF8.GetBytes(files(context.Request.Url.AbsolutePath.Substring(1)))
                    context.Response.OutputStream.Write(body, 0, body.Length)
                    context.Response.Close()
                Next
            End Sub)
        Return url
    End Function

    Private Function FreePort() As Integer
        ' Binding port 0 lets the system pick a free loopback port; stopping the probe lets the
        ' caller bind that port itself.
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        FreePort = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
    End Function

    ' Starts the wizard as the program does, answering each question it asks with answer.
    Private Function StartWizard(ByVal url As String, ByVal currentVersion As String, ByVal answer As String, Optional ByVal whileChecking As Action(Of frmMain) = Nothing) As frmMain
        Directory.CreateDirectory(AppPath & "data")
        File.WriteAllText(Path.Combine(AppPath, "data", "CNC3DCommander.Update"), url & "<DATA>" & currentVersion)
        Dim wizard As New frmMain
        Dim answerer As New Timer With {.Interval = 300, .Enabled = True}
        AddHandler answerer.Tick,
            Sub()
                For Each open As Form In Application.OpenForms
                    If Not TypeOf open Is frmMain Then
                        Questions.Add(open.Text)
                        ' First throws if the form has no control whose text equals answer.
                        CType(open.Controls.Cast(Of Control).First(Function(c) c.Text = answer), Button).PerformClick()
                        Exit Sub
                    End If
                Next
                ' whileChecking runs once, on the first tick with no other form open, and is then
                ' cleared.
                If whileChecking IsNot Nothing Then whileChecking(wizard) : whileChecking = Nothing
            End Sub
        ' The timer ticks only while messages are pumped. It is disposed once Show returns, and
        ' the caller's assertions follow at once.
        wizard.Show()
        answerer.Dispose()
        Return wizard
    End Function

    Private Sub AssertClosing(ByVal wizard As frmMain, ByVal text As String)
        Assert.Equal(text, wizard.lblResponse.Text)
        ' An enabled tmrSplash marks the wizard as closing; Dispose frees it because the test
        ' never waits for the close.
        Assert.True(wizard.tmrSplash.Enabled)
        wizard.Dispose()
    End Sub

    <Fact>
    Public Sub CheckFindsTheSameVersionAndClosesWithoutAsking()
        ' The served version 1.5 equals the installed 1.5, so no question is asked and no list
        ' file stays in AppPath.
        Dim url As String = Serve(New Dictionary(Of String, String) From {{"SharpCNC.Update", "1.5"}})
        Dim wizard As frmMain = StartWizard(url, "1.5", "No")
        Assert.Empty(Questions)
        Assert.False(wizard.cmdCancel.Visible)
        Assert.False(File.Exists(AppPath & "SharpCNC.Update"))
        AssertClosing(wizard, "Closing Wizard...")
    End Sub

    <Fact>
    Public Sub UpdateDownloadsEachListedFileWhenAnswerIsYes()
        File.Delete(AppPath & "first.txt")
        File.Delete(AppPath & "second.txt")
        ' The first line is the new version, then one file name per line. Version 2.0 against 1.0
        ' asks once, and Yes downloads both files into AppPath.
        Dim url As String = Serve(New Dictionary(Of String, String) From {
            {"SharpCNC.Update", "2.0" & vbCrLf & "first.txt" & vbCrLf & "second.txt"}, {"first.txt", "one"}, {"second.txt", "two"}})
        Dim wizard As frmMain = StartWizard(url, "1.0", "Yes")
        Assert.Equal({"Update Available"}, Questions)
        Assert.Equal("one", File.ReadAllText(AppPath & "first.txt"))
        Assert.Equal("two", File.ReadAllText(AppPath & "second.txt"))
        ' With both files done, the progress bar ends at 100.
        Assert.Equal(100, wizard.PB.Value)
        AssertClosing(wizard, "Closing Wizard...")
    End Sub

    <Fact>
    Public Sub FailedCheckShowsTheErrorAndCloses()
        ' Nothing listens on a fresh free port, so the check fails without asking anything.
        Dim wizard As frmMain = StartWizard("http://127.0.0.1:" & FreePort() & "/", "1.0", "No")
        Assert.Empty(Questions)
        AssertClosing(wizard, "Error Downloading Update")
        ' A malformed URL makes the download throw: the wizard shows why and closes without reading a list.
        File.Delete(AppPath & "SharpCNC.Update")
        wizard = StartWizard("updates/", "1.0", "OK")
        ' The only form shown is the error box, which OK closes.
        Assert.Single(Questions)
        AssertClosing(wizard, "Error Downloading Update")
    End Sub

    <Fact>
    Public Sub CancelStopsTheCheckAndCloses()
        ' This listener accepts connections but never replies, so the check waits until it is
        ' cancelled.
        Dim silent As New Sockets.TcpListener(IPAddress.Loopback, 0)
        silent.Start()
        ' Should the cancel be lost, closing the listener ends the download after 5 s, too late for the check below.
        Dim guard As New Threading.Timer(Sub() silent.Stop(), Nothing, 5000, -1)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Dim shown As String = ""
        Dim wizard As frmMain = StartWizard("http://127.0.0.1:" & CType(silent.LocalEndpoint, IPEndPoint).Port & "/", "1.0", "No",
            Sub(checking)
                checking.cmdCancel.PerformClick()
                shown = checking.lblResponse.Text
            End Sub)
        ' The cancel has to end the check well before the 5 s guard.
        Assert.InRange(watch.ElapsedMilliseconds, 0, 4000)
        guard.Dispose()
        silent.Stop()
        Assert.Equal("Cancelling Download", shown)
        AssertClosing(wizard, "Error Downloading Update")
    End Sub
End Class
