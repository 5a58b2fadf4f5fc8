' STAND-IN for the author's SplashScreen library, which is not to be had here. It shows a plain
' borderless window with the texts passed; it is not the original.
Namespace SplashScreen

    Public Class SplashScreen
        Inherits Form

        Private WithEvents tmrClose As New Timer

        ''' <summary>
        ''' Shows the window at once and closes it after Seconds; Close closes it sooner. The two
        ''' flags are taken and not used.
        ''' </summary>
        Public Sub New(Title As String, VersionText As String, Description As String,
                       Copyright As String, Seconds As Double, Flag1 As Boolean, Flag2 As Boolean)

            FormBorderStyle = FormBorderStyle.None
            StartPosition = FormStartPosition.CenterScreen
            ShowInTaskbar = False
            BackColor = Color.White
            ClientSize = New Size(360, 140)
            Controls.Add(New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter,
                                         .Font = New Font("Arial", 11.0!, FontStyle.Bold),
                                         .Text = Join(New String() {Title, VersionText, Description, Copyright}, vbCrLf)})
            tmrClose.Interval = CInt(Seconds * 1000)
            tmrClose.Start()
            Show()
            Application.DoEvents()

        End Sub

        Private Sub tmrClose_Tick(sender As Object, e As EventArgs) Handles tmrClose.Tick
            Close()
        End Sub

        Private Sub SplashScreen_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
            tmrClose.Stop()
        End Sub

    End Class

End Namespace
