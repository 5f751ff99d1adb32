Imports System.Data
Imports System.Text.RegularExpressions

' Stand-in for the Jet text driver behind System.Data.OleDb.OleDbDataAdapter, which Mono does not
' implement. It lies in the global namespace, where Visual Basic finds it before the imported one.
' As the driver does with HDR=No, it reads the CSV file that "select * from [file]" names in the
' folder that "Data Source=" names: every line a row, columns F1..Fn, empty fields as nulls.
Public Class OleDbDataAdapter
    Implements IDisposable

    Private ReadOnly csvPath As String

    Public Sub New(selectCommandText As String, selectConnectionString As String)
        Dim folder As String = Regex.Match(selectConnectionString, "Data Source=([^;]*)").Groups(1).Value
        Dim file As String = Regex.Match(selectCommandText, "\[(.*)\]").Groups(1).Value
        csvPath = folder & "\" & file
    End Sub

    Public Function Fill(dataTable As DataTable) As Integer
        Dim rows = Csv.Parse(System.IO.File.ReadAllText(csvPath))
        Dim width As Integer = If(rows.Count = 0, 0, rows.Max(Function(r) r.Count))
        For column As Integer = 1 To width
            If Not dataTable.Columns.Contains("F" & column) Then dataTable.Columns.Add("F" & column, GetType(String))
        Next
        For Each row In rows
            dataTable.Rows.Add(row.Select(Function(field) If(field = "", DBNull.Value, CObj(field))).ToArray())
        Next
        Return rows.Count
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class
