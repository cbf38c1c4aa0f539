Imports System.IO


Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Scans the last checked drive in the mode chosen by the radio buttons. Each mode first counts
    ''' the folders it will walk, to fill Label1 and size the progress bar. It then walks again and
    ''' adds one grid row per empty folder: number, name, full path, last access time and creation
    ''' time. Finally it colours the number cells of each group. Reparse points are never followed.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' arr(10) holds eleven counters, all starting at zero. arr(0) counts the green rows, and
        ' arr(1) to arr(5) count the empty folders of each program-folder root. In the all-areas
        ' mode, arr(6) counts the red rows. The Windows-only mode uses arr(1), and slots 7 to 10
        ' are never used.
        Dim arr(10) As Integer
        ' k takes three roles in turn. It first indexes CheckedItems in the drive loop, then runs
        ' 1 to 5 over the yellow roots of the all-areas mode, and after that loop it is the slot
        ' of the red counter. The red counter, the red row numbers and the red colouring range all
        ' read k rather than a fixed index, so any statement that changes k between the yellow and
        ' red passes also moves the red group to another slot of arr.
        Dim k As Integer
        ' x holds the text of the checked drive item and is used in two ways. It is a full path on
        ' its own for the counting pass and the green pass, and a prefix joined to names such as
        ' "Windows" and "ProgramData" for the yellow and red roots. It has no initial value, so it
        ' is Nothing until the selection loop assigns it, and the emptiness test after that loop
        ' depends on this.
        Dim x As String
        ' i is the number of folders the search passes have visited. It is the progress bar value
        ' and must stay at or below ProgressBar1.Maximum.
        Dim i As Integer
        ' total is the number of rows already numbered in the grid. Each group numbers its rows as
        ' total plus its own counter.
        Dim total As Integer
        ' Button4 is disabled before anything else. Only the no-selection path enables it again,
        ' so once a scan starts the button stays off after the scan ends.
        Button4.Enabled = False
        ' TextBox1 carries the phase message of each mode, written just before each Pausa stop.
        ' Every mode hides it when the grid is shown at the end, so this statement brings it back
        ' for the next scan; without it, a second scan would write its messages into a hidden box.
        TextBox1.Visible = True
        ' The bar stays hidden through the counting pass, because its Maximum is known only when
        ' that pass ends, and each mode shows it again once the count is done. Hiding it here also
        ' removes, while the new count runs, a bar left filled by an earlier scan.
        ProgressBar1.Visible = False
        ' PictureBox2 is hidden here and no branch of this handler shows it again, so it stays
        ' hidden after any scan, including one refused for lack of a drive.
        PictureBox2.Visible = False
        ' Label1 receives the folder count when a counting pass ends. Blanking it first means that
        ' during the first Pausa stop, before any counting, it shows nothing instead of the figure
        ' from the previous scan.
        Label1.Text = ""
        ' Label3 ends up with the number of empty folders this scan lists, and the all-areas and
        ' yellow-only modes rewrite it after each group. Clearing it keeps an old total from
        ' standing next to the new count while the search runs.
        Label3.Text = ""
        ' Label7 is only cleared here; no branch of this handler writes it again, so it stays
        ' empty after the scan.
        Label7.Text = ""
        ' Each pass overwrites x, so only the last checked drive is scanned and the other checked
        ' items are ignored. CheckedItems(k) returns Object, which is narrowed to String
        ' implicitly. After the loop k equals CheckedItems.Count. The branches that later use k as
        ' an index either overwrite it with their own loop or reset it first.
        For k = 0 To CheckedListBox1.CheckedItems.Count - 1
            ' CheckedItems follows the order of the list. With two items checked, the one further
            ' down the list is read last and becomes x, and the other checked drive is never
            ' opened.
            x = CheckedListBox1.CheckedItems(k)
        Next
        ' With nothing checked, the loop body never runs and x stays Nothing. The VB string =
        ' operator treats Nothing as equal to "", so this one test catches both an empty selection
        ' and a checked item whose text is empty.
        If x = "" Then
            ' Button4 is enabled again before the message box appears, so once the modal box is
            ' closed the user can pick a drive and press it straight away. While the box is open,
            ' nothing else on the form responds.
            Button4.Enabled = True
            ' Every language switch in this handler knows only "it" and "en". For any other value
            ' no message box appears here, and in the scan branches TextBox1 keeps whatever text
            ' it had before.
            Select Case Module1.cc
                Case "it"
                    MessageBox.Show("Nessun Driver selezionato!", "SELEZIONA DRIVER", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                Case "en"
                    MessageBox.Show("No Driver selected!", "SELECT DRIVER", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
            End Select
            ' This line is reached only when Module1.cc is neither "it" nor "en". No message is
            ' shown, but the scan is still refused and Button4 is already enabled again.
            Exit Sub
        End If
        ' RadioButton6 walks the whole drive in three groups: green for general folders, yellow
        ' for the program roots, red for Windows. RadioButton3 produces the green group only,
        ' RadioButton4 the yellow only and RadioButton5 the red only. With no radio button
        ' checked, the handler only clears the labels and Button4 stays disabled.
        If RadioButton6.Checked Then

            '---------- Cerca di tutto ----------
            Button6.Enabled = False
            ' row is a grid position used by the three colouring loops of this mode: 0 to arr(0) -
            ' 1 for green, then a window starting at total for each yellow root and for the red
            ' group. These positions match this scan's rows only when the grid held no rows before
            ' the scan, because nothing in this handler clears it.
            Dim row As Integer
            Select Case Module1.cc
                Case "it"
                    Me.TextBox1.Text = "Analisi dati driver " & x
                Case "en"
                    Me.TextBox1.Text = "Data collection driver " & x
            End Select
            ' ShowDialog returns only when Pausa closes, so the count starts after that. TextBox1
            ' is set first so its new text is already in place while the dialog is open. The scan
            ' runs on the UI thread, and the handler does not return until every pass is done.
            Pausa.ShowDialog()
            ' The wait cursor is set on the form after Pausa has closed, so it never shows over
            ' the dialog. A form's cursor shows only while the pointer is over that form.
            Cursor = Cursors.WaitCursor
            ' The VB / operator divides as Double, and the result is narrowed back to Integer for
            ' the Point, with halves rounded to even. With intX 1920 and intY 1080 the pointer
            ' goes to (860, 540); with intX 1921 the value 860.5 also becomes 860. Cursor.Position
            ' is a screen position, so this moves the mouse pointer itself.
            Cursor.Position = New Point(intX / 2 - 100, intY / 2)
            ' Counting pass. It only feeds nrDir, for Label1 and the progress bar maximum, and
            ' adds no rows.
            Dim SweeperScanner As New DirectoryInfo(x)
            ' The outermost Try catches failures on the drive root itself, for example a drive
            ' that is not ready. nrDir then stays unchanged, and the search pass below meets the
            ' same error and lists nothing.
            Try
                ' Only the system volume and recycle bin names are excluded at this level, so this
                ' single count also walks Program Files, ProgramData, $Windows.~WS and Windows.
                ' nrDir therefore covers the areas of all three later groups in one total, and the
                ' 1000 of headroom further down is added to that total.
                For Each subDir In SweeperScanner.GetDirectories
                    ' String <> compares case-sensitively under the default Option Compare Binary,
                    ' which is why the recycle bin folder is tested in two spellings. Any other
                    ' casing is still walked. These three names are skipped only directly under
                    ' the drive root.
                    If subDir.Name <> "System Volume Information" AndAlso subDir.Name <> "$Recycle.Bin" AndAlso subDir.Name <> "$RECYCLE.BIN" Then
                        ' Junctions and symbolic links carry the ReparsePoint flag. Skipping them
                        ' keeps a linked tree from being counted a second time under another path.
                        ' It also keeps a link that points back up the tree from repeating the
                        ' same folders down to the depth limit. The same test guards every level
                        ' of every pass in this handler.
                        If (subDir.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                            ' nrDir is not reset anywhere in this handler, so counting starts from
                            ' whatever value it already holds and a second scan adds on top of the
                            ' first. Label1 and the progress bar maximum both come from it.
                            nrDir = nrDir + 1
                            ' Each level wraps its child loop in its own Try with an empty Catch.
                            ' An error while listing a folder's children, or anything deeper, ends
                            ' only the loop over that folder's children, and counting resumes with
                            ' that folder's next sibling. Folders that cannot be listed are simply
                            ' left out of nrDir.
                            Try
                                For Each subDir2 In subDir.GetDirectories
                                    ' WinSxS is dropped only at depth 2, directly under a
                                    ' top-level folder. The red search pass drops it as a direct
                                    ' child of the Windows folder, which is the same absolute
                                    ' depth. Any WinSxS folder elsewhere is still walked.
                                    If (subDir2.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint AndAlso subDir2.Name <> "WinSxS" Then
                                        ' The +1 comes before this folder's own children are
                                        ' listed, so a depth-2 folder whose listing throws still
                                        ' counts itself and only its subtree is missing. Example:
                                        ' a depth-1 folder with three children, one of them
                                        ' locked, adds 1 for itself and 3 for the children, plus
                                        ' whatever lies under the two readable ones.
                                        nrDir = nrDir + 1
                                        Try
                                            For Each subDir3 In subDir2.GetDirectories
                                                ' This name is dropped only at depth 3 below the
                                                ' drive root. The yellow search pass drops it at
                                                ' depth 2 under each of its roots, which is the same
                                                ' absolute depth.
                                                If (subDir3.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint AndAlso subDir3.Name <> "Windows Defender Advanced Threat Protection" Then
                                                    ' In this pass the number in each variable name is
                                                    ' its depth below the drive: subDir is depth 1,
                                                    ' subDir2 depth 2 and subDir3 depth 3. In the search
                                                    ' passes subDir0 is depth 1, so there subDirN sits
                                                    ' at depth N + 1. Example: for the path C:\A\B\C, C
                                                    ' is subDir3 here and subDir2 in the green search.
                                                    nrDir = nrDir + 1
                                                    Try
                                                        For Each subDir4 In subDir3.GetDirectories
                                                            ' At depth 4, a folder with the NotContentIndexed
                                                            ' attribute is skipped along with its whole subtree,
                                                            ' and so is one named SystemData. The green search
                                                            ' pass applies the attribute test at the same depth.
                                                            ' The yellow pass applies it one level deeper in
                                                            ' absolute terms, because its roots already sit at
                                                            ' depth 1.
                                                            If (subDir4.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint AndAlso _
                                                            (subDir4.Attributes And FileAttributes.NotContentIndexed) <> FileAttributes.NotContentIndexed AndAlso _
                                                            subDir4.Name <> "SystemData" Then
                                                                ' A depth-4 folder that fails any of the three tests
                                                                ' adds nothing and is never opened, so its whole
                                                                ' subtree drops out of nrDir. Example: a non-indexed
                                                                ' folder with 200 folders beneath it, all within
                                                                ' depth 16, leaves the count 201 lower than the same
                                                                ' folder without the flag.
                                                                nrDir = nrDir + 1
                                                                Try
                                                                    For Each subDir5 In subDir4.GetDirectories
                                                                        If (subDir5.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                            nrDir = nrDir + 1
                                                                            Try
                                                                                For Each subDir6 In subDir5.GetDirectories
                                                                                    If (subDir6.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                        ' Depths 5, 6 and 8, and every depth from 10 to 16,
                                                                                        ' test only the reparse flag, so a folder at those
                                                                                        ' depths is counted whatever its name or other
                                                                                        ' attributes.
                                                                                        nrDir = nrDir + 1
                                                                                        Try
                                                                                            For Each subDir7 In subDir6.GetDirectories
                                                                                                ' Ngc is dropped at depth 7. The red search pass
                                                                                                ' drops it at depth 6 under the Windows folder,
                                                                                                ' which is the same absolute depth.
                                                                                                If (subDir7.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint AndAlso subDir7.Name <> "Ngc" Then
                                                                                                    nrDir = nrDir + 1
                                                                                                    Try
                                                                                                        For Each subDir8 In subDir7.GetDirectories
                                                                                                            If (subDir8.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                nrDir = nrDir + 1
                                                                                                                Try
                                                                                                                    For Each subDir9 In subDir8.GetDirectories
                                                                                                                        ' Content.IE5 is dropped at depth 9. The green
                                                                                                                        ' search pass drops it at the same depth, so the two
                                                                                                                        ' passes agree there.
                                                                                                                        If (subDir9.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint AndAlso subDir9.Name <> "Content.IE5" Then
                                                                                                                            nrDir = nrDir + 1
                                                                                                                            Try
                                                                                                                                For Each subDir10 In subDir9.GetDirectories
                                                                                                                                    If (subDir10.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                        ' From depth 10 down to 16, each level repeats the
                                                                                                                                        ' same three steps: reparse test, +1, then a Try
                                                                                                                                        ' around the child listing. Below depth 9, the count
                                                                                                                                        ' is therefore simply the number of non-link folders
                                                                                                                                        ' that the parent listings returned, down to the
                                                                                                                                        ' depth limit.
                                                                                                                                        nrDir = nrDir + 1
                                                                                                                                        Try
                                                                                                                                            For Each subDir11 In subDir10.GetDirectories
                                                                                                                                                If (subDir11.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                    nrDir = nrDir + 1
                                                                                                                                                    Try
                                                                                                                                                        For Each subDir12 In subDir11.GetDirectories
                                                                                                                                                            If (subDir12.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                                nrDir = nrDir + 1
                                                                                                                                                                Try
                                                                                                                                                                    For Each subDir13 In subDir12.GetDirectories
                                                                                                                                                                        If (subDir13.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                                            nrDir = nrDir + 1
                                                                                                                                                                            Try
                                                                                                                                                                                For Each subDir14 In subDir13.GetDirectories
                                                                                                                                                                                    If (subDir14.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                                                        nrDir = nrDir + 1
                                                                                                                                                                                        Try
                                                                                                                                                                                            For Each subDir15 In subDir14.GetDirectories
                                                                                                                                                                                                If (subDir15.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                                                                    nrDir = nrDir + 1
                                                                                                                                                                                                    Try
                                                                                                                                                                                                        ' Depth 16 below the drive root is the deepest level
                                                                                                                                                                                                        ' counted. Deeper folders add nothing to nrDir.
                                                                                                                                                                                                        ' Every search pass of this mode stops at the same
                                                                                                                                                                                                        ' absolute depth: 16 levels in the green pass, and
                                                                                                                                                                                                        ' 15 below roots that already sit one level down in
                                                                                                                                                                                                        ' the yellow and red passes.
                                                                                                                                                                                                        For Each subDir16 In subDir15.GetDirectories
                                                                                                                                                                                                            ' Folders at depth 16 are counted from their
                                                                                                                                                                                                            ' parent's listing but never opened themselves, so
                                                                                                                                                                                                            ' an unreadable folder at this depth still adds 1.
                                                                                                                                                                                                            If (subDir16.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                                                                                nrDir = nrDir + 1
                                                                                                                                                                                                            End If
                                                                                                                                                                                                        Next
                                                                                                                                                                                                    Catch ex As Exception
                                                                                                                                                                                                    End Try
                                                                                                                                                                                                End If
                                                                                                                                                                                            Next
                                                                                                                                                                                        Catch ex As Exception
                                                                                                                                                                                        End Try
                                                                                                                                                                                    End If
                                                                                                                                                                                Next
                                                                                                                                                                            Catch ex As Exception
                                                                                                                                                                            End Try
                                                                                                                                                                        End If
                                                                                                                                                                    Next
                                                                                                                                                                Catch ex As Exception
                                                                                                                                                                End Try
                                                                                                                                                            End If
                                                                                                                                                        Next
                                                                                                                                                    Catch ex As Exception
                                                                                                                                                    End Try
                                                                                                                                                End If
                                                                                                                                            Next
                                                                                                                                        Catch ex As Exception
                                                                                                                                        End Try
                                                                                                                                    End If
                                                                                                                                Next
                                                                                                                            Catch ex As Exception
                                                                                                                            End Try
                                                                                                                        End If
                                                                                                                    Next
                                                                                                                Catch ex As Exception
                                                                                                                End Try
                                                                                                            End If
                                                                                                        Next
                                                                                                    Catch ex As Exception
                                                                                                    End Try
                                                                                                End If
                                                                                            Next
                                                                                        Catch ex As Exception
                                                                                        End Try
                                                                                    End If
                                                                                Next
                                                                            Catch ex As Exception
                                                                            End Try
                                                                        End If
                                                                    Next
                                                                Catch ex As Exception
                                                                End Try
                                                            End If
                                                        Next
                                                    Catch ex As Exception
                                                    End Try
                                                End If
                                            Next
                                        Catch ex As Exception
                                        End Try
                                    End If
                                Next
                            Catch ex1 As Exception
                            End Try
                        End If
                    End If
                Next
            Catch ex As Exception
            End Try
            ' Quarantine subfolders are counted two levels deep. The inner loop has no Try, so an
            ' access error on any first-level quarantine folder ends this whole block through the
            ' single Try around it.
            Dim SweeperRecycle As New DirectoryInfo(x & "ProgramData\Microsoft\Windows Defender\Quarantine")
            ' This block runs even when the walk above stopped early, because it has its own
            ' DirectoryInfo and Try. The quarantine path lies under ProgramData, which the walk
            ' above does not exclude. Folders here that the ProgramData branch could already read
            ' are therefore added to nrDir a second time. This path also needs x to end with a
            ' backslash.
            Try
                ' Two levels are counted: each first-level folder adds 1, and each of its non-link
                ' children adds 1. Example: three first-level folders with two children each raise
                ' nrDir by 9. Folders deeper than that add nothing.
                For Each subDir In SweeperRecycle.GetDirectories
                    If (subDir.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                        nrDir = nrDir + 1
                        For Each subDir2 In subDir.GetDirectories
                            If (subDir2.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                nrDir = nrDir + 1
                            End If
                        Next
                    End If
                Next
            Catch ex As Exception
            End Try
            ' The default cursor returns as soon as counting ends, and none of the three search
            ' passes of this mode sets the wait cursor again. The yellow-only and Windows-only
            ' modes instead keep the wait cursor until just before the grid is shown.
            Cursor = Cursors.Default
            ' N0 drops decimals and inserts the current culture's group separator: 12345 shows as
            ' "12,345" under an English culture and "12.345" under an Italian one. Label3 uses the
            ' same format everywhere in this handler.
            Label1.Text = String.Format("{0:N0}", nrDir)
            ' i is a fresh local and already 0. Starting it from 0 here makes the first Value
            ' assignment of the green pass 1, so the bar fills from its left end.
            i = 0
            ProgressBar1.Visible = True
            ' The maximum gets 1000 of headroom because i is not reset between the green, yellow
            ' and red search passes of this mode, and those passes do not filter exactly as the
            ' count did. They drop CSC, RtBackup and non-indexed folders at different depths.
            ' Example: nrDir 5,000 gives a maximum of 6,000, so the three passes together may
            ' visit up to 6,000 folders. At 6,001, setting Value throws
            ' ArgumentOutOfRangeException, and the nearest enclosing Try ends its loop.
            ProgressBar1.Maximum = nrDir + 1000
            ' Value goes back to 0 after Maximum is set, so a bar left partly or fully filled by
            ' an earlier scan starts empty for this search.
            ProgressBar1.Value = 0
            Select Case Module1.cc
                Case "it"
                    Me.TextBox1.Text = "Ricerca cartelle vuote in " & x
                Case "en"
                    Me.TextBox1.Text = "Search for empty folders in " & x
            End Select
            ' The second Pausa stop sits between counting and searching. When it appears, Label1
            ' already holds the count and the bar is visible and empty; the search below starts
            ' only after the dialog closes.
            Pausa.ShowDialog()

            ' Search pass. It walks the drive a second time, listing empty folders. Each visited
            ' folder may be read up to three times: GetFiles and GetDirectories for the emptiness
            ' test, then GetDirectories again to descend.
            Dim Sweeper As New DirectoryInfo(x)
            ' Zeroing arr(0) right before the pass ties the green numbers to it. The first empty
            ' folder listed gets number 1, and arr(0) ends as the number of green rows, which
            ' total and the green colouring loop then read.
            arr(0) = 0
            Try
                ' If listing the drive root throws, the outer Catch leaves arr(0) at 0. total then
                ' becomes 0, the green colouring loop runs zero times, and the yellow and red
                ' passes still run with their own roots.
                For Each subDir0 In Sweeper.GetDirectories
                    ' The roots excluded here are scanned later in their own groups. ProgramData,
                    ' Program Files, Program Files (x86) and $Windows.~WS go to the yellow pass,
                    ' and Windows to the red one, so their empty folders never appear in green.
                    ' System Volume Information and the recycle bin are never searched for empty
                    ' folders.
                    If subDir0.Name <> "System Volume Information" AndAlso subDir0.Name <> "$Recycle.Bin" AndAlso subDir0.Name <> "$RECYCLE.BIN" _
                    AndAlso subDir0.Name <> "Program Files" AndAlso subDir0.Name <> "Program Files (x86)" AndAlso subDir0.Name <> "Windows" _
                        AndAlso subDir0.Name <> "ProgramData" AndAlso subDir0.Name <> "$Windows.~WS" Then
                        ' The reparse test follows the name tests and comes before the emptiness
                        ' test. A link at the top of the drive is therefore neither listed as
                        ' empty nor entered, even when the folder it points to is empty.
                        If (subDir0.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                            ' A folder counts as empty only when it has no files and no subfolders
                            ' at all. GetFiles also returns hidden and system files, so a folder
                            ' holding a single hidden file is not listed. A folder whose only
                            ' content is an empty subfolder is not listed either; only the
                            ' innermost empty folder is. AndAlso skips the second listing when
                            ' files exist. This test lies outside the inner Try blocks, so a read
                            ' error here ends the whole top-level loop.
                            If subDir0.GetFiles.Length = 0 AndAlso subDir0.GetDirectories.Length = 0 Then
                                ' arr(0) grows before Rows.Add reads it, so each green row's
                                ' number is its position in the green group counting from 1: the
                                ' first empty folder found gets 1 and the fifth gets 5.
                                arr(0) = arr(0) + 1
                                ' The order of values fixes the columns: 0 number, 1 name, 2 full
                                ' path, 3 last access time, 4 creation time. The date formats set
                                ' at the end address columns 3 and 4 by index. DirectoryInfo
                                ' reports both times in local time.
                                DataGridView1.Rows.Add(arr(0), subDir0.Name, subDir0.FullName, subDir0.LastAccessTime, subDir0.CreationTime)
                            End If
                            ' i counts every folder the search visits, empty or not, and drives
                            ' the bar. When i exceeds ProgressBar1.Maximum, the Value assignment
                            ' throws ArgumentOutOfRangeException. The nearest enclosing Try
                            ' catches it, so that loop stops early and its remaining siblings go
                            ' unlisted.
                            i = i + 1
                            ' Every folder walked moves the bar by one, listed or not, so the bar
                            ' follows folders visited, not empty folders found. This assignment
                            ' lies only inside the outer Try, so an overflow at depth 1 ends the
                            ' whole green pass.
                            ProgressBar1.Value = i
                            ' Errors from the second level down stay inside this Try and the ones
                            ' nested in it. Errors from subDir0's own emptiness test above are
                            ' outside it and end the top-level loop.
                            Try
                                For Each subDir In subDir0.GetDirectories
                                    If (subDir.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                        If subDir.GetFiles.Length = 0 AndAlso subDir.GetDirectories.Length = 0 Then
                                            arr(0) = arr(0) + 1
                                            DataGridView1.Rows.Add(arr(0), subDir.Name, subDir.FullName, subDir.LastAccessTime, subDir.CreationTime)
                                        End If
                                        i = i + 1
                                        ' An overflow here is caught by the Try around subDir0's
                                        ' children, so the rest of that top-level folder is
                                        ' skipped. The next top-level folder is still tested and
                                        ' may get a row. Its own Value assignment then throws
                                        ' because i only grows, and the outer Try ends the green
                                        ' pass.
                                        ProgressBar1.Value = i
                                        Try
                                            For Each subDir2 In subDir.GetDirectories
                                                If (subDir2.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                    ' Depth 3 has no name filter in this pass, whereas
                                                    ' the count dropped "Windows Defender Advanced
                                                    ' Threat Protection" at depth 3. Inside the green
                                                    ' area, such a folder and its subtree are searched
                                                    ' and move i without having been counted, which uses
                                                    ' up part of the 1000 of headroom.
                                                    If subDir2.GetFiles.Length = 0 AndAlso subDir2.GetDirectories.Length = 0 Then
                                                        arr(0) = arr(0) + 1
                                                        DataGridView1.Rows.Add(arr(0), subDir2.Name, subDir2.FullName, subDir2.LastAccessTime, subDir2.CreationTime)
                                                    End If
                                                    i = i + 1
                                                    ProgressBar1.Value = i
                                                    Try
                                                        For Each subDir3 In subDir2.GetDirectories
                                                            ' This is the same depth-4 attribute test as the
                                                            ' counting pass. SystemData is not filtered here, so
                                                            ' folders below it are searched even though they
                                                            ' were not counted.
                                                            If (subDir3.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint AndAlso _
                                                            (subDir3.Attributes And FileAttributes.NotContentIndexed) <> FileAttributes.NotContentIndexed Then
                                                                ' Only folders that passed the attribute test reach
                                                                ' this emptiness test. An empty folder that carries
                                                                ' the NotContentIndexed flag at depth 4 is therefore
                                                                ' never listed, even though it has no content.
                                                                If subDir3.GetFiles.Length = 0 AndAlso subDir3.GetDirectories.Length = 0 Then
                                                                    arr(0) = arr(0) + 1
                                                                    DataGridView1.Rows.Add(arr(0), subDir3.Name, subDir3.FullName, subDir3.LastAccessTime, subDir3.CreationTime)
                                                                End If
                                                                ' A non-indexed depth-4 folder is filtered out
                                                                ' before this step, so the bar does not advance for
                                                                ' it or for anything under it, just as the count
                                                                ' left them out.
                                                                i = i + 1
                                                                ProgressBar1.Value = i
                                                                Try
                                                                    ' From depth 5 down, the green pass tests only the
                                                                    ' reparse flag, so a non-indexed folder below an
                                                                    ' indexed depth-4 folder is still searched and can
                                                                    ' be listed.
                                                                    For Each subDir4 In subDir3.GetDirectories
                                                                        If (subDir4.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                            If subDir4.GetFiles.Length = 0 AndAlso subDir4.GetDirectories.Length = 0 Then
                                                                                arr(0) = arr(0) + 1
                                                                                DataGridView1.Rows.Add(arr(0), subDir4.Name, subDir4.FullName, subDir4.LastAccessTime, subDir4.CreationTime)
                                                                            End If
                                                                            i = i + 1
                                                                            ProgressBar1.Value = i
                                                                            Try
                                                                                For Each subDir5 In subDir4.GetDirectories
                                                                                    If (subDir5.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                        If subDir5.GetFiles.Length = 0 AndAlso subDir5.GetDirectories.Length = 0 Then
                                                                                            arr(0) = arr(0) + 1
                                                                                            DataGridView1.Rows.Add(arr(0), subDir5.Name, subDir5.FullName, subDir5.LastAccessTime, subDir5.CreationTime)
                                                                                        End If
                                                                                        i = i + 1
                                                                                        ProgressBar1.Value = i
                                                                                        Try
                                                                                            ' Depth 7 in this pass has no Ngc test. The count
                                                                                            ' dropped folders of that name at depth 7, so in the
                                                                                            ' green area they and everything under them are
                                                                                            ' visited beyond the count.
                                                                                            For Each subDir6 In subDir5.GetDirectories
                                                                                                If (subDir6.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                    If subDir6.GetFiles.Length = 0 AndAlso subDir6.GetDirectories.Length = 0 Then
                                                                                                        arr(0) = arr(0) + 1
                                                                                                        DataGridView1.Rows.Add(arr(0), subDir6.Name, subDir6.FullName, subDir6.LastAccessTime, subDir6.CreationTime)
                                                                                                    End If
                                                                                                    i = i + 1
                                                                                                    ProgressBar1.Value = i
                                                                                                    Try
                                                                                                        For Each subDir7 In subDir6.GetDirectories
                                                                                                            If (subDir7.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                If subDir7.GetFiles.Length = 0 AndAlso subDir7.GetDirectories.Length = 0 Then
                                                                                                                    arr(0) = arr(0) + 1
                                                                                                                    DataGridView1.Rows.Add(arr(0), subDir7.Name, subDir7.FullName, subDir7.LastAccessTime, subDir7.CreationTime)
                                                                                                                End If
                                                                                                                i = i + 1
                                                                                                                ProgressBar1.Value = i
                                                                                                                Try
                                                                                                                    For Each subDir8 In subDir7.GetDirectories
                                                                                                                        ' Content.IE5 is dropped at depth 9, matching the
                                                                                                                        ' counting pass. A folder of that name at any other
                                                                                                                        ' depth is searched.
                                                                                                                        If (subDir8.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint AndAlso subDir8.Name <> "Content.IE5" Then
                                                                                                                            ' A Content.IE5 folder at depth 9 is neither listed
                                                                                                                            ' nor entered, so even an empty one never gets a
                                                                                                                            ' row, and nothing below it is examined.
                                                                                                                            If subDir8.GetFiles.Length = 0 AndAlso subDir8.GetDirectories.Length = 0 Then
                                                                                                                                arr(0) = arr(0) + 1
                                                                                                                                DataGridView1.Rows.Add(arr(0), subDir8.Name, subDir8.FullName, subDir8.LastAccessTime, subDir8.CreationTime)
                                                                                                                            End If
                                                                                                                            i = i + 1
                                                                                                                            ProgressBar1.Value = i
                                                                                                                            Try
                                                                                                                                For Each subDir9 In subDir8.GetDirectories
                                                                                                                                    If (subDir9.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                        If subDir9.GetFiles.Length = 0 AndAlso subDir9.GetDirectories.Length = 0 Then
                                                                                                                                            arr(0) = arr(0) + 1
                                                                                                                                            DataGridView1.Rows.Add(arr(0), subDir9.Name, subDir9.FullName, subDir9.LastAccessTime, subDir9.CreationTime)
                                                                                                                                        End If
                                                                                                                                        i = i + 1
                                                                                                                                        ProgressBar1.Value = i
                                                                                                                                        Try
                                                                                                                                            ' Each level down to the last still has its own Try
                                                                                                                                            ' in this pass, so an unreadable depth-10 folder
                                                                                                                                            ' loses only its own subtree. The red pass differs:
                                                                                                                                            ' below its sixth level, one error ends a whole run
                                                                                                                                            ' of siblings.
                                                                                                                                            For Each subDir10 In subDir9.GetDirectories
                                                                                                                                                If (subDir10.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                    If subDir10.GetFiles.Length = 0 AndAlso subDir10.GetDirectories.Length = 0 Then
                                                                                                                                                        arr(0) = arr(0) + 1
                                                                                                                                                        DataGridView1.Rows.Add(arr(0), subDir10.Name, subDir10.FullName, subDir10.LastAccessTime, subDir10.CreationTime)
                                                                                                                                                    End If
                                                                                                                                                    i = i + 1
                                                                                                                                                    ProgressBar1.Value = i
                                                                                                                                                    Try
                                                                                                                                                        For Each subDir11 In subDir10.GetDirectories
                                                                                                                                                            If (subDir11.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                                If subDir11.GetFiles.Length = 0 AndAlso subDir11.GetDirectories.Length = 0 Then
                                                                                                                                                                    arr(0) = arr(0) + 1
                                                                                                                                                                    DataGridView1.Rows.Add(arr(0), subDir11.Name, subDir11.FullName, subDir11.LastAccessTime, subDir11.CreationTime)
                                                                                                                                                                End If
                                                                                                                                                                i = i + 1
                                                                                                                                                                ProgressBar1.Value = i
                                                                                                                                                                Try
                                                                                                                                                                    For Each subDir12 In subDir11.GetDirectories
                                                                                                                                                                        If (subDir12.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                                            If subDir12.GetFiles.Length = 0 AndAlso subDir12.GetDirectories.Length = 0 Then
                                                                                                                                                                                arr(0) = arr(0) + 1
                                                                                                                                                                                DataGridView1.Rows.Add(arr(0), subDir12.Name, subDir12.FullName, subDir12.LastAccessTime, subDir12.CreationTime)
                                                                                                                                                                            End If
                                                                                                                                                                            i = i + 1
                                                                                                                                                                            ProgressBar1.Value = i
                                                                                                                                                                            Try
                                                                                                                                                                                For Each subDir13 In subDir12.GetDirectories
                                                                                                                                                                                    If (subDir13.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                                                        If subDir13.GetFiles.Length = 0 AndAlso subDir13.GetDirectories.Length = 0 Then
                                                                                                                                                                                            arr(0) = arr(0) + 1
                                                                                                                                                                                            DataGridView1.Rows.Add(arr(0), subDir13.Name, subDir13.FullName, subDir13.LastAccessTime, subDir13.CreationTime)
                                                                                                                                                                                        End If
                                                                                                                                                                                        i = i + 1
                                                                                                                                                                                        ProgressBar1.Value = i
                                                                                                                                                                                        Try
                                                                                                                                                                                            For Each subDir14 In subDir13.GetDirectories
                                                                                                                                                                                                If (subDir14.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                                                                    If subDir14.GetFiles.Length = 0 AndAlso subDir14.GetDirectories.Length = 0 Then
                                                                                                                                                                                                        arr(0) = arr(0) + 1
                                                                                                                                                                                                        DataGridView1.Rows.Add(arr(0), subDir14.Name, subDir14.FullName, subDir14.LastAccessTime, subDir14.CreationTime)
                                                                                                                                                                                                    End If
                                                                                                                                                                                                    i = i + 1
                                                                                                                                                                                                    ProgressBar1.Value = i
                                                                                                                                                                                                    Try
                                                                                                                                                                                                        ' Depth 16, the deepest level examined. A folder
                                                                                                                                                                                                        ' here is listed when empty, but its children are
                                                                                                                                                                                                        ' never opened, so an empty folder deeper than this
                                                                                                                                                                                                        ' never appears in the grid.
                                                                                                                                                                                                        For Each subDir15 In subDir14.GetDirectories
                                                                                                                                                                                                            If (subDir15.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                                                                                ' At depth 16 the emptiness test still lists the
                                                                                                                                                                                                                ' folder's children. A depth-16 folder that holds
                                                                                                                                                                                                                ' only subfolders is therefore not listed, and those
                                                                                                                                                                                                                ' subfolders are never examined even when they are
                                                                                                                                                                                                                ' empty.
                                                                                                                                                                                                                If subDir15.GetFiles.Length = 0 AndAlso subDir15.GetDirectories.Length = 0 Then
                                                                                                                                                                                                                    arr(0) = arr(0) + 1
                                                                                                                                                                                                                    DataGridView1.Rows.Add(arr(0), subDir15.Name, subDir15.FullName, subDir15.LastAccessTime, subDir15.CreationTime)
                                                                                                                                                                                                                End If
                                                                                                                                                                                                                i = i + 1
                                                                                                                                                                                                                ProgressBar1.Value = i
                                                                                                                                                                                                            End If
                                                                                                                                                                                                        Next
                                                                                                                                                                                                    Catch ex As Exception
                                                                                                                                                                                                    End Try
                                                                                                                                                                                                End If
                                                                                                                                                                                            Next
                                                                                                                                                                                        Catch ex As Exception
                                                                                                                                                                                        End Try
                                                                                                                                                                                    End If
                                                                                                                                                                                Next
                                                                                                                                                                            Catch ex As Exception
                                                                                                                                                                            End Try
                                                                                                                                                                        End If
                                                                                                                                                                    Next
                                                                                                                                                                Catch ex As Exception
                                                                                                                                                                End Try
                                                                                                                                                            End If
                                                                                                                                                        Next
                                                                                                                                                    Catch ex As Exception
                                                                                                                                                    End Try
                                                                                                                                                End If
                                                                                                                                            Next
                                                                                                                                        Catch ex As Exception
                                                                                                                                        End Try
                                                                                                                                    End If
                                                                                                                                Next
                                                                                                                            Catch ex As Exception
                                                                                                                            End Try
                                                                                                                        End If
                                                                                                                    Next
                                                                                                                Catch ex As Exception
                                                                                                                End Try
                                                                                                            End If
                                                                                                        Next
                                                                                                    Catch ex As Exception
                                                                                                    End Try
                                                                                                End If
                                                                                            Next
                                                                                        Catch ex As Exception
                                                                                        End Try
                                                                                    End If
                                                                                Next
                                                                            Catch ex As Exception
                                                                            End Try
                                                                        End If
                                                                    Next
                                                                Catch ex As Exception
                                                                End Try
                                                            End If
                                                        Next
                                                    Catch ex As Exception
                                                    End Try
                                                End If
                                            Next
                                        Catch ex As Exception
                                        End Try
                                    End If
                                Next
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                Next
            Catch ex As Exception
            End Try
            ' total now equals the number of rows in the grid. The yellow pass numbers its rows
            ' from total + 1.
            total = arr(0)
            ' At this point Label3 shows the green total only; each yellow root raises it as that
            ' root finishes.
            Label3.Text = String.Format("{0:N0}", total)
            ' When the green group is empty the range is 0 To -1 and the body never runs. The loop
            ' addresses rows from index 0, and those are this group's rows only when the grid was
            ' empty before the scan.
            For row = 0 To arr(0) - 1
                ' Only the first cell, the number, gets the colour, through its own Style. The
                ' name, path and date cells keep the grid's default look.
                DataGridView1.Rows(row).Cells(0).Style.BackColor = Color.GreenYellow
            Next

            ' Slots 1 to 5 hold the roots and slots 0 and 6 stay empty, so k serves as both the
            ' root index and the arr index below.
            Dim subDirs(6) As String
            Select Case Module1.cc
                Case "it"
                    Me.TextBox1.Text = "Ricerca cartelle vuote Rimovibili con cautela in " & x
                Case "en"
                    Me.TextBox1.Text = "Search for empty Carefully folders in " & x
            End Select
            ' The third Pausa stop comes after the green rows are coloured and before any yellow
            ' root is opened.
            Pausa.ShowDialog()
            ' The path is built by plain concatenation, so x must end with a backslash: "C:\"
            ' gives "C:\ProgramData". A drive item written as "C:" would give "C:ProgramData",
            ' which Windows resolves against the current folder of drive C.
            subDirs(1) = x & "ProgramData"
            ' Root 2 lies inside root 1, so the ProgramData walk can already reach its folders
            ' five levels below the drive. An empty folder that both walks reach gets one row in
            ' root 1's block and another in root 2's block, under different numbers.
            subDirs(2) = x & "ProgramData\Microsoft\Windows Defender\Quarantine\"
            ' Program Files is root 3, so its numbers follow those of both ProgramData blocks, and
            ' its rows are coloured as one block once its walk is done.
            subDirs(3) = x & "Program Files"
            subDirs(4) = x & "Program Files (x86)"
            subDirs(5) = x & "$Windows.~WS"
            ' Each root keeps its own counter, arr(k), so the rows of one root can be coloured as
            ' a block once that root is done.
            For k = 1 To 5
                ' Each root is opened separately. A root that does not exist, such as Program
                ' Files (x86) on a 32-bit system, makes GetDirectories throw
                ' DirectoryNotFoundException. The per-root Try catches it, and the root
                ' contributes no rows.
                Dim SweeperUsersDirs As New DirectoryInfo(subDirs(k))
                Try
                    ' The root itself is never tested for emptiness; testing starts with its
                    ' children. An empty Program Files folder, for instance, would not be listed.
                    For Each subDir0 In SweeperUsersDirs.GetDirectories
                        ' subDir0 is one level under the root. That is depth 2 of the drive for
                        ' roots 1, 3, 4 and 5, but depth 5 for root 2, whose root already sits
                        ' four levels down. The name and attribute filters below count levels from
                        ' the root, so under root 2 they act three levels deeper in the drive than
                        ' under the other roots.
                        If (subDir0.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                            ' Here the emptiness test for subDir0 sits inside the per-root Try. An
                            ' unreadable first-level folder ends only the current root, and the
                            ' loop moves on to the next k.
                            If subDir0.GetFiles.Length = 0 AndAlso subDir0.GetDirectories.Length = 0 Then
                                ' arr(k) counts this root's rows only, and the number shown adds
                                ' total, which holds every earlier group and does not change until
                                ' this root finishes. Example: after 12 green rows, three empty
                                ' folders under ProgramData are numbered 13 to 15. The quarantine
                                ' root finding none leaves total at 15, so the first empty folder
                                ' under Program Files is 16.
                                arr(k) = arr(k) + 1
                                ' Row numbers continue after the groups already in the grid. With
                                ' total 40, the third empty folder of this root gets number 43.
                                ' Number and row index differ by exactly one only if the grid held
                                ' no rows when the scan began.
                                DataGridView1.Rows.Add(total + arr(k), subDir0.Name, subDir0.FullName, subDir0.LastAccessTime, subDir0.CreationTime)
                            End If
                            i = i + 1
                            ' i carries on from the green pass: if 2,300 folders were visited
                            ' there, the first folder of ProgramData sets Value to 2,301. Once i
                            ' has passed the maximum, this assignment throws at the first folder
                            ' of each root. The per-root Try catches it, so each root adds at most
                            ' that one row, and total is not raised for it.
                            ProgressBar1.Value = i
                            Try
                                For Each subDir In subDir0.GetDirectories
                                    ' For roots 1, 3, 4 and 5, this level-2 name test falls at
                                    ' depth 3 of the drive, where the count tests the same name.
                                    ' Under root 2 it falls at depth 6, where the count had no
                                    ' such test.
                                    If (subDir.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint AndAlso _
                                    subDir.Name <> "Windows Defender Advanced Threat Protection" Then
                                        ' A level-2 folder with the Defender name is skipped
                                        ' before this test, so even an empty one is not listed.
                                        ' Any other level-2 folder with no files and no subfolders
                                        ' gets the next number in this root's block.
                                        If subDir.GetFiles.Length = 0 AndAlso subDir.GetDirectories.Length = 0 Then
                                            arr(k) = arr(k) + 1
                                            DataGridView1.Rows.Add(total + arr(k), subDir.Name, subDir.FullName, subDir.LastAccessTime, subDir.CreationTime)
                                        End If
                                        i = i + 1
                                        ProgressBar1.Value = i
                                        Try
                                            For Each subDir2 In subDir.GetDirectories
                                                ' SystemData is dropped at level 3 under each root.
                                                ' For every root except root 2 this is depth 4 of
                                                ' the drive, where the count drops it too; the green
                                                ' pass never tests this name.
                                                If (subDir2.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint AndAlso _
                                                subDir2.Name <> "SystemData" Then
                                                    If subDir2.GetFiles.Length = 0 AndAlso subDir2.GetDirectories.Length = 0 Then
                                                        arr(k) = arr(k) + 1
                                                        DataGridView1.Rows.Add(total + arr(k), subDir2.Name, subDir2.FullName, subDir2.LastAccessTime, subDir2.CreationTime)
                                                    End If
                                                    i = i + 1
                                                    ProgressBar1.Value = i
                                                    Try
                                                        For Each subDir3 In subDir2.GetDirectories
                                                            ' RtBackup is dropped only at this level within the
                                                            ' yellow group, and the count has no RtBackup test
                                                            ' at all. Such a folder is therefore counted but
                                                            ' neither searched nor listed, which leaves part of
                                                            ' the bar unused rather than pushing i past the
                                                            ' maximum.
                                                            If (subDir3.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint AndAlso _
                                                            (subDir3.Attributes And FileAttributes.NotContentIndexed) <> FileAttributes.NotContentIndexed AndAlso _
                                                            subDir3.Name <> "RtBackup" Then
                                                                ' The three tests above run first, so an empty
                                                                ' non-indexed folder, or an empty folder named
                                                                ' RtBackup, at level 4 under a root never gets a
                                                                ' row.
                                                                If subDir3.GetFiles.Length = 0 AndAlso subDir3.GetDirectories.Length = 0 Then
                                                                    arr(k) = arr(k) + 1
                                                                    DataGridView1.Rows.Add(total + arr(k), subDir3.Name, subDir3.FullName, subDir3.LastAccessTime, subDir3.CreationTime)
                                                                End If
                                                                i = i + 1
                                                                ProgressBar1.Value = i
                                                                Try
                                                                    For Each subDir4 In subDir3.GetDirectories
                                                                        If (subDir4.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                            If subDir4.GetFiles.Length = 0 AndAlso subDir4.GetDirectories.Length = 0 Then
                                                                                arr(k) = arr(k) + 1
                                                                                DataGridView1.Rows.Add(total + arr(k), subDir4.Name, subDir4.FullName, subDir4.LastAccessTime, subDir4.CreationTime)
                                                                            End If
                                                                            i = i + 1
                                                                            ProgressBar1.Value = i
                                                                            Try
                                                                                For Each subDir5 In subDir4.GetDirectories
                                                                                    If (subDir5.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                        If subDir5.GetFiles.Length = 0 AndAlso subDir5.GetDirectories.Length = 0 Then
                                                                                            arr(k) = arr(k) + 1
                                                                                            DataGridView1.Rows.Add(total + arr(k), subDir5.Name, subDir5.FullName, subDir5.LastAccessTime, subDir5.CreationTime)
                                                                                        End If
                                                                                        i = i + 1
                                                                                        ProgressBar1.Value = i
                                                                                        Try
                                                                                            For Each subDir6 In subDir5.GetDirectories
                                                                                                If (subDir6.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                    If subDir6.GetFiles.Length = 0 AndAlso subDir6.GetDirectories.Length = 0 Then
                                                                                                        arr(k) = arr(k) + 1
                                                                                                        DataGridView1.Rows.Add(total + arr(k), subDir6.Name, subDir6.FullName, subDir6.LastAccessTime, subDir6.CreationTime)
                                                                                                    End If
                                                                                                    i = i + 1
                                                                                                    ProgressBar1.Value = i
                                                                                                    Try
                                                                                                        For Each subDir7 In subDir6.GetDirectories
                                                                                                            If (subDir7.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                If subDir7.GetFiles.Length = 0 AndAlso subDir7.GetDirectories.Length = 0 Then
                                                                                                                    arr(k) = arr(k) + 1
                                                                                                                    DataGridView1.Rows.Add(total + arr(k), subDir7.Name, subDir7.FullName, subDir7.LastAccessTime, subDir7.CreationTime)
                                                                                                                End If
                                                                                                                i = i + 1
                                                                                                                ProgressBar1.Value = i
                                                                                                                Try
                                                                                                                    For Each subDir8 In subDir7.GetDirectories
                                                                                                                        If (subDir8.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                            If subDir8.GetFiles.Length = 0 AndAlso subDir8.GetDirectories.Length = 0 Then
                                                                                                                                arr(k) = arr(k) + 1
                                                                                                                                DataGridView1.Rows.Add(total + arr(k), subDir8.Name, subDir8.FullName, subDir8.LastAccessTime, subDir8.CreationTime)
                                                                                                                            End If
                                                                                                                            i = i + 1
                                                                                                                            ProgressBar1.Value = i
                                                                                                                            Try
                                                                                                                                For Each subDir9 In subDir8.GetDirectories
                                                                                                                                    If (subDir9.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                        If subDir9.GetFiles.Length = 0 AndAlso subDir9.GetDirectories.Length = 0 Then
                                                                                                                                            arr(k) = arr(k) + 1
                                                                                                                                            DataGridView1.Rows.Add(total + arr(k), subDir9.Name, subDir9.FullName, subDir9.LastAccessTime, subDir9.CreationTime)
                                                                                                                                        End If
                                                                                                                                        i = i + 1
                                                                                                                                        ProgressBar1.Value = i
                                                                                                                                        Try
                                                                                                                                            For Each subDir10 In subDir9.GetDirectories
                                                                                                                                                If (subDir10.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                    If subDir10.GetFiles.Length = 0 AndAlso subDir10.GetDirectories.Length = 0 Then
                                                                                                                                                        arr(k) = arr(k) + 1
                                                                                                                                                        DataGridView1.Rows.Add(total + arr(k), subDir10.Name, subDir10.FullName, subDir10.LastAccessTime, subDir10.CreationTime)
                                                                                                                                                    End If
                                                                                                                                                    i = i + 1
                                                                                                                                                    ProgressBar1.Value = i
                                                                                                                                                    Try
                                                                                                                                                        For Each subDir11 In subDir10.GetDirectories
                                                                                                                                                            If (subDir11.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                                If subDir11.GetFiles.Length = 0 AndAlso subDir11.GetDirectories.Length = 0 Then
                                                                                                                                                                    arr(k) = arr(k) + 1
                                                                                                                                                                    DataGridView1.Rows.Add(total + arr(k), subDir11.Name, subDir11.FullName, subDir11.LastAccessTime, subDir11.CreationTime)
                                                                                                                                                                End If
                                                                                                                                                                i = i + 1
                                                                                                                                                                ProgressBar1.Value = i
                                                                                                                                                                Try
                                                                                                                                                                    For Each subDir12 In subDir11.GetDirectories
                                                                                                                                                                        If (subDir12.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                                            If subDir12.GetFiles.Length = 0 AndAlso subDir12.GetDirectories.Length = 0 Then
                                                                                                                                                                                arr(k) = arr(k) + 1
                                                                                                                                                                                DataGridView1.Rows.Add(total + arr(k), subDir12.Name, subDir12.FullName, subDir12.LastAccessTime, subDir12.CreationTime)
                                                                                                                                                                            End If
                                                                                                                                                                            i = i + 1
                                                                                                                                                                            ProgressBar1.Value = i
                                                                                                                                                                            Try
                                                                                                                                                                                For Each subDir13 In subDir12.GetDirectories
                                                                                                                                                                                    If (subDir13.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                                                        If subDir13.GetFiles.Length = 0 AndAlso subDir13.GetDirectories.Length = 0 Then
                                                                                                                                                                                            arr(k) = arr(k) + 1
                                                                                                                                                                                            DataGridView1.Rows.Add(total + arr(k), subDir13.Name, subDir13.FullName, subDir13.LastAccessTime, subDir13.CreationTime)
                                                                                                                                                                                        End If
                                                                                                                                                                                        i = i + 1
                                                                                                                                                                                        ProgressBar1.Value = i
                                                                                                                                                                                        Try
                                                                                                                                                                                            ' Fifteen levels under the root, which is depth 16
                                                                                                                                                                                            ' below the drive, the same limit as the green pass.
                                                                                                                                                                                            ' A folder deeper than this is never tested.
                                                                                                                                                                                            For Each subDir14 In subDir13.GetDirectories
                                                                                                                                                                                                If (subDir14.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                                                                    If subDir14.GetFiles.Length = 0 AndAlso subDir14.GetDirectories.Length = 0 Then
                                                                                                                                                                                                        arr(k) = arr(k) + 1
                                                                                                                                                                                                        DataGridView1.Rows.Add(total + arr(k), subDir14.Name, subDir14.FullName, subDir14.LastAccessTime, subDir14.CreationTime)
                                                                                                                                                                                                    End If
                                                                                                                                                                                                    i = i + 1
                                                                                                                                                                                                    ProgressBar1.Value = i
                                                                                                                                                                                                End If
                                                                                                                                                                                            Next
                                                                                                                                                                                        Catch ex As Exception
                                                                                                                                                                                        End Try
                                                                                                                                                                                    End If
                                                                                                                                                                                Next
                                                                                                                                                                            Catch ex As Exception
                                                                                                                                                                            End Try
                                                                                                                                                                        End If
                                                                                                                                                                    Next
                                                                                                                                                                Catch ex As Exception
                                                                                                                                                                End Try
                                                                                                                                                            End If
                                                                                                                                                        Next
                                                                                                                                                    Catch ex As Exception
                                                                                                                                                    End Try
                                                                                                                                                End If
                                                                                                                                            Next
                                                                                                                                        Catch ex As Exception
                                                                                                                                        End Try
                                                                                                                                    End If
                                                                                                                                Next
                                                                                                                            Catch ex As Exception
                                                                                                                            End Try
                                                                                                                        End If
                                                                                                                    Next
                                                                                                                Catch ex As Exception
                                                                                                                End Try
                                                                                                            End If
                                                                                                        Next
                                                                                                    Catch ex As Exception
                                                                                                    End Try
                                                                                                End If
                                                                                            Next
                                                                                        Catch ex As Exception
                                                                                        End Try
                                                                                    End If
                                                                                Next
                                                                            Catch ex As Exception
                                                                            End Try
                                                                        End If
                                                                    Next
                                                                Catch ex As Exception
                                                                End Try
                                                            End If
                                                        Next
                                                    Catch ex As Exception
                                                    End Try
                                                End If
                                            Next
                                        Catch ex As Exception
                                        End Try
                                    End If
                                Next
                            Catch ex As Exception
                            End Try
                        End If
                    Next
                    ' With total 12 and arr(k) 3, the range is rows 12 to 14, numbered 13 to 15:
                    ' exactly this root's block. A root with no empty folders gives 12 To 11,
                    ' which runs zero times.
                    For row = total To total + arr(k) - 1
                        DataGridView1.Rows(row).Cells(0).Style.BackColor = Color.Yellow
                    Next
                    ' total grows after each root so the next root's numbers continue. Example:
                    ' total 40 and arr(1) = 3 leave total at 43, and the next root's first empty
                    ' folder is numbered 44. If the For Each above throws, these lines are
                    ' skipped: this root's rows stay in the grid, but total does not grow by
                    ' arr(k).
                    total = total + arr(k)
                    ' The label holds the green count plus every yellow root finished so far. A
                    ' root whose loop threw leaves both total and the label where the previous
                    ' root left them.
                    Label3.Text = String.Format("{0:N0}", total)
                Catch ex As Exception
                End Try
            Next
            ' This shows the yellow total even if the last root failed before updating the label
            ' inside the loop.
            Label3.Text = String.Format("{0:N0}", total)
            Select Case Module1.cc
                Case "it"
                    Me.TextBox1.Text = "Ricerca cartelle vuote critiche in " & x
                Case "en"
                    Me.TextBox1.Text = "Search for empty system folders in " & x
            End Select
            ' The fourth and last Pausa stop of this mode comes after all five yellow roots and
            ' before the Windows folder is opened.
            Pausa.ShowDialog()
            ' k is 6 here. A VB For loop leaves its counter one step past the upper bound, so
            ' after the loop over roots 1 to 5 this pass counts into arr(6). No earlier pass
            ' touched that slot, so it is still zero. Row numbers continue from total, which
            ' already includes every yellow root.
            Dim SweeperWindows As New DirectoryInfo(x & "Windows")
            ' As in the Windows-only mode, the walk has an outer Try and one for each of its first
            ' six levels, so an access error below the Windows folder ends only the loop it happens
            ' in, and the red colouring, the final totals and the grid layout that follow still run.
            Try
            ' If the Windows folder itself cannot be listed, arr(6) stays 0, so the red colouring
            ' loop runs zero times and total and Label3 keep the yellow figure.
            For Each subDir0 In SweeperWindows.GetDirectories
                ' WinSxS and CSC are dropped only as direct children of the Windows folder.
                If (subDir0.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint AndAlso subDir0.Name <> "WinSxS" AndAlso subDir0.Name <> "CSC" Then
                    ' A top-level Windows folder that cannot be listed ends the whole pass through the
                    ' outer Try, as in the Windows-only mode.
                    If subDir0.GetFiles.Length = 0 AndAlso subDir0.GetDirectories.Length = 0 Then
                        ' With k at 6, the red rows count into arr(6) and their numbers continue
                        ' from total. Example: with total 17 after the yellow roots, the first red
                        ' row is 18 and the fourth is 21.
                        arr(k) = arr(k) + 1
                        DataGridView1.Rows.Add(total + arr(k), subDir0.Name, subDir0.FullName, subDir0.LastAccessTime, subDir0.CreationTime)
                    End If
                    i = i + 1
                    ' By now i holds every green and yellow visit. The red walk drops CSC at the
                    ' top, which the count did not, and tests the non-indexed flag one level
                    ' deeper than the count. An overflow at this top level ends the whole red walk
                    ' through the outer Try, and the folder that set it off may already have its
                    ' row.
                    ProgressBar1.Value = i
                    Try
                    For Each subDir In subDir0.GetDirectories
                        If (subDir.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                            If subDir.GetFiles.Length = 0 AndAlso subDir.GetDirectories.Length = 0 Then
                                arr(k) = arr(k) + 1
                                DataGridView1.Rows.Add(total + arr(k), subDir.Name, subDir.FullName, subDir.LastAccessTime, subDir.CreationTime)
                            End If
                            i = i + 1
                            ProgressBar1.Value = i
                            Try
                            For Each subDir2 In subDir.GetDirectories
                                If (subDir2.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                    If subDir2.GetFiles.Length = 0 AndAlso subDir2.GetDirectories.Length = 0 Then
                                        arr(k) = arr(k) + 1
                                        DataGridView1.Rows.Add(total + arr(k), subDir2.Name, subDir2.FullName, subDir2.LastAccessTime, subDir2.CreationTime)
                                    End If
                                    i = i + 1
                                    ProgressBar1.Value = i
                                    Try
                                    For Each subDir3 In subDir2.GetDirectories
                                        ' The attribute test and RtBackup apply at depth 4 under
                                        ' the Windows folder. A non-indexed folder is skipped with
                                        ' its whole subtree.
                                        If (subDir3.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint AndAlso _
                                        (subDir3.Attributes And FileAttributes.NotContentIndexed) <> FileAttributes.NotContentIndexed AndAlso subDir3.Name <> "RtBackup" Then
                                            If subDir3.GetFiles.Length = 0 AndAlso subDir3.GetDirectories.Length = 0 Then
                                                arr(k) = arr(k) + 1
                                                DataGridView1.Rows.Add(total + arr(k), subDir3.Name, subDir3.FullName, subDir3.LastAccessTime, subDir3.CreationTime)
                                            End If
                                            i = i + 1
                                            ProgressBar1.Value = i
                                            Try
                                            For Each subDir4 In subDir3.GetDirectories
                                                If (subDir4.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                    If subDir4.GetFiles.Length = 0 AndAlso subDir4.GetDirectories.Length = 0 Then
                                                        arr(k) = arr(k) + 1
                                                        DataGridView1.Rows.Add(total + arr(k), subDir4.Name, subDir4.FullName, subDir4.LastAccessTime, subDir4.CreationTime)
                                                    End If
                                                    i = i + 1
                                                    ProgressBar1.Value = i
                                                    ' This is the last Try of the red walk; it wraps the
                                                    ' loop over level-6 folders under Windows. Example:
                                                    ' if a folder nine levels under Windows cannot be
                                                    ' listed, the exception unwinds through the loops in
                                                    ' between to this Catch. The remaining level-6
                                                    ' siblings under the same level-5 folder are then
                                                    ' skipped.
                                                    Try
                                                    For Each subDir5 In subDir4.GetDirectories
                                                        ' Depth 6 under the Windows folder is depth 7 below
                                                        ' the drive, where the counting pass drops Ngc.
                                                        If (subDir5.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint AndAlso subDir5.Name <> "Ngc" Then
                                                            If subDir5.GetFiles.Length = 0 AndAlso subDir5.GetDirectories.Length = 0 Then
                                                                arr(k) = arr(k) + 1
                                                                DataGridView1.Rows.Add(total + arr(k), subDir5.Name, subDir5.FullName, subDir5.LastAccessTime, subDir5.CreationTime)
                                                            End If
                                                            i = i + 1
                                                            ProgressBar1.Value = i
                                                            ' subDir6 is seven levels under Windows. From here
                                                            ' to level 15, each folder is tested for emptiness,
                                                            ' moves the bar and is entered, with the reparse
                                                            ' flag as the only filter and no Try of its own.
                                                            For Each subDir6 In subDir5.GetDirectories
                                                                If (subDir6.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                    If subDir6.GetFiles.Length = 0 AndAlso subDir6.GetDirectories.Length = 0 Then
                                                                        arr(k) = arr(k) + 1
                                                                        DataGridView1.Rows.Add(total + arr(k), subDir6.Name, subDir6.FullName, subDir6.LastAccessTime, subDir6.CreationTime)
                                                                    End If
                                                                    i = i + 1
                                                                    ProgressBar1.Value = i
                                                                    For Each subDir7 In subDir6.GetDirectories
                                                                        If (subDir7.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                            If subDir7.GetFiles.Length = 0 AndAlso subDir7.GetDirectories.Length = 0 Then
                                                                                arr(k) = arr(k) + 1
                                                                                DataGridView1.Rows.Add(total + arr(k), subDir7.Name, subDir7.FullName, subDir7.LastAccessTime, subDir7.CreationTime)
                                                                            End If
                                                                            i = i + 1
                                                                            ProgressBar1.Value = i
                                                                            For Each subDir8 In subDir7.GetDirectories
                                                                                If (subDir8.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                    If subDir8.GetFiles.Length = 0 AndAlso subDir8.GetDirectories.Length = 0 Then
                                                                                        arr(k) = arr(k) + 1
                                                                                        DataGridView1.Rows.Add(total + arr(k), subDir8.Name, subDir8.FullName, subDir8.LastAccessTime, subDir8.CreationTime)
                                                                                    End If
                                                                                    i = i + 1
                                                                                    ProgressBar1.Value = i
                                                                                    For Each subDir9 In subDir8.GetDirectories
                                                                                        If (subDir9.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                            If subDir9.GetFiles.Length = 0 AndAlso subDir9.GetDirectories.Length = 0 Then
                                                                                                arr(k) = arr(k) + 1
                                                                                                DataGridView1.Rows.Add(total + arr(k), subDir9.Name, subDir9.FullName, subDir9.LastAccessTime, subDir9.CreationTime)
                                                                                            End If
                                                                                            i = i + 1
                                                                                            ProgressBar1.Value = i
                                                                                            For Each subDir10 In subDir9.GetDirectories
                                                                                                If (subDir10.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                    If subDir10.GetFiles.Length = 0 AndAlso subDir10.GetDirectories.Length = 0 Then
                                                                                                        arr(k) = arr(k) + 1
                                                                                                        DataGridView1.Rows.Add(total + arr(k), subDir10.Name, subDir10.FullName, subDir10.LastAccessTime, subDir10.CreationTime)
                                                                                                    End If
                                                                                                    i = i + 1
                                                                                                    ProgressBar1.Value = i
                                                                                                    For Each subDir11 In subDir10.GetDirectories
                                                                                                        If (subDir11.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                            If subDir11.GetFiles.Length = 0 AndAlso subDir11.GetDirectories.Length = 0 Then
                                                                                                                arr(k) = arr(k) + 1
                                                                                                                DataGridView1.Rows.Add(total + arr(k), subDir11.Name, subDir11.FullName, subDir11.LastAccessTime, subDir11.CreationTime)
                                                                                                            End If
                                                                                                            i = i + 1
                                                                                                            ProgressBar1.Value = i
                                                                                                            For Each subDir12 In subDir11.GetDirectories
                                                                                                                If (subDir12.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                    If subDir12.GetFiles.Length = 0 AndAlso subDir12.GetDirectories.Length = 0 Then
                                                                                                                        arr(k) = arr(k) + 1
                                                                                                                        DataGridView1.Rows.Add(total + arr(k), subDir12.Name, subDir12.FullName, subDir12.LastAccessTime, subDir12.CreationTime)
                                                                                                                    End If
                                                                                                                    i = i + 1
                                                                                                                    ProgressBar1.Value = i
                                                                                                                    For Each subDir13 In subDir12.GetDirectories
                                                                                                                        If (subDir13.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                            If subDir13.GetFiles.Length = 0 AndAlso subDir13.GetDirectories.Length = 0 Then
                                                                                                                                arr(k) = arr(k) + 1
                                                                                                                                DataGridView1.Rows.Add(total + arr(k), subDir13.Name, subDir13.FullName, subDir13.LastAccessTime, subDir13.CreationTime)
                                                                                                                            End If
                                                                                                                            i = i + 1
                                                                                                                            ProgressBar1.Value = i
                                                                                                                            ' This pass reaches depth 15 under the Windows
                                                                                                                            ' folder, which is depth 16 below the drive,
                                                                                                                            ' matching the other passes of this mode.
                                                                                                                            For Each subDir14 In subDir13.GetDirectories
                                                                                                                                If (subDir14.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                    If subDir14.GetFiles.Length = 0 AndAlso subDir14.GetDirectories.Length = 0 Then
                                                                                                                                        arr(k) = arr(k) + 1
                                                                                                                                        DataGridView1.Rows.Add(total + arr(k), subDir14.Name, subDir14.FullName, subDir14.LastAccessTime, subDir14.CreationTime)
                                                                                                                                    End If
                                                                                                                                    i = i + 1
                                                                                                                                    ProgressBar1.Value = i
                                                                                                                                End If
                                                                                                                            Next
                                                                                                                        End If
                                                                                                                    Next
                                                                                                                End If
                                                                                                            Next
                                                                                                        End If
                                                                                                    Next
                                                                                                End If
                                                                                            Next
                                                                                        End If
                                                                                    Next
                                                                                End If
                                                                            Next
                                                                        End If
                                                                    Next
                                                                End If
                                                            Next
                                                        End If
                                                    Next
                                                    Catch ex As Exception
                                                    End Try
                                                End If
                                            Next
                                            Catch ex As Exception
                                            End Try
                                        End If
                                    Next
                                    Catch ex As Exception
                                    End Try
                                End If
                            Next
                            Catch ex As Exception
                            End Try
                        End If
                    Next
                    Catch ex As Exception
                    End Try
                End If
            Next
            Catch ex As Exception
            End Try
            ' This loop colours exactly the rows the Windows pass added. With total 40 and arr(6)
            ' = 3, it colours rows 40 to 42, numbered 41 to 43. When the pass found nothing, the
            ' range is empty and no row is touched.
            For row = total To total + arr(k) - 1
                ' Only the number cell of each red row gets the colour, as with green and yellow,
                ' so the three groups differ only in the colour of column 0.
                DataGridView1.Rows(row).Cells(0).Style.BackColor = Color.Red
            Next

            ' total now includes the red rows and equals the number of rows this scan added.
            total = total + arr(k)
            ' After this, Label3 shows green, yellow and red together, the same figure as total.
            Label3.Text = String.Format("{0:N0}", total)
            ' The results replace the status display: PictureBox1 and TextBox1 hide, and the grid
            ' shows.
            PictureBox1.Visible = False
            ' TextBox1 is hidden only here in this mode, after every pass, so it stays visible
            ' through all four Pausa stops.
            TextBox1.Visible = False
            ' If the grid was hidden, it appears only now, after all rows are added and coloured.
            DataGridView1.Visible = True
            ' Rows.Add stored the two times as DateTime values, so this format applies. The date
            ' shows as a two-digit day, a two-digit month and a four-digit year joined by hyphens;
            ' the time of day is hidden but still held in the cell.
            DataGridView1.Columns(3).DefaultCellStyle.Format = "dd-MM-yyyy"
            DataGridView1.Columns(4).DefaultCellStyle.Format = "dd-MM-yyyy"
            DataGridView1.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            DataGridView1.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            DataGridView1.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Every mode applies these header settings after every scan. Repeating them changes
            ' nothing visible, but each time a new bold Font object is built from the grid's font.
            With Me.DataGridView1.ColumnHeadersDefaultCellStyle
                .BackColor = Color.Navy
                .ForeColor = Color.White
                .Font = New Font(Me.DataGridView1.Font, FontStyle.Bold)
                .Alignment = DataGridViewContentAlignment.MiddleCenter
            End With

        ElseIf RadioButton3.Checked Then
            ' Button6 is enabled only in this mode; the other three modes disable it.
            Button6.Enabled = True
            Button4.Enabled = False
            ' row is used only by the green colouring loop, because this mode produces that one
            ' group.
            Dim row As Integer
            Select Case Module1.cc
                Case "it"
                    Me.TextBox1.Text = "Analisi dati driver " & x
                Case "en"
                    Me.TextBox1.Text = "Data collection driver " & x
            End Select
            ' This mode has two Pausa stops, one before counting and one before searching. The
            ' first appears with the data-collection message already in TextBox1.
            Pausa.ShowDialog()
            Cursor.Position = New Point(intX / 2 - 100, intY / 2)
            ' Here too the wait cursor covers only the counting pass: the Default set after the
            ' count is not followed by another WaitCursor, and Arrow is set after the colouring.
            Cursor = Cursors.WaitCursor
            Dim SweeperScanner As New DirectoryInfo(x)
            Try
                For Each subDir In SweeperScanner.GetDirectories
                    ' These are the same roots the search below excludes, so in this mode the
                    ' count and the search cover the same areas.
                    If subDir.Name <> "System Volume Information" AndAlso subDir.Name <> "$Recycle.Bin" AndAlso subDir.Name <> "$RECYCLE.BIN" _
                    AndAlso subDir.Name <> "Program Files" AndAlso subDir.Name <> "Program Files (x86)" AndAlso subDir.Name <> "Windows" _
                        AndAlso subDir.Name <> "ProgramData" AndAlso subDir.Name <> "$Windows.~WS" Then
                        If (subDir.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                            ' nrDir adds on top of what it held before. Example: scanning the same
                            ' drive twice in this mode with 2,000 folders shows 2,000 in Label1
                            ' the first time and 4,000 the second, with a maximum of 5,000.
                            nrDir = nrDir + 1
                            Try
                                ' This mode's count has no WinSxS, SystemData, Ngc or Content.IE5
                                ' test and no test on the Defender folder name. Beyond the
                                ' excluded roots and links, only the non-indexed flag at depth 4
                                ' removes folders.
                                For Each subDir2 In subDir.GetDirectories
                                    If (subDir2.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                        nrDir = nrDir + 1
                                        Try
                                            For Each subDir3 In subDir2.GetDirectories
                                                If (subDir3.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                    nrDir = nrDir + 1
                                                    Try
                                                        For Each subDir4 In subDir3.GetDirectories
                                                            ' The attribute test at depth 4 matches the search
                                                            ' pass below.
                                                            If (subDir4.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint AndAlso _
                                                            (subDir4.Attributes And FileAttributes.NotContentIndexed) <> FileAttributes.NotContentIndexed Then
                                                                nrDir = nrDir + 1
                                                                Try
                                                                    For Each subDir5 In subDir4.GetDirectories
                                                                        If (subDir5.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                            nrDir = nrDir + 1
                                                                            Try
                                                                                For Each subDir6 In subDir5.GetDirectories
                                                                                    If (subDir6.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                        nrDir = nrDir + 1
                                                                                        Try
                                                                                            For Each subDir7 In subDir6.GetDirectories
                                                                                                If (subDir7.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                    nrDir = nrDir + 1
                                                                                                    Try
                                                                                                        For Each subDir8 In subDir7.GetDirectories
                                                                                                            If (subDir8.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                nrDir = nrDir + 1
                                                                                                                Try
                                                                                                                    For Each subDir9 In subDir8.GetDirectories
                                                                                                                        If (subDir9.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                            nrDir = nrDir + 1
                                                                                                                            Try
                                                                                                                                For Each subDir10 In subDir9.GetDirectories
                                                                                                                                    If (subDir10.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                        nrDir = nrDir + 1
                                                                                                                                        Try
                                                                                                                                            For Each subDir11 In subDir10.GetDirectories
                                                                                                                                                If (subDir11.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                    nrDir = nrDir + 1
                                                                                                                                                    Try
                                                                                                                                                        For Each subDir12 In subDir11.GetDirectories
                                                                                                                                                            If (subDir12.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                                nrDir = nrDir + 1
                                                                                                                                                                Try
                                                                                                                                                                    For Each subDir13 In subDir12.GetDirectories
                                                                                                                                                                        If (subDir13.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                                            nrDir = nrDir + 1
                                                                                                                                                                            Try
                                                                                                                                                                                For Each subDir14 In subDir13.GetDirectories
                                                                                                                                                                                    If (subDir14.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                                                        nrDir = nrDir + 1
                                                                                                                                                                                        Try
                                                                                                                                                                                            For Each subDir15 In subDir14.GetDirectories
                                                                                                                                                                                                If (subDir15.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                                                                    nrDir = nrDir + 1
                                                                                                                                                                                                    Try
                                                                                                                                                                                                        ' Depth 16 is the last counted level in this mode,
                                                                                                                                                                                                        ' matching the search below, which also examines 16
                                                                                                                                                                                                        ' levels.
                                                                                                                                                                                                        For Each subDir16 In subDir15.GetDirectories
                                                                                                                                                                                                            If (subDir16.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                                                                                nrDir = nrDir + 1
                                                                                                                                                                                                            End If
                                                                                                                                                                                                        Next
                                                                                                                                                                                                    Catch ex As Exception
                                                                                                                                                                                                    End Try
                                                                                                                                                                                                End If
                                                                                                                                                                                            Next
                                                                                                                                                                                        Catch ex As Exception
                                                                                                                                                                                        End Try
                                                                                                                                                                                    End If
                                                                                                                                                                                Next
                                                                                                                                                                            Catch ex As Exception
                                                                                                                                                                            End Try
                                                                                                                                                                        End If
                                                                                                                                                                    Next
                                                                                                                                                                Catch ex As Exception
                                                                                                                                                                End Try
                                                                                                                                                            End If
                                                                                                                                                        Next
                                                                                                                                                    Catch ex As Exception
                                                                                                                                                    End Try
                                                                                                                                                End If
                                                                                                                                            Next
                                                                                                                                        Catch ex As Exception
                                                                                                                                        End Try
                                                                                                                                    End If
                                                                                                                                Next
                                                                                                                            Catch ex As Exception
                                                                                                                            End Try
                                                                                                                        End If
                                                                                                                    Next
                                                                                                                Catch ex As Exception
                                                                                                                End Try
                                                                                                            End If
                                                                                                        Next
                                                                                                    Catch ex As Exception
                                                                                                    End Try
                                                                                                End If
                                                                                            Next
                                                                                        Catch ex As Exception
                                                                                        End Try
                                                                                    End If
                                                                                Next
                                                                            Catch ex As Exception
                                                                            End Try
                                                                        End If
                                                                    Next
                                                                Catch ex As Exception
                                                                End Try
                                                            End If
                                                        Next
                                                    Catch ex As Exception
                                                    End Try
                                                End If
                                            Next
                                        Catch ex As Exception
                                        End Try
                                    End If
                                Next
                            Catch ex1 As Exception
                            End Try
                        End If
                    End If
                Next
            Catch ex As Exception
            End Try
            Cursor = Cursors.Default
            ' Label1 shows the count for this mode, including anything nrDir held from earlier
            ' scans.
            Label1.Text = String.Format("{0:N0}", nrDir)
            ' i restarts at zero for this mode's single search pass.
            i = 0
            ProgressBar1.Visible = True
            ' In this mode the search uses the same root exclusions, the same depth-4 attribute
            ' test and the same 16 levels as the count. It also has fewer Try blocks, so it visits
            ' no more folders than were counted. The extra 1000 is spare room for folders created
            ' between the passes.
            ProgressBar1.Maximum = nrDir + 1000
            ProgressBar1.Value = 0
            Select Case Module1.cc
                Case "it"
                    Me.TextBox1.Text = "Ricerca cartelle vuote in " & x
                Case "en"
                    Me.TextBox1.Text = "Search for empty folders in " & x
            End Select
            Pausa.ShowDialog()
            ' The search starts again from the drive root. The count kept no list of folders, only
            ' the number in nrDir.
            Dim Sweeper As New DirectoryInfo(x)
            ' The green counter starts at zero, so row numbers start at 1.
            arr(0) = 0

            ' This outer Try is the only guard for the first level of this search.
            Try
                For Each subDir0 In Sweeper.GetDirectories
                    If subDir0.Name <> "System Volume Information" AndAlso subDir0.Name <> "$Recycle.Bin" AndAlso subDir0.Name <> "$RECYCLE.BIN" _
                    AndAlso subDir0.Name <> "Program Files" AndAlso subDir0.Name <> "Program Files (x86)" AndAlso subDir0.Name <> "Windows" _
                        AndAlso subDir0.Name <> "ProgramData" AndAlso subDir0.Name <> "$Windows.~WS" Then
                        If (subDir0.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                            ' This test runs inside the Try around the whole top-level loop. A
                            ' top-level folder whose files cannot be listed therefore ends the
                            ' entire search, not just that folder.
                            If subDir0.GetFiles.Length = 0 AndAlso subDir0.GetDirectories.Length = 0 Then
                                ' Numbers here equal the position in the green group. No other
                                ' group follows, so they run from 1 to arr(0) across all the rows
                                ' this scan adds.
                                arr(0) = arr(0) + 1
                                DataGridView1.Rows.Add(arr(0), subDir0.Name, subDir0.FullName, subDir0.LastAccessTime, subDir0.CreationTime)
                            End If
                            i = i + 1
                            ' An overflow at this top level escapes to the outer Try and ends the
                            ' whole search, not just the current folder.
                            ProgressBar1.Value = i
                            ' As in the all-areas mode, this level has its own Try. If GetFiles or
                            ' GetDirectories fails for a second-level folder, or its Value assignment
                            ' overflows, only the loop over the current top-level folder's children
                            ' stops, and the search goes on with the next top-level folder.
                            Try
                            For Each subDir In subDir0.GetDirectories
                                If (subDir.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                    If subDir.GetFiles.Length = 0 AndAlso subDir.GetDirectories.Length = 0 Then
                                        arr(0) = arr(0) + 1
                                        DataGridView1.Rows.Add(arr(0), subDir.Name, subDir.FullName, subDir.LastAccessTime, subDir.CreationTime)
                                    End If
                                    i = i + 1
                                    ProgressBar1.Value = i
                                    ' Each deeper level has its own Try too, so errors there cost
                                    ' only the current folder's remaining children.
                                    Try
                                        For Each subDir2 In subDir.GetDirectories
                                            If (subDir2.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                If subDir2.GetFiles.Length = 0 AndAlso subDir2.GetDirectories.Length = 0 Then
                                                    arr(0) = arr(0) + 1
                                                    DataGridView1.Rows.Add(arr(0), subDir2.Name, subDir2.FullName, subDir2.LastAccessTime, subDir2.CreationTime)
                                                End If
                                                i = i + 1
                                                ProgressBar1.Value = i
                                                Try
                                                    For Each subDir3 In subDir2.GetDirectories
                                                        If (subDir3.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint AndAlso _
                                                          (subDir3.Attributes And FileAttributes.NotContentIndexed) <> FileAttributes.NotContentIndexed Then
                                                            If subDir3.GetFiles.Length = 0 AndAlso subDir3.GetDirectories.Length = 0 Then
                                                                arr(0) = arr(0) + 1
                                                                DataGridView1.Rows.Add(arr(0), subDir3.Name, subDir3.FullName, subDir3.LastAccessTime, subDir3.CreationTime)
                                                            End If
                                                            i = i + 1
                                                            ProgressBar1.Value = i
                                                            Try
                                                                For Each subDir4 In subDir3.GetDirectories
                                                                    If (subDir4.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                        If subDir4.GetFiles.Length = 0 AndAlso subDir4.GetDirectories.Length = 0 Then
                                                                            arr(0) = arr(0) + 1
                                                                            DataGridView1.Rows.Add(arr(0), subDir4.Name, subDir4.FullName, subDir4.LastAccessTime, subDir4.CreationTime)
                                                                        End If
                                                                        i = i + 1
                                                                        ProgressBar1.Value = i
                                                                        Try
                                                                            For Each subDir5 In subDir4.GetDirectories
                                                                                If (subDir5.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                    If subDir5.GetFiles.Length = 0 AndAlso subDir5.GetDirectories.Length = 0 Then
                                                                                        arr(0) = arr(0) + 1
                                                                                        DataGridView1.Rows.Add(arr(0), subDir5.Name, subDir5.FullName, subDir5.LastAccessTime, subDir5.CreationTime)
                                                                                    End If
                                                                                    i = i + 1
                                                                                    ProgressBar1.Value = i
                                                                                    Try
                                                                                        For Each subDir6 In subDir5.GetDirectories
                                                                                            If (subDir6.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                If subDir6.GetFiles.Length = 0 AndAlso subDir6.GetDirectories.Length = 0 Then
                                                                                                    arr(0) = arr(0) + 1
                                                                                                    DataGridView1.Rows.Add(arr(0), subDir6.Name, subDir6.FullName, subDir6.LastAccessTime, subDir6.CreationTime)
                                                                                                End If
                                                                                                i = i + 1
                                                                                                ProgressBar1.Value = i
                                                                                                Try
                                                                                                    For Each subDir7 In subDir6.GetDirectories
                                                                                                        If (subDir7.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                            If subDir7.GetFiles.Length = 0 AndAlso subDir7.GetDirectories.Length = 0 Then
                                                                                                                arr(0) = arr(0) + 1
                                                                                                                DataGridView1.Rows.Add(arr(0), subDir7.Name, subDir7.FullName, subDir7.LastAccessTime, subDir7.CreationTime)
                                                                                                            End If
                                                                                                            i = i + 1
                                                                                                            ProgressBar1.Value = i
                                                                                                            Try
                                                                                                                ' Depth 9 has no Content.IE5 test in this mode,
                                                                                                                ' unlike the all-areas green pass, so folders of
                                                                                                                ' that name are both counted and searched here and
                                                                                                                ' can be listed.
                                                                                                                For Each subDir8 In subDir7.GetDirectories
                                                                                                                    If (subDir8.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                        If subDir8.GetFiles.Length = 0 AndAlso subDir8.GetDirectories.Length = 0 Then
                                                                                                                            arr(0) = arr(0) + 1
                                                                                                                            DataGridView1.Rows.Add(arr(0), subDir8.Name, subDir8.FullName, subDir8.LastAccessTime, subDir8.CreationTime)
                                                                                                                        End If
                                                                                                                        i = i + 1
                                                                                                                        ProgressBar1.Value = i
                                                                                                                        Try
                                                                                                                            For Each subDir9 In subDir8.GetDirectories
                                                                                                                                If (subDir9.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                    If subDir9.GetFiles.Length = 0 AndAlso subDir9.GetDirectories.Length = 0 Then
                                                                                                                                        arr(0) = arr(0) + 1
                                                                                                                                        DataGridView1.Rows.Add(arr(0), subDir9.Name, subDir9.FullName, subDir9.LastAccessTime, subDir9.CreationTime)
                                                                                                                                    End If
                                                                                                                                    i = i + 1
                                                                                                                                    ProgressBar1.Value = i
                                                                                                                                    Try
                                                                                                                                        For Each subDir10 In subDir9.GetDirectories
                                                                                                                                            If (subDir10.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                If subDir10.GetFiles.Length = 0 AndAlso subDir10.GetDirectories.Length = 0 Then
                                                                                                                                                    arr(0) = arr(0) + 1
                                                                                                                                                    DataGridView1.Rows.Add(arr(0), subDir10.Name, subDir10.FullName, subDir10.LastAccessTime, subDir10.CreationTime)
                                                                                                                                                End If
                                                                                                                                                i = i + 1
                                                                                                                                                ProgressBar1.Value = i
                                                                                                                                                Try
                                                                                                                                                    For Each subDir11 In subDir10.GetDirectories
                                                                                                                                                        If (subDir11.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                            If subDir11.GetFiles.Length = 0 AndAlso subDir11.GetDirectories.Length = 0 Then
                                                                                                                                                                arr(0) = arr(0) + 1
                                                                                                                                                                DataGridView1.Rows.Add(arr(0), subDir11.Name, subDir11.FullName, subDir11.LastAccessTime, subDir11.CreationTime)
                                                                                                                                                            End If
                                                                                                                                                            i = i + 1
                                                                                                                                                            ProgressBar1.Value = i
                                                                                                                                                            Try
                                                                                                                                                                For Each subDir12 In subDir11.GetDirectories
                                                                                                                                                                    If (subDir12.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                                        If subDir12.GetFiles.Length = 0 AndAlso subDir12.GetDirectories.Length = 0 Then
                                                                                                                                                                            arr(0) = arr(0) + 1
                                                                                                                                                                            DataGridView1.Rows.Add(arr(0), subDir12.Name, subDir12.FullName, subDir12.LastAccessTime, subDir12.CreationTime)
                                                                                                                                                                        End If
                                                                                                                                                                        i = i + 1
                                                                                                                                                                        ProgressBar1.Value = i
                                                                                                                                                                        Try
                                                                                                                                                                            For Each subDir13 In subDir12.GetDirectories
                                                                                                                                                                                If (subDir13.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                                                    If subDir13.GetFiles.Length = 0 AndAlso subDir13.GetDirectories.Length = 0 Then
                                                                                                                                                                                        arr(0) = arr(0) + 1
                                                                                                                                                                                        DataGridView1.Rows.Add(arr(0), subDir13.Name, subDir13.FullName, subDir13.LastAccessTime, subDir13.CreationTime)
                                                                                                                                                                                    End If
                                                                                                                                                                                    i = i + 1
                                                                                                                                                                                    ProgressBar1.Value = i
                                                                                                                                                                                    Try
                                                                                                                                                                                        For Each subDir14 In subDir13.GetDirectories
                                                                                                                                                                                            If (subDir14.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                                                                If subDir14.GetFiles.Length = 0 AndAlso subDir14.GetDirectories.Length = 0 Then
                                                                                                                                                                                                    arr(0) = arr(0) + 1
                                                                                                                                                                                                    DataGridView1.Rows.Add(arr(0), subDir14.Name, subDir14.FullName, subDir14.LastAccessTime, subDir14.CreationTime)
                                                                                                                                                                                                End If
                                                                                                                                                                                                i = i + 1
                                                                                                                                                                                                ProgressBar1.Value = i
                                                                                                                                                                                                Try
                                                                                                                                                                                                    ' Depth 16, the same limit as this mode's count.
                                                                                                                                                                                                    ' Deeper empty folders are not listed.
                                                                                                                                                                                                    For Each subDir15 In subDir14.GetDirectories
                                                                                                                                                                                                        If (subDir15.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                                                                            If subDir15.GetFiles.Length = 0 AndAlso subDir15.GetDirectories.Length = 0 Then
                                                                                                                                                                                                                arr(0) = arr(0) + 1
                                                                                                                                                                                                                DataGridView1.Rows.Add(arr(0), subDir15.Name, subDir15.FullName, subDir15.LastAccessTime, subDir15.CreationTime)
                                                                                                                                                                                                            End If
                                                                                                                                                                                                            i = i + 1
                                                                                                                                                                                                            ProgressBar1.Value = i
                                                                                                                                                                                                        End If
                                                                                                                                                                                                    Next
                                                                                                                                                                                                Catch ex As Exception
                                                                                                                                                                                                End Try
                                                                                                                                                                                            End If
                                                                                                                                                                                        Next
                                                                                                                                                                                    Catch ex As Exception
                                                                                                                                                                                    End Try
                                                                                                                                                                                End If
                                                                                                                                                                            Next
                                                                                                                                                                        Catch ex As Exception
                                                                                                                                                                        End Try
                                                                                                                                                                    End If
                                                                                                                                                                Next
                                                                                                                                                            Catch ex As Exception
                                                                                                                                                            End Try
                                                                                                                                                        End If
                                                                                                                                                    Next
                                                                                                                                                Catch ex As Exception
                                                                                                                                                End Try
                                                                                                                                            End If
                                                                                                                                        Next
                                                                                                                                    Catch ex As Exception
                                                                                                                                    End Try
                                                                                                                                End If
                                                                                                                            Next
                                                                                                                        Catch ex As Exception
                                                                                                                        End Try
                                                                                                                    End If
                                                                                                                Next
                                                                                                            Catch ex As Exception
                                                                                                            End Try
                                                                                                        End If
                                                                                                    Next
                                                                                                Catch ex As Exception
                                                                                                End Try
                                                                                            End If
                                                                                        Next
                                                                                    Catch ex As Exception
                                                                                    End Try
                                                                                End If
                                                                            Next
                                                                        Catch ex As Exception
                                                                        End Try
                                                                    End If
                                                                Next
                                                            Catch ex As Exception
                                                            End Try
                                                        End If
                                                    Next
                                                Catch ex As Exception
                                                End Try
                                            End If
                                        Next
                                    Catch ex As Exception
                                    End Try
                                End If
                            Next
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                Next

            Catch ex As Exception
            End Try
            ' Label3 reports the number of empty folders found. In this mode that equals the
            ' number of grid rows.
            Label3.Text = String.Format("{0:N0}", arr(0))
            ' total is kept equal to the green count, like in the all-areas mode. No later group
            ' follows in this branch.
            total = arr(0)
            For row = 0 To arr(0) - 1
                DataGridView1.Rows(row).Cells(0).Style.BackColor = Color.GreenYellow
            Next
            Cursor = Cursors.Arrow
            ' PictureBox1 is hidden in every mode once the rows are in place, and this handler
            ' never shows it again.
            PictureBox1.Visible = False
            TextBox1.Visible = False
            DataGridView1.Visible = True
            DataGridView1.Columns(3).DefaultCellStyle.Format = "dd-MM-yyyy"
            DataGridView1.Columns(4).DefaultCellStyle.Format = "dd-MM-yyyy"
            DataGridView1.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            DataGridView1.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            DataGridView1.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            With Me.DataGridView1.ColumnHeadersDefaultCellStyle
                .BackColor = Color.Navy
                .ForeColor = Color.White
                .Font = New Font(Me.DataGridView1.Font, FontStyle.Bold)
                .Alignment = DataGridViewContentAlignment.MiddleCenter
            End With

        ElseIf RadioButton4.Checked Then
            ' z keeps the final folder count for Label1 and the progress bar maximum.
            Dim z As Integer
            ' Only slots 1 to 5 are filled. r indexes both this array and arr in the two loops
            ' below.
            Dim subdirs(6) As String
            Button4.Enabled = False
            Button6.Enabled = False
            Select Case Module1.cc
                Case "it"
                    Me.TextBox1.Text = "Analisi driver " & x
                Case "en"
                    Me.TextBox1.Text = "Driver analysis " & x
            End Select
            ' Pausa comes first; the roots are built and the pointer moved only after it closes.
            Pausa.ShowDialog()

            ' x must end with a backslash here too: "C:\" gives "C:\Program Files".
            subdirs(1) = x & "ProgramData"
            ' Root 2 again lies inside root 1. nrDir counts its folders once through the
            ' ProgramData walk, when that walk reaches them, and again here; the search pass does
            ' the same with their rows.
            subdirs(2) = x & "ProgramData\Microsoft\Windows Defender\Quarantine\"
            subdirs(3) = x & "Program Files"
            subdirs(4) = x & "Program Files (x86)"
            subdirs(5) = x & "$Windows.~WS"
            ' r plays the part that k plays in the all-areas mode. k keeps the checked-item count
            ' and is not read in this branch.
            Dim r As Integer
            Dim row As Integer
            Cursor.Position = New Point(intX / 2 - 100, intY / 2)
            ' The wait cursor stays on from here through both passes and is replaced by Arrow only
            ' just before the grid is shown.
            Cursor = Cursors.WaitCursor
            ' The roots are counted one after another into the same nrDir, so the count covers all
            ' five roots together.
            For r = 1 To 5
                Dim SweeperUsersDirs As New DirectoryInfo(subdirs(r))
                ' The per-root Try means a missing or unreadable root adds nothing to nrDir, and
                ' counting continues with the next root.
                Try
                    ' If a root does not exist, GetDirectories throws and the per-root Catch takes
                    ' it. z is still assigned after the Try, so Label1 shows whatever the readable
                    ' roots added.
                    For Each subDir0 In SweeperUsersDirs.GetDirectories
                        ' A link directly under a root is neither counted here nor searched in the
                        ' pass below.
                        If (subDir0.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                            ' Level 1 under each root is counted here. The root folder itself is
                            ' never counted, just as the search never tests it for emptiness.
                            nrDir = nrDir + 1
                            ' The first three levels under each root have their own Try blocks.
                            ' Deeper levels share the ones above them.
                            Try
                                For Each subDir In subDir0.GetDirectories
                                    ' This name is dropped at depth 2 under each root, as in the
                                    ' search pass of this mode.
                                    If (subDir.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint AndAlso _
                                    subDir.Name <> "Windows Defender Advanced Threat Protection" Then
                                        nrDir = nrDir + 1
                                        Try
                                            ' Level 3 under each root drops SystemData, as the
                                            ' search does; for roots 1, 3, 4 and 5 that is depth 4
                                            ' of the drive.
                                            For Each subDir2 In subDir.GetDirectories
                                                If (subDir2.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint AndAlso _
                                                subDir2.Name <> "SystemData" Then
                                                    nrDir = nrDir + 1
                                                    Try
                                                        ' Level 4 under each root drops non-indexed folders
                                                        ' together with their subtrees, the same level at
                                                        ' which the search applies that test.
                                                        For Each subDir3 In subDir2.GetDirectories
                                                            If (subDir3.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint AndAlso _
                                                            (subDir3.Attributes And FileAttributes.NotContentIndexed) <> FileAttributes.NotContentIndexed Then
                                                                nrDir = nrDir + 1
                                                                ' Levels 5 to 9 under the root have no Try of their
                                                                ' own. An error anywhere among them is caught by the
                                                                ' Try around subDir2's children, so the remaining
                                                                ' siblings of the current subDir3 go uncounted. The
                                                                ' search pass below has the same gaps, so what one
                                                                ' skips after an error the other skips too.
                                                                For Each subDir4 In subDir3.GetDirectories
                                                                    If (subDir4.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                        nrDir = nrDir + 1
                                                                        For Each subDir5 In subDir4.GetDirectories
                                                                            If (subDir5.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                nrDir = nrDir + 1
                                                                                For Each subDir6 In subDir5.GetDirectories
                                                                                    If (subDir6.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                        nrDir = nrDir + 1
                                                                                        For Each subDir7 In subDir6.GetDirectories
                                                                                            If (subDir7.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                nrDir = nrDir + 1
                                                                                                For Each subDir8 In subDir7.GetDirectories
                                                                                                    If (subDir8.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                        nrDir = nrDir + 1
                                                                                                        ' The Try blocks resume at depth 9 under the root,
                                                                                                        ' mirroring the search pass, which also regains a
                                                                                                        ' Try at this level.
                                                                                                        Try
                                                                                                            For Each subDir9 In subDir8.GetDirectories
                                                                                                                If (subDir9.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                    nrDir = nrDir + 1
                                                                                                                    ' Levels 11 and 12 under the root have no Try of
                                                                                                                    ' their own. An error there unwinds to the Try
                                                                                                                    ' around the level-10 loop, and the remaining
                                                                                                                    ' level-10 siblings under the same level-9 folder go
                                                                                                                    ' uncounted.
                                                                                                                    For Each subDir10 In subDir9.GetDirectories
                                                                                                                        If (subDir10.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                            nrDir = nrDir + 1
                                                                                                                            For Each subDir11 In subDir10.GetDirectories
                                                                                                                                If (subDir11.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                    nrDir = nrDir + 1
                                                                                                                                    ' From here down, each listing in the count has its
                                                                                                                                    ' own Try again, so an unreadable folder at level 12
                                                                                                                                    ' or deeper loses only its own subtree.
                                                                                                                                    Try
                                                                                                                                        For Each subDir12 In subDir11.GetDirectories
                                                                                                                                            If (subDir12.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                nrDir = nrDir + 1
                                                                                                                                                Try
                                                                                                                                                    For Each subDir13 In subDir12.GetDirectories
                                                                                                                                                        If (subDir13.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                            nrDir = nrDir + 1
                                                                                                                                                            Try
                                                                                                                                                                ' The count stops 15 levels under each root, the
                                                                                                                                                                ' same depth the search below reaches.
                                                                                                                                                                For Each subDir14 In subDir13.GetDirectories
                                                                                                                                                                    If (subDir14.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                                        ' Level 15 is the last level counted: its folders
                                                                                                                                                                        ' add 1 each from their parent's listing and are
                                                                                                                                                                        ' never opened.
                                                                                                                                                                        nrDir = nrDir + 1
                                                                                                                                                                    End If
                                                                                                                                                                Next
                                                                                                                                                            Catch ex As Exception
                                                                                                                                                            End Try
                                                                                                                                                        End If
                                                                                                                                                    Next
                                                                                                                                                Catch ex As Exception
                                                                                                                                                End Try
                                                                                                                                            End If
                                                                                                                                        Next
                                                                                                                                    Catch ex As Exception
                                                                                                                                    End Try
                                                                                                                                End If
                                                                                                                            Next
                                                                                                                        End If
                                                                                                                    Next
                                                                                                                End If
                                                                                                            Next
                                                                                                        Catch ex As Exception
                                                                                                        End Try
                                                                                                    End If
                                                                                                Next
                                                                                            End If
                                                                                        Next
                                                                                    End If
                                                                                Next
                                                                            End If
                                                                        Next
                                                                    End If
                                                                Next
                                                            End If
                                                        Next
                                                    Catch ex As Exception
                                                    End Try
                                                End If
                                            Next

                                        Catch ex As Exception
                                        End Try
                                    End If
                                Next

                            Catch ex1 As Exception

                            End Try
                        End If
                    Next
                Catch ex As Exception

                End Try
                ' z is reassigned after every root. Its final value is nrDir after root 5, which
                ' includes any count left from an earlier scan.
                z = nrDir

            Next
            ' Label1 shows the count only after all five roots are done.
            Label1.Text = String.Format("{0:N0}", z)

            Select Case Module1.cc
                Case "it"
                    Me.TextBox1.Text = "Ricerca cartelle vuote in " & x
                Case "en"
                    Me.TextBox1.Text = "Search for empty folders in " & x
            End Select
            ' The second stop comes after Label1 shows the count and before the bar's Maximum is
            ' set, so the bar is still hidden during it.
            Pausa.ShowDialog()
            ' There is no headroom here, unlike the +1000 in the other modes. The search below
            ' applies the same three name and flag filters at the same depths, and stops at the
            ' same 15 levels under each root, as the counting pass, so i stays within z unless
            ' folders appear between the passes. If i does pass z, the ArgumentOutOfRangeException
            ' from Value is caught by the Try of the current root, and each later root stops the
            ' same way at its first folder. z also carries any nrDir left from an earlier scan,
            ' which only adds spare room.
            ProgressBar1.Maximum = z
            ' The bar appears only now, already sized. Its Value is not reset in this mode, so it
            ' can show a position left by an earlier scan, cut to the new Maximum, until the first
            ' folder sets Value to 1.
            ProgressBar1.Visible = True
            ' Each root has its own Try, as in the counting pass: a root that does not exist or
            ' cannot be read adds no rows, and the search goes on with the next root.
            For r = 1 To 5
                ' This Try also wraps the DirectoryInfo, so a bad root costs only itself and the
                ' loop moves on to the next r.
                Try
                    Dim Sweeper As New DirectoryInfo(subdirs(r))
                    For Each subDir0 In Sweeper.GetDirectories
                        If (subDir0.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                            ' The Try around this test spans the whole root, so an unreadable
                            ' first-level folder here ends the search of this root.
                            If subDir0.GetFiles.Length = 0 AndAlso subDir0.GetDirectories.Length = 0 Then
                                arr(r) = arr(r) + 1
                                ' total starts at zero in this mode, so the first root numbers its
                                ' rows from 1. Each later root continues from the total left by
                                ' the root before it.
                                DataGridView1.Rows.Add(total + arr(r), subDir0.Name, subDir0.FullName, subDir0.LastAccessTime, subDir0.CreationTime)
                            End If

                            i = i + 1
                            ' i is not reset between roots, so the bar runs once across all five.
                            ' Example: with 800 folders visited under the first two roots, the
                            ' first folder of root 3 sets Value to 801.
                            ProgressBar1.Value = i
                            Try
                                For Each subDir In subDir0.GetDirectories
                                    If (subDir.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint AndAlso _
                                    subDir.Name <> "Windows Defender Advanced Threat Protection" Then
                                        If subDir.GetFiles.Length = 0 AndAlso subDir.GetDirectories.Length = 0 Then
                                            arr(r) = arr(r) + 1
                                            DataGridView1.Rows.Add(total + arr(r), subDir.Name, subDir.FullName, subDir.LastAccessTime, subDir.CreationTime)
                                        End If
                                        i = i + 1
                                        ProgressBar1.Value = i
                                        Try
                                            For Each subDir2 In subDir.GetDirectories
                                                If (subDir2.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint AndAlso _
                                                subDir2.Name <> "SystemData" Then
                                                    If subDir2.GetFiles.Length = 0 AndAlso subDir2.GetDirectories.Length = 0 Then
                                                        arr(r) = arr(r) + 1
                                                        DataGridView1.Rows.Add(total + arr(r), subDir2.Name, subDir2.FullName, subDir2.LastAccessTime, subDir2.CreationTime)
                                                    End If
                                                    i = i + 1
                                                    ProgressBar1.Value = i
                                                    Try
                                                        ' This is the same level-4 test as in the count, so
                                                        ' non-indexed subtrees are outside both the count
                                                        ' and the search, and i stays in step with z there.
                                                        For Each subDir3 In subDir2.GetDirectories
                                                            If (subDir3.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint AndAlso _
                                                            (subDir3.Attributes And FileAttributes.NotContentIndexed) <> FileAttributes.NotContentIndexed Then
                                                                If subDir3.GetFiles.Length = 0 AndAlso subDir3.GetDirectories.Length = 0 Then
                                                                    arr(r) = arr(r) + 1
                                                                    DataGridView1.Rows.Add(total + arr(r), subDir3.Name, subDir3.FullName, subDir3.LastAccessTime, subDir3.CreationTime)
                                                                End If
                                                                i = i + 1
                                                                ProgressBar1.Value = i
                                                                ' Levels 5 to 9 under the root have no Try here. An
                                                                ' error among them unwinds to the Try around the
                                                                ' level-4 loop, which skips the remaining level-4
                                                                ' siblings under the same level-3 folder.
                                                                For Each subDir4 In subDir3.GetDirectories
                                                                    If (subDir4.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                        If subDir4.GetFiles.Length = 0 AndAlso subDir4.GetDirectories.Length = 0 Then
                                                                            arr(r) = arr(r) + 1
                                                                            DataGridView1.Rows.Add(total + arr(r), subDir4.Name, subDir4.FullName, subDir4.LastAccessTime, subDir4.CreationTime)
                                                                        End If
                                                                        i = i + 1
                                                                        ProgressBar1.Value = i
                                                                        For Each subDir5 In subDir4.GetDirectories
                                                                            If (subDir5.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                If subDir5.GetFiles.Length = 0 AndAlso subDir5.GetDirectories.Length = 0 Then
                                                                                    arr(r) = arr(r) + 1
                                                                                    DataGridView1.Rows.Add(total + arr(r), subDir5.Name, subDir5.FullName, subDir5.LastAccessTime, subDir5.CreationTime)
                                                                                End If
                                                                                i = i + 1
                                                                                ProgressBar1.Value = i
                                                                                For Each subDir6 In subDir5.GetDirectories
                                                                                    If (subDir6.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                        If subDir6.GetFiles.Length = 0 AndAlso subDir6.GetDirectories.Length = 0 Then
                                                                                            arr(r) = arr(r) + 1
                                                                                            DataGridView1.Rows.Add(total + arr(r), subDir6.Name, subDir6.FullName, subDir6.LastAccessTime, subDir6.CreationTime)
                                                                                        End If
                                                                                        i = i + 1
                                                                                        ProgressBar1.Value = i
                                                                                        For Each subDir7 In subDir6.GetDirectories
                                                                                            If (subDir7.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                If subDir7.GetFiles.Length = 0 AndAlso subDir7.GetDirectories.Length = 0 Then
                                                                                                    arr(r) = arr(r) + 1
                                                                                                    DataGridView1.Rows.Add(total + arr(r), subDir7.Name, subDir7.FullName, subDir7.LastAccessTime, subDir7.CreationTime)
                                                                                                End If
                                                                                                i = i + 1
                                                                                                ProgressBar1.Value = i
                                                                                                For Each subDir8 In subDir7.GetDirectories
                                                                                                    If (subDir8.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                        If subDir8.GetFiles.Length = 0 AndAlso subDir8.GetDirectories.Length = 0 Then
                                                                                                            arr(r) = arr(r) + 1
                                                                                                            DataGridView1.Rows.Add(total + arr(r), subDir8.Name, subDir8.FullName, subDir8.LastAccessTime, subDir8.CreationTime)
                                                                                                        End If
                                                                                                        i = i + 1
                                                                                                        ProgressBar1.Value = i
                                                                                                        ' A Try returns for the level-10 loop, but nothing
                                                                                                        ' deeper has one. An error at levels 11 to 15
                                                                                                        ' unwinds to here and ends the remaining level-10
                                                                                                        ' siblings under the same level-9 folder. The count
                                                                                                        ' had separate Try blocks around its loops at levels
                                                                                                        ' 13 to 15.
                                                                                                        Try
                                                                                                            For Each subDir9 In subDir8.GetDirectories
                                                                                                                If (subDir9.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                    If subDir9.GetFiles.Length = 0 AndAlso subDir9.GetDirectories.Length = 0 Then
                                                                                                                        arr(r) = arr(r) + 1
                                                                                                                        DataGridView1.Rows.Add(total + arr(r), subDir9.Name, subDir9.FullName, subDir9.LastAccessTime, subDir9.CreationTime)
                                                                                                                    End If
                                                                                                                    i = i + 1
                                                                                                                    ProgressBar1.Value = i
                                                                                                                    For Each subDir10 In subDir9.GetDirectories
                                                                                                                        If (subDir10.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                            If subDir10.GetFiles.Length = 0 AndAlso subDir10.GetDirectories.Length = 0 Then
                                                                                                                                arr(r) = arr(r) + 1
                                                                                                                                DataGridView1.Rows.Add(total + arr(r), subDir10.Name, subDir10.FullName, subDir10.LastAccessTime, subDir10.CreationTime)
                                                                                                                            End If
                                                                                                                            i = i + 1
                                                                                                                            ProgressBar1.Value = i
                                                                                                                            For Each subDir11 In subDir10.GetDirectories
                                                                                                                                If (subDir11.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                    If subDir11.GetFiles.Length = 0 AndAlso subDir11.GetDirectories.Length = 0 Then
                                                                                                                                        arr(r) = arr(r) + 1
                                                                                                                                        DataGridView1.Rows.Add(total + arr(r), subDir11.Name, subDir11.FullName, subDir11.LastAccessTime, subDir11.CreationTime)
                                                                                                                                    End If
                                                                                                                                    i = i + 1
                                                                                                                                    ProgressBar1.Value = i
                                                                                                                                    For Each subDir12 In subDir11.GetDirectories
                                                                                                                                        If (subDir12.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                            If subDir12.GetFiles.Length = 0 AndAlso subDir12.GetDirectories.Length = 0 Then
                                                                                                                                                arr(r) = arr(r) + 1
                                                                                                                                                DataGridView1.Rows.Add(total + arr(r), subDir12.Name, subDir12.FullName, subDir12.LastAccessTime, subDir12.CreationTime)
                                                                                                                                            End If
                                                                                                                                            i = i + 1
                                                                                                                                            ProgressBar1.Value = i
                                                                                                                                            For Each subDir13 In subDir12.GetDirectories
                                                                                                                                                If (subDir13.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                    If subDir13.GetFiles.Length = 0 AndAlso subDir13.GetDirectories.Length = 0 Then
                                                                                                                                                        arr(r) = arr(r) + 1
                                                                                                                                                        DataGridView1.Rows.Add(total + arr(r), subDir13.Name, subDir13.FullName, subDir13.LastAccessTime, subDir13.CreationTime)
                                                                                                                                                    End If
                                                                                                                                                    i = i + 1
                                                                                                                                                    ProgressBar1.Value = i
                                                                                                                                                    ' Fifteen levels under the root is the limit,
                                                                                                                                                    ' matching the count for these roots.
                                                                                                                                                    For Each subDir14 In subDir13.GetDirectories
                                                                                                                                                        If (subDir14.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                            If subDir14.GetFiles.Length = 0 AndAlso subDir14.GetDirectories.Length = 0 Then
                                                                                                                                                                arr(r) = arr(r) + 1
                                                                                                                                                                DataGridView1.Rows.Add(total + arr(r), subDir14.Name, subDir14.FullName, subDir14.LastAccessTime, subDir14.CreationTime)
                                                                                                                                                            End If
                                                                                                                                                            i = i + 1
                                                                                                                                                            ' Level 15 is the deepest level examined. The bar
                                                                                                                                                            ' moves for it, and its children are listed only for
                                                                                                                                                            ' the emptiness test, never entered.
                                                                                                                                                            ProgressBar1.Value = i
                                                                                                                                                        End If
                                                                                                                                                    Next
                                                                                                                                                End If
                                                                                                                                            Next
                                                                                                                                        End If
                                                                                                                                    Next
                                                                                                                                End If
                                                                                                                            Next
                                                                                                                        End If
                                                                                                                    Next
                                                                                                                End If
                                                                                                            Next
                                                                                                        Catch ex As Exception
                                                                                                        End Try
                                                                                                    End If
                                                                                                Next
                                                                                            End If
                                                                                        Next
                                                                                    End If
                                                                                Next
                                                                            End If
                                                                        Next
                                                                    End If
                                                                Next
                                                            End If
                                                        Next
                                                    Catch ex As Exception
                                                    End Try
                                                End If
                                            Next

                                        Catch ex As Exception
                                        End Try
                                    End If
                                Next

                            Catch ex1 As Exception

                            End Try
                        End If
                    Next
                    ' total grows after each root so the next root's numbers continue. A root that
                    ' throws before reaching this line keeps its rows, but total is not increased
                    ' by arr(r).
                    total = total + arr(r)
                    ' Label3 shows the running number of empty folders after each root.
                    Label3.Text = String.Format("{0:N0}", total)
                    ' The loop colours rows 0 to total - 1, so after each root it also recolours
                    ' the rows of the roots before it. Example: after roots with 3 and then 2
                    ' empty folders, it colours rows 0 to 2, then rows 0 to 4.
                    For row = 0 To total - 1
                        DataGridView1.Rows(row).Cells(0).Style.BackColor = Color.Yellow
                    Next
                Catch ex As Exception
                End Try
            Next
            ' Arrow replaces the wait cursor that was set before the count and stayed on through
            ' both passes of this mode.
            Cursor = Cursors.Arrow
            PictureBox1.Visible = False
            TextBox1.Visible = False
            DataGridView1.Visible = True
            DataGridView1.Columns(3).DefaultCellStyle.Format = "dd-MM-yyyy"
            DataGridView1.Columns(4).DefaultCellStyle.Format = "dd-MM-yyyy"
            DataGridView1.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            DataGridView1.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            DataGridView1.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            With Me.DataGridView1.ColumnHeadersDefaultCellStyle
                .BackColor = Color.Navy
                .ForeColor = Color.White
                .Font = New Font(Me.DataGridView1.Font, FontStyle.Bold)
                .Alignment = DataGridViewContentAlignment.MiddleCenter
            End With

        ElseIf RadioButton5.Checked Then
            Button4.Enabled = False
            Button6.Enabled = False
            ' z holds the count for Label1 and for the bar's Maximum; it is assigned once, after
            ' the whole count.
            Dim z As Integer
            Dim row As Integer

            Select Case Module1.cc
                Case "it"
                    Me.TextBox1.Text = "Analisi driver " & x
                Case "en"
                    Me.TextBox1.Text = "Driver analysis " & x
            End Select
            Pausa.ShowDialog()
            Cursor = Cursors.WaitCursor
            Cursor.Position = New Point(intX / 2 - 100, intY / 2)
            ' This root is built by concatenation, so x must end with a backslash: "C:\" gives
            ' "C:\Windows".
            Dim SweeperWindows As New DirectoryInfo(x & "Windows")
            ' If the Windows folder cannot be listed, this Catch leaves nrDir unchanged, so z and
            ' Label1 show only what nrDir held before.
            Try
                For Each subDir0 In SweeperWindows.GetDirectories
                    ' WinSxS and CSC are dropped only directly under the Windows folder. The
                    ' search below applies the same names.
                    If (subDir0.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint AndAlso subDir0.Name <> "WinSxS" AndAlso subDir0.Name <> "CSC" Then
                        ' Level 1 under Windows is counted here, after WinSxS and CSC are dropped;
                        ' the Windows folder itself is not counted.
                        nrDir = nrDir + 1
                        ' Every level of this count has its own Try, so an unreadable folder costs
                        ' only its own subtree.
                        Try
                            For Each subDir In subDir0.GetDirectories
                                If (subDir.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                    nrDir = nrDir + 1
                                    Try
                                        For Each subDir2 In subDir.GetDirectories
                                            If (subDir2.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                nrDir = nrDir + 1
                                                Try
                                                    For Each subDir3 In subDir2.GetDirectories
                                                        If (subDir3.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint AndAlso _
                                                        (subDir3.Attributes And FileAttributes.NotContentIndexed) <> FileAttributes.NotContentIndexed Then
                                                            nrDir = nrDir + 1
                                                            Try
                                                                For Each subDir4 In subDir3.GetDirectories
                                                                    If (subDir4.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                        nrDir = nrDir + 1
                                                                        Try
                                                                            For Each subDir5 In subDir4.GetDirectories
                                                                                ' Ngc is dropped at level 6 under Windows, as in the
                                                                                ' search pass, so nothing is counted for that
                                                                                ' subtree.
                                                                                If (subDir5.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint AndAlso subDir5.Name <> "Ngc" Then
                                                                                    nrDir = nrDir + 1
                                                                                    Try
                                                                                        For Each subDir6 In subDir5.GetDirectories
                                                                                            If (subDir6.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                nrDir = nrDir + 1
                                                                                                Try
                                                                                                    For Each subDir7 In subDir6.GetDirectories
                                                                                                        If (subDir7.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                            nrDir = nrDir + 1
                                                                                                            Try
                                                                                                                For Each subDir8 In subDir7.GetDirectories
                                                                                                                    If (subDir8.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                        nrDir = nrDir + 1
                                                                                                                        Try
                                                                                                                            For Each subDir9 In subDir8.GetDirectories
                                                                                                                                If (subDir9.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                    nrDir = nrDir + 1
                                                                                                                                    Try
                                                                                                                                        For Each subDir10 In subDir9.GetDirectories
                                                                                                                                            If (subDir10.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                nrDir = nrDir + 1
                                                                                                                                                Try
                                                                                                                                                    For Each subDir11 In subDir10.GetDirectories
                                                                                                                                                        If (subDir11.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                            nrDir = nrDir + 1
                                                                                                                                                            Try
                                                                                                                                                                For Each subDir12 In subDir11.GetDirectories
                                                                                                                                                                    If (subDir12.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                                        nrDir = nrDir + 1
                                                                                                                                                                        Try
                                                                                                                                                                            For Each subDir13 In subDir12.GetDirectories
                                                                                                                                                                                If (subDir13.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                                                    nrDir = nrDir + 1
                                                                                                                                                                                    Try
                                                                                                                                                                                        ' The count stops 15 levels under the Windows
                                                                                                                                                                                        ' folder, as the search does.
                                                                                                                                                                                        For Each subDir14 In subDir13.GetDirectories
                                                                                                                                                                                            If (subDir14.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                                                                nrDir = nrDir + 1
                                                                                                                                                                                            End If
                                                                                                                                                                                        Next
                                                                                                                                                                                    Catch ex As Exception
                                                                                                                                                                                    End Try
                                                                                                                                                                                End If
                                                                                                                                                                            Next
                                                                                                                                                                        Catch ex As Exception
                                                                                                                                                                        End Try
                                                                                                                                                                    End If
                                                                                                                                                                Next
                                                                                                                                                            Catch ex As Exception
                                                                                                                                                            End Try
                                                                                                                                                        End If
                                                                                                                                                    Next
                                                                                                                                                Catch ex As Exception
                                                                                                                                                End Try
                                                                                                                                            End If
                                                                                                                                        Next
                                                                                                                                    Catch ex As Exception
                                                                                                                                    End Try
                                                                                                                                End If
                                                                                                                            Next
                                                                                                                        Catch ex As Exception
                                                                                                                        End Try
                                                                                                                    End If
                                                                                                                Next
                                                                                                            Catch ex As Exception
                                                                                                            End Try
                                                                                                        End If
                                                                                                    Next
                                                                                                Catch ex As Exception
                                                                                                End Try
                                                                                            End If
                                                                                        Next
                                                                                    Catch ex As Exception
                                                                                    End Try
                                                                                End If
                                                                            Next
                                                                        Catch ex As Exception
                                                                        End Try
                                                                    End If
                                                                Next
                                                            Catch ex As Exception
                                                            End Try
                                                        End If
                                                    Next
                                                Catch ex As Exception
                                                End Try
                                            End If
                                        Next
                                    Catch ex As Exception
                                    End Try
                                End If
                            Next

                        Catch ex As Exception
                        End Try
                    End If
                Next
            Catch ex As Exception
            End Try
            ' z freezes the count for Label1 and the progress bar maximum.
            z = nrDir
            ' Label1 shows z, which includes any nrDir left from an earlier scan.
            Label1.Text = String.Format("{0:N0}", z)
            Select Case Module1.cc
                Case "it"
                    Me.TextBox1.Text = "Ricerca cartelle vuote in " & x
                Case "en"
                    Me.TextBox1.Text = "Search for empty folders in " & x
            End Select
            Pausa.ShowDialog()
            ' The search below repeats the counting pass's filters at the same depths: WinSxS and
            ' CSC at the top, the non-indexed test at depth 4 and Ngc at depth 6. It also stops at
            ' the same 15 levels, so i stays within z while the tree is unchanged. Where the count
            ' has a Try and the search does not, the search visits fewer folders, never more. An
            ' overflow would end the whole pass through the outer Try.
            ProgressBar1.Maximum = z
            ' The bar appears already sized. As in the yellow-only mode, its Value is not reset
            ' first, so it can show an earlier position until the first folder sets Value to 1.
            ProgressBar1.Visible = True
            ' The wait cursor has been on since before the count. Setting it and the pointer again
            ' after the second Pausa keeps it in place for the search.
            Cursor = Cursors.WaitCursor
            Cursor.Position = New Point(intX / 2 - 100, intY / 2)
            ' k still holds CheckedListBox1.CheckedItems.Count from the loop at the top of the
            ' handler, so it is pinned to 1 before it indexes arr. One checked item would give 1
            ' anyway, but two would give arr(2), and eleven or more would index past arr(10).
            k = 1
            ' The same root as the count, so both passes cover the same folders.
            Dim Sweeper As New DirectoryInfo(x & "Windows")
            ' This outer Try is the only guard for the Windows folder's own listing. Its first six
            ' levels each have an inner Try as well.
            Try
                For Each subDir0 In Sweeper.GetDirectories
                    If (subDir0.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint AndAlso subDir0.Name <> "WinSxS" AndAlso subDir0.Name <> "CSC" Then
                        ' A failure here is caught only by the Try around the whole Windows walk,
                        ' so the rest of the search stops. Rows found so far stay, and total still
                        ' grows by arr(k) below.
                        If subDir0.GetFiles.Length = 0 AndAlso subDir0.GetDirectories.Length = 0 Then
                            ' arr(1) is 0 here and total is still 0 in this branch, so the first
                            ' empty folder under Windows is numbered 1.
                            arr(k) = arr(k) + 1
                            DataGridView1.Rows.Add(total + arr(k), subDir0.Name, subDir0.FullName, subDir0.LastAccessTime, subDir0.CreationTime)
                        End If
                        i = i + 1
                        ' If z is 0 because the count found nothing, the first assignment of Value
                        ' = 1 throws and the outer Try ends the search. The first top-level folder
                        ' may already have its row by then, and total still grows by arr(1) below.
                        ProgressBar1.Value = i
                        Try
                            ' Level 2 under Windows: an error while listing or testing these
                            ' folders or their subtrees, down to the next Try, is caught by the
                            ' Try just above and ends only the loop over subDir0's children.
                            For Each subDir In subDir0.GetDirectories
                                If (subDir.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                    If subDir.GetFiles.Length = 0 AndAlso subDir.GetDirectories.Length = 0 Then
                                        arr(k) = arr(k) + 1
                                        DataGridView1.Rows.Add(total + arr(k), subDir.Name, subDir.FullName, subDir.LastAccessTime, subDir.CreationTime)
                                    End If
                                    i = i + 1
                                    ProgressBar1.Value = i
                                    Try
                                        For Each subDir2 In subDir.GetDirectories
                                            If (subDir2.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                If subDir2.GetFiles.Length = 0 AndAlso subDir2.GetDirectories.Length = 0 Then
                                                    arr(k) = arr(k) + 1
                                                    DataGridView1.Rows.Add(total + arr(k), subDir2.Name, subDir2.FullName, subDir2.LastAccessTime, subDir2.CreationTime)
                                                End If
                                                i = i + 1
                                                ProgressBar1.Value = i
                                                Try
                                                    ' subDir3 is four levels under Windows. The next
                                                    ' test drops non-indexed folders there together with
                                                    ' their subtrees, at the same level as the count.
                                                    For Each subDir3 In subDir2.GetDirectories
                                                        If (subDir3.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint AndAlso _
                                                        (subDir3.Attributes And FileAttributes.NotContentIndexed) <> FileAttributes.NotContentIndexed Then
                                                            If subDir3.GetFiles.Length = 0 AndAlso subDir3.GetDirectories.Length = 0 Then
                                                                arr(k) = arr(k) + 1
                                                                DataGridView1.Rows.Add(total + arr(k), subDir3.Name, subDir3.FullName, subDir3.LastAccessTime, subDir3.CreationTime)
                                                            End If
                                                            i = i + 1
                                                            ProgressBar1.Value = i
                                                            Try
                                                                For Each subDir4 In subDir3.GetDirectories
                                                                    If (subDir4.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                        If subDir4.GetFiles.Length = 0 AndAlso subDir4.GetDirectories.Length = 0 Then
                                                                            arr(k) = arr(k) + 1
                                                                            DataGridView1.Rows.Add(total + arr(k), subDir4.Name, subDir4.FullName, subDir4.LastAccessTime, subDir4.CreationTime)
                                                                        End If
                                                                        i = i + 1
                                                                        ProgressBar1.Value = i
                                                                        Try
                                                                            For Each subDir5 In subDir4.GetDirectories
                                                                                If (subDir5.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint AndAlso subDir5.Name <> "Ngc" Then
                                                                                    If subDir5.GetFiles.Length = 0 AndAlso subDir5.GetDirectories.Length = 0 Then
                                                                                        arr(k) = arr(k) + 1
                                                                                        DataGridView1.Rows.Add(total + arr(k), subDir5.Name, subDir5.FullName, subDir5.LastAccessTime, subDir5.CreationTime)
                                                                                    End If
                                                                                    i = i + 1
                                                                                    ProgressBar1.Value = i
                                                                                    ' Levels 7 to 15 under the Windows folder have no
                                                                                    ' Try of their own. An error there is caught by the
                                                                                    ' Try around subDir4's children, so the remaining
                                                                                    ' siblings of the current subDir5 go unsearched. The
                                                                                    ' counting pass guards each level separately, so it
                                                                                    ' may have counted folders that are never searched.
                                                                                    For Each subDir6 In subDir5.GetDirectories
                                                                                        If (subDir6.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                            If subDir6.GetFiles.Length = 0 AndAlso subDir6.GetDirectories.Length = 0 Then
                                                                                                arr(k) = arr(k) + 1
                                                                                                DataGridView1.Rows.Add(total + arr(k), subDir6.Name, subDir6.FullName, subDir6.LastAccessTime, subDir6.CreationTime)
                                                                                            End If
                                                                                            i = i + 1
                                                                                            ProgressBar1.Value = i
                                                                                            For Each subDir7 In subDir6.GetDirectories
                                                                                                If (subDir7.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                    If subDir7.GetFiles.Length = 0 AndAlso subDir7.GetDirectories.Length = 0 Then
                                                                                                        arr(k) = arr(k) + 1
                                                                                                        DataGridView1.Rows.Add(total + arr(k), subDir7.Name, subDir7.FullName, subDir7.LastAccessTime, subDir7.CreationTime)
                                                                                                    End If
                                                                                                    i = i + 1
                                                                                                    ProgressBar1.Value = i
                                                                                                    For Each subDir8 In subDir7.GetDirectories
                                                                                                        If (subDir8.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                            If subDir8.GetFiles.Length = 0 AndAlso subDir8.GetDirectories.Length = 0 Then
                                                                                                                arr(k) = arr(k) + 1
                                                                                                                DataGridView1.Rows.Add(total + arr(k), subDir8.Name, subDir8.FullName, subDir8.LastAccessTime, subDir8.CreationTime)
                                                                                                            End If
                                                                                                            i = i + 1
                                                                                                            ProgressBar1.Value = i
                                                                                                            For Each subDir9 In subDir8.GetDirectories
                                                                                                                If (subDir9.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                    If subDir9.GetFiles.Length = 0 AndAlso subDir9.GetDirectories.Length = 0 Then
                                                                                                                        arr(k) = arr(k) + 1
                                                                                                                        DataGridView1.Rows.Add(total + arr(k), subDir9.Name, subDir9.FullName, subDir9.LastAccessTime, subDir9.CreationTime)
                                                                                                                    End If
                                                                                                                    i = i + 1
                                                                                                                    ProgressBar1.Value = i
                                                                                                                    For Each subDir10 In subDir9.GetDirectories
                                                                                                                        If (subDir10.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                            If subDir10.GetFiles.Length = 0 AndAlso subDir10.GetDirectories.Length = 0 Then
                                                                                                                                arr(k) = arr(k) + 1
                                                                                                                                DataGridView1.Rows.Add(total + arr(k), subDir10.Name, subDir10.FullName, subDir10.LastAccessTime, subDir10.CreationTime)
                                                                                                                            End If
                                                                                                                            i = i + 1
                                                                                                                            ProgressBar1.Value = i
                                                                                                                            For Each subDir11 In subDir10.GetDirectories
                                                                                                                                If (subDir11.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                    If subDir11.GetFiles.Length = 0 AndAlso subDir11.GetDirectories.Length = 0 Then
                                                                                                                                        arr(k) = arr(k) + 1
                                                                                                                                        DataGridView1.Rows.Add(total + arr(k), subDir11.Name, subDir11.FullName, subDir11.LastAccessTime, subDir11.CreationTime)
                                                                                                                                    End If
                                                                                                                                    i = i + 1
                                                                                                                                    ProgressBar1.Value = i
                                                                                                                                    For Each subDir12 In subDir11.GetDirectories
                                                                                                                                        If (subDir12.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                            If subDir12.GetFiles.Length = 0 AndAlso subDir12.GetDirectories.Length = 0 Then
                                                                                                                                                arr(k) = arr(k) + 1
                                                                                                                                                DataGridView1.Rows.Add(total + arr(k), subDir12.Name, subDir12.FullName, subDir12.LastAccessTime, subDir12.CreationTime)
                                                                                                                                            End If
                                                                                                                                            i = i + 1
                                                                                                                                            ProgressBar1.Value = i
                                                                                                                                            For Each subDir13 In subDir12.GetDirectories
                                                                                                                                                If (subDir13.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                    If subDir13.GetFiles.Length = 0 AndAlso subDir13.GetDirectories.Length = 0 Then
                                                                                                                                                        arr(k) = arr(k) + 1
                                                                                                                                                        DataGridView1.Rows.Add(total + arr(k), subDir13.Name, subDir13.FullName, subDir13.LastAccessTime, subDir13.CreationTime)
                                                                                                                                                    End If
                                                                                                                                                    i = i + 1
                                                                                                                                                    ProgressBar1.Value = i
                                                                                                                                                    ' This is the last level searched under the Windows
                                                                                                                                                    ' folder. Deeper empty folders are not listed.
                                                                                                                                                    For Each subDir14 In subDir13.GetDirectories
                                                                                                                                                        If (subDir14.Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                                                                                                                                                            If subDir14.GetFiles.Length = 0 AndAlso subDir14.GetDirectories.Length = 0 Then
                                                                                                                                                                arr(k) = arr(k) + 1
                                                                                                                                                                DataGridView1.Rows.Add(total + arr(k), subDir14.Name, subDir14.FullName, subDir14.LastAccessTime, subDir14.CreationTime)
                                                                                                                                                            End If
                                                                                                                                                            ' Level 15 under Windows is the last level examined;
                                                                                                                                                            ' the bar still moves for it, but its children are
                                                                                                                                                            ' never entered.
                                                                                                                                                            i = i + 1
                                                                                                                                                            ProgressBar1.Value = i
                                                                                                                                                        End If
                                                                                                                                                    Next
                                                                                                                                                End If
                                                                                                                                            Next
                                                                                                                                        End If
                                                                                                                                    Next
                                                                                                                                End If
                                                                                                                            Next
                                                                                                                        End If
                                                                                                                    Next
                                                                                                                End If
                                                                                                            Next
                                                                                                        End If
                                                                                                    Next
                                                                                                End If
                                                                                            Next
                                                                                        End If
                                                                                    Next
                                                                                End If
                                                                            Next
                                                                        Catch ex As Exception
                                                                        End Try
                                                                    End If
                                                                Next
                                                            Catch ex As Exception
                                                            End Try
                                                        End If
                                                    Next

                                                Catch ex As Exception

                                                End Try
                                            End If
                                        Next
                                    Catch ex As Exception
                                    End Try
                                End If
                            Next
                        Catch ex As Exception
                        End Try
                    End If
                Next
            Catch ex As Exception
            End Try
            ' Only arr(1) is used in this mode, so total ends equal to the number of rows this
            ' scan added.
            total = total + arr(k)
            ' With an empty red group the range is 0 To -1 and nothing is coloured. Otherwise rows
            ' 0 to total - 1 turn red, and those are this scan's rows when the grid started empty.
            For row = 0 To total - 1
                DataGridView1.Rows(row).Cells(0).Style.BackColor = Color.Red
            Next
            ' Label3 is set only once, after colouring, because no other group follows in this
            ' mode.
            Label3.Text = String.Format("{0:N0}", total)
            ' Arrow replaces the wait cursor that stayed on through both passes of this mode.
            Cursor = Cursors.Arrow
            PictureBox1.Visible = False
            TextBox1.Visible = False
            DataGridView1.Visible = True
            DataGridView1.Columns(3).DefaultCellStyle.Format = "dd-MM-yyyy"
            DataGridView1.Columns(4).DefaultCellStyle.Format = "dd-MM-yyyy"
            DataGridView1.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            DataGridView1.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            DataGridView1.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            With Me.DataGridView1.ColumnHeadersDefaultCellStyle
                .BackColor = Color.Navy
                .ForeColor = Color.White
                .Font = New Font(Me.DataGridView1.Font, FontStyle.Bold)
                .Alignment = DataGridViewContentAlignment.MiddleCenter
            End With

        End If

    End Sub


End Class
