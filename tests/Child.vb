''' <summary>
''' The child process of the language and quit tests: the main window as the program shows it,
''' with one menu item or button clicked once it is first shown. Each time it is shown it adds a
''' line to a file: the language, the window's title and the search button's caption.
''' Arguments: the control to click, then the file.
''' </summary>
Public Module Child
    Public Sub Main(args As String())
        Dim form = Global.WindowsApplication4.My.MyProject.Forms.Form1
        AddHandler form.Shown,
            Sub()
                Dim first = Not File.Exists(args(1))
                File.AppendAllText(args(1), String.Join(vbTab, cc, form.Text, form.Button4.Text) & vbLf)
                If Not first Then
                    form.Close()
                ElseIf args(0) = "Button1" Then
                    form.Button1.PerformClick()
                Else
                    CType(form.MainMenuStrip.Items.Cast(Of ToolStripMenuItem).SelectMany(Function(m) m.DropDownItems.Cast(Of ToolStripItem)).
                        First(Function(i) i.Name = args(0)), ToolStripMenuItem).PerformClick()
                End If
            End Sub
        Application.Run(form)
    End Sub
End Module
