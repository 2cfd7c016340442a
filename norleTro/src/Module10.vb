''' <summary>
''' Holds the logged-in user's details and contact-source choices as shared fields. stringtoMD5
''' hashes a string with MD5 and returns the digest as lowercase hex.
''' </summary>
Module Module10
    Public userId As Integer
    Public userPhone As String
    Public userName As String
    Public userPass As String
    Public defaultCountry As String
    Public acceptLogin As Boolean
    Public retrievePasswordCount As Integer

    Public ContactSourceSelected As String
    Public OutlookSelected As Boolean
    Public OutlookExpressSelected As Boolean
    Public PhoneSelected As Boolean
    Public OnlySearchMobilesSelected As Boolean

    Function stringtoMD5(ByVal strtomd5 As String) As String
        Dim md5Hasher As New _
            System.Security.Cryptography.MD5CryptoServiceProvider()
        Dim sbuilder As System.Text.StringBuilder

        Dim arrbytHashValue() As Byte
        Dim arrbytTmp() As Byte

        ' ASCII encoding turns any non-ASCII character into '?', so such strings hash the same as
        ' their '?' forms.
        arrbytTmp = System.Text.Encoding.ASCII.GetBytes(strtomd5)

        arrbytHashValue = _
            md5Hasher.ComputeHash(arrbytTmp)

        sbuilder = New System.Text.StringBuilder()
        Dim arrbytHashByte As Byte

        Try
            ' Each of the 16 digest bytes gives two hex digits, so a successful result is 32
            ' characters.
            For Each arrbytHashByte In arrbytHashValue
                ' Convert each byte in the hash to its hexadecimal value. 
                ' The x2 format indicates the lower case hexidecimal numbers.
                sbuilder.Append(arrbytHashByte.ToString("x2"))
            Next
            stringtoMD5 = sbuilder.ToString
        Catch ex As System.Exception
            ' On failure the result is a single space, not an empty string.
            stringtoMD5 = " " 'Couldn't Encrypt 
        End Try

    End Function
End Module
