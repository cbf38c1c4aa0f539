Public Class ScanTests
    Private Shared ReadOnly Tree As String() = {
        "a/empty", "a/file.txt*", "b", "c/d/e", "h/.hidden*", "System Volume Information/x", "$Recycle.Bin/y",
        "ProgramData/pd", "ProgramData/Microsoft/Windows Defender/Quarantine/q", "Program Files/app/bin", "Program Files/app/readme*",
        "Program Files (x86)/old", "$Windows.~WS/ws", "Windows/w1", "Windows/WinSxS/z", "Windows/CSC/c", "Windows/System32/drivers"}

    <Fact>
    Public Sub GeneralScanListsEmptyFoldersOutsideSystemAreas()
        Ui.Run(
            Sub(ui)
                Dim form = ui.Start()
                Dim drive As New Drive(Tree)
                drive.Scan(form, form.RadioButton3)
                Assert.Equal({"a/empty", "b", "c/d/e"}, drive.Listed(form).OrderBy(Function(p) p))
                Assert.Equal("3", form.Label3.Text)
                Assert.Equal("7", form.Label1.Text)
                Dim row = Drive.Rows(form)(0)
                Assert.Equal(1, row.Cells(0).Value)
                Assert.Equal(Directory.GetLastAccessTime(CStr(row.Cells(2).Value)), row.Cells(3).Value)
                Assert.Equal(Directory.GetCreationTime(CStr(row.Cells(2).Value)), row.Cells(4).Value)
                Assert.All(Drive.Rows(form), Sub(r) Assert.Equal(Color.GreenYellow, r.Cells(0).Style.BackColor))
                Assert.True(form.DataGridView1.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub ProgramScanListsEmptyFoldersUnderTheProgramRoots()
        Ui.Run(
            Sub(ui)
                Dim form = ui.Start()
                Dim drive As New Drive(Tree)
                drive.Scan(form, form.RadioButton4)
                Assert.Equal({"$Windows.~WS/ws", "Program Files (x86)/old", "Program Files/app/bin", "ProgramData/Microsoft/Windows Defender/Quarantine/q", "ProgramData/Microsoft/Windows Defender/Quarantine/q", "ProgramData/pd"},
                             drive.Listed(form).OrderBy(Function(p) p, StringComparer.Ordinal))
                Assert.Equal(Enumerable.Range(1, 6), Drive.Rows(form).Select(Function(r) CInt(r.Cells(0).Value)))
                Assert.All(Drive.Rows(form), Sub(r) Assert.Equal(Color.Yellow, r.Cells(0).Style.BackColor))
            End Sub)
    End Sub

    <Fact>
    Public Sub WindowsScanSkipsWinSxSAndCSC()
        Ui.Run(
            Sub(ui)
                Dim form = ui.Start()
                Dim drive As New Drive(Tree)
                drive.Scan(form, form.RadioButton5)
                Assert.Equal({"Windows/System32/drivers", "Windows/w1"}, drive.Listed(form).OrderBy(Function(p) p, StringComparer.Ordinal))
                Assert.All(Drive.Rows(form), Sub(r) Assert.Equal(Color.Red, r.Cells(0).Style.BackColor))
            End Sub)
    End Sub

    <Fact>
    Public Sub AllAreasScanListsThreeGroupsInTheirColours()
        ' The red group of this mode is the Windows folder of drive C:, here C:/Windows in the working folder.
        Drive.Make(Path.Combine(Ui.Work, "run") & "/", {"C:/Windows/r1", "C:/Windows/WinSxS/z"})
        Try
            Ui.Run(
                Sub(ui)
                    Dim form = ui.Start()
                    Dim drive As New Drive(Tree)
                    drive.Scan(form, form.RadioButton6)
                    Dim rows = Drive.Rows(form)
                    Assert.Equal(Enumerable.Range(1, 10), rows.Select(Function(r) CInt(r.Cells(0).Value)))
                    Assert.Equal("10", form.Label3.Text)
                    Dim colours = rows.Select(Function(r) r.Cells(0).Style.BackColor).ToList()
                    Assert.Equal(Enumerable.Repeat(Color.GreenYellow, 3).Concat(Enumerable.Repeat(Color.Yellow, 6)).Concat({Color.Red}), colours)
                    Assert.EndsWith("C:/Windows/r1", CStr(rows(9).Cells(2).Value))
                End Sub)
        Finally
            Directory.Delete(Path.Combine(Ui.Work, "run", "C:", "Windows"), True)
        End Try
    End Sub

    <Fact>
    Public Sub ScanWithNoDriveCheckedSaysSo()
        Ui.Run(
            Sub(ui)
                Dim form = ui.Start()
                form.CheckedListBox1.SetItemChecked(0, False)
                form.Button4.PerformClick()
                Assert.Single(ui.SeenWith("Nessun Driver selezionato!"))
                Assert.True(form.Button4.Enabled)
                Assert.False(form.DataGridView1.Visible)
            End Sub)
    End Sub
End Class
