<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAutoStartStop
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAutoStartStop))
        Me.tmrMain = New System.Windows.Forms.Timer(Me.components)
        Me.mnuSystemTray = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuShowDisplay = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAlwaysOnTop = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuEditList = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.iconSystemTray = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.mnuSystemTray.SuspendLayout()
        Me.SuspendLayout()
        '
        'tmrMain
        '
        '
        'mnuSystemTray
        '
        Me.mnuSystemTray.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuShowDisplay, Me.mnuAlwaysOnTop, Me.mnuSeparator1, Me.mnuEditList, Me.mnuHelp, Me.mnuAbout, Me.mnuSeparator2, Me.mnuExit})
        Me.mnuSystemTray.Name = "mnuSystemTray"
        Me.mnuSystemTray.Size = New System.Drawing.Size(185, 148)
        Me.mnuSystemTray.Text = "Exit"
        '
        'mnuShowDisplay
        '
        Me.mnuShowDisplay.Name = "mnuShowDisplay"
        Me.mnuShowDisplay.Size = New System.Drawing.Size(184, 22)
        Me.mnuShowDisplay.Text = "Show Display"
        '
        'mnuAlwaysOnTop
        '
        Me.mnuAlwaysOnTop.Name = "mnuAlwaysOnTop"
        Me.mnuAlwaysOnTop.Size = New System.Drawing.Size(184, 22)
        Me.mnuAlwaysOnTop.Text = "Always On Top"
        '
        'mnuSeparator1
        '
        Me.mnuSeparator1.Name = "mnuSeparator1"
        Me.mnuSeparator1.Size = New System.Drawing.Size(181, 6)
        '
        'mnuEditList
        '
        Me.mnuEditList.Image = My.Resources.tools_orange
        Me.mnuEditList.Name = "mnuEditList"
        Me.mnuEditList.Size = New System.Drawing.Size(184, 22)
        Me.mnuEditList.Text = "Edit Start/Stop List"
        '
        'mnuHelp
        '
        Me.mnuHelp.Image = My.Resources.help_olive
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(184, 22)
        Me.mnuHelp.Text = "Display Help"
        '
        'mnuAbout
        '
        Me.mnuAbout.Image = My.Resources.info_blue
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Size = New System.Drawing.Size(184, 22)
        Me.mnuAbout.Text = "About AutoStartStop"
        '
        'mnuSeparator2
        '
        Me.mnuSeparator2.Name = "mnuSeparator2"
        Me.mnuSeparator2.Size = New System.Drawing.Size(181, 6)
        '
        'mnuExit
        '
        Me.mnuExit.Image = My.Resources.exit_red
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(184, 22)
        Me.mnuExit.Text = "Close AutoStartStop"
        '
        'iconSystemTray
        '
        Me.iconSystemTray.ContextMenuStrip = Me.mnuSystemTray
        Me.iconSystemTray.Icon = CType(resources.GetObject("iconSystemTray.Icon"), System.Drawing.Icon)
        Me.iconSystemTray.Text = "AutoStartStop"
        Me.iconSystemTray.Visible = True
        '
        'frmAutoStartStop
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Violet
        Me.ClientSize = New System.Drawing.Size(262, 20)
        Me.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "frmAutoStartStop"
        Me.ShowInTaskbar = False
        Me.TransparencyKey = System.Drawing.Color.Violet
        Me.mnuSystemTray.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tmrMain As Windows.Forms.Timer
    Friend WithEvents mnuSystemTray As Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuSeparator1 As Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditList As Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAbout As Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSeparator2 As Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExit As Windows.Forms.ToolStripMenuItem
    Friend WithEvents iconSystemTray As Windows.Forms.NotifyIcon
    Friend WithEvents mnuShowDisplay As Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAlwaysOnTop As Windows.Forms.ToolStripMenuItem
End Class
