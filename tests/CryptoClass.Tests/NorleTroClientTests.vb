Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class NorleTroClientTests
    ''' <summary>
    ''' xUnit builds a new test-class instance for each test, so every test gets a fresh client.
    ''' </summary>
    Private ReadOnly client As New NorleTroClient

    <Fact>
    Public Sub TripleDesRoundTripGivesTheTextBack()
        Dim cipher As String = client.EncryptTripleDES("Send 12 texts")
        Assert.NotEqual("Send 12 texts", cipher)
        Assert.Equal("Send 12 texts", client.DecryptTripleDES(cipher))
    End Sub

    <Fact>
    Public Sub DecryptingAWrongCipherTextFails()
        Dim cipher As String = client.EncryptTripleDES("Send 12 texts")
        ' New Byte(n - 2) holds n - 1 bytes, so a 16-byte cipher gives 15 zero bytes, which is not
        ' a whole number of 8-byte 3DES blocks.
        Dim tampered As String = Convert.ToBase64String(New Byte(Convert.FromBase64String(cipher).Length - 2) {})
        Assert.ThrowsAny(Of Exception)(Function() client.DecryptTripleDES(tampered))
        ' Text with characters outside the base64 alphabet must throw too.
        Assert.ThrowsAny(Of Exception)(Function() client.DecryptTripleDES("not base64!"))
    End Sub

    <Fact>
    Public Sub Md5OfAKnownTextIsLowerCaseHex()
        ' The expected digest is 32 lower-case hex digits.
        Assert.Equal("900150983cd24fb0d6963f7d28e17f72", client.stringtoMD5("abc"))
    End Sub

    <Fact>
    Public Sub GeezerPostSendsTheFormAndReturnsTheBody()
        ' The listener stays open on an OS-chosen port for the server thread below.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        Dim request As String = Nothing
        Dim server As New Thread(
            Sub()
                Using conn As TcpClient = listener.AcceptTcpClient()
                    Dim stream As NetworkStream = conn.GetStream()
                    Dim buffer(8191) As Byte
                    Dim seen As New StringBuilder
                    Do
                        Dim n As Integer = stream.Read(buffer, 0, buffer.Length)
                        If n <= 0 Then Exit Do
                        seen.Append(Encoding.ASCII.GetString(buffer, 0, n))
                        ' A client sending "Expect: 100-continue" waits for an interim reply
                        ' before the body. The "sent=1" marker added to seen stops that reply from
                        ' being sent twice, and the marker also ends up in request.
                        If seen.ToString().Contains("Expect: 100-continue") AndAlso Not seen.ToString().Contains("sent=1") Then
                            Dim cont As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 100 Continue" & vbCrLf & vbCrLf)
                            stream.Write(cont, 0, cont.Length)
                            seen.Append("sent=1")
                        End If
                    Loop Until seen.ToString().EndsWith("a=1&b=two")
                    request = seen.ToString()
                    ' The Content-Length of 7 matches the body: "true" (4) plus LF (1) plus "ok"
                    ' (2).
                    Dim reply As Byte() = Encoding.ASCII.GetBytes("HTTP/1.0 200 OK" & vbCrLf & "Content-Length: 7" & vbCrLf & vbCrLf & "true" & vbLf & "ok")
                    stream.Write(reply, 0, reply.Length)
                End Using
            End Sub)
        server.Start()
        Dim body As String = client.GeezerPost("http://127.0.0.1:" & port & "/scripts/x.php", "a=1&b=two")
        ' The 5-second limit keeps a server thread stuck in AcceptTcpClient or Read from hanging
        ' the test.
        server.Join(5000)
        listener.Stop()
        Assert.Equal("true" & vbLf & "ok", body)
        Assert.StartsWith("POST /scripts/x.php", request)
        Assert.Contains("Content-Type: application/x-www-form-urlencoded", request)
        Assert.Contains("User-Agent: norleTro Desktop", request, StringComparison.OrdinalIgnoreCase)
    End Sub

    <Fact>
    Public Sub GeezerPostAnswersGeezerErrorWhenNothingListens()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        ' Stopping right after reading the port leaves nothing listening there, so the connection
        ' is refused and GeezerPost answers "GeezerError" rather than throwing.
        listener.Stop()
        Assert.Equal("GeezerError", client.GeezerPost("http://127.0.0.1:" & port & "/", "a=1"))
    End Sub

    <Fact>
    Public Sub UserCountryAndEmailAreWrittenAndReadBackAndABlankDeletes()
        ' The user and country are read back under the value names "user" and "country".
        client.WriteUserInReg("0412345678", "8")
        Assert.Equal("0412345678", client.ReadUserFromReg("user"))
        Assert.Equal("8", client.ReadUserFromReg("country"))
        client.WriteEmailInReg("a@b.example", 2)
        Assert.Equal("a@b.example", client.ReadEmailFromReg(2))
        ' Writing a single space removes the email, so reading slot 2 then gives Nothing.
        client.WriteEmailInReg(" ", 2)
        Assert.Null(client.ReadEmailFromReg(2))
    End Sub
End Class
