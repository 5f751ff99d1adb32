' CSV as a Google Sheet exports it: fields split by commas, a field quoted where it holds a comma, a
' quote or a line break, and quotes doubled inside quotes. Shared by the stand-ins of this folder.
Friend Module Csv

    Function Parse(text As String) As List(Of List(Of String))
        Dim rows As New List(Of List(Of String))
        Dim row As New List(Of String)
        Dim field As New System.Text.StringBuilder
        Dim quoted As Boolean = False
        Dim i As Integer = 0
        While i < text.Length
            Dim c As Char = text(i)
            If quoted Then
                If c <> """"c Then
                    field.Append(c)
                ElseIf i + 1 < text.Length AndAlso text(i + 1) = """"c Then
                    field.Append(c)
                    i += 1
                Else
                    quoted = False
                End If
            ElseIf c = """"c Then
                quoted = True
            ElseIf c = ","c Then
                row.Add(field.ToString())
                field.Clear()
            ElseIf c = vbCr OrElse c = vbLf Then
                If c = vbCr AndAlso i + 1 < text.Length AndAlso text(i + 1) = vbLf Then i += 1
                row.Add(field.ToString())
                field.Clear()
                rows.Add(row)
                row = New List(Of String)
            Else
                field.Append(c)
            End If
            i += 1
        End While
        If field.Length > 0 OrElse row.Count > 0 Then
            row.Add(field.ToString())
            rows.Add(row)
        End If
        Return rows
    End Function

    Function Format(rows As List(Of List(Of String))) As String
        Dim lines As New List(Of String)
        For Each row In rows
            Dim fields As New List(Of String)
            For Each field In row
                If field.IndexOfAny({","c, """"c, ChrW(13), ChrW(10)}) >= 0 Then
                    field = """" & field.Replace("""", """""") & """"
                End If
                fields.Add(field)
            Next
            lines.Add(String.Join(",", fields))
        Next
        Return String.Join(vbCrLf, lines)
    End Function
End Module
