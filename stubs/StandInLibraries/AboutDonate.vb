' STAND-IN for the author's AboutDonate library, which is not to be had here. It shows a plain
' modal About box with the values passed; it is not the original.
Public Class AboutDonate

    ''' <summary>
    ''' With InitializeOnly True (as at start-up) nothing is shown. Otherwise a modal About box
    ''' shows the values passed until OK is pressed. Quiet is taken and not used.
    ''' </summary>
    Public Sub New(ProgramName As String, Trademark As String, Logo As Image, Version As String,
                   ReleaseDate As String, Copyright As String, Company As String, Author As String,
                   WebSite As String, InitializeOnly As Boolean, Quiet As Boolean)

        If InitializeOnly Then Return

        Using frm As New Form, btnOK As New Button
            frm.Text = "About " & ProgramName
            frm.FormBorderStyle = FormBorderStyle.FixedDialog
            frm.StartPosition = FormStartPosition.CenterScreen
            frm.MinimizeBox = False
            frm.MaximizeBox = False
            frm.ClientSize = New Size(360, 200)
            frm.Controls.Add(New PictureBox With {.Image = Logo, .Location = New Point(12, 12),
                                                  .Size = New Size(64, 64),
                                                  .SizeMode = PictureBoxSizeMode.Zoom})
            frm.Controls.Add(New Label With {.Location = New Point(88, 12), .Size = New Size(260, 140),
                .Text = Join(New String() {ProgramName & " " & Trademark, "Version " & Version,
                                           ReleaseDate, Copyright, Company, Author, WebSite}, vbCrLf)})
            btnOK.Text = "OK"
            btnOK.DialogResult = DialogResult.OK
            btnOK.Location = New Point(273, 163)
            frm.Controls.Add(btnOK)
            frm.AcceptButton = btnOK
            frm.ShowDialog()
        End Using

    End Sub

End Class
