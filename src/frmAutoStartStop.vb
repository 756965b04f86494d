' Shows a two-column panel of trigger and target process names and, on a timer, starts or closes
' each target as its trigger starts or stops, colouring each name green when running and pink when
' not. Load reads the start/stop list, opens the editor if the list is empty, builds the labels
' with FormatDisplay, then enables the timer. Each tick finds labels by the names FormatDisplay
' gives them, so the list and the labels must stay in step. Position, always-on-top and
' show-display settings are kept as strings under a per-user registry key. The timer is paused
' while the mouse is pressed, the tray menu is open or the list is edited.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports Microsoft.Win32


Public Class frmAutoStartStop

#Region "Variables"

    'Drag support with no title bar
    Private m_Dragging As Boolean
    ''' <summary>
    ''' Press point in the form's client coordinates, set on MouseDown and used by MouseMove as the
    ''' fixed anchor for the drag.
    ''' </summary>
    Private m_DragStart As Point

#End Region 'Variables

#Region "Main"

    Private Sub frmAutoStartStop_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' The position is written to the registry as the form closes, so the next Load restores
        ' it.
        DisplayPosition = Location
        iconSystemTray.Visible = False

    End Sub


    Private Sub frmAutoStartStop_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strError As String = ""
        Dim frmAbout As AboutDonate
        Dim frmSplash As SplashScreen
        Dim strNewVersion As String = ""

        'Initiailize common routines
        InitASCII()
        InitializeProgramInfo(2, "W0XYZ")

        'About/Donate
        frmAbout = New AboutDonate(MyName, MyTrademark, My.Resources.OpenCloseLogo, "Version " & MyVersion, MyReleaseDate, MyCopyright, MyCompany, MyAuthor, MyWeb, True, True)

        'Version check
        CheckForNewVersion(strNewVersion)

        'Splash screen
        frmSplash = New SplashScreen(MyName, "Version " & MyVersion, MyDescription, MyCopyright, 4, False, False)

        'Restore form position
        Location = DisplayPosition

        'Load start/stop config
        If Not LoadStartStopList(strError) Then
            'Error, continue with empty list
        End If

        'Edit start/stop list if empty
        If StartStopList.Count = 0 Then
            ' An empty list opens the editor at once; an Abort result from it ends the program
            ' through ExitProgram.
            If dlgEditStartStopList.ShowDialog = DialogResult.Abort Then ExitProgram(False)
        End If

        'Initialize StartEnabled/CloseEnabled
        For i = 0 To StartStopList.Count - 1
            ' A trigger already running at launch leaves StartEnabled false, so its target is not
            ' started until the trigger has been seen stopped once. A trigger not running leaves
            ' CloseEnabled false, so a target that is already running is not closed until the
            ' trigger has been seen running.
            StartStopList(i).StartEnabled = Not StartStopList(i).TriggerIsRunning
            StartStopList(i).CloseEnabled = StartStopList(i).TriggerIsRunning
        Next

        'Display
        FormatDisplay()

        'Set show display menu
        mnuShowDisplay.Checked = ShowDisplay
        mnuAlwaysOnTop.Checked = AlwaysOnTop

        'Show/hide display
        Visible = ShowDisplay

        'Close splash screen, enable timer
        frmSplash.Close()
        ' The timer starts only after the labels exist, because each tick looks them up by name.
        tmrMain.Enabled = True

    End Sub


    Private Sub Me_MouseDown(sender As Object, e As MouseEventArgs) Handles MyBase.MouseDown
        ' The timer is paused for any button and is enabled again in MouseUp.
        tmrMain.Enabled = False
        Select Case e.Button
            Case MouseButtons.Left
                ' Capture keeps mouse messages coming to the form while the pointer is dragged
                ' past its edge.
                Capture = True
                ' The press point in the panel's own coordinates, whichever label was pressed.
                m_DragStart = PointToClient(DirectCast(sender, Control).PointToScreen(e.Location))
                m_Dragging = True
            Case MouseButtons.Right
        End Select
    End Sub


    Private Sub Me_MouseMove(sender As Object, e As MouseEventArgs) Handles MyBase.MouseMove
        'If dragging, move form
        If m_Dragging Then
            ' Moves the form by the offset from the press point, both in the panel's coordinates.
            ' The mouse is read where it is, as under Mono a move made before the panel's capture
            ' takes hold comes to the panel in the pressed label's coordinates. A press at (10,5)
            ' with the mouse now at (14,5) moves the panel 4 px right.
            Dim ptMouse As Point = PointToClient(MousePosition)
            ' The form moves with the mouse, so the pointer comes back to m_DragStart in client
            ' coordinates and each move adds only the new offset.
            Location += New Size(ptMouse.X - m_DragStart.X, ptMouse.Y - m_DragStart.Y)
            Application.DoEvents()
        End If

    End Sub


    Private Sub Me_MouseUp(sender As Object, e As MouseEventArgs) Handles MyBase.MouseUp
        Select Case e.Button
            Case MouseButtons.Left
                Capture = False
                m_Dragging = False
                ' The location is stored only after WindowOnScreen runs, so the saved value is
                ' where the form ends up.
                WindowOnScreen(Me)
                DisplayPosition = Location
                My.Settings.Save()

            Case MouseButtons.Right
                ' A right click opens the tray menu at the click point, turned into screen
                ' coordinates.
                mnuSystemTray.Show(PointToScreen(e.Location))

        End Select
        tmrMain.Enabled = True

    End Sub


    Private Sub tmrMain_Tick(sender As Object, e As EventArgs) Handles tmrMain.Tick
        Dim strTriggerLabel As String
        Dim strTargetLabel As String

        'Show/hide display
        If Visible <> ShowDisplay Then Visible = ShowDisplay

        'Update display
        For i = 0 To StartStopList.Count - 1
            strTriggerLabel = "lblTrigger" & i.ToString
            strTargetLabel = "lblTarget" & i.ToString
            ' FormatDisplay must have run since the list last changed, because each label is found
            ' by the name it gave for the same index.
            Controls(strTriggerLabel).Text = StartStopList(i).TriggerProcessName
            Controls(strTargetLabel).Text = StartStopList(i).TargetProcessName

            ' While the trigger runs, CloseEnabled is set so its later stop can close the target.
            ' StartEnabled is not cleared here, so a target that stops while its trigger runs is
            ' started again on the next tick if StartWithTrigger is set.
            If StartStopList(i).TriggerIsRunning Then
                Controls(strTriggerLabel).BackColor = Color.PaleGreen
                StartStopList(i).CloseEnabled = True
                If StartStopList(i).StartEnabled Then
                    If StartStopList(i).StartWithTrigger Then
                        If Not StartStopList(i).TargetIsRunning Then
                            StartStopList(i).StartTarget()
                        End If
                    End If
                End If
            Else
                Controls(strTriggerLabel).BackColor = Color.Pink
                ' While the trigger is stopped, StartEnabled is set so its next start can start
                ' the target. A target still running here is closed on each tick if
                ' CloseWithTrigger is set.
                StartStopList(i).StartEnabled = True
                If StartStopList(i).CloseEnabled Then
                    If StartStopList(i).CloseWithTrigger Then
                        If StartStopList(i).TargetIsRunning Then
                            StartStopList(i).CloseTarget()
                        End If
                    End If
                End If
            End If

            ' The target's colour follows its own state, apart from the trigger's.
            If StartStopList(i).TargetIsRunning Then
                Controls(strTargetLabel).BackColor = Color.PaleGreen
            Else
                Controls(strTargetLabel).BackColor = Color.Pink
            End If

        Next

    End Sub

#End Region 'Main

#Region "SystemTray"

    Private Sub mnuSystemTray_Closing(sender As Object, e As ToolStripDropDownClosingEventArgs) Handles mnuSystemTray.Closing
        tmrMain.Enabled = True

    End Sub


    Private Sub mnuSystemTray_Opening(sender As Object, e As CancelEventArgs) Handles mnuSystemTray.Opening
        ' The timer is paused while the menu is open and enabled again by its Closing handler.
        tmrMain.Enabled = False
        mnuAlwaysOnTop.Visible = ShowDisplay

    End Sub


    Private Sub mnuAlwaysOnTop_Click(sender As Object, e As EventArgs) Handles mnuAlwaysOnTop.Click
        ' Flipping Checked raises CheckedChanged, which stores the setting and sets TopMost.
        mnuAlwaysOnTop.Checked = Not mnuAlwaysOnTop.Checked

    End Sub


    Private Sub mnuAlwaysOnTop_CheckedChanged(sender As Object, e As EventArgs) Handles mnuAlwaysOnTop.CheckedChanged
        AlwaysOnTop = mnuAlwaysOnTop.Checked
        TopMost = mnuAlwaysOnTop.Checked

    End Sub


    Private Sub mnuEditList_Click(sender As Object, e As EventArgs) Handles mnuEditList.Click
        tmrMain.Enabled = False
        ' Labels are rebuilt after editing, as the list may have gained or lost entries.
        If dlgEditStartStopList.ShowDialog = DialogResult.Abort Then ExitProgram(False)

        'Display
        FormatDisplay()
        tmrMain.Enabled = True

    End Sub


    Private Sub mnuHelp_Click(sender As Object, e As EventArgs) Handles mnuHelp.Click
        ' The guide is looked for as a PDF named after the program in the program's path.
        DisplayDocument(MyPath & MyName & ".pdf", "AutoStartStop User Guide")

    End Sub


    Private Sub mnuAbout_Click(sender As Object, e As EventArgs) Handles mnuAbout.Click
        Dim frmAbout As AboutDonate

        frmAbout = New AboutDonate(MyName, MyTrademark, My.Resources.OpenCloseLogo, MyVersion, MyReleaseDate, MyCopyright, MyCompany, MyAuthor, MyWeb, False, True)

    End Sub


    Private Sub mnuExit_Click(sender As Object, e As EventArgs) Handles mnuExit.Click
        ' Close raises the Closing handler, which saves the position and hides the tray icon.
        Close()

    End Sub


    Private Sub mnuShowDisplay_Click(sender As Object, e As EventArgs) Handles mnuShowDisplay.Click
        mnuShowDisplay.Checked = Not mnuShowDisplay.Checked
    End Sub


    Private Sub mnuShowDisplay_CheckedChanged(sender As Object, e As EventArgs) Handles mnuShowDisplay.CheckedChanged
        ' Load setting Checked from ShowDisplay also raises this handler, which writes the same
        ' value back.
        ShowDisplay = mnuShowDisplay.Checked
        mnuAlwaysOnTop.Visible = ShowDisplay
    End Sub

#End Region 'SystemTray

#Region "Properties"

    Private Property AlwaysOnTop As Boolean
        Get
            ' A missing key gives True. A stored value is read as text and parsed, so anything
            ' other than "True" or "False" makes Boolean.Parse throw.
            Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\" & MyTrademark & "\" & MyName, False)
            If IsNothing(key) Then
                Return True
            Else
                Return Boolean.Parse(CType(key.GetValue("AlwaysOnTop", True.ToString), String))
            End If

        End Get
        Set(value As Boolean)
            Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\" & MyTrademark & "\" & MyName)
            key.SetValue("AlwaysOnTop", value.ToString, RegistryValueKind.String)

        End Set
    End Property


    Private Property DisplayPosition As Point
        Get
            Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\" & MyTrademark & "\" & MyName, False)
            If IsNothing(key) Then
                Return New Point(0, 0)
            Else
                ' The setter writes Point.ToString text such as "{X=10,Y=20}", while the default
                ' here is "0,0", so StringToPoint may be given either form.
                Dim PositionString As String = CType(key.GetValue("DisplayPosition", "0,0"), String)
                Return StringToPoint(PositionString)
            End If

        End Get
        Set(value As Point)
            Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\" & MyTrademark & "\" & MyName)
            key.SetValue("DisplayPosition", value.ToString, RegistryValueKind.String)

        End Set
    End Property


    Private Property ShowDisplay As Boolean
        Get
            ' Read on every tick, so the key is closed each time.
            Using key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\" & MyTrademark & "\" & MyName, False)
                If IsNothing(key) Then
                    Return True
                Else
                    Return Boolean.Parse(CType(key.GetValue("ShowDisplay", True.ToString), String))
                End If
            End Using

        End Get
        Set(value As Boolean)
            Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\" & MyTrademark & "\" & MyName)
            key.SetValue("ShowDisplay", value.ToString, RegistryValueKind.String)
            ' The setter also keeps the always-on-top menu item visible only while the display is
            ' shown.
            mnuAlwaysOnTop.Visible = value
        End Set
    End Property

#End Region 'Properties

#Region "Routines"

    ''' <summary>
    ''' Sizes every label to the widest and tallest name. For example, a widest name of 60x13 px
    ''' gives 64x15 labels; three rows make the form 2*64+2 = 130 wide and 15*3+2 = 47 high. Trigger
    ''' labels go at Left 1, targets at Left 65, and the rows at Top 1, 16 and 31. With an empty
    ''' list, the form is 10 wide and 2 high.
    ''' </summary>
    Private Sub FormatDisplay()
        Dim lblProcess As Label
        Dim szDsp As Size
        Dim nColWid As Integer = 0
        Dim nRowHt As Integer = 0
        Dim szLbl As Size
        Dim fntDsp As New Font("Arial", 8, FontStyle.Regular)

        'Find size of labels for current font
        For Each entry In StartStopList
            szLbl = TextRenderer.MeasureText(entry.TriggerProcessName, fntDsp)
            nColWid = Math.Max(nColWid, szLbl.Width)
            nRowHt = Math.Max(nRowHt, szLbl.Height)
            szLbl = TextRenderer.MeasureText(entry.TargetProcessName, fntDsp)
            nColWid = Math.Max(nColWid, szLbl.Width)
            nRowHt = Math.Max(nRowHt, szLbl.Height)
        Next
        nColWid += 4
        nRowHt += 2

        'Label size
        szDsp = New Size(nColWid, nRowHt)

        'Clear/resize
        ' The old labels and their font are disposed, so a rebuild frees their handles.
        For i = Controls.Count - 1 To 0 Step -1
            ' The old labels and their font are disposed before Clear, which only removes them
            ' from the collection.
            Controls(i).Font.Dispose()
            Controls(i).Dispose()
        Next
        Controls.Clear()
        Height = (nRowHt * StartStopList.Count) + 2
        Width = 2 * nColWid + 2
        WindowOnScreen(Me)
        ' The new size is saved right away.
        DisplayPosition = Location

        'Display config
        For i = 0 To StartStopList.Count - 1
            'Trigger
            lblProcess = New Label
            lblProcess.Name = "lblTrigger" & i.ToString
            lblProcess.AutoSize = False
            lblProcess.Size = szDsp
            lblProcess.Font = fntDsp
            lblProcess.Text = StartStopList(i).TriggerProcessName
            lblProcess.TextAlign = ContentAlignment.MiddleCenter
            lblProcess.Left = 1
            lblProcess.Top = (i * lblProcess.Height) + 1
            Controls.Add(lblProcess)
            ' Labels cover the form, so each one forwards its mouse events to the form's handlers;
            ' MouseDown uses the sender to turn the label's coordinates into the form's.
            AddHandler lblProcess.MouseDown, AddressOf Me_MouseDown
            AddHandler lblProcess.MouseMove, AddressOf Me_MouseMove
            AddHandler lblProcess.MouseUp, AddressOf Me_MouseUp

            'Target
            lblProcess = New Label
            lblProcess.Name = "lblTarget" & i.ToString
            lblProcess.AutoSize = False
            lblProcess.Size = szDsp
            lblProcess.Font = fntDsp
            lblProcess.Text = StartStopList(i).TargetProcessName
            lblProcess.TextAlign = ContentAlignment.MiddleCenter
            lblProcess.Left = nColWid + 1
            lblProcess.Top = (i * lblProcess.Height) + 1
            Controls.Add(lblProcess)
            AddHandler lblProcess.MouseDown, AddressOf Me_MouseDown
            AddHandler lblProcess.MouseMove, AddressOf Me_MouseMove
            AddHandler lblProcess.MouseUp, AddressOf Me_MouseUp
        Next
        ' WindowOnScreen is run again once the labels are in place, and the final location is
        ' saved.
        WindowOnScreen(Me)
        DisplayPosition = Location

    End Sub

#End Region 'Routines

End Class
