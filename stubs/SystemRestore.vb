' STAND-IN, compiled in only where the build is not on Windows. WMI's System Restore is not on
' these machines, and GetObject with a moniker needs COM, which Mono lacks. This GetObject, found
' before the VB run-time's, hands back a System Restore stand-in for the "Systemrestore" moniker;
' CreateRestorePoint records the restore point in SystemRestore.log in the user's profile.
Imports System.IO

Module SystemRestoreStandIn
    Function GetObject(PathName As String) As Object
        If PathName.EndsWith(":Systemrestore", StringComparison.OrdinalIgnoreCase) Then Return New SystemRestore
        Return Interaction.GetObject(PathName)
    End Function
End Module

Public Class SystemRestore
    ' Returns 0 when the restore point was recorded, as WMI does, and 1 when it could not be.
    Public Function CreateRestorePoint(Description As String, RestorePointType As Integer, EventType As Integer) As Integer
        Try
            File.AppendAllText(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "SystemRestore.log"),
                               String.Join(vbTab, Date.Now.ToString("s"), Description, RestorePointType, EventType) & vbLf)
            Return 0
        Catch ex As IOException
            Return 1
        Catch ex As UnauthorizedAccessException
            Return 1
        End Try
    End Function
End Class
