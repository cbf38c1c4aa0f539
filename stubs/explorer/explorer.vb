' STAND-IN for Windows Explorer, which is not on these machines. The start command puts its folder
' on the PATH, so Process.Start("explorer.exe", folder) opens this window (through the script
' explorer.exe beside this file): the folder's path as its title and above its contents.
Imports System.IO
Imports System.Windows.Forms

Module Explorer
    Sub Main(args As String())
        Dim cartella = String.Join(" ", args)
        Dim lista As New ListBox With {.Dock = DockStyle.Fill}
        If Directory.Exists(cartella) Then
            lista.Items.AddRange(Directory.GetFileSystemEntries(cartella).Select(AddressOf Path.GetFileName).ToArray())
            If lista.Items.Count = 0 Then lista.Items.Add("(empty folder)")
        Else
            lista.Items.Add("(no such folder)")
        End If
        Dim finestra As New Form With {.Text = cartella, .Width = 500, .Height = 350}
        finestra.Controls.Add(lista)
        finestra.Controls.Add(New Label With {.Text = cartella, .Dock = DockStyle.Top})
        Application.Run(finestra)
    End Sub
End Module
