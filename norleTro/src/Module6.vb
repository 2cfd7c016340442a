''' <summary>
''' Holds a working-set trim helper that ignores errors, and a line splitter that breaks on commas
''' lying outside double-quoted fields.
''' </summary>
Module Module6
    Sub setmemory()
        Try
            SetProcessWorkingSetSize(-1, -1, -1)
        Catch ex As Exception
        End Try
    End Sub

    Public Function ParseLine(ByVal oneLine As String) As String()

        Dim sep1 As String = ",(?=(?:[^" & Chr(34) & "]*" & Chr(34) & "[^" & Chr(34) & "]*" & Chr(34) & ")*(?![^" & Chr(34) & "]*" & Chr(34) & "))"

        Dim regex1 As New System.Text.RegularExpressions.Regex(sep1)
        Return regex1.Split(oneLine)

    End Function

End Module
