Imports System.Net

Public Class Form1
    ''' <summary>
    ''' Set to 1 only when the fetched version text differs from the registry value;
    ''' CheckVersion_RunWorkerCompleted reads it to decide whether the update chain continues.
    ''' </summary>
    Dim NeedsUpdate = 0
    ''' <summary>
    ''' Shared failure flag set by the worker stages and checked by each completed handler; nothing
    ''' resets it, so once it is 1 every later handler stops the chain and starts Timeout.
    ''' </summary>
    Dim ErrorFound = 0


    'Change the form closing event.
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is always cancelled, so the user cannot close the window; the process ends only
        ' through the End statements in the version check, CheckSize completion or Timeout_Tick.
        e.Cancel = True
    End Sub


    'Start the Version Checker
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each checkbox C1 to C5 marks one stage: Indeterminate while it runs, Checked when it
        ' finishes, and back to Indeterminate when it fails.
        C1.CheckState = CheckState.Indeterminate
        CheckVersion.RunWorkerAsync()
    End Sub


    'Create background worker
    Private Sub CheckVersion_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles CheckVersion.DoWork
        ' On a match the program is launched and End stops this process at once, so the completed
        ' handler never runs; only a mismatch or an exception reaches it.
        Try
            ' The whole response text is compared with the registry value, so any extra whitespace
            ' or markup in the response counts as a different version.
            Dim version As String = WebReqest("http://updates.example/releases/PopVals/version.php")
            ' If the key or value is absent, the supplied default is returned; unless the server
            ' returns that same text, this leads to an update.
            Dim ver = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ExampleDev\Pop Game Vals", "Version", "nothin")
            'Compare the versions.
            If version = ver Then
                'No update if versions match.
                Shell("Populous Value Studio 2012.exe", AppWinStyle.MinimizedFocus)
                End
            Else
                'if versions dont match, run update
                NeedsUpdate = 1
            End If
        Catch ex As Exception
            'Error message if checking version fails
            MsgBox("Checking Version Failed! Message: " & ex.Message, MsgBoxStyle.Critical)
            ' Network errors, including a timeout rethrown by WebReqest, land here after the
            ' message box is dismissed.
            ErrorFound = 1
        End Try
    End Sub

    ''' <summary>
    ''' Kept as a class field, so it holds the last response text between calls.
    ''' </summary>
    Dim ResponseText = Nothing
    Function WebReqest(ByVal URL) As String 'Sends and recives Web Request
        Dim loReq As HttpWebRequest
        Dim loResp As HttpWebResponse
        Dim loSRdr As IO.StreamReader
        Dim loStrm As IO.Stream
        Dim leErr As WebException
        'Create webrequest for parsed url
        loReq = WebRequest.Create(URL) ' Create New Web Request
        ' A server slower than 5000 ms raises a WebException instead of blocking the worker.
        loReq.Timeout = 5000 'Set request timeout in milliseconds
        Try
            ' Using disposes the response, which also closes its stream, once the text has been
            ' read.
            Using loWebResp As WebResponse = loReq.GetResponse ' Use existing web request, and get the webresponse
                loResp = loWebResp
                loStrm = loResp.GetResponseStream ' get the stream of data
                loSRdr = New IO.StreamReader(loStrm) ' load the stream into the reader
                ResponseText = loSRdr.ReadToEnd 'read the webresponse
            End Using
            loReq = Nothing 'Clear webrequest after data aquisition
        Catch leErr
            ' Rethrows unchanged so the caller's Try block reports the failure.
            Throw
        End Try
        WebReqest = ResponseText

    End Function


    'Finished background worker
    Private Sub CheckVersion_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles CheckVersion.RunWorkerCompleted
        ' Both flags are 0 only when the versions matched, and that path has already ended the
        ' process in DoWork, so in practice one flag is set here.
        If NeedsUpdate = 1 Or ErrorFound = 1 Then
            C1.CheckState = CheckState.Checked
            ' C1 is marked done, then either the next stage starts or, on error, the mark is
            ' undone and Timeout will end the program.
            If ErrorFound = 0 Then
                CheckFile.RunWorkerAsync()
            Else
                Timeout.Start()
                C1.CheckState = CheckState.Indeterminate
                Exit Sub
            End If
            ' Only reached on the success path, marking the file cleanup stage as running.
            C2.CheckState = CheckState.Indeterminate
        End If
    End Sub


    '--------------------------------------------------------------

    'Create background worker
    Private Sub CheckFile_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles CheckFile.DoWork
        ' Clears leftovers of an earlier update, including a previous update.zip, so the download
        ' can write that name afresh.
        Try
            If My.Computer.FileSystem.FileExists("Online old.exe") Then
                Kill("Online old.exe")
            End If
            If My.Computer.FileSystem.FileExists("Online update.exe") Then
                Kill("Online update.exe")
            End If
            If My.Computer.FileSystem.FileExists("update.zip") Then
                Kill("update.zip")
            End If
        Catch ex As Exception
            'Error message if checking files fail
            MsgBox("Checking Files Failed! Message: " & ex.Message, MsgBoxStyle.Critical)
            ErrorFound = 1
        End Try
    End Sub


    'Finished background worker
    Private Sub CheckFile_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles CheckFile.RunWorkerCompleted
        ' Same pattern as the version stage: mark done, chain to the next worker, or revert and
        ' wait for Timeout.
        C2.CheckState = CheckState.Checked
        If ErrorFound = 0 Then
            Downloading.RunWorkerAsync()
        Else
            Timeout.Start()
            C2.CheckState = CheckState.Indeterminate
            Exit Sub
        End If
        C3.CheckState = CheckState.Indeterminate
    End Sub


    '--------------------------------------------------------------

    'Create background worker
    Private Sub Downloading_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles Downloading.DoWork
        Try
            ' DownloadFile throws if the target file already exists, which the cleanup stage
            ' prevents by deleting update.zip first.
            My.Computer.Network.DownloadFile("http://updates.example/releases/PopVals/update.zip", "update.zip")
        Catch ex As Exception
            'Error message if downloading fails
            MsgBox("Downloading Update Failed! Message: " & ex.Message, MsgBoxStyle.Critical)
            ErrorFound = 1
        End Try
    End Sub

    'Finished background worker
    Private Sub Downloading_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles Downloading.RunWorkerCompleted
        C3.CheckState = CheckState.Checked
        If ErrorFound = 0 Then
            ' Install has no Try of its own; its exceptions reach Install_RunWorkerCompleted
            ' through e.Error rather than ErrorFound.
            Install.RunWorkerAsync()
        Else
            Timeout.Start()
            C3.CheckState = CheckState.Indeterminate
            Exit Sub
        End If
        C4.CheckState = CheckState.Indeterminate
    End Sub


    '--------------------------------------------------------------
    'Timeout function
    Private Sub Timeout_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timeout.Tick
        End
    End Sub

    '--------------------------------------------------------------

    Public Function wordquest(ByVal splitz, ByVal text, ByVal number) As String
        ' With errors suppressed, an index past the last piece leaves the return value at Nothing
        ' instead of throwing; for example wordquest(",", "a,b,c", 1) gives "b" and index 5 gives
        ' Nothing.
        On Error Resume Next
        Dim FirstWord() As String
        FirstWord = Split(text, splitz)
        wordquest = FirstWord(number)
        On Error Resume Next
    End Function

    'Create background worker
    Private Sub CheckSize_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles CheckSize.DoWork
        ' A missing or small executable only produces a warning here; the completed handler
        ' decides what happens next.
        If My.Computer.FileSystem.FileExists("Populous Value Studio 2012.exe") Then

            Dim kilobytes As Double

            Dim program As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo("Populous Value Studio 2012.exe")
            ' Length is in bytes, so 300000 bytes gives about 293 KB, under the 400 KB threshold,
            ' and triggers the warning.
            kilobytes = (program.Length / 1024)

            If kilobytes < 400 Then
                MsgBox("Size incorrect, Update may have failed.", MsgBoxStyle.Exclamation)
            End If
        Else
            MsgBox("Size incorrect, Update has failed.", MsgBoxStyle.Exclamation)
        End If
    End Sub

    'Create background worker
    Private Sub Install_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles Install.DoWork
        ' The old executable is deleted first so the extracted copy takes its place.
        If My.Computer.FileSystem.FileExists("Populous Value Studio 2012.exe") Then
            Kill("Populous Value Studio 2012.exe")
        End If
        Dim fastzips As New ICSharpCode.SharpZipLib.Zip.FastZip()
        ' Extracts the archive's entries into the folder the program started from.
        fastzips.ExtractZip("update.zip", Application.StartupPath, "")
    End Sub

    ''' <summary>
    ''' Launches the newly installed program and ends this process; without the executable, Timeout
    ''' ends it instead.
    ''' </summary>
    Private Sub CheckSize_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles CheckSize.RunWorkerCompleted
        If My.Computer.FileSystem.FileExists("Populous Value Studio 2012.exe") Then
            Shell("Populous Value Studio 2012.exe", AppWinStyle.MinimizedFocus)
            End
        Else
            Timeout.Start()
        End If
    End Sub

    'Finished background worker
    Private Sub Install_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles Install.RunWorkerCompleted
        ' The archive is removed before the error check, so it is deleted whether or not
        ' extraction succeeded.
        Kill("update.zip")
        C4.CheckState = CheckState.Checked
        If e.Error IsNot Nothing Then
            MsgBox("Installing Update Failed! Message: " & e.Error.Message, MsgBoxStyle.Critical)
            Timeout.Start()
            C4.CheckState = CheckState.Indeterminate
            Exit Sub
        End If
        C5.CheckState = CheckState.Indeterminate
        ' Final stage; its completed handler either launches the program or starts Timeout.
        CheckSize.RunWorkerAsync()
    End Sub

End Class
