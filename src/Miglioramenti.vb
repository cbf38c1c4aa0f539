''' <summary>
''' Lists the improvements of the installed version, in English when cc is "en" and in Italian
''' otherwise. The window title and the inherited Testo are set once, at construction.
''' </summary>
Public Class Miglioramenti
    Inherits FinestraTesto

    Public Sub New()
        Select Case cc
            Case "en"
                Text = "Improvements"
                ' VersInst heads the list and is followed by a blank line. Every feature line but
                ' the last ends in CR LF, so the text ends without a trailing break.
                Testo.Text = "Version " & VersInst & vbCrLf & vbCrLf &
                    "- Search in four modes: all, general, program and Windows folders." & vbCrLf &
                    "- Delete folders never used, with the number of months in Options." & vbCrLf &
                    "- Save the lists to Documents and restore the removed folders." & vbCrLf &
                    "- Italian and English."
            Case Else
                Text = "Miglioramenti"
                Testo.Text = "Versione " & VersInst & vbCrLf & vbCrLf &
                    "- Ricerca in quattro modi: tutte, generali, programmi e Windows." & vbCrLf &
                    "- Eliminazione delle cartelle mai utilizzate, con il numero di mesi in Opzioni." & vbCrLf &
                    "- Salvataggio delle liste in Documenti e ripristino delle cartelle eliminate." & vbCrLf &
                    "- Italiano e inglese."
        End Select
    End Sub
End Class
