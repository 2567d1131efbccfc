Imports System.IO

''' <summary>
''' Form that runs the whole update in sequence. On load it reads the local update settings and
''' downloads the remote version list. If the versions differ it downloads each listed file. Every
''' path ends by starting tmrSplash, which relaunches the main application and closes the form.
''' </summary>
Public Class frmMain
    Public URL As String
    ''' <summary>
    ''' Both versions are parsed implicitly from text into Double and later compared for exact
    ''' equality.
    ''' </summary>
    Public SCCurrVer As Double
    Public SCNewVer As Double
    Public AppPath As String
    Public WithEvents HTTP As New codeconcepts.http_downloader
    ''' <summary>
    ''' Untyped, so it is an Object; it selects which status text HTTP_DownloadComplete shows.
    ''' </summary>
    Dim KillApp = True
    ''' <summary>
    ''' Holds the file names read from the remote version list; each one is appended to URL for
    ''' download.
    ''' </summary>
    Dim FileArray As New List(Of String)
    Public FoundDevice As Boolean = False
    Public OpenPortList As New List(Of String)
    Public EULAOK As Boolean = False
    Public Homeval as Boolean = False

    ''' <summary>
    ''' Shows the borderless form before doing any work, so status text is visible during the
    ''' checks.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.Show()
        If _Running("CNC3DCommander") = True Then
            Dim MB As MsgBoxResult = MsgBox("CNC3DCommander is Currently Defined as Running. This may be due to an error detected when accessing the registry." & vbCrLf & vbCrLf & "Would you like to Terminate all instances in order to update?", vbCritical + vbYesNo + vbQuestion, "Application Running")
            ' Yes kills every process with the main executable's name so its files can be
            ' replaced; No exits before any file is read.
            If MB = MsgBoxResult.Yes Then
                Dim myProcesses() As Process
                myProcesses = Process.GetProcessesByName("CNC3DCommander")
                For Each myProcess In myProcesses
                    myProcess.Kill()
                Next
            Else
                Application.Exit()
                Exit Sub
            End If
        End If
        ' The trailing backslash matters because every later path is built by plain concatenation
        ' onto AppPath.
        AppPath = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\"
        Application.DoEvents()
        Read_SCValues()
    End Sub

    Private Function _Running(ByVal ProcessName As String) As Boolean
        Dim bRunning As Boolean
        Dim procs As Process()
        procs = Process.GetProcessesByName(ProcessName)
        ' Returns True when at least one process with the given name exists.
        If procs.Count > 0 Then bRunning = True
        Return bRunning
    End Function


    Private Sub Read_SCValues()
        Dim SR As New StreamReader(AppPath & "data\CNC3DCommander.Update")
        Dim input As String
        Dim output() As String
        input = ""
        input = SR.ReadToEnd()
        SR.Dispose()
        ' The settings file holds the base URL and the current version separated by "<DATA>". For
        ' example, "base/<DATA>1.5" gives URL "base/" and SCCurrVer 1.5. Text with no separator
        ' fails at output(1).
        output = Split(input, "<DATA>")
        URL = output(0)
        SCCurrVer = output(1)
        CheckForVersion()
    End Sub

    Private Sub CheckForVersion()
        ' Acts as a watchdog: if it ticks before being disabled, the timeout handler reports an
        ' error and starts the relaunch.
        tmrTimeout.Enabled = True
        HTTP.DownloadURLitems.Add(URL & "SharpCNC.Update")
        Try
            If HTTP.Download() = False Then
                lblResponse.Text = "Error Downloading Update" : tmrSplash.Enabled = True : Exit Sub
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            lblResponse.Text = "Error Downloading Update" : tmrSplash.Enabled = True : Exit Sub
        End Try
        HTTP.DownloadURLitems.Clear()
        Dim sr As New StreamReader(AppPath & "SharpCNC.Update")
        Dim temp() As String
        ' The remote list has the new version on its first line and one file name on each
        ' following line. For example, "2.0, A.dll, (blank), B.exe" gives SCNewVer 2.0 and
        ' FileArray A.dll and B.exe.
        temp = Split(sr.ReadToEnd, vbCrLf)
        sr.Close()
        sr.Dispose()
        SCNewVer = temp(0)
        Application.DoEvents()
        If File.Exists(AppPath & "SharpCNC.Update") = True Then
            File.Delete(AppPath & "SharpCNC.Update")
        End If
        ' Any difference, including a lower remote version, counts as an available update.
        If SCNewVer = SCCurrVer Then
            lblResponse.Text = "No Updates Available"
            cmdCancel.Visible = False
        Else
            ' Starts at 1 to skip the version line; blank lines are dropped.
            For i As Integer = 1 To temp.Count - 1
                If temp(i) <> "" Then FileArray.Add(temp(i))
            Next
            ' Disabled before the prompt so that a user who waits does not trigger the timeout.
            tmrTimeout.Enabled = False
            Dim MB As MsgBoxResult = MsgBox("An Update is Available. Would you like to Update", vbQuestion + vbYesNo, "Update Available")
            If MB = MsgBoxResult.Yes Then
                cmdCancel.Visible = False
                PB.Visible = True
                lblResponse.Text = "Update Found. Beginning Download..."
                DownloadUpdate()
                lblResponse.Text = "Update Complete!"
            End If
        End If
        lblResponse.Text = "Closing Wizard..."
        tmrSplash.Enabled = True
    End Sub


    Private Sub DownloadUpdate()
        ' Gives the downloader the form's progress bar to show progress on.
        HTTP.ProgressBar = PB
        For i As Integer = 0 To FileArray.Count - 1
            HTTP.DownloadURLitems.Add(URL & FileArray(i))
        Next
        If HTTP.Download Then
            lblResponse.Text = "Update Complete"
        Else
            lblResponse.Text = "Error Updating from FTP"
        End If
        HTTP.DownloadURLitems.Clear()
    End Sub

    Private Sub HTTP_DownloadComplete(ByVal downloader As codeconcepts.http_downloaderItem, ByVal file As String)
        If KillApp = True Then
            lblResponse.Text = "SharpCNC Download Complete. Restarting..."
        Else
            lblResponse.Text = "SharpCNC Download FAILED"
        End If
        tmrSplash.Enabled = True
    End Sub

    Private Sub tmrSplash_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSplash.Tick
        ' Starts the main executable from the updater's own folder.
        Process.Start(AppPath & "CNC3DCommander.exe")
        Application.DoEvents()
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Errors are ignored so that tmrSplash is still enabled even if HTTP.Cancel throws.
        On Error Resume Next
        lblResponse.Text = "Cancelling Download"
        HTTP.Cancel()
        tmrSplash.Enabled = True
    End Sub


    ''' <summary>
    ''' Fires only if the version check is still running when the timer elapses; it stops itself so
    ''' it reports only once.
    ''' </summary>
    Private Sub tmrTimeout_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrTimeout.Tick
        lblResponse.Text = "Error Downloading Update"
        tmrTimeout.Enabled = False
        tmrSplash.Enabled = True
    End Sub

    Private Sub cmdURL_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles cmdURL.LinkClicked
        ' Opens the product web page in the default browser.
        Process.Start("http://cnc-vendor.example/CNC3D-Commander")
    End Sub

End Class
