Option Explicit On
Option Strict On
Option Infer Off

Imports System.IO

Friend Module modCommon

    ' ++++++++++++++++++++++++++++++++++++++++++++++++++
    '   Public variables that may be accessed from other code
    ' ++++++++++++++++++++++++++++++++++++++++++++++++++

    Friend MyName As String = ""
    Friend MyDescription As String = ""
    Friend MyCopyright As String = ""
    Friend MyCompany As String = ""
    Friend MyTrademark As String = ""
    Friend MyVersion As String = ""
    Friend MyReleaseDate As String = ""
    Friend MyAuthor As String = ""
    Friend MyWeb As String = "http://updates.example/"
    Friend MyPath As String = ""
    Friend MyDataPath As String = ""

    ' The ASCII characters, indexed by their codes
    Friend ASCII(127) As String

    ' ++++++++++++++++++++++++++++++++++++++++++++++++++
    '  Public functions and subroutine that may be accessed from other code
    ' ++++++++++++++++++++++++++++++++++++++++++++++++++

    Friend Sub InitializeProgramInfo(VersionFields As Integer, Author As String)
        ' Fill the program information from this program's assembly
        Dim Info As New ApplicationServices.AssemblyInfo(GetType(modCommon).Assembly)
        Dim ProgramFile As String = GetType(modCommon).Assembly.Location

        MyName = Info.AssemblyName
        MyDescription = Info.Description
        MyCopyright = Info.Copyright
        MyCompany = Info.CompanyName
        MyTrademark = Info.Trademark
        MyVersion = Info.Version.ToString(VersionFields)
        MyReleaseDate = File.GetLastWriteTime(ProgramFile).ToShortDateString
        MyAuthor = Author
        MyPath = Info.DirectoryPath & Path.DirectorySeparatorChar
        MyDataPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), MyName) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(MyDataPath)
    End Sub

    Friend Sub InitASCII()
        For Code As Integer = 0 To 127
            ASCII(Code) = Chr(Code)
        Next
    End Sub

    Friend Function IsTrue(Text As String) As Boolean
        ' Flag fields are written with Boolean.ToString
        Return String.Equals(Trim(Text), True.ToString, StringComparison.OrdinalIgnoreCase)
    End Function

    Friend Function StringToPoint(Text As String) As Point
        ' Reads both "{X=12,Y=34}" and "12,34"
        Dim Values() As String = Split(Text.Trim("{"c, "}"c).Replace("X=", "").Replace("Y=", ""), ",")
        Return New Point(CInt(Values(0)), CInt(Values(1)))
    End Function

    Friend Sub WindowOnScreen(frm As Form)
        ' Move the form the least needed to lie wholly inside the working area of its screen
        Dim Area As Rectangle = Screen.FromControl(frm).WorkingArea
        frm.Location = New Point(Math.Max(Area.Left, Math.Min(frm.Left, Area.Right - frm.Width)),
                                 Math.Max(Area.Top, Math.Min(frm.Top, Area.Bottom - frm.Height)))
    End Sub

    Friend Sub CenterForm(frm As Form)
        Dim Area As Rectangle = Screen.FromControl(frm).WorkingArea
        frm.Location = New Point(Area.Left + (Area.Width - frm.Width) \ 2, Area.Top + (Area.Height - frm.Height) \ 2)
    End Sub

    Friend Sub DisplayDocument(FileName As String, Title As String)
        If File.Exists(FileName) Then
            OpenWithSystem(FileName)
        Else
            MsgBox($"The {Title} was not found:" & vbCrLf & FileName, MsgBoxStyle.Exclamation, Title)
        End If
    End Sub

    Friend Sub OpenWithSystem(Target As String)
        ' Open a document or web address with the system's viewer. Mono cannot shell-open them on
        ' Linux, so there xdg-open is asked.
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            Process.Start("xdg-open", $"""{Target}""")
        Else
            Process.Start(Target)
        End If
    End Sub

    Friend Sub ExitProgram(SaveSettings As Boolean)
        If SaveSettings Then My.Settings.Save()
        frmAutoStartStop.iconSystemTray.Visible = False
        End
    End Sub

End Module
