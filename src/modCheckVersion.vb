''' <summary>
''' Checks a remote text file for a newer release and, if the user agrees, downloads and runs the
''' setup program, then calls ExitProgram. CheckForNewVersion saves the version file into the data
''' folder and validates it. VersionToInteger turns both that text and the running version into
''' integers for comparison. Failures come back as False with ErrMsg set.
''' </summary>
Module modCheckVersion

    Friend Function CheckForNewVersion(Optional ByRef ErrMsg As String = "") As Boolean

        'Returns FALSE if an error occurred, else TRUE

        Dim msgCaption As String
        Dim AppUrl As String
        Dim VerFile, SetupFile As String

        AppUrl = My.Settings.DownloadFolder & modCommon.MyName & "/"
        VerFile = modCommon.MyName & ".txt"
        SetupFile = modCommon.MyName & "Setup.exe"

        ' Being offline is treated as success, not an error.
        If My.Computer.Network.IsAvailable = False Then
            Return True
        End If

        Try
            My.Computer.Network.DownloadFile(AppUrl & VerFile, modCommon.MyDataPath & VerFile, "", "", False, 5000, True)
        Catch ex As Exception
            ErrMsg = "Error downloading version file." & vbNewLine & vbNewLine & "ERROR:  " & ex.Message
            Return False
        End Try

        Try
            Dim ver As String = IO.File.ReadAllText(modCommon.MyDataPath & VerFile)
            ' A server's 404 page can be saved in place of the file, so it is detected here.
            If ver Like "<!DOCTYPE HTML*404*" Then Throw New ApplicationException("Version file not found!")
            ' Requires a leading "v" and at least two dots, as in "v1.2.3".
            If Not ver Like "v*.*.*" Then Throw New ApplicationException("Invalid version file!")

            Dim intNewVer As Integer = VersionToInteger(ver)
            Dim intCurVer As Integer = VersionToInteger(modCommon.MyVersion)

            ' Only a strictly greater version prompts the user.
            If intNewVer > intCurVer Then
                'There is a newer version so ask the user if they want to install it
                msgCaption = "NEW VERSION AVAILABLE!"
                If MsgBox("A new version of " & modCommon.MyName & " is available." & vbNewLine & vbNewLine _
                    & "v" & modCommon.MyVersion & " is currently installed." & vbNewLine _
                    & ver & " is available." & vbNewLine & vbNewLine _
                    & "Do you want to download & install the new version?", _
                    MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, msgCaption) = MsgBoxResult.Yes Then
                    ' Any failure here falls through to the Catch below.
                    My.Computer.Network.DownloadFile(AppUrl & SetupFile, modCommon.MyDataPath & SetupFile, "", "", True, 500, True)
                    Process.Start(modCommon.MyDataPath & SetupFile)
                    ExitProgram(False)
                End If
            End If
            Return True
        Catch ex As Exception
            ErrMsg = ex.Message
            Return False
        End Try

    End Function

    Private Function VersionToInteger(ByVal VerStr As String) As Integer

        ' Only the first "v" is removed, so plain "1.2.3" passes through unchanged.
        Dim str As String = Replace(VerStr, "v", "", 1, 1)
        Dim ver() As String = Split(str, ".")

        ' Drops any fourth or later part.
        ReDim Preserve ver(2)

        Dim intVerNum As Integer
        ' "v1.2.3" gives 100000 + 2000 + 3 = 102003. Ordering holds only while the minor part
        ' stays below 100 and the third part below 1000.
        intVerNum = CInt(ver(0)) * 100000 + CInt(ver(1)) * 1000 + CInt(ver(2))

        Return intVerNum

    End Function

End Module
