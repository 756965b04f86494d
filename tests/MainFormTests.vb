''' <summary>The panel as the program starts it: its list, its latches, its menu and its place.</summary>
Public Class MainFormTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    Private Shared Function Started(ParamArray Lines() As String) As frmAutoStartStop
        UseList(Lines)
        Return Shown()
    End Function

    ''' <summary>Starts the panel with one pair after storing this value in its registry key.</summary>
    Private Shared Function StartedWithStored(Name As String, Value As String) As frmAutoStartStop
        UseList(Header, "alpha,\apps\first.exe")
        Registry.CurrentUser.CreateSubKey($"Software\{MyTrademark}\{MyName}").SetValue(Name, Value)
        Return Shown()
    End Function

    Private Shared Function Shown() As frmAutoStartStop
        Dim frm As New frmAutoStartStop
        frm.Show()
        Return frm
    End Function

    Private Shared Function Stored(Name As String) As String
        Return CStr(Registry.CurrentUser.OpenSubKey($"Software\{MyTrademark}\{MyName}").GetValue(Name))
    End Function

    ''' <summary>Works the display's real mouse with xdotool; the panel sees it once events run.</summary>
    Private Shared Sub Xdotool(Steps As String)
        Process.Start("xdotool", Steps).WaitForExit()
    End Sub

    ''' <summary>Copies a native program to a new folder as Name.exe and returns its backslash path.</summary>
    Private Shared Function ProgramCopy(Source As String, Name As String) As String
        Dim Folder As String = Path.Combine(WorkFolder, Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Folder)
        File.Copy(Source, Path.Combine(Folder, Name & ".exe"))
        Return Path.Combine(Folder, Name & ".exe").Replace("/", "\")
    End Function

    <Fact>
    Public Sub Start_LoadsTheListAndBuildsOneRowOfLabelsAPair()
        Dim frm As frmAutoStartStop = Started(Header, "alpha,\apps\.local\first", "beta,\apps\second.exe,True,True")

        ' A dot in a folder name alone leaves the name as it is
        Assert.Equal("\apps\.local\first", frm.Controls("lblTarget0").Text)
        Assert.Equal("beta", frm.Controls("lblTrigger1").Text)
        Assert.Equal("second", frm.Controls("lblTarget1").Text)
        Assert.Equal(2 * frm.Controls("lblTrigger0").Height + 2, frm.Height)
        Assert.True(frm.ClientRectangle.Contains(frm.Controls("lblTarget1").Bounds))
        Assert.True(frm.tmrMain.Enabled)
        Assert.Contains(Application.OpenForms.Cast(Of Form), Function(f) TypeOf f Is AboutDonate)
    End Sub

    <Fact>
    Public Sub Trigger_StartsItsTargetAndClosesItWhenItEnds()
        ' A dotted name, which the panel must cut at its last dot only
        Dim Target As String = ProgramCopy("/usr/bin/xeyes", "ass.target")
        Dim Trigger As String = ProgramCopy("/bin/sleep", "asstrigger")
        Dim frm As frmAutoStartStop = Started(Header, $"asstrigger,{Target},True,True")
        Dim TargetRuns As Func(Of Boolean) = Function() Process.GetProcessesByName("ass.target").Length > 0

        Assert.False(TargetRuns())
        Using TriggerRun As Process = Process.Start(Trigger.Replace("\", "/"), "3")
            Assert.True(WaitFor(TargetRuns))
            Assert.True(WaitFor(Function() frm.Controls("lblTarget0").BackColor = Color.PaleGreen))
            Assert.Equal(Color.PaleGreen, frm.Controls("lblTrigger0").BackColor)
        End Using
        Assert.True(WaitFor(Function() Not TargetRuns()))
        Assert.True(WaitFor(Function() frm.Controls("lblTarget0").BackColor = Color.Pink))
    End Sub

    <Fact>
    Public Sub Drag_KeepsThePanelOnScreenAndTheNextStartRestoresItsPlace()
        Dim frm As frmAutoStartStop = StartedWithStored("DisplayPosition", "100,300")
        Dim Area As Rectangle = Screen.FromControl(frm).WorkingArea
        Assert.Equal(New Point(100, 300), frm.Location)

        Dim Label As Control = frm.Controls("lblTarget0")
        ' Lets the new window's own pending events run before the drag begins
        Application.DoEvents()
        ' The press and the first move come together, so the move is made before the panel's
        ' capture takes hold, as in a quick drag; the next move comes after it
        Dim Press As Point = Label.PointToScreen(New Point(5, 5))
        Xdotool($"mousemove {Press.X} {Press.Y} mousedown 1 mousemove_relative 20 10")
        Assert.True(WaitFor(Function() frm.Location = New Point(120, 310), 2), frm.Location.ToString)
        Xdotool("mousemove_relative 10 10")
        Assert.True(WaitFor(Function() frm.Location = New Point(130, 320), 2), frm.Location.ToString)
        Xdotool("mousemove_relative 200 -1000 mouseup 1")
        Assert.True(WaitFor(Function() Stored("DisplayPosition") = frm.Location.ToString, 2))

        Dim Place As Point = frm.Location
        Assert.Equal(Area.Top, Place.Y)
        Assert.True(Area.Contains(frm.Bounds))
        Assert.Equal(Place.ToString, Stored("DisplayPosition"))
        frm.Close()
        Assert.Equal(Place, Shown().Location)
    End Sub

    <Fact>
    Public Sub ShowDisplay_HidesThePanelAndIsStored()
        Dim frm As frmAutoStartStop = Started(Header, "alpha,\apps\first.exe")

        frm.mnuShowDisplay.PerformClick()

        Assert.True(WaitFor(Function() Not frm.Visible))
        Assert.Equal("False", Stored("ShowDisplay"))
        Assert.False(frm.mnuAlwaysOnTop.Visible)
    End Sub

    <Fact>
    Public Sub AlwaysOnTop_ComesBackCheckedAndSetsTheTopMostPanel()
        Dim frm As frmAutoStartStop = StartedWithStored("AlwaysOnTop", "False")
        Assert.False(frm.mnuAlwaysOnTop.Checked)
        Assert.False(frm.TopMost)

        frm.mnuAlwaysOnTop.PerformClick()

        Assert.True(frm.TopMost)
        Assert.Equal("True", Stored("AlwaysOnTop"))
        frm.Close()
        Assert.True(Shown().mnuAlwaysOnTop.Checked)
    End Sub

    <Fact>
    Public Sub About_ShowsTheAboutBoxUntilOK()
        Dim frm As frmAutoStartStop = Started(Header, "alpha,\apps\first.exe")
        AnswerWhenOpen("OK", "AboutDonate")

        frm.mnuAbout.PerformClick()

        Assert.Equal("About AutoStartStop", Answered.Last)
    End Sub

    <Fact>
    Public Sub Help_FindsTheGuideBesideTheProgramAndNamesAMissingOne()
        Dim frm As frmAutoStartStop = Started(Header, "alpha,\apps\first.exe")

        Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(File.ReadAllBytes(MyPath & MyName & ".pdf"), 0, 4))
        AnswerWhenOpen("OK")
        DisplayDocument(MyPath & "missing.pdf", "AutoStartStop User Guide")
        Assert.Equal("AutoStartStop User Guide", Answered.Last)
    End Sub

    <Fact>
    Public Sub Close_SavesThePlaceAndEnds()
        Dim frm As frmAutoStartStop = Started(Header, "alpha,\apps\first.exe")
        frm.Location = New Point(40, 30)

        frm.mnuExit.PerformClick()

        Assert.True(frm.IsDisposed)
        Assert.False(frm.iconSystemTray.Visible)
        Assert.Equal("{X=40,Y=30}", Stored("DisplayPosition"))
    End Sub

End Class
