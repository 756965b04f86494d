Option Explicit On
Option Strict On

''' <summary>
''' The About/Donate box. The constructor shows it: at startup without stopping the start, from the
''' About menu as a dialog until OK.
''' </summary>
Public Class AboutDonate
    Inherits Form

    ''' <summary>
    ''' Set once from Web so that both links open the same address through OpenWeb.
    ''' </summary>
    Private ReadOnly WebAddress As String

    ''' <summary>
    ''' With Startup True the box is shown modeless and New returns at once; otherwise ShowDialog
    ''' blocks inside New until the box closes, so the caller resumes only after OK.
    ''' </summary>
    Public Sub New(AppName As String, Trademark As String, Logo As Image, Version As String, ReleaseDate As String,
                   Copyright As String, Company As String, Author As String, Web As String,
                   Startup As Boolean, ShowDonate As Boolean)
        WebAddress = Web
        Text = "About " & AppName
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(380, 230)

        Dim lnkWeb As New LinkLabel With {.Text = Web, .Location = New Point(96, 150), .AutoSize = True}
        ' Hidden when ShowDonate is False; when shown it opens WebAddress, like lnkWeb.
        Dim lnkDonate As New LinkLabel With {.Text = "Donate", .Location = New Point(96, 174), .AutoSize = True, .Visible = ShowDonate}
        ' AcceptButton makes Enter click OK too, so either way the box closes with DialogResult
        ' OK.
        Dim btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(292, 195)}
        AddHandler lnkWeb.LinkClicked, AddressOf OpenWeb
        AddHandler lnkDonate.LinkClicked, AddressOf OpenWeb
        AddHandler btnOK.Click, Sub() Close()
        AcceptButton = btnOK
        Controls.Add(New PictureBox With {.Image = Logo, .Location = New Point(12, 12), .Size = New Size(72, 72), .SizeMode = PictureBoxSizeMode.Zoom})
        Controls.Add(New Label With {.Location = New Point(96, 12), .Size = New Size(272, 132),
                                     .Text = Join({AppName & " " & Trademark, Version, "Released " & ReleaseDate, Copyright, Company, "Author: " & Author}, vbCrLf)})
        Controls.AddRange({lnkWeb, lnkDonate, btnOK})

        If Startup Then Show() Else ShowDialog()
    End Sub

    Private Sub OpenWeb(sender As Object, e As LinkLabelLinkClickedEventArgs)
        ' OpenWithSystem asks xdg-open on Unix and shell-opens the address elsewhere.
        OpenWithSystem(WebAddress)
    End Sub

End Class
