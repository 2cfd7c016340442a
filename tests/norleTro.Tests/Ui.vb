Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Helpers for driving the forms: pumping messages, private members, closing message dialogs.</summary>
Public Module Ui
    ''' <summary>Pumps messages for the given time.</summary>
    Public Sub Pump(ByVal milliseconds As Integer)
        Dim until As Date = Date.Now.AddMilliseconds(milliseconds)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop While Date.Now < until
    End Sub

    Public Function Field(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function

    Public Sub SetField(ByVal target As Object, ByVal name As String, ByVal value As Object)
        target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(target, value)
    End Sub

    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Function

    ''' <summary>
    ''' Runs an action that opens modal dialogs; each dialog of the given type that opens is passed to
    ''' onDialog (while it is shown) and then closed. Returns the texts of the labels of the dialogs seen.
    ''' </summary>
    Public Function WithDialogs(Of T As Form)(ByVal action As Action, Optional ByVal onDialog As Action(Of T) = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    If TypeOf f Is T AndAlso f.Visible AndAlso Not f.IsDisposed Then
                        seen.Add(String.Join(" ", f.Controls.OfType(Of Label)().Select(Function(l) l.Text)))
                        If onDialog IsNot Nothing Then onDialog(CType(f, T))
                        f.Close()
                    End If
                Next
            End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
        Return seen
    End Function

    ''' <summary>
    ''' Runs an action with the default proxy pointed at a server on this machine that answers each
    ''' request with the body that answer gives for the request's head, as a service other than the
    ''' stand-in would.
    ''' </summary>
    Public Sub WithReplies(ByVal answer As Func(Of String, String), ByVal action As Action)
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim server As New Threading.Thread(
            Sub()
                Try
                    Do
                        Using client As TcpClient = listener.AcceptTcpClient(), reader As New StreamReader(client.GetStream(), Text.Encoding.ASCII)
                            Dim head As New Text.StringBuilder, line As String, length As Integer = 0
                            Do
                                line = If(reader.ReadLine(), "")
                                head.AppendLine(line)
                                If line.StartsWith("Content-Length:", StringComparison.OrdinalIgnoreCase) Then length = CInt(line.Substring(15))
                            Loop Until line = ""
                            reader.ReadBlock(New Char(length) {}, 0, length)
                            Dim body As String = answer(head.ToString())
                            Dim reply As Byte() = Text.Encoding.ASCII.GetBytes("HTTP/1.1 200 OK" & vbCrLf & "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf & body)
                            client.GetStream().Write(reply, 0, reply.Length)
                        End Using
                    Loop
                Catch ex As SocketException
                End Try
            End Sub) With {.IsBackground = True}
        server.Start()
        Dim serviceProxy As IWebProxy = WebRequest.DefaultWebProxy
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & CType(listener.LocalEndpoint, IPEndPoint).Port)
        Try
            action()
        Finally
            WebRequest.DefaultWebProxy = serviceProxy
            listener.Stop()
        End Try
    End Sub

    Public Sub SetLink(ByVal up As Boolean)
        For Each dev As String In {"v0", "v1"}
            Using p As Process = Process.Start(New ProcessStartInfo("ip", "link set " & dev & If(up, " up", " down")) With {.UseShellExecute = False})
                p.WaitForExit()
                Assert.Equal(0, p.ExitCode)
            End Using
        Next
        Threading.Thread.Sleep(300)
    End Sub
End Module
