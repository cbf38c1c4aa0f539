''' <summary>
''' Tests the menu items and buttons. The language switch and Exit run this test assembly as a
''' separate mono process through RunChild, while the other tests run in-process under Ui.Run and
''' check the dialogs in Ui.Seen. The tests share several files: Lingua.dat in DirPathDat, the
''' served VersDEF.txt under Ui.Work/updates, and DEFup.log, SystemRestore.log and Downloads under
''' home. Each test that changes one of these puts it back in a Finally block or deletes it, and
''' StartTests reuses InstallerRan.
''' </summary>
Public Class MenuTests
    Private Shared ReadOnly Home As String = Path.Combine(Ui.Work, "home")

    ' Runs this test assembly as the program's child process (see Child) and returns the lines it
    ' wrote, once they are as many as expected and every process that it started has ended.
    Private Shared Function RunChild(click As String, expected As Integer) As String()
        ' The random name both makes the output file unique and marks every command line that
        ' carries it.
        Dim lines = Path.Combine(Ui.Work, Guid.NewGuid().ToString("N"))
        ' The child gets the control to click and the path to write to, and it runs in the same
        ' run folder as in-process tests.
        Process.Start(New ProcessStartInfo("mono", """" & GetType(Child).Assembly.Location & """ " & click & " """ & lines & """") With {
            .UseShellExecute = False, .WorkingDirectory = Path.Combine(Ui.Work, "run")})
        ' A process counts as running while any /proc entry's command line contains the unique
        ' path, so other test runs are not matched.
        Dim running = Function() Directory.GetDirectories("/proc").Any(Function(p) CommandLine(p).Contains(lines))
        ' This waits up to 60 seconds for enough lines and no matching process. If time runs out,
        ' the next assertion reports it.
        Ui.WaitFor(Function() File.Exists(lines) AndAlso File.ReadAllLines(lines).Length >= expected AndAlso Not running(), 60)
        Assert.False(running(), "the program is still running")
        Return File.ReadAllLines(lines)
    End Function

    ''' <summary>
    ''' /proc entries that are not processes have no cmdline, and a process may exit or deny access
    ''' mid-scan. Those IO and access errors yield "" so the search goes on.
    ''' </summary>
    Private Shared Function CommandLine(proc As String) As String
        Try
            Return File.ReadAllText(proc & "/cmdline")
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
            Return ""
        End Try
    End Function

    <Fact>
    Public Sub LanguageMenusWriteLinguaDatAndRestartInThatLanguage()
        Try
            ' Each line holds a language code, the title and the search button text, separated by
            ' tabs. Clicking English gives two lines: the first from the Italian run and the
            ' second from the run restarted in English.
            Assert.Equal({"it" & vbTab & "Elimina Cartelle Vuote" & vbTab & "Cerca cartelle vuote",
                          "en" & vbTab & "Delete Empty Folders" & vbTab & "Search empty folders"}, RunChild("IngleseToolStripMenuItem1", 2))
            Assert.Equal("en", File.ReadAllLines(DirPathDat & "Lingua.dat")(0))
            ' Only the codes are compared when switching back: en first, then it.
            Assert.Equal({"en", "it"}, RunChild("ItalianoToolStripMenuItem1", 2).Select(Function(l) l.Split(CChar(vbTab))(0)))
            Assert.Equal("it", File.ReadAllLines(DirPathDat & "Lingua.dat")(0))
        Finally
            ' Lingua.dat is rewritten with cc so that later tests start in the language they
            ' expect.
            File.WriteAllText(DirPathDat & "Lingua.dat", cc & vbCrLf)
        End Try
    End Sub

    <Fact>
    Public Sub ExitEndsTheProgram()
        ' Exactly one line means Exit ended the program without another run writing a second line.
        Assert.Single(RunChild("Button1", 1))
    End Sub

    <Fact>
    Public Sub InfoShowsTheInstalledVersion()
        Ui.Run(
            Sub(ui)
                Dim form = ui.Start()
                form.InfoToolStripMenuItem1.PerformClick()
                ' Single fails if the Info window did not open, or opened twice.
                Dim info = Application.OpenForms.OfType(Of Info).Single()
                Assert.True(info.Visible)
                Assert.Contains("Versione installata: " & VersInst, info.Controls.OfType(Of TextBox).Single().Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub GuideTellsHowToUseTheWindow()
        Ui.Run(
            Sub(ui)
                ui.Start().GuidaToolStripMenuItem.PerformClick()
                Assert.Single(ui.SeenWith("Cerca cartelle vuote"))
            End Sub)
    End Sub

    <Fact>
    Public Sub ImprovementsShowWhatThisVersionOffers()
        Ui.Run(
            Sub(ui)
                ui.Start().MiglioramentiToolStripMenuItem.PerformClick()
                Assert.Single(ui.SeenWith("Versione " & VersInst))
            End Sub)
    End Sub

    <Fact>
    Public Sub UpdatesSaysUpToDateOrDownloadsAndStartsTheInstaller()
        Dim served = Path.Combine(Ui.Work, "updates", "VersDEF.txt")
        Dim downloaded = Path.Combine(Home, "Downloads", "DEFup.exe")
        Ui.Run(
            Sub(ui)
                Dim form = ui.Start()
                form.AggiornamentiToolStripMenuItem.PerformClick()
                Assert.Single(ui.SeenWith("Sei aggiornato all'ultima versione disponibile " & VersInst))
                ' Serving 9.9 makes the check find a newer version than VersInst.
                File.WriteAllText(served, "9.9" & vbLf)
                Try
                    ' Answering No to the offer must leave nothing downloaded.
                    ui.Answers.Enqueue(DialogResult.No)
                    form.AggiornamentiToolStripMenuItem.PerformClick()
                    Assert.False(File.Exists(downloaded))
                    ui.Answers.Enqueue(DialogResult.Yes)
                    form.AggiornamentiToolStripMenuItem.PerformClick()
                    ' Both offers, the declined one and the accepted one, showed the new version,
                    ' so it is counted twice.
                    Assert.Equal(2, ui.SeenWith("Nuova versione: 9.9").Count)
                Finally
                    ' The served version is restored even if a click above throws, so other tests
                    ' see the program as up to date.
                    File.WriteAllText(served, VersInst & vbLf)
                End Try
                Assert.True(File.Exists(downloaded))
                InstallerRan()
            End Sub)
    End Sub

    ' The installer stand-in reports in DEFup.log in the profile that it ran.
    Friend Shared Sub InstallerRan()
        Dim log = Path.Combine(Home, "DEFup.log")
        ' The installer runs as another process, so its log is polled for up to 30 seconds.
        Ui.WaitFor(Function() File.Exists(log), 30)
        Assert.Contains("DEFup stand-in installer ran", File.ReadAllText(log))
        ' Both the log and the downloaded installer are deleted because the update test asserts
        ' that the installer is absent before the Yes answer.
        File.Delete(log)
        File.Delete(Path.Combine(Home, "Downloads", "DEFup.exe"))
    End Sub

    <Fact>
    Public Sub RestorePointIsCreatedOrItsFailureShown()
        Dim record = Path.Combine(Home, "SystemRestore.log")
        Ui.Run(
            Sub(ui)
                Dim form = ui.Start()
                form.CreaPuntoRipristinoToolStripMenuItem.PerformClick()
                Assert.Single(ui.SeenWith("Il nuovo Punto di Ripristino è stato creato"))
                Assert.Contains("Il mio Restored Point", File.ReadAllText(record))
                File.Delete(record)
                ' A directory with the record's name makes writing the record fail, which takes
                ' the failure path.
                Directory.CreateDirectory(record)
                Try
                    form.CreaPuntoRipristinoToolStripMenuItem.PerformClick()
                Finally
                    ' The directory is removed even if the click throws, so it cannot block later
                    ' runs.
                    Directory.Delete(record)
                End Try
                Assert.Single(ui.SeenWith("La creazione di un Punto di Ripristino non è riuscita"))
            End Sub)
    End Sub
End Class
