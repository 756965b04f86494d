Imports System.IO

Public Class dlgEditStartStopList

    ''' <summary>
    ''' Margin in pixels around the panels, used by FormatDisplay.
    ''' </summary>
    Const Border As Integer = 16
    Private lclStartStopList As New List(Of StartStopObject)
    Private EditObject As StartStopObject
    ''' <summary>
    ''' -1 means EditObject is not an entry of lclStartStopList, and Save Edit will append it rather
    ''' than replace an entry.
    ''' </summary>
    Private EditIndex As Integer = -1

    ''' <summary>
    ''' Every way of closing the dialog passes through here, so an empty list cannot leave with OK
    ''' or Cancel. Retry keeps the dialog open, and Cancel turns the result into Abort.
    ''' </summary>
    Private Sub dlgEditStartStopList_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        'EXIT IF USER HAS NOT ENTERED AT LEAST ONE START/STOP PAIR
        If lclStartStopList.Count = 0 Then
            'RESPONSE:  MsgBoxResult.Retry = USER CAN CONTINUE ENTERING DATA
            '           MsgBoxResult.Cancel:   CAUSES DIALOG RESULT TO BE ABORT AND PROGRAM CLOSES
            If MsgBox("You must enter at least one start/stop pair." & vbCrLf & vbCrLf &
                      "Click on 'Retry' to go back to the setup screen." & vbCrLf &
                      "If you click on 'Cancel' then the program will close.",
                      MsgBoxStyle.Exclamation + MsgBoxStyle.RetryCancel,
                        "Start/Stop Pair Required!") = MsgBoxResult.Retry Then
                ' The result must be cleared as well as the close cancelled, or a button's OK or
                ' Cancel result would still reach the caller.
                DialogResult = DialogResult.None
                e.Cancel = True
            Else
                ' Abort is the result that tells the caller to shut the program down.
                DialogResult = DialogResult.Abort
            End If
        End If

    End Sub

    Private Sub dlgEditStartStopList_Load(sender As Object, e As EventArgs) Handles Me.Load

        'FORCE THE USER TO EITHER CREATE A NEW LIST OR MAKE CHANGES TO AN EXISTING LIST
        DialogResult = DialogResult.None

        'INITIALIZE THE LOCAL LIST OF START/STOP PAIRS
        lclStartStopList = New List(Of StartStopObject)
        lclStartStopList.AddRange(StartStopList)

        'DISPLAY BASE SCREEN ELEMENTS
        FormatDisplay(False)

        'DISPLAY ANY EXISTING LIST OF START/STOP PAIRS
        DisplayStartStopList()

    End Sub

    Private Sub btnAddNew_Click(sender As Object, e As EventArgs) Handles btnAddNew.Click

        'FORMAT THE EDIT SCREEN FOR ADDING A NEW START/STOP PAIR
        FormatDisplay(True, True)
        ' Clearing the selection may raise SelectedIndexChanged, which resets EditObject, so the
        ' new object must be created after this line.
        lstStartStopList.SelectedIndex = -1

        'CREATE A NEW OBJECT AND FLAG AS MODIFIED WITH NO CHANGES MADE YET
        EditObject = New StartStopObject(
                                        "",             'TRIGGER PROCESS NAME  
                                        "",             'FILE NAME AND PATH OF TARGET PROGRAM TO RUN
                                        True,           'MODIFIED FLAG
                                        False           '(LIST OBJECT CREATOR IGNORES THIS VALUE)
                                        )

        'FORTIFY THAT OBJECT AS NEW FOR CONTROL FLOW PURPOSES
        EditIndex = -1

        'DISPLAY THE VALUES OF EditObject TO THE USER
        txtTarget.Text = EditObject.TargetExecutable
        ' Setting Text raises TextChanged, which writes back into EditObject, so EditObject must
        ' already be assigned here.
        txtTrigger.Text = EditObject.TriggerProcessName

    End Sub

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click

        'CREATE FILE SELECTION DIALOG
        Dim FSLDlg = New OpenFileDialog
        With FSLDlg

            'SETUP HOW THE FILE SELECTION DIALOG WILL DISPLAY FOR USER
            '(WE ONLY ALLOW EXECUTABLE FILES BECAUSE WE ARE RUNNING A PROGRAM)
            .DefaultExt = ".exe"
            ' Each filter is a description|pattern pair, and the first pair is the default.
            .Filter = "Executable Files (.exe)|*.exe|All Files (*.*)|*.*"
            .InitialDirectory = "C:\"
        End With

        'TEMPORARILY MAKE THIS WINDOW NOT BE TOPMOST
        Dim SaveTopMost As Boolean = Me.TopMost
        ' The previous TopMost value is restored below whatever the dialog returns.
        Me.TopMost = False

        'GET USER SELECTION OF AN EXECUTABLE FILE
        If FSLDlg.ShowDialog() = DialogResult.OK Then

            'IF THE USER SELECTED AN EXECUTABLE THEN AUTOMATICALLY SAVE ITS PATH AND FILE NAME
            txtTarget.Text = FSLDlg.FileName
        Else

            'IF THE USER MADE NO SELECTION THEN NO PATH OR FILE NAME IS SAVED
            txtTarget.Text = ""
        End If

        ' Cancelling the file dialog has already cleared any target typed before.
        Me.TopMost = SaveTopMost
        FSLDlg.Dispose()

    End Sub

    Private Sub btnCancelEdit_Click(sender As Object, e As EventArgs) Handles btnCancelEdit.Click

        'RETURN TO THE LIST SCREEN
        FormatDisplay(False)

        'CLEAR THE EDIT FIELDS
        txtTarget.Text = ""
        txtTrigger.Text = ""

        'RESET CHECKBOXES FOR StartWithTrigger AND CloseWithTrigger
        btnStartWithTrigger.Image = Nothing
        ' The next timer tick redraws these images from EditObject anyway.
        btnCloseWithTrigger.Image = Nothing

    End Sub

    Private Sub btnCloseWithTrigger_Click(sender As Object, e As EventArgs) Handles btnCloseWithTrigger.Click

        EditObject.CloseWithTrigger = Not EditObject.CloseWithTrigger

    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click

        'DELETE A START/STOP PAIR
        If EditIndex > -1 Then
            ' EditIndex is the position found by value, not the list-box index.
            If MsgBox("Are you certain that you want to delete the selected AutoStart entry?",
                   vbYesNo + vbExclamation, "CONFIRM DELETE") = MsgBoxResult.Yes Then

                'REMOVE START/STOP PAIR FROM THE LIST
                lclStartStopList.RemoveAt(EditIndex)

                'REFRESH THE DISPLAY LIST
                DisplayStartStopList()

            End If
        End If

    End Sub

    Private Sub btnDiscardChanges_Click(sender As Object, e As EventArgs) Handles btnDiscardChanges.Click

        ' When the list is empty, FormClosing can still replace this Cancel with None (on Retry)
        ' or Abort.
        DialogResult = DialogResult.Cancel

    End Sub

    ''' <summary>
    ''' The list box is sorted, so its index does not match the position in lclStartStopList. The
    ''' pair is found by parsing its display text on DISPLAY_STRING_DELIMITER and searching by
    ''' value, which needs DisplayString to join trigger and target with exactly that separator.
    ''' </summary>
    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click

        'EDIT THE SELECTED START/STOP PAIR
        FormatDisplay(True)

        'SPLIT THE LISTBOX STRING INTO TRIGGER AND TARGET
        Dim Pair As String() = Split(lstStartStopList.SelectedItem.ToString, StartStopObject.DISPLAY_STRING_DELIMITER)

        'CREATE A TEMPORARY START/STOP PAIR
        Dim tmpObject As New StartStopObject(
                                             Pair(0),           'TRIGGER_PROCESS_NAME
                                             Pair(1),           'TARGET_PROGRAM_EXECUTABLE
                                             True,              'MODIFIED
                                             False)             '(IGNORE THIS VALUE - SERVES A FETCH PURPOSE ONLY)

        'COMPARE OBJECT TO ITEMS IN LIST AND RETRIEVE THE MATCHING OBJECT,
        '   DO THIS BY RETRIEVING OBJECT AND ITS LIST POSITION SIMULTANEOUSLY
        EditIndex = lclStartStopList.IndexOf(tmpObject)

        ' -1 means no stored pair compared equal to the parsed text. The edit then works on a
        ' detached copy, which Save Edit adds as a new pair.
        If EditIndex = -1 Then

            'IF THE INDEX TO THIS OBJECT IS NOT FOUND THEN USE THE TEMPORARY OBJECT
            EditObject = tmpObject
        Else
            'EDIT A COPY OF THE PAIR, SO THAT ONLY SAVE EDIT CHANGES THE LIST
            With lclStartStopList.Item(EditIndex)
                EditObject = New StartStopObject(.TriggerProcessName, .TargetExecutable, .StartWithTrigger, .CloseWithTrigger)
            End With
        End If

        'DISPLAY THE VALUES OF EditObject TO THE USER
        txtTarget.Text = EditObject.TargetExecutable
        txtTrigger.Text = EditObject.TriggerProcessName

    End Sub

    Private Sub btnSaveEdit_Click(sender As Object, e As EventArgs) Handles btnSaveEdit.Click

        'SAVE ANY CHANGES TO THE CURRENT START/STOP PAIR

        'IF NEW OBJECT (EditIndex = -1) THEN ADD IT AT THE END OF THE LIST
        '(SORTING THE LIST WILL PLACE IT IN ITS PROPER ALPHABETIC ORDER ON THE DISPLAY)
        If EditIndex = -1 Then
            ' The list box is sorted, so the new pair shows in alphabetical order even though it
            ' is stored last.
            lclStartStopList.Add(EditObject)
        Else
            'IF NOT A NEW OBJECT THEN REPLACE AT ORIGINAL INDEX
            lclStartStopList.Item(EditIndex) = EditObject
        End If

        'REFRESH STARTSTOP LIST ON THE SCREEN
        DisplayStartStopList()

        'RETURN TO THE LIST SCREEN
        FormatDisplay(False)


        'SETUP THE EDIT SCREEN FOR ADDING A NEW START/STOP PAIR

        'CREATE A NEW OBJECT AND FLAG AS MODIFIED WITH NO CHANGES MADE YET
        EditObject = New StartStopObject(
                                        "",             'TRIGGER PROCESS NAME  
                                        "",             'FILE NAME AND PATH OF TARGET PROGRAM TO RUN
                                        True,           'MODIFIED FLAG
                                        False           '(LIST OBJECT CREATOR IGNORES THIS VALUE)
                                        )

        'FORTIFY THAT OBJECT AS NEW FOR CONTROL FLOW PURPOSES
        EditIndex = -1

    End Sub

    Private Sub btnSaveChanges_Click(sender As Object, e As EventArgs) Handles btnSaveChanges.Click

        'WRITE OUR CHANGES TO THE LIST SAVED ON DISK
        Dim ErrMsg As String = ""
        If SaveStartStopList(lclStartStopList, ErrMsg) Then

            'SUCCESS!  LET'S REWRITE THE SHARED LIST.
            StartStopList.Clear()
            ' The shared list is replaced only after the file write succeeds, so memory and disk
            ' match.
            StartStopList.AddRange(lclStartStopList)

            ' Only a saved list closes the dialog. After a failure it stays open with the edits,
            ' for another try or Discard.
            Me.DialogResult = DialogResult.OK
        Else
            MsgBox("Error saving start list!" & vbCrLf & vbCrLf &
                   "ERROR:  " & ErrMsg,
                       MsgBoxStyle.Exclamation, "FILE SAVE ERROR")
        End If

    End Sub

    Private Sub btnStartWithTrigger_Click(sender As Object, e As EventArgs) Handles btnStartWithTrigger.Click

        EditObject.StartWithTrigger = Not EditObject.StartWithTrigger

    End Sub

    Private Sub lstStartStopList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstStartStopList.SelectedIndexChanged

        'MAKE SURE AN ITEM IN THE LIST IS SELECTED
        If lstStartStopList.SelectedIndex = -1 Then

            'IF NOTHING IS SELECTED THEN NO OBJECT SELECTED
            EditIndex = -1
            ' With nothing selected, a blank object keeps EditObject set for the text and toggle
            ' handlers.
            EditObject = New StartStopObject(
                                    "",             'TRIGGER PROCESS NAME  
                                    "",             'FILE NAME AND PATH OF TARGET PROGRAM TO RUN
                                    True,           'MODIFIED FLAG
                                    False           '(LIST OBJECT CREATOR IGNORES THIS VALUE)
                                    )
        Else


            'SPLIT THE LISTBOX STRING INTO TRIGGER AND TARGET
            Dim Pair As String() = Split(lstStartStopList.SelectedItem.ToString, StartStopObject.DISPLAY_STRING_DELIMITER)

            'CREATE A TEMPORARY START/STOP PAIR
            Dim tmpObject As New StartStopObject(
                                                    Pair(0),           'TRIGGER_PROCESS_NAME
                                                    Pair(1),           'TARGET_PROGRAM_EXECUTABLE
                                                    True,              'MODIFIED
                                                    False)             '(IGNORE THIS VALUE - SERVES A FETCH PURPOSE ONLY)

            'COMPARE OBJECT TO ITEMS IN LIST AND RETRIEVE THE MATCHING OBJECT,
            '   DO THIS BY RETRIEVING OBJECT AND ITS LIST POSITION SIMULTANEOUSLY
            EditIndex = lclStartStopList.IndexOf(tmpObject)

            ' Same lookup as in btnEdit_Click. EditIndex stays a position in lclStartStopList, not
            ' in the list box.
            If EditIndex = -1 Then

                'IF THE INDEX TO THIS OBJECT IS NOT FOUND THEN USE THE TEMPORARY OBJECT
                EditObject = tmpObject
            Else
                'RESTORE FROM THE LIST FOR EDITING
                EditObject = lclStartStopList.Item(EditIndex)
            End If
        End If
    End Sub

    ''' <summary>
    ''' This polls at the timer's default 100 ms interval. It is stopped during the update so a slow
    ''' pass cannot re-enter.
    ''' </summary>
    Private Sub tmrSetup_Tick(sender As Object, e As EventArgs) Handles tmrSetup.Tick

        'DISABLE TIMER WHILE UPDATING CONTROLS
        tmrSetup.Enabled = False

        'SET ENABLED/DISABLED STATUS OF LIST MANAGEMENT CONTROLS
        btnEdit.Enabled = (lstStartStopList.SelectedIndex >= 0)
        btnDelete.Enabled = (lstStartStopList.SelectedIndex >= 0)

        ' EditObject stays Nothing until the first add, edit or selection.
        If Not IsNothing(EditObject) Then

            'SET BACKGROUND FORMATING OF EDIT FIELDS TO SHOW REQUIRED VALUES
            If txtTrigger.Text.Length = 0 Then
                ' Pink marks the fields that SaveStartStopList requires; pairs with either field
                ' empty are not written.
                txtTrigger.BackColor = Color.Pink
            Else
                txtTrigger.BackColor = SystemColors.Control
            End If
            If txtTarget.Text.Length = 0 Then
                txtTarget.BackColor = Color.Pink
            Else
                txtTarget.BackColor = SystemColors.Control
            End If

            'SHOW IF EditObject.StartWithTrigger IS CHECKED OR NOT
            If EditObject.StartWithTrigger Then
                ' The toggle handlers change only the flags, and this tick is what redraws the
                ' check images.
                btnStartWithTrigger.Image = My.Resources.Checked
            Else
                btnStartWithTrigger.Image = Nothing
            End If

            'SHOW IF EditObject.CloseWithTrigger IS CHECKED OR NOT
            If EditObject.CloseWithTrigger Then
                btnCloseWithTrigger.Image = My.Resources.Checked
            Else
                btnCloseWithTrigger.Image = Nothing
            End If

        End If

        'REENABLE TIMER LOOP AND EVENT PROCESSING
        tmrSetup.Enabled = True

    End Sub

    ''' <summary>
    ''' Runs on every keystroke and dereferences EditObject, so no code may set these text boxes
    ''' while EditObject is Nothing.
    ''' </summary>
    Private Sub txtTarget_TextChanged(sender As Object, e As EventArgs) Handles txtTarget.TextChanged
        EditObject.TargetExecutable = txtTarget.Text
    End Sub

    Private Sub txtTrigger_TextChanged(sender As Object, e As EventArgs) Handles txtTrigger.TextChanged
        EditObject.TriggerProcessName = txtTrigger.Text
    End Sub
    ''' <summary>
    ''' Clearing the list box drops the selection, so Edit and Delete turn off on the next tick.
    ''' </summary>
    Private Sub DisplayStartStopList()

        'ADD ALL STARTSTOP LIST ELEMENTS TO LISTBOX
        lstStartStopList.Items.Clear()
        For Each Item In lclStartStopList
            lstStartStopList.Items.Add(Item.DisplayString)
        Next

    End Sub

    ''' <summary>
    ''' Both panels share one spot below the title. Example: title bottom 40 plus Border 16 puts
    ''' them at (16, 56), and list mode sizes the client to 810+32 = 842 by 56+212+16 = 284.
    ''' </summary>
    Private Sub FormatDisplay(Edit As Boolean,
                              Optional AddNew As Boolean = False)

        'DISPLAY LIST OF START/STOP PAIRS
        pnlList.Visible = Not Edit

        'DISPLAY OR HIDE EDIT PANEL OF CONTROLS AS NEEDED
        pnlEdit.Visible = Edit

        'SET POSITION OF BOTH PANELS
        pnlList.Location = New Point(Border, pnlTitle.Bottom + Border)
        pnlEdit.Location = New Point(Border, pnlTitle.Bottom + Border)

        If Edit Then
            'WE ARE IN EDIT MODE
            If AddNew Then
                pnlTitle.BackColor = Color.Black
                lblTitle.Text = "Add New Start/Stop Pair"
            Else
                pnlTitle.BackColor = Color.Peru
                lblTitle.Text = "Edit Start/Stop Pair"
            End If

            ' The width and height follow whichever panel is showing, so both panels must keep
            ' Border as the left offset.
            Me.ClientSize = New Size(
                                    pnlEdit.Width + 2 * Border,
                                    pnlEdit.Bottom + Border)
        Else
            'WE ARE IN LIST SELECT MODE
            pnlTitle.BackColor = Color.CornflowerBlue
            lblTitle.Text = "Edit Start/Stop List"

            Me.ClientSize = New Size(
                                    pnlList.Width + 2 * Border,
                                    pnlList.Bottom + Border)
        End If

        'CENTER FORM ON THE DESKTOP
        CenterForm(Me)

    End Sub

    ''' <summary>
    ''' Writes a header and one row per complete pair, so the file can hold fewer rows than the
    ''' list. Errors are returned through ErrMsg instead of being raised.
    ''' </summary>
    Private Function SaveStartStopList(_StartStopList As List(Of StartStopObject),
                                        Optional ByRef ErrMsg As String = "") As Boolean

        'TRY TO UPDATE THE LIST ON THE HARDDRIVE OR DETERMINE WHY WE CAN'T
        Try
            'CREATE A NEW STRING LIST FOR THE .CSV FILE
            Dim StringList As New List(Of String)
            StringList.Add(FILE_HEADER)
            For Each Pair In _StartStopList

                'DON'T SAVE IMPROPERLY FORMATED STARTSTOP OBJECTS
                If Pair.TriggerProcessName.Length > 0 And
                   Pair.TargetExecutable.Length > 0 Then
                    ' Each row comes from Pair.ToString and must keep the column order of the
                    ' header above.
                    StringList.Add(Pair.ToString)
                End If
            Next

            'SAVE NEW LIST TO DISK, BESIDE THE OLD ONE UNTIL IT IS WHOLE
            File.WriteAllLines(StartStopListFileName & ".tmp", StringList.ToArray)

            'IF THE START/STOP FILE ALREADY EXISTS, DELETE IT
            If File.Exists(StartStopListFileName) Then
                File.Delete(StartStopListFileName)
            End If
            File.Move(StartStopListFileName & ".tmp", StartStopListFileName)

            'SUCCESSFUL
            Return True

        Catch ex As Exception
            'ERROR SAVING FILE
            ErrMsg = ex.Message

            'UNSUCCESSFUL
            Return False
        End Try

    End Function
End Class
