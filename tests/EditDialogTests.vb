''' <summary>The edit dialog as the program opens it, driven through its own buttons.</summary>
Public Class EditDialogTests
    Implements IDisposable

    ''' <summary>
    ''' The default instance from My.Forms, which is the one the program opens, so the tests drive
    ''' the real dialog.
    ''' </summary>
    Private ReadOnly dlg As dlgEditStartStopList = My.Forms.dlgEditStartStopList

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closes the dialog and any message box left open so that no form carries into the next
        ' test.
        CloseAll()
    End Sub

    ''' <summary>
    ''' With no lines UseList writes no file; LoadStartStopList then fills the shared StartStopList
    ''' that the dialog shows.
    ''' </summary>
    Private Shared Sub Listed(ParamArray Lines() As String)
        UseList(Lines)
        LoadStartStopList()
    End Sub

    ''' <summary>
    ''' Selects by the text the list shows, trigger and target joined by the delimiter, then waits
    ''' up to ten seconds for the buttons.
    ''' </summary>
    Private Sub SelectPair(Trigger As String, Target As String)
        dlg.lstStartStopList.SelectedItem = Trigger & StartStopObject.DISPLAY_STRING_DELIMITER & Target
        ' Edit and Delete turn on at the dialog's next tick
        Assert.True(WaitFor(Function() dlg.btnEdit.Enabled AndAlso dlg.btnDelete.Enabled))
    End Sub

    ''' <summary>
    ''' Only fills the boxes; Save Edit or Cancel Edit decides whether the pair changes.
    ''' </summary>
    Private Sub TypePair(Trigger As String, Target As String)
        dlg.txtTrigger.Text = Trigger
        dlg.txtTarget.Text = Target
    End Sub

    ''' <summary>
    ''' With no pairs, Discard raises "Start/Stop Pair Required!"; Retry keeps the dialog open,
    ''' while Save answered with Cancel ends it with Abort.
    ''' </summary>
    <Fact>
    Public Sub EmptyList_RetryKeepsTheDialogAndCancelEndsInAbort()
        Listed()
        Dim StillOpen As Boolean

        Dim Result As DialogResult = RunDialog(dlg,
            Sub()
                ' Armed before the click, because the box is modal and its timer must answer it
                ' from inside the box's own loop.
                AnswerWhenOpen("Retry")
                dlg.btnDiscardChanges.PerformClick()
                ' Answered.Last holds the caption of the box just answered; two seconds is the
                ' limit.
                StillOpen = WaitFor(Function() Answered.Last = "Start/Stop Pair Required!", 2) AndAlso dlg.Visible
                AnswerWhenOpen("Cancel")
                dlg.btnSaveChanges.PerformClick()
            End Sub)

        Assert.True(StillOpen)
        Assert.Equal(DialogResult.Abort, Result)
    End Sub

    ''' <summary>
    ''' The two-field alpha loads as True,False; the Start toggle makes it False,False, and new beta
    ''' with the Close toggle is True,True. Gamma, deleted after Yes, is gone, and each line is
    ''' written with all four fields.
    ''' </summary>
    <Fact>
    Public Sub AddEditDeleteAndSave_WriteTheListFileAndTheSharedList()
        Listed(Header, "alpha,\apps\first.exe")

        Dim Result As DialogResult = RunDialog(dlg,
            Sub()
                dlg.btnAddNew.PerformClick()
                TypePair("beta", "\apps\second.exe")
                dlg.btnCloseWithTrigger.PerformClick()
                dlg.btnSaveEdit.PerformClick()
                dlg.btnAddNew.PerformClick()
                TypePair("gamma", "\apps\third.exe")
                dlg.btnSaveEdit.PerformClick()
                SelectPair("alpha", "\apps\first.exe")
                dlg.btnEdit.PerformClick()
                TypePair("alpha", "\apps\changed.exe")
                dlg.btnStartWithTrigger.PerformClick()
                dlg.btnSaveEdit.PerformClick()
                SelectPair("gamma", "\apps\third.exe")
                AnswerWhenOpen("Yes")
                dlg.btnDelete.PerformClick()
                dlg.btnSaveChanges.PerformClick()
            End Sub)

        Assert.Equal(DialogResult.OK, Result)
        Assert.Equal("Edit Start/Stop List", dlg.lblTitle.Text)
        Assert.Equal({Header, "alpha,\apps\changed.exe,False,False", "beta,\apps\second.exe,True,True"},
                     File.ReadAllLines(StartStopListFileName))
        Assert.Equal({"alpha", "beta"}, StartStopList.Select(Function(p) p.TriggerProcessName))
        Assert.Equal("\apps\changed.exe", StartStopList(0).TargetExecutable)
    End Sub

    ''' <summary>
    ''' Read in mid-edit, the shared pair still says "alpha", so edits reach it only through Save
    ''' Edit.
    ''' </summary>
    <Fact>
    Public Sub DiscardedEdit_LeavesThePairAsItWas()
        Listed(Header, "alpha,\apps\first.exe,True,False")
        Dim Shared0 As StartStopObject = StartStopList(0)
        Dim TriggerWhileEditing As String = ""

        RunDialog(dlg,
            Sub()
                SelectPair("alpha", "\apps\first.exe")
                dlg.btnEdit.PerformClick()
                TypePair("changed", "\apps\other.exe")
                dlg.btnCloseWithTrigger.PerformClick()
                TriggerWhileEditing = Shared0.TriggerProcessName
                dlg.btnCancelEdit.PerformClick()
                dlg.btnSaveChanges.PerformClick()
            End Sub)

        Assert.Equal("alpha", TriggerWhileEditing)
        Assert.Equal({Header, "alpha,\apps\first.exe,True,False"}, File.ReadAllLines(StartStopListFileName))
        Assert.Equal("alpha", StartStopList.Single.TriggerProcessName)
        Assert.False(StartStopList.Single.CloseWithTrigger)
    End Sub

    ''' <summary>
    ''' Discard returns Cancel and leaves the file with its two fields, and the shared list,
    ''' untouched.
    ''' </summary>
    <Fact>
    Public Sub DiscardChanges_KeepsTheFileAndTheSharedList()
        Listed(Header, "alpha,\apps\first.exe")

        Dim Result As DialogResult = RunDialog(dlg,
            Sub()
                dlg.btnAddNew.PerformClick()
                TypePair("beta", "\apps\second.exe")
                dlg.btnSaveEdit.PerformClick()
                dlg.btnDiscardChanges.PerformClick()
            End Sub)

        Assert.Equal(DialogResult.Cancel, Result)
        Assert.Equal({Header, "alpha,\apps\first.exe"}, File.ReadAllLines(StartStopListFileName))
        Assert.Equal("alpha", StartStopList.Single.TriggerProcessName)
    End Sub

End Class
