''' <summary>
''' Holds session state shared across forms and drives the login-then-main-window flow. MainContact
''' resets the login flags, shows the login dialog modally, then reads acceptLogin. When it is set,
''' the contact window opens with the user fields stored here, which must already be filled;
''' otherwise a nonzero retrievePasswordCount produces the too-many-attempts notice. stringtoMD5 is
''' a standalone helper that hashes text to hex.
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
    Public fMainForm As frmContact

    Sub MainContact()

        ' Reset before the dialog so only values set during this run decide what happens after it
        ' closes.
        retrievePasswordCount = 0

        acceptLogin = False
        Dim fLogin As New frmLogin
        'created login form


        fLogin.ShowDialog()
        fLogin.Dispose()

        If acceptLogin = True Then
            fLogin = Nothing

            fMainForm = New frmContact(userName, userPass, userPhone, defaultCountry, ContactSourceSelected)
            fMainForm.ShowDialog()


            fMainForm = Nothing


        Else


            If retrievePasswordCount > 0 Then
                geezerMsgBoxSmall("You entered your password incorrectly too many times!" + vbCrLf + vbCrLf + "Please re-start and try again")
                fLogin = Nothing
                Exit Sub
            End If
            fLogin = Nothing


        End If

    End Sub

    Public Function stringtoMD5(ByVal strtomd5 As String) As String
        Dim md5hash As System.Security.Cryptography.MD5CryptoServiceProvider
        md5hash = New System.Security.Cryptography.MD5CryptoServiceProvider()
        Dim result() As Byte
        Dim source() As Byte
        Dim sb As System.Text.StringBuilder

        source = System.Text.Encoding.ASCII.GetBytes(strtomd5)
        result = md5hash.ComputeHash(source)

        sb = New System.Text.StringBuilder
        Try
            Dim b As Byte
            For Each b In result
                ' Each of the 16 hash bytes becomes two lowercase hex digits, giving a
                ' 32-character string.
                sb.Append(b.ToString("x2"))
            Next

            stringtoMD5 = sb.ToString

        Catch err As Exception
            stringtoMD5 = " "
        End Try
    End Function
End Module
