''' <summary>LoadStartStopList's rules for the list file.</summary>
Public Class ListFileTests
    Implements IDisposable

    ''' <summary>
    ''' Closes any message box that a load left open.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    ''' <summary>
    ''' ErrMsg is ByRef; the tests that pass a literal "" throw the message away.
    ''' </summary>
    Private Shared Function Loaded(ByRef ErrMsg As String, ParamArray Lines() As String) As Boolean
        UseList(Lines)
        Return LoadStartStopList(ErrMsg)
    End Function

    ''' <summary>
    ''' Two fields give Start True and Close False; a third field sets Start. Fields are trimmed,
    ''' "TRUE" counts as true, and the blank line is skipped.
    ''' </summary>
    <Fact>
    Public Sub Pairs_TakeTwoThreeOrFourFieldsAndSkipBlankLines()
        Assert.True(Loaded("", Header, "alpha,\apps\first.exe", "", "beta, \apps\second.exe ,false", "gamma,\apps\third.exe, TRUE ,true"))

        Assert.Equal({"alpha", "beta", "gamma"}, StartStopList.Select(Function(p) p.TriggerProcessName))
        Assert.Equal("\apps\second.exe", StartStopList(1).TargetExecutable)
        Assert.Equal({True, False, True}, StartStopList.Select(Function(p) p.StartWithTrigger))
        Assert.Equal({False, False, True}, StartStopList.Select(Function(p) p.CloseWithTrigger))
    End Sub

    ''' <summary>
    ''' A missing file loads as an empty list with True. A lowercased header also gives True and an
    ''' empty list, after the "INVALID START/STOP LIST FILE" box, so the header compare is
    ''' case-sensitive.
    ''' </summary>
    <Fact>
    Public Sub MissingFileOrBadHeader_GiveAnEmptyList()
        Assert.True(Loaded(""))
        Assert.Empty(StartStopList)

        AnswerWhenOpen("OK")
        Assert.True(Loaded("", Header.ToLower, "alpha,\apps\first.exe"))
        Assert.Equal("INVALID START/STOP LIST FILE", Answered.Last)
        Assert.Empty(StartStopList)
    End Sub

    ''' <summary>
    ''' The five-field beta line fails; alpha before it stays and gamma after it is never read. A
    ''' lone field also fails, with some message, and an empty file returns False.
    ''' </summary>
    <Fact>
    Public Sub BadLines_FailWithTheirMessageAndKeepTheLinesBefore()
        Dim ErrMsg As String = ""

        Assert.False(Loaded(ErrMsg, Header, "alpha,\apps\first.exe", "beta,\apps\second.exe,True,True,True", "gamma,\apps\third.exe"))
        Assert.Equal("Invalid setup file format!", ErrMsg)
        Assert.Equal("alpha", StartStopList.Single.TriggerProcessName)

        ErrMsg = ""
        Assert.False(Loaded(ErrMsg, Header, "alpha"))
        Assert.NotEmpty(ErrMsg)

        File.WriteAllText(StartStopListFileName, "")
        Assert.False(LoadStartStopList())
    End Sub

End Class

''' <summary>modCommon's rules that the panel rests on.</summary>
Public Class CommonTests

    ''' <summary>
    ''' Reads Point.ToString's "{X=12,Y=-34}", keeping the minus sign, and the bare "7,9".
    ''' </summary>
    <Fact>
    Public Sub StringToPoint_ReadsThePointTextAndTheDefault()
        Assert.Equal(New Point(12, -34), StringToPoint(New Point(12, -34).ToString))
        Assert.Equal(New Point(7, 9), StringToPoint("7,9"))
    End Sub

    <Fact>
    Public Sub WindowOnScreen_PullsAFormBackInsideTheWorkingArea()
        Using frm As New Form With {.StartPosition = FormStartPosition.Manual, .Size = New Size(120, 60)}
            Dim Area As Rectangle = Screen.FromControl(frm).WorkingArea
            ' The form sits 50 left of the area and 10 above its bottom.
            frm.Location = New Point(Area.Left - 50, Area.Bottom - 10)

            WindowOnScreen(frm)

            ' X = Max(Left, Min(Left-50, Right-120)) = Left; Y = Max(Top, Min(Bottom-10,
            ' Bottom-60)) = Bottom-60.
            Assert.Equal(New Point(Area.Left, Area.Bottom - 60), frm.Location)
        End Using
    End Sub

End Class
