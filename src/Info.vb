''' <summary>
''' Shows the about text, in English when cc is "en" and in Italian otherwise: the program name, the
''' installed version VersInst and a one-line description.
''' </summary>
Public Class Info
    Inherits FinestraTesto

    Public Sub New()
        Select Case cc
            Case "en"
                Text = "About"
                ' Each pair of CR LF puts a blank line between name, version and description.
                Testo.Text = "Delete Empty Folders" & vbCrLf & vbCrLf & "Installed version: " & VersInst & vbCrLf & vbCrLf &
                    "Finds the empty folders of a drive, removes them, saves the list of what it removed and can restore it."
            Case Else
                Text = "Info"
                Testo.Text = "Elimina Cartelle Vuote" & vbCrLf & vbCrLf & "Versione installata: " & VersInst & vbCrLf & vbCrLf &
                    "Trova le cartelle vuote di un disco, le elimina, salva la lista delle cartelle eliminate e può ripristinarle."
        End Select
    End Sub
End Class
