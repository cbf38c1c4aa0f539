Imports System.IO
Imports Microsoft.Win32
Imports System.Drawing.Text
Imports System.ComponentModel
Imports System.Globalization
Imports System.Net


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the main window that lists the ready drives for the user to pick and later shows
    ''' folder results in a grid, with Italian or English text chosen by a stored language code. The
    ''' shared constructor runs first, once per process, making sure the data folder and its
    ''' language file exist and applying the stored code as the thread's culture. The Load handler
    ''' then reads that same code to pick tooltip and prompt text. It fills the drive list, checks
    ''' its first entry, and finally compares the installed version with one downloaded at start-up,
    ''' offering to fetch and launch an installer when they differ.
    ''' </summary>
    Public i As Integer
    ''' <summary>
    ''' Counted up by Load for each ready drive and never reset there, so it holds the total found
    ''' during that one load.
    ''' </summary>
    Public nrDrReady As Integer
    ''' <summary>
    ''' Primary screen width and height in pixels, read once as each instance is created, so a later
    ''' change of resolution is not reflected here.
    ''' </summary>
    Public intX As Integer = Screen.PrimaryScreen.Bounds.Width
    Public intY As Integer = Screen.PrimaryScreen.Bounds.Height
    Public c, md, nrDir, nDirTot, lineeTB As Integer

    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents CheckedListBox1 As CheckedListBox
    Friend WithEvents Button4 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents Button6 As Button
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Button2 As Button
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents InfoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InfoToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents AggiornamentiToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents NumericUpDown1 As NumericUpDown
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents RadioButton4 As RadioButton
    Friend WithEvents RadioButton5 As RadioButton
    Friend WithEvents RadioButton3 As RadioButton
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents RadioButton6 As RadioButton
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Reset As ToolStripMenuItem
    Friend WithEvents Guida As ToolStripMenuItem
    Friend WithEvents GuidaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Button1 As Button
    Friend WithEvents CreaListaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Button3 As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents SalvaListaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CreaPuntoRipristinoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LinguaToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ItalianoToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents IngleseToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents NumeroMesiToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents ListaCartelleEliminate As ToolStripMenuItem
    Friend WithEvents RestoreCartelleEliminateToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MiglioramentiToolStripMenuItem As ToolStripMenuItem


    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs once, before the first instance is built or any shared member is used. The language
    ''' file is written only when the data folder itself is missing, so an existing folder is left
    ''' as it is. Example: on a first run the folder is created, the file gets "it", and both the
    ''' current culture and the UI culture become Italian.
    ''' </summary>
    Shared Sub New()
        If Not My.Computer.FileSystem.DirectoryExists(DirPathDat) Then
            My.Computer.FileSystem.CreateDirectory(DirPathDat)
            Using sw As TextWriter = File.CreateText(DirPathDat & "lingua.dat")
                sw.WriteLine("it")
            End Using
        End If
        'Lettura associazione tra SW e lingua del LI
        Using sr2 As TextReader = File.OpenText(DirPathDat & "Lingua.dat")
            cc = sr2.ReadLine()
        End Using
        ' Setting both cultures on the current thread affects number and date formatting and which
        ' localized resources load for anything created afterwards on this thread.
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(cc)
        Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(cc)
    End Sub


    Private Sub Form1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Cerca tutti i drivers esistenti/units se pronti e li aggiunge al CheckedListBox
        Dim DriveIndex As Integer = 0
        TextBox1.Visible = False
        ProgressBar1.Visible = False
        RadioButton3.Checked = True
        ' Default month threshold; the Button3 tooltip text below quotes this same 6.
        nrMesi = 6
        ' Only "it" and "en" get tooltips and prompt text here; any other code leaves them unset.
        Select Case cc
            Case "it"
                ToolTip1.SetToolTip(Button3, "Cartelle create da almeno 6 mesi e mai utilizzate." & vbCrLf & " Il numero di mesi può essere modificato (menu Opzioni)")
                ToolTip1.SetToolTip(Button2, "Cartelle non utilizzate da almeno xx mesi")
                ToolTip1.SetToolTip(DataGridView1, "Clic sui Titoli per ordinare la lista")
            Case "en"
                ToolTip1.SetToolTip(Button3, "Folders created at least 6 months ago and never used. The number of months can be changed (menu Options)")
                ToolTip1.SetToolTip(Button2, "Folders not used for at least xx months")
                ToolTip1.SetToolTip(DataGridView1, "Click on the Title to sort the list")
        End Select
        Select Case cc
            Case "it"
                TextBox1.Text = "Seleziona il driver o disco rigido...."
            Case "en"
                TextBox1.Text = "Select driver or hard disk...."
        End Select
        ' Shown modally, so the rest of Load waits until that dialog closes.
        Pausa.ShowDialog()
        ' Any exception ends the drive scan quietly, keeping the drives already added to the list.
        Try
            ' Count is read again on every pass. Drives that are not ready, such as an empty
            ' optical drive, are skipped, so list positions and DriveIndex can differ: with drives
            ' C, D (empty) and E, the list holds C and E at positions 0 and 1.
            Do While DriveIndex <> My.Computer.FileSystem.Drives.Count
                If My.Computer.FileSystem.Drives(DriveIndex).IsReady Then
                    nrDrReady = nrDrReady + 1
                    CheckedListBox1.Items.Add(My.Computer.FileSystem.Drives(DriveIndex).Name)
                End If
                DriveIndex = DriveIndex + 1
            Loop
        Catch ex As Exception

        End Try
        ' Pre-checks the first listed entry, which is the first ready drive the scan found.
        CheckedListBox1.SetItemChecked(0, True)
        DataGridView1.Visible = False
        Dim versDown As String
        Dim newWebFile As New WebClient
        ' Offline, or with the update server down, the window starts without the update check.
        Try
            newWebFile.DownloadFile("http://updates.example/app/VersDEF.txt", Path.GetTempPath() & "VersDEF.txt")
        Catch ex As Exception
            Exit Sub
        End Try
        'Verifica update
        Using sr As TextReader = File.OpenText(Path.GetTempPath() & "VersDEF.txt")
            versDown = sr.ReadLine()
        End Using
        ' Plain string comparison of the first line only: any difference, including a lower
        ' number, counts as an update.
        If versDown <> VersInst Then
            Select Case cc
                Case "it"
                    Dim result = MessageBox.Show("E' disponibile una nuova versione aggiornata " & vbCr & vbCr & "Versione attuale  " & VersInst & "   Nuova versione: " & versDown & vbCr & vbCr & "Vuoi installare la nuova versione?", "AGGIORNAMENTO VERSIONE", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    ' No leaves everything unchanged; Yes downloads the installer into the
                    ' Downloads folder under DirPath and starts it, while this window stays open.
                    If result = DialogResult.No Then
                        'Do nothing
                    Else
                        ' Copy a file from the Web. 
                        newWebFile.DownloadFile("http://updates.example/app/DEFup.exe", DirPath & "/Downloads/DEFup.exe")
                        Process.Start(DirPath & "\Downloads\DEFup.exe")
                    End If
                Case "en"
                    ' This branch shows the Italian message with an English question appended,
                    ' then handles the answer the same way as the Italian branch.
                    Dim result = MessageBox.Show("E' disponibile una nuova versione aggiornata " & vbCr & vbCr & "Versione attuale  " & VersInst & "   Nuova versione: " & versDown & vbCr & vbCr & "Vuoi installare la nuova versione?   Install new version?", "UPGRADE VERSION", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If result = DialogResult.No Then
                        'Do nothing
                    Else
                        ' Copy a file from the Web. 
                        newWebFile.DownloadFile("http://updates.example/app/DEFup.exe", DirPath & "/Downloads/DEFup.exe")
                        Process.Start(DirPath & "\Downloads\DEFup.exe")
                    End If
                ' For any language code other than "it" or "en", the installer is downloaded and
                ' launched without asking.
                Case Else
                    ' Copy a file from the Web. 
                    newWebFile.DownloadFile("http://updates.example/app/DEFup.exe", DirPath & "/Downloads/DEFup.exe")
                    Process.Start(DirPath & "\Downloads\DEFup.exe")
            End Select
        End If
    End Sub

End Class
