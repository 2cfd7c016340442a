Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports System.Diagnostics

Module Module6

    ''' Frees memory being used by this program
    Public Sub setmemory()
        ' Any failure is ignored. Passing -1 as both sizes asks Windows to trim the working set.
        Try
            ' Set the process's minimum and maximum working sets.
            ' Pass in -1 as both minimum and maximum to empty the working set.
            SetProcessWorkingSetSize(-1, -1, -1)


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Splits on commas outside double quotes, and the quotes are kept. Example: a,"b,c",d gives a
    ''' | "b,c" | d.
    ''' </summary>
    Public Function ParseLine(ByVal oneLine As String) As String()
        Dim pattern As String = ",(?=(?:[^" + Chr(34) + "]*" + Chr(34) + "[^" + Chr(34) + "]*" + Chr(34) + ")*(?![^" + Chr(34) + "]*" + Chr(34) + "))"
        Dim r As New Regex(pattern)

        Return r.Split(oneLine)
    End Function

End Module
