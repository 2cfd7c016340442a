Imports System.Net
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' ComClass exposes this class to COM, taking its class, interface and events identifiers from the
''' three constants below.
''' </summary>
<ComClass(NorleTroClient.ClassId, NorleTroClient.InterfaceId, NorleTroClient.EventsId)> _
Public Class NorleTroClient

    ''' <summary>
    ''' These GUIDs are the class's COM identity, so changing any of them stops clients registered
    ''' against the old values from finding the class.
    ''' </summary>
    Public Const ClassId As String = "98349785-8BE2-4604-848D-F5B103D61715"
    Public Const InterfaceId As String = "36613EE9-125F-493d-9968-771E18C2226A"
    Public Const EventsId As String = "A036F02F-F87E-4548-A536-7DD7EA8E62B5"

    'A string is passed that must match for encryption/decryption
    Private Const sKey As String = "MyKey"

    'Encrypt the data
    Public Function EncryptTripleDES(ByVal sIn As String) As String
        Dim oDES As New TripleDESCryptoServiceProvider
        Dim oMD5 As New MD5CryptoServiceProvider
        Dim encryptor As ICryptoTransform
        Dim abysdata As Byte()

        'The key is a hash of our password
        oDES.Key = oMD5.ComputeHash(System.Text.Encoding.ASCII.GetBytes(sKey))
        ' The key is the 16-byte MD5 of sKey's ASCII bytes. DecryptTripleDES must derive it the
        ' same way and use the same mode, or its output will not match.
        oDES.Mode = CipherMode.ECB

        ' ECB encrypts each 8-byte block on its own with no IV, and the default PKCS7 padding
        ' fills the last block. For example, "hello" is 5 UTF-8 bytes, pads to 8 and
        ' Base64-encodes to 12 characters.
        encryptor = oDES.CreateEncryptor()

        'Get bytes of string to be converted
        abysdata = System.Text.Encoding.UTF8.GetBytes(sIn)
        'Return the result
        Return Convert.ToBase64String(encryptor.TransformFinalBlock(abysdata, 0, abysdata.Length))
    End Function

    'Decrypt the data
    Public Function DecryptTripleDES(ByVal sOut As String) As String
        Dim oDES As New TripleDESCryptoServiceProvider
        Dim oMD5 As New MD5CryptoServiceProvider
        Dim decryptor As ICryptoTransform
        Dim abysdata As Byte()
        oDES.Key = oMD5.ComputeHash(System.Text.Encoding.ASCII.GetBytes(sKey))
        oDES.Mode = CipherMode.ECB
        'In order to Decrypt, you must call the CreateDecryptor
        'of your Hash Provider
        decryptor = oDES.CreateDecryptor()
        ' Invalid Base64 raises here, and nothing in this method catches it, so the exception
        ' reaches the caller.
        abysdata = Convert.FromBase64String(sOut)
        ' A key or mode that differs from the encryptor's usually makes this call raise on bad
        ' padding.
        Return System.Text.Encoding.UTF8.GetString(decryptor.TransformFinalBlock(abysdata, 0, abysdata.Length))
    End Function

    'The function returns MD5 of the given text.
    Public Function stringtoMD5(ByVal strtomd5 As String) As String
        ' ASCII encoding turns each non-ASCII character into "?", so strings that differ only in
        ' such characters hash the same.
        Dim byteStrA As Byte() = System.Text.Encoding.ASCII.GetBytes(strtomd5)
        Dim objMD5 As New MD5CryptoServiceProvider
        Dim objHashA As Byte()
        objHashA = objMD5.ComputeHash(byteStrA)

        Dim sb As New StringBuilder
        Dim objHash As Byte
        For Each objHash In objHashA
            ' The "x2" format gives two lowercase hex digits per byte, so the 16-byte hash becomes
            ' 32 characters.
            sb.Append(objHash.ToString("x2"))
        Next
        Return sb.ToString()
    End Function

    'Post to php for norleTro desktop
    Public Function GeezerPost(ByVal URL As String, ByVal Data As String) As String
        Dim webClient As New System.Net.WebClient
        ' Data is sent as ASCII bytes, so non-ASCII characters arrive as "?".
        Dim postArray() As Byte = System.Text.Encoding.ASCII.GetBytes(Data)
        Dim resultArray() As Byte

        Try
            'Add header
            webClient.Headers.Add("Content-Type", "application/x-www-form-urlencoded")
            'add user agent
            webClient.Headers.Add("user-agent", "norleTro Desktop")
            'get result
            resultArray = webClient.UploadData(URL, "POST", postArray)
            ' The reply is decoded with the system's default ANSI code page, whatever charset the
            ' server declares.
            Return System.Text.Encoding.Default.GetString(resultArray)
        Catch

            ' Every failure returns this marker instead of raising, including an error HTTP
            ' status, which UploadData raises as WebException. Callers must compare the reply
            ' against it.
            Return "GeezerError"
        End Try
    End Function

    'Read and write from reg
    Public Function ReadUserFromReg(ByVal type) As String
        Dim userId As String
        ' Any type other than "user" reads CountryId. A missing key or value gives Nothing.
        If (type = "user") Then
            userId = RegRead("Software\Beep\norleTro", "UserId")
        Else
            userId = RegRead("Software\Beep\norleTro", "CountryId")
        End If
        Return userId
    End Function

    Public Function WriteUserInReg(ByVal userPhone, ByVal country) As String
        Dim regRet As String

        regRet = RegWrite("Software\Beep\norleTro", "UserId", userPhone)
        ' Both writes always run. The Boolean is stored as the text "True" or "False", and CBool
        ' turns it back for the And, so the result is "True" only when both writes succeed.
        regRet = RegWrite("Software\Beep\norleTro", "CountryId", country) And CBool(regRet)
        Return regRet
    End Function

    Public Function ReadEmailFromReg(ByVal emailNumber) As String
        ' The value name is "Email" followed by the number, so 1 reads "Email1".
        Return RegRead("Software\Beep\norleTro", "Email" & emailNumber)
    End Function

    Public Function WriteEmailInReg(ByVal email, ByVal emailNumber) As String
        ' A blank or whitespace-only email deletes the value. The result is "True" or "False" as
        ' text.
        Return RegWrite("Software\Beep\norleTro", "Email" & emailNumber, email)
    End Function

End Class
