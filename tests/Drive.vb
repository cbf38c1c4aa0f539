''' <summary>
''' A folder tree that a test makes and checks in CheckedListBox1 as the drive to scan. Names that
''' end in * are files, the others folders.
''' </summary>
Public Class Drive
    ' The folder's path, ending in a separator like a drive's name.
    Public ReadOnly Root As String = Path.Combine(Ui.Work, "drives", Guid.NewGuid().ToString("N")) & "/"

    Public Sub New(ParamArray entries As String())
        Make(Root, entries)
    End Sub

    Public Shared Sub Make(under As String, entries As String())
        For Each entry In entries
            If entry.EndsWith("*") Then
                Directory.CreateDirectory(Path.GetDirectoryName(under & entry))
                File.WriteAllText(under & entry.TrimEnd("*"c), "x")
            Else
                Directory.CreateDirectory(under & entry)
            End If
        Next
    End Sub

    ' Sets a folder's last access and last write (and so its creation time here) days ago. Here,
    ' unlike on Windows, reading a folder updates its last access: chattr +A keeps it as set.
    Public Sub Age(folder As String, accessDays As Integer, writeDays As Integer)
        Dim today = Date.Now
        Directory.SetLastWriteTime(Root & folder, today.AddDays(-writeDays))
        Directory.SetLastAccessTime(Root & folder, today.AddDays(-accessDays))
        Process.Start("chattr", "+A """ & Root & folder & """").WaitForExit()
    End Sub

    ' Makes a folder that denies listing, as some folders do for a user (run.sh runs the tests
    ' without root's right to read any folder).
    Public Sub Deny(folder As String)
        Directory.CreateDirectory(Root & folder)
        Process.Start("chmod", "000 """ & Root & folder & """").WaitForExit()
    End Sub

    ' Checks this drive as the only one, as the user does.
    Public Sub Check(form As Form1)
        form.CheckedListBox1.SetItemChecked(form.CheckedListBox1.Items.Add(Root), True)
    End Sub

    ' Checks this drive, scans it in the given mode and answers the scan's dialogs.
    Public Sub Scan(form As Form1, mode As RadioButton)
        Check(form)
        mode.Checked = True
        form.Button4.PerformClick()
    End Sub

    ' The paths that the grid lists, relative to this drive, in the grid's order.
    Public Function Listed(form As Form1) As List(Of String)
        Return Rows(form).Select(Function(r) CStr(r.Cells(2).Value).Substring(Root.Length)).ToList()
    End Function

    Public Shared Function Rows(form As Form1) As List(Of DataGridViewRow)
        Return form.DataGridView1.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).ToList()
    End Function
End Class
