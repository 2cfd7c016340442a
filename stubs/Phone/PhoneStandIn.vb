' STAND-IN for a mobile phone on a COM port (a device, not here): a console program that answers, on
' standard input/output, the AT phone-book commands the Contact Importer sends. socat puts it on a
' pseudo-terminal: socat pty,raw,echo=0,link=COM3 EXEC:"mono Phone.exe phonebook.txt"
' The phone-book file has one entry a line: memory (ME or SM),index (1 to 20),number,name
Imports System.IO
Imports System.Text

Module PhoneStandIn
    Private book As New List(Of String())
    Private memory As String = "ME"

    Sub Main(ByVal args() As String)
        If args.Length > 0 Then book = File.ReadAllLines(args(0)).Where(Function(l) l.Trim() <> "").Select(Function(l) l.Split(New Char() {","c}, 4)).ToList()
        Dim input As Stream = Console.OpenStandardInput()
        Dim output As Stream = Console.OpenStandardOutput()
        Dim command As New StringBuilder
        Do
            Dim b As Integer = input.ReadByte()
            If b < 0 Then Exit Do
            If b = 13 OrElse b = 10 Then
                If command.Length > 0 Then
                    Dim reply As Byte() = Encoding.ASCII.GetBytes(Answer(command.ToString().Trim()))
                    output.Write(reply, 0, reply.Length)
                    output.Flush()
                    command.Clear()
                End If
            Else
                command.Append(ChrW(b))
            End If
        Loop
    End Sub

    ''' <summary>The phone's reply to one command: its lines, then OK, or ERROR.</summary>
    Function Answer(ByVal command As String) As String
        Dim upper As String = command.ToUpperInvariant().Replace(" ", "")
        Dim entries As List(Of String()) = book.Where(Function(e) e(0).Trim() = memory).ToList()
        Dim lines As New List(Of String)
        If upper = "AT" Then
        ElseIf upper = "AT+GMM" Then
            lines.Add("Stand-in Phone")
        ElseIf upper = "AT+CPBR=?" Then
            lines.Add("+CPBR: (1-20),40,16")
        ElseIf upper = "AT+CPBS?" Then
            lines.Add("+CPBS: """ & memory & """," & entries.Count & ",20")
        ElseIf upper = "AT+CPBS=""ME""" OrElse upper = "AT+CPBS=""SM""" Then
            memory = upper.Substring(9, 2)
        ElseIf upper.StartsWith("AT+CPBR=") Then
            Dim range() As String = upper.Substring(8).Split(","c)
            Dim first, last As Integer
            If Not Integer.TryParse(range(0), first) Then Return vbCrLf & "ERROR" & vbCrLf
            If range.Length < 2 OrElse Not Integer.TryParse(range(1), last) Then last = first
            For Each e As String() In entries.Where(Function(x) CInt(x(1)) >= first AndAlso CInt(x(1)) <= last).OrderBy(Function(x) CInt(x(1)))
                lines.Add("+CPBR: " & CInt(e(1)) & ",""" & e(2).Trim() & """," & If(e(2).Trim().StartsWith("+"), 145, 129) & ",""" & e(3).Trim() & """")
            Next
        Else
            Return vbCrLf & "ERROR" & vbCrLf
        End If
        Return String.Concat(lines.Select(Function(l) vbCrLf & l)) & vbCrLf & vbCrLf & "OK" & vbCrLf
    End Function
End Module
