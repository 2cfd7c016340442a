' STAND-IN for the norleTro web service (www.contacts-service.example, www.textmessaging.example,
' www.updates.example), which is not here. A small HTTP server on 127.0.0.1 that the programs reach
' through http_proxy, so no address in their code changes. It answers by the request's host and path
' from three plain data files in its data folder:
'   users.csv     mobile_number,password,name            (password in plain text; callers send its MD5)
'   contacts.csv  owner_number,first,last,company,number,favourite
'   settings.txt  version=<latest version>
' Usage: WebService.exe [port (8901)] [data folder (data beside the exe)]
Imports System.Net
Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports System.Threading

''' <summary>
''' Runs a loopback HTTP server that serves each accepted connection on its own background thread.
''' Serve reads the header block and any Content-Length body. When the request line holds only a
''' path, it rebuilds an absolute URL from the Host header. It then passes the method, the
''' lower-cased host plus path and the parsed form to Answer, which picks a handler or gives Nothing
''' for a 404. Logins match a users.csv row by number and by the MD5 hex of its password. Storing
''' contacts rewrites contacts.csv, replacing any row with the same owner and number. File reads and
''' that rewrite hold fileLock.
''' </summary>
Module Server
    Private dataFolder As String
    Private ReadOnly fileLock As New Object

    Sub Main(ByVal args() As String)
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8901)
        dataFolder = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data"))
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("norleTro web service stand-in on 127.0.0.1:" & port & ", data in " & dataFolder)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim worker As New Thread(Sub() Serve(client))
            worker.IsBackground = True
            worker.Start()
        Loop
    End Sub

    Private Sub Serve(ByVal client As TcpClient)
        Try
            Using client
                Dim stream As NetworkStream = client.GetStream()
                Dim head As String = ReadHead(stream)
                Dim lines() As String = head.Split(New String() {vbCrLf}, StringSplitOptions.None)
                Dim requestLine() As String = lines(0).Split(" "c)
                Dim method As String = requestLine(0).ToUpperInvariant()
                Dim target As String = requestLine(1)
                Dim headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                For Each line As String In lines.Skip(1)
                    Dim colon As Integer = line.IndexOf(":"c)
                    If colon > 0 Then headers(line.Substring(0, colon).Trim()) = line.Substring(colon + 1).Trim()
                Next
                Dim body As String = ""
                If headers.ContainsKey("Content-Length") Then
                    If headers.ContainsKey("Expect") Then Send(stream, "HTTP/1.1 100 Continue" & vbCrLf & vbCrLf)
                    body = ReadBody(stream, CInt(headers("Content-Length")))
                End If
                If Not target.StartsWith("http://", StringComparison.OrdinalIgnoreCase) Then
                    target = "http://" & If(headers.ContainsKey("Host"), headers("Host"), "localhost") & target
                End If
                Dim url As New Uri(target)
                Dim status As String = "200 OK"
                Dim reply As String = Answer(method, url.Host.ToLowerInvariant() & url.AbsolutePath, ParseForm(body))
                If reply Is Nothing Then
                    status = "404 Not Found"
                    reply = "Not Found" & vbLf
                End If
                Dim bytes As Byte() = Encoding.ASCII.GetBytes(reply)
                Send(stream, "HTTP/1.1 " & status & vbCrLf & "Content-Type: text/plain" & vbCrLf & "Content-Length: " & bytes.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                stream.Write(bytes, 0, bytes.Length)
            End Using
        Catch ex As Exception
            Console.Error.WriteLine("request failed: " & ex.Message)
        End Try
    End Sub

    ''' <summary>The answer to one request, or Nothing for 404.</summary>
    Function Answer(ByVal method As String, ByVal hostAndPath As String, ByVal form As Dictionary(Of String, String)) As String
        Select Case method & " " & hostAndPath
            Case "POST www.contacts-service.example/scripts/getContacts.php", "POST www.textmessaging.example/scripts/getContacts.php"
                Return GetContacts(Field(form, "mobile_number"), Field(form, "password"), Field(form, "type"))
            Case "POST www.textmessaging.example/scripts/storeContacts.php"
                Return StoreContacts(form)
            Case "GET www.updates.example/version/version.txt"
                For Each line As String In ReadLines("settings.txt")
                    If line.StartsWith("version=") Then Return line.Substring(8).Trim()
                Next
                Return ""
        End Select
        Return Nothing
    End Function

    Private Function GetContacts(ByVal number As String, ByVal passwordMd5 As String, ByVal type As String) As String
        Dim user() As String = FindUser(number, passwordMd5)
        If user Is Nothing Then Return "false" & vbLf
        Select Case type
            Case "check"
                Return "true" & vbLf & user(2) & vbLf
            Case "getcontacts"
                Dim sb As New StringBuilder("true" & vbLf & """first"",""last"",""company"",""number""" & vbLf)
                Dim found As Boolean = False
                For Each c() As String In ReadContacts().Where(Function(f) f(0) = number)
                    sb.Append("""" & c(1) & """,""" & c(2) & """,""" & c(3) & """,""" & c(4) & """" & vbLf)
                    found = True
                Next
                If Not found Then sb.Append("user does not have any contacts" & vbLf)
                Return sb.ToString()
        End Select
        Return "false" & vbLf
    End Function

    Private Function StoreContacts(ByVal form As Dictionary(Of String, String)) As String
        Dim number As String = Field(form, "user_mobile_number")
        If FindUser(number, Field(form, "password")) Is Nothing Then Return "false" & vbLf
        Dim names As String() = {"first_name_array", "last_name_array", "company_name_array", "mobile_number_array", "favourite_array"}
        Dim lists As List(Of String()) = names.Select(Function(n) Field(form, n).Split(","c)).ToList()
        If Field(form, "mobile_number_array") = "" OrElse lists.Any(Function(l) l.Length <> lists(0).Length) Then Return "false" & vbLf
        SyncLock fileLock
            Dim contacts As List(Of String()) = ReadContacts()
            For i As Integer = 0 To lists(0).Length - 1
                Dim stored As String() = {number, lists(0)(i).Trim(), lists(1)(i).Trim(), lists(2)(i).Trim(), lists(3)(i).Trim(), lists(4)(i).Trim()}
                contacts.RemoveAll(Function(c) c(0) = number AndAlso c(4) = stored(4))
                contacts.Add(stored)
            Next
            File.WriteAllLines(Path.Combine(dataFolder, "contacts.csv"), contacts.Select(Function(c) String.Join(",", c)))
        End SyncLock
        Return "true" & vbLf
    End Function

    ''' <summary>The users.csv row whose number matches and whose password's MD5 equals passwordMd5.</summary>
    Private Function FindUser(ByVal number As String, ByVal passwordMd5 As String) As String()
        For Each line As String In ReadLines("users.csv")
            Dim f() As String = line.Split(","c)
            If f.Length >= 3 AndAlso f(0).Trim() = number AndAlso Md5Hex(f(1).Trim()) = passwordMd5.ToLowerInvariant() Then
                Return f.Select(Function(s) s.Trim()).ToArray()
            End If
        Next
        Return Nothing
    End Function

    Private Function ReadContacts() As List(Of String())
        Return ReadLines("contacts.csv").Select(Function(l) l.Split(","c)).Where(Function(f) f.Length >= 6).ToList()
    End Function

    Private Function ReadLines(ByVal name As String) As String()
        Dim file As String = Path.Combine(dataFolder, name)
        SyncLock fileLock
            If Not IO.File.Exists(file) Then Return New String() {}
            Return IO.File.ReadAllLines(file).Where(Function(l) l.Trim() <> "").ToArray()
        End SyncLock
    End Function

    ''' <summary>Form fields of a POST body; the callers send "&amp; name=value", so names are trimmed.</summary>
    Function ParseForm(ByVal body As String) As Dictionary(Of String, String)
        Dim form As New Dictionary(Of String, String)
        For Each pair As String In body.Split("&"c)
            Dim eq As Integer = pair.IndexOf("="c)
            If eq > 0 Then form(pair.Substring(0, eq).Trim()) = pair.Substring(eq + 1)
        Next
        Return form
    End Function

    Private Function Field(ByVal form As Dictionary(Of String, String), ByVal name As String) As String
        Return If(form.ContainsKey(name), form(name).Trim(), "")
    End Function

    Private Function Md5Hex(ByVal text As String) As String
        Using md5 As MD5 = MD5.Create()
            Return String.Concat(md5.ComputeHash(Encoding.ASCII.GetBytes(text)).Select(Function(b) b.ToString("x2")))
        End Using
    End Function

    Private Function ReadHead(ByVal stream As NetworkStream) As String
        Dim head As New StringBuilder
        Do
            Dim b As Integer = stream.ReadByte()
            If b < 0 Then Exit Do
            head.Append(ChrW(b))
        Loop Until head.Length >= 4 AndAlso head.ToString(head.Length - 4, 4) = vbCrLf & vbCrLf
        Return head.ToString().TrimEnd()
    End Function

    Private Function ReadBody(ByVal stream As NetworkStream, ByVal length As Integer) As String
        Dim buffer(length - 1) As Byte
        Dim got As Integer = 0
        While got < length
            Dim n As Integer = stream.Read(buffer, got, length - got)
            If n <= 0 Then Exit While
            got += n
        End While
        Return Encoding.ASCII.GetString(buffer, 0, got)
    End Function

    Private Sub Send(ByVal stream As NetworkStream, ByVal text As String)
        Dim bytes As Byte() = Encoding.ASCII.GetBytes(text)
        stream.Write(bytes, 0, bytes.Length)
    End Sub
End Module
