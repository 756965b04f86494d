Option Explicit On
Option Strict On

''' <summary>
''' Shown at once by its constructor; it closes itself after the given seconds, or sooner by Close.
''' </summary>
Public Class SplashScreen
    Inherits Form

    ''' <summary>
    ''' A Windows Forms timer ticks on the UI thread, so its Tick can close the form directly.
    ''' </summary>
    Private WithEvents tmrClose As New Timer

    ''' <summary>
    ''' Shows itself modeless and returns, so the caller carries on starting up while the splash
    ''' stays up.
    ''' </summary>
    Public Sub New(AppName As String, Version As String, Description As String, Copyright As String,
                   Seconds As Integer, TopMost As Boolean, ShowInTaskbar As Boolean)
        FormBorderStyle = FormBorderStyle.FixedSingle
        ControlBox = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(380, 140)
        BackColor = Color.CornflowerBlue
        ' Me is needed because the parameters share the property names.
        Me.TopMost = TopMost
        Me.ShowInTaskbar = ShowInTaskbar
        Controls.Add(New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter, .ForeColor = Color.White,
                                     .Text = Join({AppName, Version, Description, Copyright}, vbCrLf)})
        ' For example, Seconds 3 gives 3000 ms; Interval must be at least 1, so Seconds of zero or
        ' less throws here.
        tmrClose.Interval = Seconds * 1000
        tmrClose.Enabled = True
        Show()
        ' Paints the label now, since the caller may keep the UI thread busy before any paint
        ' message is handled.
        Refresh()
    End Sub

    Private Sub tmrClose_Tick(sender As Object, e As EventArgs) Handles tmrClose.Tick
        Close()
    End Sub

    Private Sub SplashScreen_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Stops the timer whether the close came from the tick or from the caller's Close.
        tmrClose.Enabled = False
    End Sub

End Class
