' Part of the stand-ins for Outlook and the Windows Address Book: reads their contacts from a CSV file
' in the working folder, first line the column names, one contact a line (no quoted commas).
Friend Module Csv
    Function ReadRows(ByVal fileName As String) As List(Of Dictionary(Of String, String))
        Dim rows As New List(Of Dictionary(Of String, String))
        Dim file As String = IO.Path.Combine(Environment.CurrentDirectory, fileName)
        If Not IO.File.Exists(file) Then Return rows
        Dim lines() As String = IO.File.ReadAllLines(file)
        If lines.Length = 0 Then Return rows
        Dim names() As String = lines(0).Split(","c)
        For Each line As String In lines.Skip(1).Where(Function(l) l.Trim() <> "")
            Dim values() As String = line.Split(","c)
            Dim row As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For i As Integer = 0 To names.Length - 1
                row(names(i).Trim()) = If(i < values.Length, values(i).Trim(), "")
            Next
            rows.Add(row)
        Next
        Return rows
    End Function

    Function Value(ByVal row As Dictionary(Of String, String), ByVal name As String) As String
        Dim text As String = Nothing
        row.TryGetValue(name, text)
        Return If(text, "")
    End Function
End Module
