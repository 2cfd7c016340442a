' Example of CryptoClass: uses every public call of NorleTroClient on the command line's input.
' Usage: CryptoExample.exe <text> <url> <phone> <country> <email>
Module Example
    Sub Main(ByVal args() As String)
        If args.Length < 5 Then
            Console.WriteLine("Usage: CryptoExample.exe <text> <url> <phone> <country> <email>")
            Environment.Exit(2)
        End If
        Dim client As New NorleTroClient
        Dim cipher As String = client.EncryptTripleDES(args(0))
        Console.WriteLine("Encrypted: " & cipher)
        Console.WriteLine("Decrypted: " & client.DecryptTripleDES(cipher))
        Console.WriteLine("MD5: " & client.stringtoMD5(args(0)))
        Console.WriteLine("Posted reply: " & client.GeezerPost(args(1), "text=" & args(0)))
        client.WriteUserInReg(args(2), args(3))
        Console.WriteLine("User: " & client.ReadUserFromReg("user"))
        Console.WriteLine("Country: " & client.ReadUserFromReg("country"))
        client.WriteEmailInReg(args(4), 1)
        Console.WriteLine("Email1: " & client.ReadEmailFromReg(1))
    End Sub
End Module
