Imports System.IO
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' The web service stand-in, started on a free port with its own data folder, reached through the
''' default proxy as the programs reach it through http_proxy; the working folder holds the contact files.
''' </summary>
Public Class Service
    Implements IDisposable

    ''' <summary>
    ''' Each instance gets its own temp folder from a new GUID, so runs never share files; Dispose
    ''' deletes it with everything in it.
    ''' </summary>
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "ci-tests-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly server As Process
    ''' <summary>
    ''' Captured when the field is initialised, before the constructor makes Folder the working
    ''' directory, so Dispose can put the old directory back.
    ''' </summary>
    Private ReadOnly oldDirectory As String = Environment.CurrentDirectory

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Folder, "data"))
        File.WriteAllLines(Path.Combine(Folder, "data", "users.csv"), {"61412345678,secret,Jane Citizen", "61400000000,empty,Nobody Here"})
        ' Seeding the store through ResetContacts means the starting contacts and a reset store
        ' are always identical.
        ResetContacts()
        ' These files sit in what becomes the working folder; the rows mix number forms (spaces,
        ' dashes, brackets, a +44 prefix) and include a row with no first name.
        File.WriteAllLines(Path.Combine(Folder, "OutlookContacts.csv"), {
            "FirstName,LastName,CompanyName,MobileTelephoneNumber,BusinessTelephoneNumber,HomeTelephoneNumber,Language",
            "Bob,Builder,Fixit Pty,0411 111 111,,,", "Greta,Green,,0466 666 666,,,", ",Harry Hill,,0477-777-777,,,",
            "Ivy,Ng,,,(02) 9999 0000,,", "Jack,Jones,,+44 7700 900123,,,"})
        ' Greta Green is also in OutlookContacts.csv with the same mobile written without spaces,
        ' so the two files overlap in one contact.
        File.WriteAllLines(Path.Combine(Folder, "AddressBook.csv"), {
            "FirstName,LastName,CompanyName,MobileTelephoneNumber,BusinessTelephoneNumber,HomeTelephoneNumber,HomeAddressCountry",
            "Greta,Green,,0466666666,,,", "Kim,Lee,Acme,0488 888 888,,,Australia"})
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim exe As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/WebService/bin/Debug/WebService.exe"))
        server = Process.Start(New ProcessStartInfo("mono", """" & exe & """ " & port & " """ & Path.Combine(Folder, "data") & """") With {.UseShellExecute = False})
        ' Polls up to 100 times at 100 ms, about 10 seconds, until a TCP connect succeeds; if none
        ' does, the loop simply ends.
        For i As Integer = 1 To 100
            Try
                Using c As New TcpClient("127.0.0.1", port)
                End Using
                Exit For
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & port)
        Environment.CurrentDirectory = Folder
    End Sub

    Public Sub ResetContacts()
        File.WriteAllLines(Path.Combine(Folder, "data", "contacts.csv"), {"61412345678,Bob,Builder,Fixit Pty,61411111111,n", "61412345678,Alice,Smith,--,61422222222,f"})
    End Sub

    Public Function StoredContacts() As String()
        Return File.ReadAllLines(Path.Combine(Folder, "data", "contacts.csv"))
    End Function

    ''' <summary>
    ''' The directory is restored first because Folder is the current directory, and the process is
    ''' killed and awaited before Directory.Delete so nothing holds files there.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.CurrentDirectory = oldDirectory
        server.Kill()
        server.WaitForExit()
        Directory.Delete(Folder, True)
    End Sub
End Class
