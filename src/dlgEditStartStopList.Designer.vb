<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgEditStartStopList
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgEditStartStopList))
        Me.lstStartStopList = New System.Windows.Forms.ListBox()
        Me.pnlTitle = New System.Windows.Forms.Panel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.btnAddNew = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnSaveChanges = New System.Windows.Forms.Button()
        Me.btnDiscardChanges = New System.Windows.Forms.Button()
        Me.pnlEdit = New System.Windows.Forms.Panel()
        Me.lblClose = New System.Windows.Forms.Label()
        Me.btnCloseWithTrigger = New System.Windows.Forms.Button()
        Me.lblStart = New System.Windows.Forms.Label()
        Me.btnStartWithTrigger = New System.Windows.Forms.Button()
        Me.btnSaveEdit = New System.Windows.Forms.Button()
        Me.txtTarget = New System.Windows.Forms.TextBox()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.btnCancelEdit = New System.Windows.Forms.Button()
        Me.lblTarget = New System.Windows.Forms.Label()
        Me.lblTrigger = New System.Windows.Forms.Label()
        Me.txtTrigger = New System.Windows.Forms.TextBox()
        Me.pnlList = New System.Windows.Forms.Panel()
        Me.tmrSetup = New System.Windows.Forms.Timer(Me.components)
        Me.pnlTitle.SuspendLayout()
        Me.pnlEdit.SuspendLayout()
        Me.pnlList.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstStartStopList
        '
        Me.lstStartStopList.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstStartStopList.FormattingEnabled = True
        Me.lstStartStopList.HorizontalScrollbar = True
        Me.lstStartStopList.ItemHeight = 18
        Me.lstStartStopList.Location = New System.Drawing.Point(0, 0)
        Me.lstStartStopList.Name = "lstStartStopList"
        Me.lstStartStopList.Size = New System.Drawing.Size(810, 130)
        Me.lstStartStopList.Sorted = True
        Me.lstStartStopList.TabIndex = 1
        '
        'pnlTitle
        '
        Me.pnlTitle.BackColor = System.Drawing.Color.CornflowerBlue
        Me.pnlTitle.Controls.Add(Me.lblTitle)
        Me.pnlTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTitle.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitle.Name = "pnlTitle"
        Me.pnlTitle.Size = New System.Drawing.Size(848, 40)
        Me.pnlTitle.TabIndex = 2
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(0, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(848, 40)
        Me.lblTitle.TabIndex = 3
        Me.lblTitle.Text = "Edit Start/Stop List"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnEdit
        '
        Me.btnEdit.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEdit.Location = New System.Drawing.Point(0, 138)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(266, 34)
        Me.btnEdit.TabIndex = 3
        Me.btnEdit.Text = "Edit Selected Start/Stop Pair"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'btnAddNew
        '
        Me.btnAddNew.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddNew.Location = New System.Drawing.Point(544, 138)
        Me.btnAddNew.Name = "btnAddNew"
        Me.btnAddNew.Size = New System.Drawing.Size(266, 34)
        Me.btnAddNew.TabIndex = 4
        Me.btnAddNew.Text = "Add New Start/Stop Pair"
        Me.btnAddNew.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelete.Location = New System.Drawing.Point(272, 138)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(266, 34)
        Me.btnDelete.TabIndex = 5
        Me.btnDelete.Text = "Delete Selected Start/Stop Pair"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnSaveChanges
        '
        Me.btnSaveChanges.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveChanges.Location = New System.Drawing.Point(0, 178)
        Me.btnSaveChanges.Name = "btnSaveChanges"
        Me.btnSaveChanges.Size = New System.Drawing.Size(400, 34)
        Me.btnSaveChanges.TabIndex = 6
        Me.btnSaveChanges.Text = "Save Changes to List of Start/Stop Pairs"
        Me.btnSaveChanges.UseVisualStyleBackColor = True
        '
        'btnDiscardChanges
        '
        Me.btnDiscardChanges.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDiscardChanges.Location = New System.Drawing.Point(410, 178)
        Me.btnDiscardChanges.Name = "btnDiscardChanges"
        Me.btnDiscardChanges.Size = New System.Drawing.Size(400, 34)
        Me.btnDiscardChanges.TabIndex = 7
        Me.btnDiscardChanges.Text = "Discard Changes to List of Start/Stop Pairs"
        Me.btnDiscardChanges.UseVisualStyleBackColor = True
        '
        'pnlEdit
        '
        Me.pnlEdit.BackColor = System.Drawing.Color.BlanchedAlmond
        Me.pnlEdit.Controls.Add(Me.lblClose)
        Me.pnlEdit.Controls.Add(Me.btnCloseWithTrigger)
        Me.pnlEdit.Controls.Add(Me.lblStart)
        Me.pnlEdit.Controls.Add(Me.btnStartWithTrigger)
        Me.pnlEdit.Controls.Add(Me.btnSaveEdit)
        Me.pnlEdit.Controls.Add(Me.txtTarget)
        Me.pnlEdit.Controls.Add(Me.btnBrowse)
        Me.pnlEdit.Controls.Add(Me.btnCancelEdit)
        Me.pnlEdit.Controls.Add(Me.lblTarget)
        Me.pnlEdit.Controls.Add(Me.lblTrigger)
        Me.pnlEdit.Controls.Add(Me.txtTrigger)
        Me.pnlEdit.Location = New System.Drawing.Point(16, 278)
        Me.pnlEdit.Name = "pnlEdit"
        Me.pnlEdit.Size = New System.Drawing.Size(810, 212)
        Me.pnlEdit.TabIndex = 8
        '
        'lblClose
        '
        Me.lblClose.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClose.Location = New System.Drawing.Point(588, 34)
        Me.lblClose.Name = "lblClose"
        Me.lblClose.Size = New System.Drawing.Size(201, 41)
        Me.lblClose.TabIndex = 15
        Me.lblClose.Text = "Close Target Program when Trigger Program Closes"
        '
        'btnCloseWithTrigger
        '
        Me.btnCloseWithTrigger.BackColor = System.Drawing.Color.White
        Me.btnCloseWithTrigger.Location = New System.Drawing.Point(556, 44)
        Me.btnCloseWithTrigger.Name = "btnCloseWithTrigger"
        Me.btnCloseWithTrigger.Size = New System.Drawing.Size(26, 25)
        Me.btnCloseWithTrigger.TabIndex = 14
        Me.btnCloseWithTrigger.UseVisualStyleBackColor = False
        '
        'lblStart
        '
        Me.lblStart.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStart.Location = New System.Drawing.Point(318, 34)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(197, 41)
        Me.lblStart.TabIndex = 13
        Me.lblStart.Text = "Start Target Program when Trigger Program Starts"
        '
        'btnStartWithTrigger
        '
        Me.btnStartWithTrigger.BackColor = System.Drawing.Color.White
        Me.btnStartWithTrigger.Location = New System.Drawing.Point(286, 44)
        Me.btnStartWithTrigger.Name = "btnStartWithTrigger"
        Me.btnStartWithTrigger.Size = New System.Drawing.Size(26, 25)
        Me.btnStartWithTrigger.TabIndex = 12
        Me.btnStartWithTrigger.UseVisualStyleBackColor = False
        '
        'btnSaveEdit
        '
        Me.btnSaveEdit.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveEdit.Location = New System.Drawing.Point(16, 157)
        Me.btnSaveEdit.Name = "btnSaveEdit"
        Me.btnSaveEdit.Size = New System.Drawing.Size(380, 34)
        Me.btnSaveEdit.TabIndex = 9
        Me.btnSaveEdit.Text = "Save Changes to Start/Stop Pair"
        Me.btnSaveEdit.UseVisualStyleBackColor = True
        '
        'txtTarget
        '
        Me.txtTarget.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTarget.Location = New System.Drawing.Point(17, 107)
        Me.txtTarget.Name = "txtTarget"
        Me.txtTarget.Size = New System.Drawing.Size(706, 25)
        Me.txtTarget.TabIndex = 7
        '
        'btnBrowse
        '
        Me.btnBrowse.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowse.Location = New System.Drawing.Point(729, 107)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(60, 27)
        Me.btnBrowse.TabIndex = 0
        Me.btnBrowse.Text = "Browse"
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'btnCancelEdit
        '
        Me.btnCancelEdit.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelEdit.Location = New System.Drawing.Point(409, 157)
        Me.btnCancelEdit.Name = "btnCancelEdit"
        Me.btnCancelEdit.Size = New System.Drawing.Size(380, 34)
        Me.btnCancelEdit.TabIndex = 8
        Me.btnCancelEdit.Text = "Discard Changes to Start/Stop Pair"
        Me.btnCancelEdit.UseVisualStyleBackColor = True
        '
        'lblTarget
        '
        Me.lblTarget.AutoSize = True
        Me.lblTarget.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTarget.Location = New System.Drawing.Point(15, 87)
        Me.lblTarget.Name = "lblTarget"
        Me.lblTarget.Size = New System.Drawing.Size(165, 16)
        Me.lblTarget.TabIndex = 6
        Me.lblTarget.Text = "Target Program Executable"
        '
        'lblTrigger
        '
        Me.lblTrigger.AutoSize = True
        Me.lblTrigger.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrigger.Location = New System.Drawing.Point(16, 24)
        Me.lblTrigger.Name = "lblTrigger"
        Me.lblTrigger.Size = New System.Drawing.Size(138, 16)
        Me.lblTrigger.TabIndex = 4
        Me.lblTrigger.Text = "Trigger Program Name"
        '
        'txtTrigger
        '
        Me.txtTrigger.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTrigger.Location = New System.Drawing.Point(19, 44)
        Me.txtTrigger.Name = "txtTrigger"
        Me.txtTrigger.Size = New System.Drawing.Size(218, 25)
        Me.txtTrigger.TabIndex = 1
        '
        'pnlList
        '
        Me.pnlList.Controls.Add(Me.btnSaveChanges)
        Me.pnlList.Controls.Add(Me.lstStartStopList)
        Me.pnlList.Controls.Add(Me.btnDiscardChanges)
        Me.pnlList.Controls.Add(Me.btnEdit)
        Me.pnlList.Controls.Add(Me.btnAddNew)
        Me.pnlList.Controls.Add(Me.btnDelete)
        Me.pnlList.Location = New System.Drawing.Point(16, 60)
        Me.pnlList.Name = "pnlList"
        Me.pnlList.Size = New System.Drawing.Size(810, 212)
        Me.pnlList.TabIndex = 9
        '
        'tmrSetup
        '
        Me.tmrSetup.Enabled = True
        '
        'dlgEditStartStopList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightBlue
        Me.ClientSize = New System.Drawing.Size(848, 509)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlList)
        Me.Controls.Add(Me.pnlEdit)
        Me.Controls.Add(Me.pnlTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgEditStartStopList"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlEdit.ResumeLayout(False)
        Me.pnlEdit.PerformLayout()
        Me.pnlList.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lstStartStopList As ListBox
    Friend WithEvents pnlTitle As Panel
    Friend WithEvents lblTitle As Label
    Friend WithEvents btnEdit As Button
    Friend WithEvents btnAddNew As Button
    Friend WithEvents btnDelete As Button
    Friend WithEvents btnSaveChanges As Button
    Friend WithEvents btnDiscardChanges As Button
    Friend WithEvents pnlEdit As Panel
    Friend WithEvents btnSaveEdit As Button
    Friend WithEvents btnCancelEdit As Button
    Friend WithEvents txtTarget As TextBox
    Friend WithEvents lblTarget As Label
    Friend WithEvents lblTrigger As Label
    Friend WithEvents txtTrigger As TextBox
    Friend WithEvents btnBrowse As Button
    Friend WithEvents pnlList As Panel
    Friend WithEvents tmrSetup As Timer
    Friend WithEvents lblClose As Label
    Friend WithEvents btnCloseWithTrigger As Button
    Friend WithEvents lblStart As Label
    Friend WithEvents btnStartWithTrigger As Button
End Class
