Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.projAutoStartStop.frmAutoStartStop
        End Sub

    End Class

End Namespace
