' Sends a form-encoded POST and returns the response decoded with the system's default ANSI code
' page, or "Error". postData checks connectivity first and retries by calling itself with attempts
' raised by one.
Imports System.Text
Imports System.Net
Module Module3
    Public Function postData(ByVal sURL1, ByVal sdata1, ByVal attempts) As String
        If IsConnectionAvailable() = True Then
            Dim wClient As New WebClient

            Dim result As String

            wClient.Headers.Add("Content-Type", "application/x-www-form-urlencoded")
            wClient.Headers.Add("user-agent", "norleTro Desktop")
            Dim resBytes As Byte()
            Try
                resBytes = wClient.UploadData(sURL1, "POST", sdata1)

                result = System.Text.Encoding.Default.GetString(resBytes)
                Return result
            Catch ex As Exception

                If attempts > 4 Then
                    Return "Error"
                End If
                ' Backoff grows linearly: starting at attempts 1, failures wait 20, 40, 60 and 80
                ' ms, and the fifth failure returns "Error".
                System.Threading.Thread.Sleep(attempts * 20)
                Return postData(sURL1, sdata1, attempts + 1)
            End Try


        Else
            geezerMsgBoxSmall("Unable to connect to the Internet")
            If attempts > 4 Then
                Return "Error"
            End If
            Return postData(sURL1, sdata1, attempts + 1)
        End If
    End Function
End Module
