' Handlers for the main form's menus and its button. Two handlers work with the folder list kept
' in TextBox2: one exports it to CartEliminate.xlsx in the Documents folder under DirPath, and the
' other creates each listed folder again from that workbook. Both depend on the shared line count
' lineeTB, with C1 holding the entry count and column B holding the paths. Other handlers save the
' language code cc to Lingua.dat and restart, create a system restore point through WMI, and
' prompt for nrMesi. Every message is chosen by cc.
Imports Microsoft.Office.Interop
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub ListaCartelleEliminate_Click(sender As Object, e As EventArgs) Handles ListaCartelleEliminate.Click
        Dim i As Integer
        Dim j As Integer
        Me.Cursor = Cursors.WaitCursor
        excel = CreateObject("Excel.Application")
        wb = excel.Workbooks.Add
        ws = wb.Worksheets(1)
        ws.Range("A1").Value = "Pos"
        ws.Range("B1").Value = "Percorso"
        ws.Range("C1").Value = lineeTB - 1
        For i = 1 To lineeTB - 1
            ws.Cells(i + 1, j + 1) = i
            ws.Cells(i + 1, j + 2) = TextBox2.Lines(lineeTB - 1 - i)
        Next i
        ' With alerts off, SaveAs replaces an existing CartEliminate.xlsx without asking.
        excel.DisplayAlerts = False
        wb.SaveAs(DirPath & "\Documents\CartEliminate.xlsx")
        excel.DisplayAlerts = True
        Me.Cursor = Cursors.Arrow
        MsgBox("Una lista delle cartelle eliminate è stata salvata in Documenti")
        excel.Quit()
    End Sub

    Private Sub RestoreCartelleEliminateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RestoreCartelleEliminateToolStripMenuItem.Click
        Dim i As Integer
        Dim j As Integer
        Dim lineeTB2 As String
        ' A zero count means this session has recorded nothing, so the handler offers to use the
        ' workbook saved by an earlier export.
        If lineeTB = 0 Then
            If MessageBox.Show("Nessuna cartella eliminata in questa sessione.- No removed folders in this session" & vbCrLf & "Ripristinare cartelle eliminate nella sessione precedente? - Want to restore the previous removed folders?", _
            "RIPRISTINO CARTELLE", MessageBoxButtons.YesNo, MessageBoxIcon.Question) _
            = Windows.Forms.DialogResult.No Then Exit Sub
            ' A restore deletes the workbook when it finishes, so a missing file means that list
            ' was already used.
            If My.Computer.FileSystem.FileExists(DirPath & "\Documents\CartEliminate.xlsx") = False Then
                Select Case cc
                    Case "it"
                        MsgBox("Le cartelle eliminate nell'ultima sessione sono già state recuperate")
                    Case "en"
                        MsgBox("Folders removed in the last session has been already restored")
                End Select
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            excel = CreateObject("Excel.Application")
            wb = excel.Workbooks.Add
            ws = wb.Worksheets(1)
            wb = excel.Workbooks.Open(DirPath & "\Documents\CartEliminate.xlsx")
            ws = wb.Worksheets(1)
            ' The loop bound comes from the count stored in C1, and each path is read from column
            ' B of the following rows.
            lineeTB = ws.Range("C1").Value

            For i = 1 To lineeTB
                lineeTB2 = ws.Cells(i + 1, 2).Value
                My.Computer.FileSystem.CreateDirectory(lineeTB2)
            Next
            Select Case cc
                Case "it"
                    MsgBox("Le cartelle sono state ripristinate")
                Case "en"
                    MsgBox("Folders has been restored")
            End Select

            wb.Close()
            excel.Quit()
            ' Deleting the workbook keeps the same list from being restored a second time.
            My.Computer.FileSystem.DeleteFile(DirPath & "\Documents\CartEliminate.xlsx")
            ' The list was restored: this session has still removed nothing.
            lineeTB = 0
            Me.Cursor = Cursors.Arrow
            Exit Sub

        End If
        ' When the session has entries, the current list is saved first and then read back from
        ' the same sheet.
        Me.Cursor = Cursors.WaitCursor
        excel = CreateObject("Excel.Application")
        wb = excel.Workbooks.Add
        ws = wb.Worksheets(1)
        ws.Range("A1").Value = "Pos"
        ws.Range("B1").Value = "Percorso"
        ws.Range("C1").Value = lineeTB - 1
        For i = 1 To lineeTB - 1
            ws.Cells(i + 1, j + 1) = i
            ws.Cells(i + 1, j + 2) = TextBox2.Lines(lineeTB - 1 - i)
        Next i
        excel.DisplayAlerts = False
        wb.SaveAs(DirPath & "\Documents\CartEliminate.xlsx")
        excel.DisplayAlerts = True

        ' lineeTB becomes the saved count, which is one less than before. For example, 4 becomes
        ' 3.
        lineeTB = ws.Range("C1").Value
        For i = 1 To lineeTB
            lineeTB2 = ws.Cells(i + 1, 2).Value
            My.Computer.FileSystem.CreateDirectory(lineeTB2)
        Next
        Select Case cc
            Case "it"
                MsgBox("Le cartelle sono state ripristinate")
            Case "en"
                MsgBox("Folders has been restored")
        End Select
        wb.Close()
        excel.Quit()
        ' The workbook is removed here as well, so the earlier-session branch will find no file to
        ' use.
        My.Computer.FileSystem.DeleteFile(DirPath & "\Documents\CartEliminate.xlsx")
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub ItalianoToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ItalianoToolStripMenuItem1.Click
        cc = "it"
        ' write lingua.dat
        Using outputFile As System.IO.TextWriter = System.IO.File.CreateText(DirPathDat & "Lingua.dat")
            outputFile.WriteLine(cc)
        End Using
        ' CreateText overwrites Lingua.dat, so the file holds only the newly chosen code when the
        ' application restarts.
        Application.Restart()
    End Sub

    Private Sub IngleseToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles IngleseToolStripMenuItem1.Click
        cc = "en"
        ' write lingua.dat
        Using outputFile As System.IO.TextWriter = System.IO.File.CreateText(DirPathDat & "Lingua.dat")
            outputFile.WriteLine(cc)
        End Using
        Application.Restart()
    End Sub

    Private Sub InfoToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles InfoToolStripMenuItem1.Click
        Info.Show()
    End Sub

    ''' <summary>
    ''' End stops the process at once, without the form's normal closing sequence.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        End
    End Sub

    Private Sub CreaPuntoRipristinoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreaPuntoRipristinoToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        ' Uses the WMI SystemRestore class. If the object comes back as Nothing, no message is
        ' shown.
        Dim Service As Object = GetObject("winmgmts:\\.\root\default:Systemrestore")
        If Not Service Is Nothing Then
            ' The arguments are a description, restore point type 0 and event type 100, and a
            ' return value of 0 means success.
            If Service.CreateRestorePoint("Il mio Restored Point", 0, 100) = 0 Then
                Me.Cursor = Cursors.Arrow
                Select Case cc
                    Case "it"
                        MsgBox("Il nuovo Punto di Ripristino è stato creato")
                    Case "en"
                        MsgBox("System Restored Point Created")
                End Select
            Else
                Select Case cc
                    Case "it"
                        MsgBox("La creazione di un Punto di Ripristino non è riuscita")
                    Case "en"
                        MsgBox("System Restored Point Could not Created!")
                End Select
            End If
        End If
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub NumeroMesiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NumeroMesiToolStripMenuItem.Click
        Select Case cc
            Case "it"
                ' The current nrMesi is shown as the default answer, and the returned text is
                ' assigned back to nrMesi.
                nrMesi = InputBox("Inserire il numero di mesi entro i quali le cartelle vuote non verranno rimosse", _
                                     "Opzione Cartelle mai utilizzate ", CStr(nrMesi))
            Case "en"
                nrMesi = InputBox("Enter the number of months within which empty folders are not removed", _
                                     "Option 'Folder never used' ", CStr(nrMesi))
        End Select
    End Sub

    Private Sub MiglioramentiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MiglioramentiToolStripMenuItem.Click
        Miglioramenti.ShowDialog()
    End Sub

    ''' <summary>
    ''' Follows the designer disposal pattern, in which base disposal runs even if releasing
    ''' components fails.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
