''' <summary>
''' Tests the four scan choices, RadioButton3 to RadioButton6, against one shared Tree. The checks
''' cover which folders are listed, row numbers, the Label3 count and row colours, scans that meet
''' unreadable folders or missing roots, and a scan with no drive checked. Tree entries are paths
''' relative to the Drive root. As the expected lists show, an entry ending in * is never listed
''' itself and keeps its parent from being listed, so "a" and "h" stay out while a/empty is listed.
''' Results come from drive.Listed and Drive.Rows after drive.Scan.
''' </summary>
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
                ' Of the whole tree, the RadioButton3 scan lists only these three. The system and
                ' program folders are left out, and h holds a file.
                Assert.Equal({"a/empty", "b", "c/d/e"}, drive.Listed(form).OrderBy(Function(p) p))
                Assert.Equal("3", form.Label3.Text)
                Assert.Equal("7", form.Label1.Text)
                Dim row = Drive.Rows(form)(0)
                ' The number in column 0 is an Integer starting at 1, not text.
                Assert.Equal(1, row.Cells(0).Value)
                ' Columns 3 and 4 hold the last access and creation times of the path in column 2.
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
                ' Ordinal order puts $ before P, and puts "Program Files (x86)" before "Program
                ' Files/" because a space (0x20) sorts before a slash (0x2F). The readme entry is
                ' a file and is not listed.
                Assert.Equal({"$Windows.~WS/ws", "Program Files (x86)/old", "Program Files/app/bin", "ProgramData/Microsoft/Windows Defender/Quarantine/q", "ProgramData/Microsoft/Windows Defender/Quarantine/q", "ProgramData/pd"},
                             drive.Listed(form).OrderBy(Function(p) p, StringComparer.Ordinal))
                ' Rows are numbered 1 to 6 with no gaps.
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
                ' WinSxS and CSC are skipped, but System32/drivers is still listed.
                Assert.Equal({"Windows/System32/drivers", "Windows/w1"}, drive.Listed(form).OrderBy(Function(p) p, StringComparer.Ordinal))
                Assert.All(Drive.Rows(form), Sub(r) Assert.Equal(Color.Red, r.Cells(0).Style.BackColor))
            End Sub)
    End Sub

    <Fact>
    Public Sub AllAreasScanListsThreeGroupsInTheirColours()
        Ui.Run(
            Sub(ui)
                Dim form = ui.Start()
                Dim drive As New Drive(Tree)
                drive.Scan(form, form.RadioButton6)
                Dim rows = Drive.Rows(form)
                ' Eleven rows: 3 from the RadioButton3 areas, 6 from the RadioButton4 areas and 2
                ' from Windows, numbered straight through.
                Assert.Equal(Enumerable.Range(1, 11), rows.Select(Function(r) CInt(r.Cells(0).Value)))
                Assert.Equal("11", form.Label3.Text)
                Dim colours = rows.Select(Function(r) r.Cells(0).Style.BackColor).ToList()
                ' The colours show the group order: GreenYellow first, then Yellow, then Red.
                Assert.Equal(Enumerable.Repeat(Color.GreenYellow, 3).Concat(Enumerable.Repeat(Color.Yellow, 6)).Concat(Enumerable.Repeat(Color.Red, 2)), colours)
                ' The red group is the Windows folder of the checked drive.
                Assert.Equal({"Windows/System32/drivers", "Windows/w1"}, drive.Listed(form).Skip(9).OrderBy(Function(p) p, StringComparer.Ordinal))
            End Sub)
    End Sub

    <Fact>
    Public Sub ScansGoOnPastFoldersTheyCannotRead()
        ' General folders: a second-level folder that denies listing costs only the rest of its parent.
        Ui.Run(
            Sub(ui)
                Dim form = ui.Start()
                Dim drive As New Drive("a/empty", "b/empty", "c/empty")
                ' The first folder GetDirectories returns is used, so the test does not depend on
                ' listing order.
                Dim first = Path.GetFileName(Directory.GetDirectories(drive.Root)(0))
                drive.Deny(first & "/locked")
                drive.Scan(form, form.RadioButton3)
                ' Only folders outside the denied parent are checked. If first is "a", the
                ' expected list is b/empty and c/empty.
                Assert.Equal({"a", "b", "c"}.Where(Function(n) n <> first).Select(Function(n) n & "/empty"),
                             drive.Listed(form).Where(Function(p) Not p.StartsWith(first & "/")).OrderBy(Function(p) p))
            End Sub)
        ' Program folders: a root that the drive lacks leaves the later roots searched.
        Ui.Run(
            Sub(ui)
                Dim form = ui.Start()
                ' This drive has only two of the program roots, so any missing root must not stop
                ' the scan from reaching the roots after it.
                Dim drive As New Drive("Program Files/app/bin", "Program Files (x86)/old")
                drive.Scan(form, form.RadioButton4)
                Assert.Equal({"Program Files (x86)/old", "Program Files/app/bin"}, drive.Listed(form).OrderBy(Function(p) p, StringComparer.Ordinal))
            End Sub)
        ' All areas: a folder under Windows that denies listing, and the scan still ends as usual.
        Ui.Run(
            Sub(ui)
                Dim form = ui.Start()
                Dim drive As New Drive("b", "Windows/w1")
                drive.Deny("Windows/app/locked")
                drive.Scan(form, form.RadioButton6)
                ' The general row "b" comes first and Windows/w1 second, and the denied folder
                ' adds nothing.
                Assert.Equal({"b", "Windows/w1"}, drive.Listed(form))
                Assert.Equal(Color.Red, Drive.Rows(form)(1).Cells(0).Style.BackColor)
                ' Label3 counting 2 and the visible grid show that the scan ran to its usual end.
                Assert.Equal("2", form.Label3.Text)
                Assert.True(form.DataGridView1.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub ScanWithNoDriveCheckedSaysSo()
        Ui.Run(
            Sub(ui)
                Dim form = ui.Start()
                ' Item 0 is the drive checked at start, as StartTests asserts, so unchecking it
                ' leaves none.
                form.CheckedListBox1.SetItemChecked(0, False)
                form.Button4.PerformClick()
                Assert.Single(ui.SeenWith("Nessun Driver selezionato!"))
                ' The button stays usable and no grid is shown after the refusal.
                Assert.True(form.Button4.Enabled)
                Assert.False(form.DataGridView1.Visible)
            End Sub)
    End Sub
End Class
