Option Explicit On
Option Strict On
Option Infer Off

Imports System.IO

Friend Module modAutoStartStop

    ' ++++++++++++++++++++++++++++++++++++++++++++++++++
    '                  Private Constants
    ' ++++++++++++++++++++++++++++++++++++++++++++++++++

    ' ++++++++++++++++++++++++++++++++++++++++++++++++++
    '   Constants that may be accessed from other code
    ' ++++++++++++++++++++++++++++++++++++++++++++++++++

    Friend Const FILE_HEADER As String = "Trigger_Process_Name,Target_Program_Executable,Start_with_Trigger,Close_with_Trigger"

    ' ++++++++++++++++++++++++++++++++++++++++++++++++++
    '                 Private Variables
    ' ++++++++++++++++++++++++++++++++++++++++++++++++++


    ' ++++++++++++++++++++++++++++++++++++++++++++++++++
    '   Public variables that may be accessed from other code
    ' ++++++++++++++++++++++++++++++++++++++++++++++++++

    Friend StartStopList As New List(Of StartStopObject)

    ' ++++++++++++++++++++++++++++++++++++++++++++++++++
    '                 Private Procedures
    ' ++++++++++++++++++++++++++++++++++++++++++++++++++


    ' ++++++++++++++++++++++++++++++++++++++++++++++++++
    '  Public functions and subroutine that may be accessed from other code
    ' ++++++++++++++++++++++++++++++++++++++++++++++++++

    Friend ReadOnly Property StartStopListFileName As String
        ' Returns the full filepath and name of the Start/Stop List file
        Get
            Return $"{MyDataPath}{MyName}.csv"
        End Get
    End Property

    Friend Function LoadStartStopList(Optional ByRef ErrMsg As String = "") As Boolean
        ' Load the list of corresponding Trigger and Target program processes
        ' Returns False and sets ErrMsg if the file format is not valid

        Dim TriggerProcessName As String
        Dim TargetExe As String
        ' Every Case assigns both flags, so no value carries over from the previous line.
        Dim StartOnTrigger As Boolean
        Dim EndOnTrigger As Boolean

        Try
            ' The old list is dropped first, so a failed load keeps only the lines read before the
            ' bad one.
            StartStopList = New List(Of StartStopObject)
            If File.Exists(StartStopListFileName) Then
                Dim CSVFields() As String
                Dim CSVLines() As String
                CSVLines = File.ReadAllLines(StartStopListFileName)
                ' An empty file makes CSVLines(0) throw, so the Catch returns False. The header
                ' must match FILE_HEADER exactly, including case and spaces.
                If CSVLines(0) = FILE_HEADER Then
                    For LineLoop As Integer = 1 To CSVLines.Length - 1
                        If CSVLines(LineLoop).Length > 0 Then
                            ' Not a blank line
                            CSVFields = Split(CSVLines(LineLoop), ",") 'split the next CSV line
                            TriggerProcessName = CSVFields(0)
                            ' A line without a comma throws here, before the Select Case, so
                            ' ErrMsg gets the index error text rather than the format message.
                            TargetExe = CSVFields(1)
                            ' Missing flags default to starting with the trigger and not closing
                            ' with it. Five or more fields abort the whole load.
                            Select Case CSVFields.Length
                                Case 2
                                    StartOnTrigger = True
                                    EndOnTrigger = False
                                Case 3
                                    StartOnTrigger = IsTrue(CSVFields(2))
                                    EndOnTrigger = False
                                Case 4
                                    StartOnTrigger = IsTrue(CSVFields(2))
                                    EndOnTrigger = IsTrue(CSVFields(3))
                                Case Else
                                    'invalid setup file
                                    Throw New ApplicationException("Invalid setup file format!")
                            End Select
                            StartStopList.Add(New StartStopObject(TriggerProcessName, TargetExe, StartOnTrigger, EndOnTrigger))
                        End If
                    Next
                Else
                    ' File not valid
                    MsgBox("Start/Stop list file header not valid!", vbExclamation, "INVALID START/STOP LIST FILE")
                End If
            End If
            ' A missing file or a bad header still returns True, with an empty list.
            Return True
        Catch ex As Exception
            ErrMsg = ex.Message
            Return False
        End Try
    End Function


End Module
