' STAND-IN for Excel, which is not on these machines. The VB run-time's CreateObject finds the
' class by its ProgId in the program's own folder. It has only the members the program calls: a
' workbook has one worksheet of cells; SaveAs writes them to the file as tab-separated lines, one
' line a row, and Open reads such a file back.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Linq
Imports System.Runtime.InteropServices

<ProgId("Excel.Application")>
Public Class Application
    Public Property DisplayAlerts As Boolean = True
    Public ReadOnly Property Workbooks As New Workbooks

    ' Ends this instance. Its workbooks live only in memory here, so nothing is left to close.
    Public Sub Quit()
    End Sub
End Class

Public Class Workbooks
    Public Function Add() As Workbook
        Return New Workbook
    End Function

    Public Function Open(Filename As String) As Workbook
        Dim wb As New Workbook
        Dim righe = File.ReadAllLines(Filename)
        For r = 0 To righe.Length - 1
            Dim valori = righe(r).Split(ControlChars.Tab)
            For c = 0 To valori.Length - 1
                If valori(c) <> "" Then wb.Worksheets(1).Cells(r + 1, c + 1) = valori(c)
            Next
        Next
        Return wb
    End Function
End Class

Public Class Workbook
    Private ReadOnly Foglio As New Worksheet

    Public Function Worksheets(Index As Object) As Worksheet
        If CInt(Index) <> 1 Then Throw New ArgumentOutOfRangeException(NameOf(Index))
        Return Foglio
    End Function

    Public Sub SaveAs(Filename As String)
        Dim celle = Foglio.Celle
        Dim righe As New List(Of String)
        If celle.Count > 0 Then
            For r = 1 To celle.Keys.Max(Function(k) k.Item1)
                Dim riga = r
                Dim ultima = celle.Keys.Where(Function(k) k.Item1 = riga).Select(Function(k) k.Item2).DefaultIfEmpty(0).Max()
                righe.Add(String.Join(ControlChars.Tab, Enumerable.Range(1, ultima).Select(Function(c) Foglio.Testo(riga, c))))
            Next
        End If
        File.WriteAllLines(Filename, righe)
    End Sub

    Public Sub Close()
    End Sub
End Class

Public Class Worksheet
    Friend ReadOnly Celle As New Dictionary(Of (Integer, Integer), Object)

    ' Cells(row, column) = value sets a cell; Cells(row, column).Value reads it.
    Public Property Cells(Row As Integer, Column As Integer) As Object
        Get
            Return New Range(Me, Row, Column)
        End Get
        Set(value As Object)
            Celle((Row, Column)) = value
        End Set
    End Property

    ' Range("B1"): a single cell named by its column letters and row number.
    Public Function Range(Cell As String) As Range
        Dim lettere = New String(Cell.TakeWhile(AddressOf Char.IsLetter).ToArray()).ToUpperInvariant()
        Dim colonna = lettere.Aggregate(0, Function(n, l) n * 26 + AscW(l) - AscW("A"c) + 1)
        Return New Range(Me, CInt(Cell.Substring(lettere.Length)), colonna)
    End Function

    Friend Function Testo(Row As Integer, Column As Integer) As String
        Dim v As Object = Nothing
        If Not Celle.TryGetValue((Row, Column), v) Then Return ""
        Return Convert.ToString(v, CultureInfo.InvariantCulture)
    End Function
End Class

Public Class Range
    Private ReadOnly Foglio As Worksheet
    Private ReadOnly Riga, Colonna As Integer

    Friend Sub New(foglio As Worksheet, riga As Integer, colonna As Integer)
        Me.Foglio = foglio
        Me.Riga = riga
        Me.Colonna = colonna
    End Sub

    Public Property Value As Object
        Get
            Dim v As Object = Nothing
            Foglio.Celle.TryGetValue((Riga, Colonna), v)
            Return v
        End Get
        Set(value As Object)
            Foglio.Celle((Riga, Colonna)) = value
        End Set
    End Property
End Class
