''' <summary>
''' Tests the list menus: saving the listed empty folders to a spreadsheet, saving the list of
''' deleted folders, and restoring deleted folders, both in the same session and from the saved list
''' in a later session. Each test runs inside Ui.Run, scans a Drive tree and drives the form through
''' PerformClick. An answer is queued in Ui.Answers before any click that opens a confirmation
''' dialog. Spreadsheets are read back from Documents under Ui.Work/home, and each test that leaves
''' CartEliminate.xlsx behind either deletes it or asserts that restore removed it.
''' </summary>
Public Class ListsTests
    Private Shared ReadOnly Documents As String = Path.Combine(Ui.Work, "home", "Documents")

    ' A saved list, read back as a user reads it in Excel: cell (row, column) of its first sheet.
    Private Shared Function Sheet(file As String) As Func(Of Integer, Integer, String)
        ' CreateObject binds late, so Workbooks, Worksheets and Cells resolve at run time. The
        ' returned closure keeps the open book and reads row r, column c, both 1-based, of the
        ' first sheet. CStr turns an empty cell into Nothing, which is what the end-of-list check
        ' relies on.
        Dim book = CreateObject("Excel.Application").Workbooks.Open(Path.Combine(Documents, file))
        Return Function(r, c) CStr(book.Worksheets(1).Cells(r, c).Value)
    End Function

    ' Does what the menu does while the user has another spreadsheet open, which must stay open.
    Private Shared Sub WithAnotherSpreadsheetOpen(menu As Action)
        ' A copy of /bin/sleep named EXCEL gives a live process with that name that runs for 60
        ' seconds while the menu acts.
        Dim program = Path.Combine(Ui.Work, "EXCEL")
        File.Copy("/bin/sleep", program, True)
        Using other = Process.Start(program, "60")
            menu()
            ' WaitForExit(1000) returns False only if the process is still alive one second after
            ' the menu finished.
            Assert.False(other.WaitForExit(1000), "another spreadsheet was closed")
            ' Kill ends the 60-second sleep so that it does not outlast the test.
            other.Kill()
        End Using
    End Sub

    ' Scans a new tree, deletes the selected folders and returns their paths.
    Private Shared Function Removed(ui As Ui, form As Form1, ParamArray tree As String()) As String()
        Dim drive As New Drive(tree)
        drive.Scan(form, form.RadioButton3)
        form.DataGridView1.ClearSelection()
        ' With the tree "a", "b", "c" there are three empty folders listed, so taking the first
        ' two leaves one folder in place.
        Dim rows = Drive.Rows(form).Take(2).ToList()
        rows.ForEach(Sub(r) r.Selected = True)
        ' This answers the confirmation that the delete button opens.
        ui.Answers.Enqueue(DialogResult.Yes)
        ' Column 2 holds the full path, and it is read before the click while the selected rows
        ' still hold it.
        Dim paths = rows.Select(Function(r) CStr(r.Cells(2).Value)).ToArray()
        form.Button5.PerformClick()
        Return paths
    End Function

    <Fact>
    Public Sub SaveListWritesEveryListedFolder()
        Ui.Run(
            Sub(ui)
                Dim form = ui.Start()
                ' "c" is not empty because it holds "d", so only a, b and c/d are listed.
                Dim drive As New Drive("a", "b", "c/d")
                drive.Scan(form, form.RadioButton3)
                WithAnotherSpreadsheetOpen(AddressOf form.SalvaListaToolStripMenuItem.PerformClick)
                Assert.Single(ui.SeenWith("La lista delle cartelle vuote è stata salvata in Documenti"))
                Dim cell = Sheet("CartVuote.xlsx")
                ' Row 1 is a header, so grid row r lands on sheet row r + 2. Grid column 0 goes to
                ' sheet column 1 and grid column 2 goes to sheet column 3.
                Assert.Equal("Pos", cell(1, 1))
                Dim rows = Drive.Rows(form)
                For r = 0 To rows.Count - 1
                    Assert.Equal(CStr(rows(r).Cells(0).Value), cell(r + 2, 1))
                    Assert.Equal(CStr(rows(r).Cells(2).Value), cell(r + 2, 3))
                Next
                ' The row after the last one has nothing in column 3, so the sheet holds no extra
                ' folders.
                Assert.Null(cell(rows.Count + 2, 3))
            End Sub)
    End Sub

    <Fact>
    Public Sub SaveRemovedListWritesTheirPaths()
        Ui.Run(
            Sub(ui)
                Dim form = ui.Start()
                Dim paths = Removed(ui, form, "a", "b", "c")
                WithAnotherSpreadsheetOpen(AddressOf form.ListaCartelleEliminate.PerformClick)
                Assert.Single(ui.SeenWith("Una lista delle cartelle eliminate è stata salvata in Documenti"))
                Dim cell = Sheet("CartEliminate.xlsx")
                ' Cell (1, 3) holds the count of removed folders, which is 2 here.
                Assert.Equal("2", cell(1, 3))
                ' Both sides are sorted because the order of the paths in sheet rows 2 and 3 is
                ' not checked.
                Assert.Equal(paths.OrderBy(Function(p) p), {cell(2, 2), cell(3, 2)}.OrderBy(Function(p) p))
                File.Delete(Path.Combine(Documents, "CartEliminate.xlsx"))
            End Sub)
    End Sub

    <Fact>
    Public Sub RestoreBringsBackTheFoldersRemovedInThisSession()
        Ui.Run(
            Sub(ui)
                Dim form = ui.Start()
                Dim paths = Removed(ui, form, "a", "b", "c")
                ' The removed folders must be gone before restore can prove that it brings them
                ' back.
                Assert.All(paths, Sub(p) Assert.False(Directory.Exists(p)))
                WithAnotherSpreadsheetOpen(AddressOf form.RestoreCartelleEliminateToolStripMenuItem.PerformClick)
                Assert.All(paths, Sub(p) Assert.True(Directory.Exists(p)))
                Assert.Single(ui.SeenWith("Le cartelle sono state ripristinate"))
                Assert.False(File.Exists(Path.Combine(Documents, "CartEliminate.xlsx")))
            End Sub)
    End Sub

    <Fact>
    Public Sub RestoreInANewSessionUsesTheSavedListOnce()
        ' The paths are declared outside both runs because the second session needs the folders
        ' removed in the first.
        Dim paths As String() = Nothing
        Ui.Run(
            Sub(ui)
                Dim form = ui.Start()
                paths = Removed(ui, form, "a", "b", "c")
                ' The list is saved here so that the next session has a file to restore from.
                form.ListaCartelleEliminate.PerformClick()
            End Sub)
        ' A second Ui.Run gives a new default Form1, so the restore can only work from the saved
        ' CartEliminate.xlsx.
        Ui.Run(
            Sub(ui)
                Dim form = ui.Start()
                ' This answers the question the restore asks before it uses the saved list.
                ui.Answers.Enqueue(DialogResult.Yes)
                WithAnotherSpreadsheetOpen(AddressOf form.RestoreCartelleEliminateToolStripMenuItem.PerformClick)
                Assert.All(paths, Sub(p) Assert.True(Directory.Exists(p)))
                Assert.Single(ui.SeenWith("Le cartelle sono state ripristinate"))
                Assert.False(File.Exists(Path.Combine(Documents, "CartEliminate.xlsx")))
                ' After the first restore removed the saved list, a second restore only reports
                ' that the folders were already recovered.
                ui.Answers.Enqueue(DialogResult.Yes)
                form.RestoreCartelleEliminateToolStripMenuItem.PerformClick()
                Assert.Single(ui.SeenWith("Le cartelle eliminate nell'ultima sessione sono già state recuperate"))
            End Sub)
    End Sub
End Class
