''' <summary>
''' Short "please wait" notice shown before each step of a scan; it closes itself after a moment.
''' </summary>
Public Class Pausa
    Inherits Form

    Private WithEvents Timer1 As New Timer With {.Interval = 1000}

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedDialog
        ControlBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(300, 80)
        Text = If(cc = "en", "Please wait", "Attendere")
        Controls.Add(New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter,
                                     .Text = If(cc = "en", "Please wait...", "Attendere prego...")})
    End Sub

    Private Sub Pausa_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Stop()
        Close()
    End Sub
End Class
