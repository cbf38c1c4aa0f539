''' <summary>
''' Tests program start: the language read from Lingua.dat, the drive list, and the update check
''' that Load makes. The served VersDEF.txt is changed or moved away for a test and is put back in a
''' Finally block.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartReadsLanguageListsDrivesAndChecksForUpdates()
        Ui.Run(
            Sub(ui)
                Dim form = ui.Start()
                Assert.Equal(File.ReadAllLines(DirPathDat & "Lingua.dat")(0), cc)
                Assert.Equal("Cerca cartelle vuote", form.Button4.Text)
                Assert.Contains("/", form.CheckedListBox1.Items.Cast(Of String))
                Assert.True(form.CheckedListBox1.GetItemChecked(0))
                ' Load saves the served version file in the temp folder, and it matches the
                ' installed version.
                Assert.Equal(VersInst, File.ReadAllLines(Path.GetTempPath() & "VersDEF.txt")(0))
                ' A start with an up-to-date version opens no dialog.
                Assert.Empty(ui.Seen)
            End Sub)
    End Sub

    <Fact>
    Public Sub StartOffersANewerVersionAndStartsItsInstaller()
        Dim served = Path.Combine(Ui.Work, "updates", "VersDEF.txt")
        ' The newer version is written before Ui.Run because the check happens during Start.
        File.WriteAllText(served, "9.9" & vbLf)
        Try
            Ui.Run(
                Sub(ui)
                    ' The answer is queued before Start because the offer opens while Load runs.
                    ui.Answers.Enqueue(DialogResult.Yes)
                    ui.Start()
                    Assert.Single(ui.SeenWith("Versione attuale  " & VersInst & "   Nuova versione: 9.9"))
                End Sub)
        Finally
            File.WriteAllText(served, VersInst & vbLf)
        End Try
        MenuTests.InstallerRan()
    End Sub

    <Fact>
    Public Sub AnUpdateCheckThatFailsLeavesTheProgramRunning()
        Dim served = Path.Combine(Ui.Work, "updates", "VersDEF.txt")
        ' With the file moved away, the server answers 404. Start shows nothing, but the menu
        ' check shows the error.
        File.Move(served, served & ".off")
        Try
            Ui.Run(
                Sub(ui)
                    Dim form = ui.Start()
                    Assert.True(form.CheckedListBox1.GetItemChecked(0))
                    Assert.Empty(ui.Seen)
                    form.AggiornamentiToolStripMenuItem.PerformClick()
                    Assert.Single(ui.SeenWith("(404) Not Found"))
                End Sub)
        Finally
            File.Move(served & ".off", served)
        End Try
    End Sub
End Class
