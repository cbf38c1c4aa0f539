''' <summary>
''' A window that shows one text and an OK button that closes it: the base of Info, Guide and
''' Miglioramenti.
''' </summary>
Public Class FinestraTesto
    Inherits Form

    Protected Testo As New TextBox With {.Multiline = True, .ReadOnly = True, .Dock = DockStyle.Fill,
                                         .ScrollBars = ScrollBars.Vertical, .TabStop = False}
    Private WithEvents ButtonOK As New Button With {.Text = "OK", .Dock = DockStyle.Bottom, .Height = 30}

    Public Sub New()
        StartPosition = FormStartPosition.CenterScreen
        MinimizeBox = False
        MaximizeBox = False
        ClientSize = New Size(520, 360)
        Controls.Add(Testo)
        Controls.Add(ButtonOK)
        AcceptButton = ButtonOK
    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        Close()
    End Sub
End Class
