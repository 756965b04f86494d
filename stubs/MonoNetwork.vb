' STAND-IN for one member of Visual Basic's run-time library under Mono.
' My.Computer.Network.DownloadFile with showUI True throws a NullReferenceException from the
' run-time library's progress dialog there, while the same call with showUI False works. This
' gives My.Computer a Network whose DownloadFile does the same real download without that dialog,
' so the setup download in modCheckVersion stands as it is.

Namespace My

    Partial Friend Class MyComputer

        Private ReadOnly MonoNetwork As New MonoNetwork

        Public Shadows ReadOnly Property Network As MonoNetwork
            Get
                Return MonoNetwork
            End Get
        End Property

    End Class

    Friend Class MonoNetwork
        Inherits Global.Microsoft.VisualBasic.Devices.Network

        Public Shadows Sub DownloadFile(address As String, destinationFileName As String, userName As String, password As String,
                                        showUI As Boolean, connectionTimeout As Integer, overwrite As Boolean)
            MyBase.DownloadFile(address, destinationFileName, userName, password, False, connectionTimeout, overwrite)
        End Sub

    End Class

End Namespace
