''' <summary>
''' Shows the program's user guide in English or Italian, picked by the language code cc when the
''' window is made. It sets the window title and fills the inherited Testo with the three steps of a
''' scan. It also describes what each delete, list, option, language and help command does.
''' </summary>
Public Class Guide
    Inherits FinestraTesto

    ''' <summary>
    ''' cc must be set before a Guide is made. The text is chosen only here, so a later change of cc
    ''' does not change an open guide.
    ''' </summary>
    Public Sub New()
        ' Only "en" selects English. Every other value, including "it" or a cc never set, falls to
        ' the Italian text.
        Select Case cc
            Case "en"
                Text = "Guide"
                ' Joining with CR LF makes each array entry one line of the text, and each empty
                ' entry a blank line between the sections.
                Testo.Text = String.Join(vbCrLf, {
                    "1. Check one drive in the list (only one at a time).",
                    "2. Choose what to search: All areas (general folders in green, program folders in yellow, Windows folders in red), General, Program folders or Windows folders.",
                    "3. Press 'Search empty folders'. The list shows number, name, path, last access and creation date; click a title to sort, double-click a row to open the folder.",
                    "",
                    "Delete selected: removes the rows you selected.",
                    "Delete older than N months: removes the folders not used for N months.",
                    "Delete never used: removes the folders never used since they were made, older than the months set in Options > Number of months.",
                    "Delete all: removes every listed folder.",
                    "The removed folders are listed at the bottom of the window.",
                    "",
                    "Lists: save the list of empty folders or of removed folders to Documents, or restore the removed folders.",
                    "Options: number of months, create a system restore point, reset the window.",
                    "Language: Italian or English (the program restarts).",
                    "Help: this guide, improvements, updates, about."})
            Case Else
                Text = "Guida"
                ' Mirrors the English entries one for one and in the same order, so an added or
                ' changed line belongs in both lists.
                Testo.Text = String.Join(vbCrLf, {
                    "1. Seleziona un driver nella lista (uno solo alla volta).",
                    "2. Scegli cosa cercare: Tutte le aree (cartelle generali in verde, dei programmi in giallo, di Windows in rosso), Generali, Cartelle dei programmi o Cartelle di Windows.",
                    "3. Premi 'Cerca cartelle vuote'. La lista mostra numero, nome, percorso, ultimo accesso e data di creazione; clic sui titoli per ordinare, doppio clic su una riga per aprire la cartella.",
                    "",
                    "Elimina selezionate: rimuove le righe selezionate.",
                    "Elimina più vecchie di N mesi: rimuove le cartelle non utilizzate da N mesi.",
                    "Elimina mai utilizzate: rimuove le cartelle mai utilizzate dalla creazione, più vecchie dei mesi impostati in Opzioni > Numero mesi.",
                    "Elimina tutte: rimuove tutte le cartelle della lista.",
                    "Le cartelle eliminate sono elencate in fondo alla finestra.",
                    "",
                    "Liste: salva in Documenti la lista delle cartelle vuote o di quelle eliminate, oppure ripristina le cartelle eliminate.",
                    "Opzioni: numero mesi, crea un punto di ripristino, reset della finestra.",
                    "Lingua: italiano o inglese (il programma si riavvia).",
                    "Aiuto: questa guida, miglioramenti, aggiornamenti, info."})
        End Select
    End Sub
End Class
