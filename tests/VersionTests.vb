''' <summary>CheckForNewVersion against a download folder served on 127.0.0.1 by python3.</summary>
Public Class VersionTests
    Implements IDisposable

    ''' <summary>
    ''' Root that python3 serves; the program's URL path downloads/ maps to its downloads folder.
    ''' </summary>
    Private ReadOnly Served As String = Path.Combine(WorkFolder, "server")
    Private ReadOnly Server As Process

    Public Sub New()
        ' Resets the program info with no list file before its name is used in the served path.
        UseList()
        Directory.CreateDirectory(Path.Combine(Served, "downloads", MyName))
        ' Port 0 lets the system pick a free port; the probe stops so that python3 can bind the
        ' same port.
        Dim Probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Probe.Start()
        Dim Port As Integer = CType(Probe.LocalEndpoint, Net.IPEndPoint).Port
        Probe.Stop()
        ' Shell execute must be off to redirect, so the server's stderr goes to a pipe and not to
        ' the test console.
        Server = Process.Start(New ProcessStartInfo("python3", $"-m http.server --bind 127.0.0.1 {Port}") With
                               {.WorkingDirectory = Served, .UseShellExecute = False, .RedirectStandardError = True})
        ' Polls TCP connects for up to ten seconds until the server listens; the result is not
        ' asserted.
        WaitFor(Function()
                    Try
                        Using Client As New Net.Sockets.TcpClient("127.0.0.1", Port)
                            Return True
                        End Using
                    Catch ex As Net.Sockets.SocketException
                        Return False
                    End Try
                End Function)
        ' Points the program at this server instead of the closed port UseList set.
        My.Settings("DownloadFolder") = $"http://127.0.0.1:{Port}/downloads/"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Each test builds a new instance, so each starts and kills its own server.
        Server.Kill()
        Server.Dispose()
        CloseAll()
    End Sub

    Private Function Checked(VersionFile As String, ByRef ErrMsg As String) As Boolean
        Dim FileName As String = Path.Combine(Served, "downloads", MyName, MyName & ".txt")
        File.Delete(FileName)
        ' Nothing leaves no file, so the server answers the request with an error.
        If VersionFile IsNot Nothing Then File.WriteAllText(FileName, VersionFile)
        Return CheckForNewVersion(ErrMsg)
    End Function

    <Fact>
    Public Sub SameVersion_ReturnsTrueWithNoQuestion()
        Dim Asked As Integer = Answered.Count

        Using AnswerWhenOpen("No")
            ' MyVersion has two fields here, so for 2.5 the file says v2.5.0, which counts as the
            ' same version. Disposing the timer keeps its unused "No" from answering a later box.
            Assert.True(Checked("v" & MyVersion & ".0", ""))
        End Using
        Assert.Equal(Asked, Answered.Count)
    End Sub

    <Fact>
    Public Sub NewerVersion_OffersTheSetup()
        AnswerWhenOpen("No")

        ' The ".1" is newer, and answering No to the offer skips the download while the check
        ' still returns True.
        Assert.True(Checked("v" & MyVersion & ".1", ""))
        Assert.Equal("NEW VERSION AVAILABLE!", Answered.Last)
        ' Out of the tests, the setup that it runs comes over HTTPS
        Assert.StartsWith("https://", CStr(My.Settings.Properties("DownloadFolder").DefaultValue))
    End Sub

    <Fact>
    Public Sub BadOrMissingVersionFile_ReturnsFalseWithItsMessage()
        Dim ErrMsg As String = ""

        ' Without the leading "v" the file is rejected, while a missing file fails at the
        ' download.
        Assert.False(Checked("1.2.3", ErrMsg))
        Assert.Equal("Invalid version file!", ErrMsg)
        Assert.False(Checked(Nothing, ErrMsg))
        Assert.StartsWith("Error downloading version file.", ErrMsg)
    End Sub

End Class
