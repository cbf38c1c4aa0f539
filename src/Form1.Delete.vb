Imports System.Diagnostics
Imports System.Security
Imports System.IO
Imports System.Runtime.InteropServices

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes the folders whose grid rows are selected, sending each to the Recycle Bin. The path
    ''' is taken from column 2 of each row. Only the "it" and "en" values of cc lead to a prompt or
    ''' a deletion. At the end the running total in c and the line count in lineeTB are updated; the
    ''' save and restore menus read lineeTB.
    ''' </summary>
    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click ' DELETE
        ' ndeleted starts as the number of selected rows and loses one for each folder that cannot
        ' be deleted, so it ends as the count of folders actually removed.
        Dim nrigs As Integer = DataGridView1.RowCount, ndeleted As Integer = 0

        ' First pass over the grid only counts the selection. The rows are not changed until the
        ' user confirms.
        For i = 0 To nrigs - 1 : If DataGridView1.Rows(i).Selected = True Then ndeleted = ndeleted + 1
        Next
        ' ********  messaggio di selezione riga  ************************************
        Select Case cc
            Case "it"
                If ndeleted > 0 Then
                    ' The question is asked only when at least one row is selected. With no
                    ' selection, the Else branch shows an error and leaves before any counter is
                    ' touched.
                    Select Case MessageBox.Show("Confermi eliminazione cartelle selezionate?", "ELIMINA CARTELLE", _
                                                    MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        Case Windows.Forms.DialogResult.Yes
                            ' Walks the rows from the last index down to 0. Removing row k then
                            ' shifts only rows above k, which were already visited, so no selected
                            ' row is skipped.
                            Do While nrigs <> 0
                                nrigs = nrigs - 1
                                If DataGridView1.Rows(nrigs).Selected = True Then ' Cancella le directory selezionate

                                    ' ********* Deleting directories *************************** 
                                    Try
                                        ' Italian mode passes UIOption.AllDialogs, so Windows may
                                        ' show its own progress and confirmation dialogs. If the
                                        ' user cancels one, DeleteDirectory throws, and the Catch
                                        ' counts that folder as not deleted.
                                        My.Computer.FileSystem.DeleteDirectory(DataGridView1.Rows(nrigs). _
                                                                               Cells(2).Value.ToString, FileIO.UIOption.AllDialogs, _
                                                                               FileIO.RecycleOption.SendToRecycleBin)
                                    Catch ex As Exception
                                        ' On failure the row stays in the grid and its path is not
                                        ' logged, so TextBox2 lists only folders that really went
                                        ' to the Recycle Bin.
                                        MsgBox("Non Cancellabile. Ok per continuare")
                                        ndeleted = ndeleted - 1
                                        Continue Do
                                    End Try
                                    ' Each logged path ends with vbCrLf, so TextBox2.Lines always
                                    ' has one more entry than there are paths: an empty last line.
                                    ' That is why lineeTB - 1 is the number of logged paths.
                                    TextBox2.AppendText(DataGridView1.Rows(nrigs).Cells(2).Value.ToString & vbCrLf)
                                    DataGridView1.Rows.Remove(DataGridView1.Rows(nrigs))

                                End If
                            Loop
                        ' Answering No discards the count so that c below is not increased.
                        Case Else
                            ndeleted = 0
                    End Select
                Else
                    MessageBox.Show("non hai selezionato alcuna riga!", "SELEZIONE RIGHE", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                ' Updates the class-level md. Label3 shows one less than the grid's row count;
                ' with 4 rows left it shows 3.
                md = DataGridView1.Rows.Count
                Label3.Text = String.Format("{0:N0}", md - 1)
            ' Same flow as the Italian branch, except that UIOption.OnlyErrorDialogs lets Windows
            ' show only error dialogs during the deletion.
            Case "en"
                If ndeleted > 0 Then
                    Select Case MessageBox.Show("Confirms deleting selected folders?", "DELETE FOLDERS", _
                                                    MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        Case Windows.Forms.DialogResult.Yes
                            Do While nrigs <> 0
                                nrigs = nrigs - 1
                                If DataGridView1.Rows(nrigs).Selected = True Then ' Cancella le directory selezionate

                                    ' ********* Deleting directories *************************** 
                                    Try
                                        My.Computer.FileSystem.DeleteDirectory(DataGridView1.Rows(nrigs). _
                                                                               Cells(2).Value.ToString, FileIO.UIOption.OnlyErrorDialogs, _
                                                                               FileIO.RecycleOption.SendToRecycleBin)
                                    Catch ex As Exception
                                        MsgBox("Can not be eliminated. Ok to continue.")
                                        ndeleted = ndeleted - 1
                                        Continue Do
                                    End Try
                                    TextBox2.AppendText(DataGridView1.Rows(nrigs).Cells(2).Value.ToString & vbCrLf)
                                    DataGridView1.Rows.Remove(DataGridView1.Rows(nrigs))

                                End If
                            Loop
                        Case Else
                            ndeleted = 0
                    End Select
                Else
                    MessageBox.Show("No items selected!", "SELECT ITEMS", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                md = DataGridView1.Rows.Count
                Label3.Text = String.Format("{0:N0}", md - 1)
        End Select

        ' c accumulates across runs of this button and is never reset by Reset_Click. Label7
        ' therefore shows the total for the session, not for this click.
        c = c + ndeleted
        Label7.Text = String.Format("{0:N0}", c)
        ' Stores the number of lines in TextBox2, the empty trailing one included. The Excel
        ' export and restore menus use lineeTB - 1 rows and read the lines in reverse, so the
        ' latest deletion comes first.
        lineeTB = TextBox2.Lines.Count
    End Sub ' pulsante delete selezionate =============================================

    ''' <summary>
    ''' Deletes folders older than nrMesi months whose value in column 3 equals the one in column 4.
    ''' Rows that fail either test, or whose folder cannot be removed, stay in the grid.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Dim nrigs As Integer = DataGridView1.RowCount, ndeleted As Integer = 0,
        OADate As Double, dateC As Date, oggi As Date = Date.Now

        OADate = oggi.ToOADate
        ' Starting from RowCount - 1 and decrementing before each use means the first row visited
        ' is RowCount - 2. The row at index RowCount - 1 is never examined; with 5 rows, indices
        ' 3, 2, 1 and 0 are checked.
        nrigs = nrigs - 1

        Cursor = Cursors.WaitCursor
        ' Moves the mouse pointer to half of intX minus 100, by half of intY. The divisions yield
        ' Doubles, which are converted implicitly to the Integer arguments of Point.
        Cursor.Position = New Point((intX / 2) - 100, intY / 2)

        Select Case cc
            Case "it"
                ' The notice is informational only. The actual threshold is applied in the loop
                ' below, using nrMesi * 30 days.
                MsgBox("Le cartelle vuote con data di creazione anteriore di " & nrMesi & _
                       " mesi a partire da oggi non saranno rimosse. Questo parametro può essere modificato da Menu (Opzioni => numero mesi)", MsgBoxStyle.Information, "Delete Empty Folder")
            Case "en"
                MsgBox("Empty folders with creation date of " & nrMesi & " months from now ago will not be removed." &
                       " This parameter can be changed by menu (Options => numbers of months)", MsgBoxStyle.Information,
                       "Delete Empty Folder")
        End Select

        Select Case cc
            Case "it"
                If MessageBox.Show("Confermi eliminazione cartelle inattive?", "ELIMINA CARTELLE INATTIVE", _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then


                    Do While nrigs <> 0 ' rimuove alcune cartelle dalla lista da vedere prima di cancellare e metterle nel cestino
                        nrigs = nrigs - 1
                        ' The cell value is converted implicitly to Date, so a cell that is empty
                        ' or not a date makes this line throw.
                        dateC = DataGridView1.Rows(nrigs).Cells(3).Value ' accede al valore della data di creazione della 4a colonna, la converte in Date
                        Dim OADATE1 As Double
                        OADATE1 = dateC.ToOADate
                        dateC = DataGridView1.Rows(nrigs).Cells(4).Value
                        ' ToOADate gives days as a Double, so the subtraction is the age in days,
                        ' fractions included. With nrMesi = 6 the limit is 180 days: a folder
                        ' created 200 days ago qualifies only if columns 3 and 4 hold exactly the
                        ' same date and time.
                        If dateC.ToOADate = OADATE1 AndAlso (OADate - OADATE1 > nrMesi * 30) Then ' data antecedente a nrMesi mesi

                            Try
                                My.Computer.FileSystem.DeleteDirectory(DataGridView1.Rows(nrigs).Cells(2).Value. _
                                                                       ToString, FileIO.UIOption.OnlyErrorDialogs, _
                                                                       FileIO.RecycleOption.SendToRecycleBin)
                            Catch ex As Exception
                                MsgBox("Non cancellabile. Ok per continuare")
                                Continue Do
                            End Try

                            TextBox2.AppendText(DataGridView1.Rows(nrigs).Cells(2).Value.ToString & vbCrLf)
                            DataGridView1.Rows.Remove(DataGridView1.Rows(nrigs))
                            ndeleted = ndeleted + 1
                        End If
                    Loop
                    ' This local md hides the class-level md that Button5_Click updates, so that
                    ' field keeps its earlier value here.
                    Dim md As Integer = DataGridView1.Rows.Count
                    Label3.Text = String.Format("{0:N0}", md - 1)

                    ' Unlike Button5_Click, Label7 shows only this run's count, and c is not
                    ' changed.
                    Label7.Text = String.Format("{0:N0}", ndeleted)
                    If ndeleted = 0 Then : MessageBox.Show("Nessuna cartella da eliminare", "ELIMINAZIONE CARTELLE", _
                                                           MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If

            Case "en"
                If MessageBox.Show("Confirms deleting inactive folders?", "DELETING INACTIVE FOLDERS", _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then


                    Do While nrigs <> 0 ' rimuove alcune cartelle dalla lista da vedere prima di cancellare e metterle nel cestino
                        nrigs = nrigs - 1
                        dateC = DataGridView1.Rows(nrigs).Cells(3).Value ' accede al valore della data di creazione della 4a colonna, la converte in Date
                        Dim OADATE1 As Double
                        OADATE1 = dateC.ToOADate
                        dateC = DataGridView1.Rows(nrigs).Cells(4).Value
                        If dateC.ToOADate = OADATE1 AndAlso (OADate - OADATE1 > nrMesi * 30) Then ' data antecedente a nrMesi mesi

                            Try
                                My.Computer.FileSystem.DeleteDirectory(DataGridView1.Rows(nrigs).Cells(2).Value. _
                                                                       ToString, FileIO.UIOption.OnlyErrorDialogs, _
                                                                       FileIO.RecycleOption.SendToRecycleBin)
                            Catch ex As Exception
                                MsgBox("Can not be eliminated. Ok to continu")
                                Continue Do
                            End Try

                            TextBox2.AppendText(DataGridView1.Rows(nrigs).Cells(2).Value.ToString & vbCrLf)
                            DataGridView1.Rows.Remove(DataGridView1.Rows(nrigs))
                            ndeleted = ndeleted + 1
                        End If
                    Loop
                    Dim md As Integer = DataGridView1.Rows.Count
                    Label3.Text = String.Format("{0:N0}", md - 1)

                    Label7.Text = String.Format("{0:N0}", ndeleted)
                    If ndeleted = 0 Then : MessageBox.Show("No folders to eliminate", "DELETE FOLDERS", _
                                                           MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
        End Select

        Cursor = Cursors.Arrow
        lineeTB = TextBox2.Lines.Count
    End Sub

    ''' <summary>
    ''' Removes every listed folder whose creation date in column 3 is older than the months set in
    ''' NumericUpDown1. There is no comparison with column 4, unlike Button3_Click.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click ' DELETING OLD DIRS
        ' The month count is turned into days at 30 days per month; a value of 3 gives maxgg = 90.
        ' The Decimal from NumericUpDown1 is converted implicitly to Integer.
        Dim nrigs As Integer = DataGridView1.RowCount, ndeleted As Integer = 0, maxgg As Integer = NumericUpDown1.Value * 30,
            dataC As Date, OADate As Double, oggi As Date = Date.Now

        OADate = oggi.ToOADate ' Converte oggi in OADATE
        nrigs = nrigs - 1

        Cursor = Cursors.WaitCursor
        Cursor.Position = New Point((intX / 2) - 100, intY / 2)

        Select Case cc
            Case "it"
                If MessageBox.Show("Confermi eliminazione cartelle inattive?", "ELIMINA CARTELLE INATTIVE", _
                                       MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then


                    Do While nrigs <> 0 ' rimuove alcune cartelle dalla lista da vedere prima di cancellare e metterle nel cestino

                        nrigs = nrigs - 1

                        dataC = DataGridView1.Rows(nrigs).Cells(3).Value ' accede al valore della data di creazione della 4a colonna, la converte in Date
                        Dim OADATE1 As Double
                        OADATE1 = dataC.ToOADate
                        ' A folder created 100 days ago, with maxgg = 90, gives 100 > 90 and is
                        ' deleted. One created exactly 90 days ago is kept, because the test is
                        ' strict.
                        If OADate - OADATE1 > maxgg Then
                            Try
                                My.Computer.FileSystem.DeleteDirectory(DataGridView1.Rows(nrigs).Cells(2).Value. _
                                                                       ToString, FileIO.UIOption.OnlyErrorDialogs, _
                                                                       FileIO.RecycleOption.SendToRecycleBin)
                            Catch ex As Exception
                                MsgBox("Non cancellabile. Ok per continuare")
                                Continue Do
                            End Try

                            TextBox2.AppendText(DataGridView1.Rows(nrigs).Cells(2).Value.ToString & vbCrLf)
                            DataGridView1.Rows.Remove(DataGridView1.Rows(nrigs))
                            ndeleted = ndeleted + 1

                        End If
                    Loop
                    ' Rows whose deletion failed are still counted here, since only successful
                    ' deletions remove their row.
                    Dim md As Integer = DataGridView1.Rows.Count
                    Label3.Text = String.Format("{0:N0}", md - 1)


                    Label7.Text = String.Format("{0:N0}", ndeleted)
                    If ndeleted = 0 Then : MessageBox.Show("Nessuna cartella da eliminare", "ELIMINAZIONE CARTELLE", _
                                                           MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            Case "en"
                If MessageBox.Show("Confirms deleting old empty folders?", "DELETING INACTIVE FOLDERS", _
                                       MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then


                    Do While nrigs <> 0 ' rimuove alcune cartelle dalla lista da vedere prima di cancellare e metterle nel cestino

                        nrigs = nrigs - 1

                        dataC = DataGridView1.Rows(nrigs).Cells(3).Value ' accede al valore della data di creazione della 4a colonna, la converte in Date
                        Dim OADATE1 As Double
                        OADATE1 = dataC.ToOADate
                        If OADate - OADATE1 > maxgg Then
                            Try
                                My.Computer.FileSystem.DeleteDirectory(DataGridView1.Rows(nrigs).Cells(2).Value. _
                                                                       ToString, FileIO.UIOption.OnlyErrorDialogs, _
                                                                       FileIO.RecycleOption.SendToRecycleBin)
                            Catch ex As Exception
                                MsgBox("Can not be eliminated. Ok to continu")
                                Continue Do
                            End Try

                            TextBox2.AppendText(DataGridView1.Rows(nrigs).Cells(2).Value.ToString & vbCrLf)
                            DataGridView1.Rows.Remove(DataGridView1.Rows(nrigs))
                            ndeleted = ndeleted + 1

                        End If
                    Loop
                    Dim md As Integer = DataGridView1.Rows.Count
                    Label3.Text = String.Format("{0:N0}", md - 1)


                    Label7.Text = String.Format("{0:N0}", ndeleted)
                    If ndeleted = 0 Then : MessageBox.Show("No folders to eliminate", "DELETE FOLDERS", _
                                                           MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
        End Select

        Cursor = Cursors.Arrow
        lineeTB = TextBox2.Lines.Count

    End Sub

    ''' <summary>
    ''' Tries to delete the folder of every row visited, from index RowCount - 2 down to 0,
    ''' regardless of dates or selection. The Italian branch uses AllDialogs and the English one
    ''' OnlyErrorDialogs.
    ''' </summary>
    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click ' ****************  Cancella tutte le cartelle vuote  ==================
        Dim nrigs As Integer = DataGridView1.RowCount, ndeleted As Integer = 0

        Cursor = Cursors.WaitCursor

        Select Case cc
            Case "it"
                Try
                    If MessageBox.Show("Confermi eliminazione di tutte le cartelle?", "ELIMINA CARTELLE", _
                                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

                        nrigs = nrigs - 1
                        ' As in the other buttons, the row at index RowCount - 1 is never visited,
                        ' so at least one row remains in the grid afterwards.
                        Do While nrigs <> 0 ' rimuove tutte le cartelle dalla lista delle cartelle

                            nrigs = nrigs - 1

                            ' ********* Deleting directories *************************** 
                            Try
                                ' A failure here is caught by the inner Try, which skips the row.
                                ' The outer Try only sees exceptions from the prompt, the logging
                                ' or the row removal.
                                My.Computer.FileSystem.DeleteDirectory(DataGridView1.Rows(nrigs).Cells(2).Value. _
                                                                       ToString, FileIO.UIOption.AllDialogs, _
                                                                       FileIO.RecycleOption.SendToRecycleBin)


                            Catch ex As Exception
                                MsgBox("Cartella non rimovibile. Ok per continuare")
                                Continue Do
                            End Try

                            TextBox2.AppendText(DataGridView1.Rows(nrigs).Cells(2).Value.ToString & vbCrLf)

                            DataGridView1.Rows.Remove(DataGridView1.Rows(nrigs))
                            ndeleted = ndeleted + 1
                        Loop
                        Dim md As Integer = DataGridView1.Rows.Count
                        Label3.Text = String.Format("{0:N0}", md - 1)

                        Label7.Text = String.Format("{0:N0}", ndeleted)
                        ' md = 1 means that every visited row was removed. If any folder could not
                        ' be deleted, more rows remain and the completion message is not shown.
                        If md = 1 Then MessageBox.Show("Sono state eliminate tutte le cartelle vuote nei driver selezionati", "ELIMINAZIONE CARTELLE", _
                                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Catch ex As Exception
                    ' DataGridViewRow.ToString returns a row description with its index, not the
                    ' folder path held in column 2.
                    MsgBox("Impossibile cancellare la dir con acesso protetto" & DataGridView1.Rows(nrigs).ToString)
                End Try
            Case "en"
                If MessageBox.Show("confirms deleting of all folders?", "DELETING FOLDERS", _
                                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

                    nrigs = nrigs - 1
                    Do While nrigs <> 0 ' rimuove tutte le cartelle dalla lista delle cartelle

                        nrigs = nrigs - 1

                        ' ********* Deleting directories *************************** 
                        Try
                            My.Computer.FileSystem.DeleteDirectory(DataGridView1.Rows(nrigs).Cells(2).Value. _
                                                                   ToString, FileIO.UIOption.OnlyErrorDialogs, _
                                                                   FileIO.RecycleOption.SendToRecycleBin)
                        Catch ex As Exception
                            MsgBox("Can not be eliminated. Ok to continu")
                            Continue Do
                        End Try

                        TextBox2.AppendText(DataGridView1.Rows(nrigs).Cells(2).Value.ToString & vbCrLf)

                        DataGridView1.Rows.Remove(DataGridView1.Rows(nrigs))
                        ndeleted = ndeleted + 1
                    Loop
                    Dim md As Integer = DataGridView1.Rows.Count
                    Label3.Text = String.Format("{0:N0}", md - 1)

                    Label7.Text = String.Format("{0:N0}", ndeleted)
                    If md = 1 Then MessageBox.Show("All empty folders on the selected driver has been eliminated", _
                                    "DELETE FOLDERS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
        End Select

        Cursor = Cursors.Arrow
        lineeTB = TextBox2.Lines.Count

    End Sub ' cancella tutte le cartelle vuote del disco selezionato ================

    ''' <summary>
    ''' Downloads a version text file to the temp folder and compares its first line with VersInst.
    ''' If they differ and the user agrees, it downloads an installer into DirPath\Downloads and
    ''' starts it.
    ''' </summary>
    Private Sub AggiornamentiToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AggiornamentiToolStripMenuItem.Click
        Dim webCli As New System.Net.WebClient
        Dim vers_NEW As String
        Try
            ' Path.GetTempPath returns a path ending with a separator, so plain concatenation
            ' forms a valid file name. Any download error is shown and ends the method before the
            ' file is read.
            webCli.DownloadFile("http://updates.example/app/VersDEF.txt", Path.GetTempPath() & "VersDEF.txt")
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try
        Using read As TextReader = File.OpenText(Path.GetTempPath() & "VersDEF.txt")
            ' Only the first line is used. The comparison is an exact string match, so any
            ' difference, including whitespace, counts as a new version.
            vers_NEW = read.ReadLine
        End Using
        If vers_NEW = VersInst Then
            Select Case cc
                Case "it" : MsgBox("Sei aggiornato all'ultima versione disponibile " & vers_NEW)
                Case "en" : MsgBox("You are upgraded to the latest version " & vers_NEW)
            End Select
            Exit Sub
        Else

            Select Case cc
                Case "it"
                    If MessageBox.Show("E' disponibile una nuova versione aggiornata " & vbCr & vbCr & "Versione attuale  " & VersInst & _
                                       "   Nuova versione: " & vers_NEW &
                                       vbCr & vbCr & "Vuoi installare la nuova versione?",
                                       "AGGIORNAMENTO VERSIONE", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
                Case "en"
                    If MessageBox.Show("E' disponibile una nuova versione aggiornata " & vbCr & vbCr & "Versione attuale  " & VersInst & _
                                        "   Nuova versione: " & vers_NEW &
                                        vbCr & vbCr & "Vuoi installare la nuova versione?   Install new version?",
                                        "UPGRADE VERSION", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
            End Select

            ' Windows accepts both "/" and "\" as separators, so this target and the path given to
            ' Process.Start on the next line name the same file.
            webCli.DownloadFile("http://updates.example/app/DEFup.exe", DirPath & "/Downloads/DEFup.exe")

            Process.Start(DirPath & "\Downloads\DEFup.exe")

        End If
    End Sub 'AggiornamentiToolStripMenuItem_Click

    ''' <summary>
    ''' Makes the list behave as single-choice. Checking one item unchecks all the others.
    ''' </summary>
    Private Sub CheckedListBox1_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles CheckedListBox1.ItemCheck
        If e.NewValue = CheckState.Checked Then
            For n As Integer = 0 To CheckedListBox1.Items.Count - 1
                ' Each SetItemChecked raises ItemCheck again, but with NewValue Unchecked. Those
                ' nested calls skip the loop, so there is no recursion.
                If Not n = e.Index Then CheckedListBox1.SetItemChecked(n, False)
            Next
        End If
    End Sub ' possibilita di selezionare un solo driver

    ''' <summary>
    ''' Returns the form to its starting state. It clears the grid, the labels, the progress bar and
    ''' the deletion log, but not the running total c.
    ''' </summary>
    Private Sub Reset_Click(sender As System.Object, e As System.EventArgs) Handles Reset.Click
        DataGridView1.Rows.Clear()
        DataGridView1.Visible = False
        RadioButton3.Checked = True
        ProgressBar1.Value = 0
        ProgressBar1.Visible = False
        PictureBox1.Visible = True
        PictureBox2.Visible = False
        Button4.Enabled = True
        Button6.Enabled = True
        Label1.Text = ""
        Label3.Text = ""
        Label7.Text = ""
        nrDir = 0
        TextBox1.Visible = True
        TextBox2.Text = ""
        ' With lineeTB at 0, the restore menu treats the session as having deleted nothing and
        ' offers the workbook saved earlier instead.
        lineeTB = 0
        ' Assumes CheckedListBox1 has at least one item; index 0 on an empty list throws
        ' ArgumentOutOfRangeException.
        CheckedListBox1.SetItemChecked(0, False)
        '**************************************************************
        Select Case cc
            Case "it"
                TextBox1.Text = "Seleziona il driver o disco rigido...."
            Case "en"
                TextBox1.Text = "Select driver or hard disk...."
        End Select
        ' ShowDialog is modal, so Reset_Click returns only after Pausa is closed.
        Pausa.ShowDialog()

    End Sub

    Private Sub GuidaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles GuidaToolStripMenuItem.Click
        Guide.ShowDialog()
    End Sub '============ GUIDE ==============

    ''' <summary>
    ''' Opens the folder in Explorer. It uses CurrentRow, the row holding the current cell, not
    ''' necessarily the row under the pointer.
    ''' </summary>
    Private Sub DataGridView1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDoubleClick
        Dim dirself As String = DataGridView1.CurrentRow.Cells(2).Value
        ' The path is wrapped in quotes so that a folder name with spaces reaches explorer.exe as
        ' one argument.
        Process.Start("explorer.exe", ControlChars.Quote & dirself & ControlChars.Quote)
    End Sub 'apri la directory con doppio click su nome della cartella

    ''' <summary>
    ''' Writes the grid to a new Excel workbook through late-bound COM automation. Columns A to E
    ''' receive grid cells 0 to 4 under a header row, and the file is saved as
    ''' Documents\CartVuote.xlsx under DirPath.
    ''' </summary>
    Private Sub SalvaListaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SalvaListaToolStripMenuItem.Click ' SAlva la lista delle cartelle in Excel ( visibile e nascosto)

        Cursor = Cursors.WaitCursor

        ' ******************************* Compila file excel
        Dim x As Integer
        ' CreateObject needs Excel to be installed. The excel, wb and ws fields are shared with
        ' the menu methods that export and restore the deletion list.
        excel = CreateObject("Excel.Application")
        wb = excel.Workbooks.Add
        ws = wb.Worksheets(1)
        ws.Range("A1").Value = "Pos"
        ws.Range("B1").Value = "  Nome   "
        ws.Range("C1").Value = " Percorso "
        ws.Range("D1").Value = " Data Creazione"
        ws.Range("E1").Value = " Ultimo accesso "

        ' The last grid row is left out, as in the delete buttons. With 4 rows, nDirTot = 3 and
        ' grid rows 0 to 2 go to sheet rows 2 to 4.
        nDirTot = DataGridView1.Rows.Count - 1
        For r = 1 To nDirTot
            For x = 0 To 4
                ' Sheet rows and columns are 1-based and start below the header, hence r + 1 and x
                ' + 1 against the 0-based grid indices.
                ws.Cells(r + 1, x + 1) = DataGridView1.Rows(r - 1).Cells(x).Value
            Next
        Next
        excel.DisplayAlerts = False ' serve per non chiedere la conferma
        wb.SaveAs(DirPath & "\Documents\CartVuote.xlsx")

        excel.DisplayAlerts = True

        Cursor = Cursors.Arrow

        ' The message is in Italian whatever the value of cc.
        MsgBox("La lista delle cartelle vuote è stata salvata in Documenti")

        ' Quit closes the Excel instance started above; the workbook was saved just before this
        ' call.
        excel.Quit()
    End Sub 'SAVE LIST OF DIRECTORY

End Class
