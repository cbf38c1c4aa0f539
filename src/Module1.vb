Module Module1
    ' Language of captions and messages, "it" or "en", read from Lingua.dat.
    Public cc As String
    ' The user's profile folder; its Documents and Downloads folders take the lists and the update.
    Public DirPath As String = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)
    ' The folder that holds Lingua.dat, ending in a separator.
    Public DirPathDat As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\WindowsApplication4\"
    ' Installed version, compared with the first line of VersDEF.txt on the update server.
    Public VersInst As String = "1.0"
    ' Months without use after which Button3 removes a folder never used since it was made.
    Public nrMesi As Integer
    ' Late-bound Excel application, workbook and worksheet.
    Public excel, wb, ws As Object
End Module
