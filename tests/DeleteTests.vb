''' <summary>
''' Drives the main window through its delete commands, Reset, the drive checklist and a
''' double-click on the grid, then checks both the rows left and the folders left on disk. Each test
''' runs inside Ui.Run and builds a fresh tree with Drive, which Scanned scans in general mode. It
''' queues ui.Answers in the order the window's dialogs will ask, and finds messages with
''' ui.SeenWith. Label3 is read as the count of rows left, Label7 as the count removed and TextBox2
''' as the list of removed paths.
''' </summary>
Public Class DeleteTests
    ' The window after a general scan of a new tree, with no row selected. Each age is a folder,
    ' then its last access and last write, in days.
    Private Shared Function Scanned(ui As Ui, tree As String(), Optional ages As Object(,) = Nothing) As (Form As Form1, Drive As Drive)
        Dim form = ui.Start()
        Dim drive As New Drive(tree)
        ' Without ages the bound is 0 - 1 = -1, so the loop does not run and each folder keeps the
        ' times of its making.
        For i = 0 To If(ages Is Nothing, 0, ages.GetLength(0)) - 1
            drive.Age(CStr(ages(i, 0)), CInt(ages(i, 1)), CInt(ages(i, 2)))
        Next
        ' Aging comes before the scan, so the grid's access and creation dates show the aged
        ' values.
        drive.Scan(form, form.RadioButton3)
        ' Clearing the selection lets each test choose its own rows, and lets a bare Button5 click
        ' meet an empty selection.
        form.DataGridView1.ClearSelection()
        Return (form, drive)
    End Function

    Private Shared Sub SelectRows(form As Form1, drive As Drive, ParamArray folders As String())
        ' Column 2 holds the full path. Cutting Root off compares the relative name, so "a"
        ' matches only Root & "a" and not a deeper folder that ends in a.
        For Each row In Drive.Rows(form).Where(Function(r) folders.Contains(CStr(r.Cells(2).Value).Substring(drive.Root.Length)))
            row.Selected = True
        Next
    End Sub

    <Fact>
    Public Sub DeleteSelectedRemovesTheSelectedFolders()
        Ui.Run(
            Sub(ui)
                Dim s = Scanned(ui, {"a", "b", "c"})
                SelectRows(s.Form, s.Drive, "a", "c")
                ' The answer is queued before the click because the confirmation is asked and
                ' answered while the click runs.
                ui.Answers.Enqueue(DialogResult.Yes)
                s.Form.Button5.PerformClick()
                Assert.Equal({"b"}, s.Drive.Listed(s.Form))
                Assert.False(Directory.Exists(s.Drive.Root & "a"))
                Assert.False(Directory.Exists(s.Drive.Root & "c"))
                Assert.True(Directory.Exists(s.Drive.Root & "b"))
                ' TextBox2 holds one line for each removed path plus an empty one. Their order is
                ' not fixed, so the lines are sorted, which puts the empty line first.
                Assert.Equal({"", s.Drive.Root & "a", s.Drive.Root & "c"}, s.Form.TextBox2.Lines.OrderBy(Function(l) l))
                ' Three listed minus two removed leaves 1.
                Assert.Equal("1", s.Form.Label3.Text)
                Assert.Equal("2", s.Form.Label7.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub DeleteSelectedWithNoRowSelectedOrAnUndeletableFolder()
        Ui.Run(
            Sub(ui)
                Dim s = Scanned(ui, {"a", "b"})
                s.Form.Button5.PerformClick()
                Assert.Single(ui.SeenWith("non hai selezionato alcuna riga!"))
                Assert.Equal(2, Drive.Rows(s.Form).Count)
                ' A folder that the user may not delete, in a read-only folder: the user is told,
                ' and the row stays in the list.
                Process.Start("chmod", "555 """ & s.Drive.Root & """").WaitForExit()
                ' chmod 555 on the root still lets its folders be listed but stops their removal,
                ' so "a" stays both on disk and in the grid.
                SelectRows(s.Form, s.Drive, "a")
                ui.Answers.Enqueue(DialogResult.Yes)
                s.Form.Button5.PerformClick()
                Assert.Single(ui.SeenWith("Non Cancellabile. Ok per continuare"))
                Assert.Equal({"a", "b"}, s.Drive.Listed(s.Form).OrderBy(Function(p) p))
            End Sub)
    End Sub

    <Fact>
    Public Sub DeleteNeverUsedRemovesFoldersUnusedSinceMadeOlderThanNrMesi()
        Ui.Run(
            Sub(ui)
                ' With the 6 months named in the message (about 180 days), only never_old is both
                ' older and never used: its access equals its write. used_old was read after it
                ' was written, while never_60 at 60 days and never_new at 10 days are too young.
                Dim s = Scanned(ui, {"never_old", "used_old", "never_60", "never_new"},
                                {{"never_old", 400, 400}, {"used_old", 100, 400}, {"never_60", 60, 60}, {"never_new", 10, 10}})
                ' OK answers the message that names the months and Yes answers the confirmation,
                ' in the order Button3 shows them.
                ui.Answers.Enqueue(DialogResult.OK)
                ui.Answers.Enqueue(DialogResult.Yes)
                s.Form.Button3.PerformClick()
                Assert.Single(ui.SeenWith(" 6 mesi"))
                Assert.False(Directory.Exists(s.Drive.Root & "never_old"))
                Assert.Equal({"never_60", "never_new", "used_old"}, s.Drive.Listed(s.Form).OrderBy(Function(p) p))
                ' Four listed minus never_old leaves 3.
                Assert.Equal("3", s.Form.Label3.Text)
                Assert.Equal("1", s.Form.Label7.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub NumberOfMonthsIsWhatDeleteNeverUsedKeeps()
        Ui.Run(
            Sub(ui)
                Dim s = Scanned(ui, {"never_60", "never_new"}, {{"never_60", 60, 60}, {"never_new", 10, 10}})
                ' "1" is the text typed into the number-of-months prompt, which sets nrMesi.
                ui.Answers.Enqueue("1")
                s.Form.NumeroMesiToolStripMenuItem.PerformClick()
                Assert.Equal(1, nrMesi)
                ' The English branch reads the same option.
                cc = "en"
                Try
                    ui.Answers.Enqueue(DialogResult.OK)
                    ui.Answers.Enqueue(DialogResult.Yes)
                    s.Form.Button3.PerformClick()
                Finally
                    cc = "it"
                End Try
                Assert.Single(ui.SeenWith("creation date of 1 months"))
                ' With 1 month (about 30 days), never_60 at 60 days goes too, while never_new at
                ' 10 days stays.
                Assert.Equal({"never_new"}, s.Drive.Listed(s.Form))
            End Sub)
    End Sub

    <Fact>
    Public Sub DeleteOldRemovesFoldersNotUsedForTheChosenMonths()
        Ui.Run(
            Sub(ui)
                ' recent was read 10 days ago though written 400 days ago. So only old is unused
                ' for 12 months, and 24 months (about 730 days) catches neither.
                Dim s = Scanned(ui, {"old", "recent"}, {{"old", 400, 400}, {"recent", 10, 400}})
                s.Form.NumericUpDown1.Value = 24
                ui.Answers.Enqueue(DialogResult.Yes)
                s.Form.Button2.PerformClick()
                Assert.Single(ui.SeenWith("Nessuna cartella da eliminare"))
                s.Form.NumericUpDown1.Value = 12
                ui.Answers.Enqueue(DialogResult.Yes)
                s.Form.Button2.PerformClick()
                Assert.Equal({"recent"}, s.Drive.Listed(s.Form))
                Assert.False(Directory.Exists(s.Drive.Root & "old"))
                ' The first removed path is the first line of TextBox2.
                Assert.Equal(s.Drive.Root & "old", s.Form.TextBox2.Lines(0))
            End Sub)
    End Sub

    <Fact>
    Public Sub DeleteAllRemovesEveryListedFolder()
        Ui.Run(
            Sub(ui)
                ' "c/d" makes c holding an empty d. So a, b and c/d are listed but c is not, and c
                ' stays on disk once d is gone, which gives the three removed in Label7.
                Dim s = Scanned(ui, {"a", "b", "c/d"})
                ui.Answers.Enqueue(DialogResult.Yes)
                s.Form.Button6.PerformClick()
                Assert.Empty(Drive.Rows(s.Form))
                Assert.Equal({"c"}, Directory.GetDirectories(s.Drive.Root).Select(AddressOf Path.GetFileName))
                Assert.Single(ui.SeenWith("Sono state eliminate tutte le cartelle vuote"))
                Assert.Equal("0", s.Form.Label3.Text)
                Assert.Equal("3", s.Form.Label7.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub CheckingADriveUnchecksTheOthers()
        Ui.Run(
            Sub(ui)
                Dim form = ui.Start()
                Dim drive As New Drive()
                drive.Check(form)
                ' The new root must be the only checked item.
                Assert.Equal({drive.Root}, form.CheckedListBox1.CheckedItems.Cast(Of String))
            End Sub)
    End Sub

    <Fact>
    Public Sub DoubleClickOpensTheFolderInExplorer()
        ' explorer.exe here records what it is asked to open.
        Dim bin = Path.Combine(Ui.Work, "explorer")
        Directory.CreateDirectory(bin)
        ' The script writes its first argument, the folder it was asked to open, to the file
        ' "opened" beside it.
        File.WriteAllText(Path.Combine(bin, "explorer.exe"), "#!/bin/sh" & vbLf & "printf '%s' ""$1"" > """ & bin & "/opened""" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(bin, "explorer.exe")).WaitForExit()
        Dim path0 = Environment.GetEnvironmentVariable("PATH")
        ' Putting bin first on PATH finds this explorer.exe before any other. PATH is put back in
        ' Finally.
        Environment.SetEnvironmentVariable("PATH", bin & ":" & path0)
        Try
            Ui.Run(
                Sub(ui)
                    Dim s = Scanned(ui, {"a", "b"})
                    Dim row = Drive.Rows(s.Form)(1)
                    ' A click on the name, then the double-click. A cell put into edit by the second
                    ' press would cover the name with its editing box, which takes the double-click.
                    Dim grid = s.Form.DataGridView1
                    Dim name = grid.GetCellDisplayRectangle(1, row.Index, False)
                    ' Two presses and releases, then the double-click, in the order a real
                    ' double-click raises them. After each step the cell must not be in edit.
                    For Each press In {"OnMouseDown", "OnMouseUp", "OnMouseDown", "OnMouseUp", "OnMouseDoubleClick"}
                        ' The mouse handlers are protected, so reflection reaches them.
                        Dim handler = GetType(DataGridView).GetMethod(press, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                        handler.Invoke(grid, {New MouseEventArgs(MouseButtons.Left, 1, name.X + 5, name.Y + 5, 0)})
                        Assert.False(grid.IsCurrentCellInEditMode)
                    Next
                    Dim opened = Path.Combine(bin, "opened")
                    ' Explorer runs as another process, so the test waits, with a limit of 20, for
                    ' the file to appear.
                    Ui.WaitFor(Function() File.Exists(opened), 20)
                    Assert.Equal(CStr(row.Cells(2).Value), File.ReadAllText(opened))
                End Sub)
        Finally
            Environment.SetEnvironmentVariable("PATH", path0)
        End Try
    End Sub

    <Fact>
    Public Sub ResetClearsTheWindow()
        Ui.Run(
            Sub(ui)
                Dim s = Scanned(ui, {"a", "b"})
                SelectRows(s.Form, s.Drive, "a")
                ui.Answers.Enqueue(DialogResult.Yes)
                s.Form.Button5.PerformClick()
                ' The delete before Reset gives TextBox2, Label3 and lineeTB something to clear.
                s.Form.Reset.PerformClick()
                Assert.Empty(Drive.Rows(s.Form))
                Assert.False(s.Form.DataGridView1.Visible)
                Assert.True(s.Form.Button4.Enabled)
                Assert.Equal("", s.Form.TextBox2.Text)
                Assert.Equal("", s.Form.Label3.Text)
                Assert.Equal(0, s.Form.lineeTB)
                Assert.False(s.Form.CheckedListBox1.GetItemChecked(0))
                ' With cc left as "it", the cleared prompt comes back in Italian.
                Assert.Equal("Seleziona il driver o disco rigido....", s.Form.TextBox1.Text)
            End Sub)
    End Sub
End Class
