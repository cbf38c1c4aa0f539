' STAND-IN for DEFup.exe, the installer of a new version that the update server hands out. It
' installs nothing: it only reports that it ran, on its output and in DEFup.log in the user's profile.
Imports System.IO

Module DEFup
    Sub Main()
        Dim riga = Date.Now.ToString("s") & " DEFup stand-in installer ran; nothing was installed."
        Console.WriteLine(riga)
        File.AppendAllText(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "DEFup.log"), riga & Environment.NewLine)
    End Sub
End Module
