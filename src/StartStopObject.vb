Imports System.IO

Public Class StartStopObject

    Public Sub New(Optional ByVal strTrigger As String = "",
                   Optional ByVal strTarget As String = "",
                   Optional ByVal boolStart As Boolean = True,
                   Optional ByVal boolClose As Boolean = False)
        ' set the values
        TriggerProcessName = Trim(strTrigger)
        TargetExecutable = Trim(strTarget)
        StartWithTrigger = boolStart
        CloseWithTrigger = boolClose
        ' Each enabled flag starts as a copy of its start or close choice and is cleared after
        ' that action succeeds.
        StartEnabled = StartWithTrigger
        CloseEnabled = CloseWithTrigger

    End Sub

    ' enabled when trigger process set, run when CLOSE equals true.
    Public Property CloseEnabled As Boolean = CloseWithTrigger

    Public Property CloseWithTrigger As Boolean = False

    Public Const DISPLAY_STRING_DELIMITER As String = " ▶ "

    Public ReadOnly Property DisplayString As String
        Get
            Return TriggerProcessName & DISPLAY_STRING_DELIMITER & TargetExecutable
        End Get
    End Property

    Private propTargetExecutable As String = ""
    Private propTriggerProcessName As String = ""

    ' enabled when trigger process set, run when START equals true.
    Public Property StartEnabled As Boolean = StartWithTrigger


    Public Property StartWithTrigger As Boolean = True

    Public Property TargetExecutable As String
        Get
            Return Trim(propTargetExecutable)
        End Get
        Set(value As String)

            propTargetExecutable = Trim(value)
        End Set
    End Property

    Public ReadOnly Property TargetProcessID As Integer
        Get
            Return GetProcessID(TargetProcessName)
        End Get
    End Property


    Public ReadOnly Property TriggerProcessID As Integer
        Get
            Return GetProcessID(TriggerProcessName)
        End Get
    End Property

    Public Property TriggerProcessName As String
        Get
            Return Trim(propTriggerProcessName)
        End Get
        Set(value As String)

            propTriggerProcessName = Trim(value)
        End Set
    End Property


    Public ReadOnly Property TargetIsRunning As Boolean
        Get
            Return TargetProcessID > 0

        End Get
    End Property

    Public ReadOnly Property ToString As String
        Get
            Return TriggerProcessName & "," & TargetExecutable & "," & StartWithTrigger.ToString & "," & CloseWithTrigger.ToString
        End Get

    End Property

    Public ReadOnly Property TriggerIsRunning As Boolean
        Get
            Return TriggerProcessID > 0
        End Get
    End Property

    Public Function CloseTarget() As Boolean
        Try
            Dim myProcesses As Process() = Process.GetProcessesByName(TargetProcessName)
            For Each myProcess As Process In myProcesses
                ' send close message
                myProcess.CloseMainWindow()
                ' allow time for file saving stuff (if any)
                If Not (myProcess.WaitForExit(1000)) Then
                    myProcess.Kill()
                End If
            Next
            ' The flag is cleared only after all instances are handled. An exception returns False
            ' and leaves CloseEnabled set.
            CloseEnabled = False
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Overrides Function Equals(obj As Object) As Boolean
        ' If parameter is null return false.
        If obj Is Nothing Then
            Return False
        End If

        ' If parameter is not a StartStopObject return false.
        If Not Me.GetType.Equals(obj.GetType) Then
            Return False
        End If
        Dim p As StartStopObject = DirectCast(obj, StartStopObject)

        ' Return true if the fields match:
        Return (TriggerProcessName = p.TriggerProcessName) AndAlso (TargetExecutable = p.TargetExecutable)

    End Function

    Public Function StartTarget() As Boolean
        Try
            ' A missing file starts nothing but still returns True, and StartEnabled stays set.
            If File.Exists(TargetExecutable) Then
                Process.Start(TargetExecutable)
                StartEnabled = False
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try


    End Function

    Public Function TargetProcessName() As String
        Dim strTemp As String = TargetExecutable
        If strTemp.Length > 0 Then
            ' Only a name with a dot after its last backslash, if any, is stripped. Anything else
            ' (no dot, or dots in folder names alone) is returned unchanged as the process name.
            If InStrRev(strTemp, ".") > InStrRev(strTemp, "\") Then
                ' strip out path
                ' Strips the folder, if any, and the extension from the last dot, because
                ' GetProcessesByName wants a bare name. For "C:\Apps\tool.exe", InStrRev returns 8,
                ' so Mid starts at 9 and gives "tool.exe". The last dot is at 5, so the first 4
                ' characters give "tool". "my.app.exe" becomes "my.app".
                Dim intPos As Integer = InStrRev(strTemp, "\") + 1
                strTemp = Mid(TargetExecutable, intPos)
                intPos = InStrRev(strTemp, ".") - 1
                strTemp = Mid(strTemp, 1, intPos)

            End If
        End If

        Return strTemp

    End Function

    Private Function GetProcessHandle(ProcessName As String) As IntPtr
        Try
            Dim myProcesses As Process() = Process.GetProcessesByName(ProcessName)
            If myProcesses.Length = 0 Then
                Return 0
            Else
                Return myProcesses(0).Handle
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function


    Private Function GetProcessID(ProcessName As String) As Integer
        Try
            Dim myProcesses As Process() = Process.GetProcessesByName(ProcessName)
            If myProcesses.Length = 0 Then
                ' Zero means no such process or a failed lookup. TriggerIsRunning and
                ' TargetIsRunning rely on this.
                Return 0
            Else
                ' With several instances running, only the first one's id is used.
                Return myProcesses(0).Id
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function


End Class
