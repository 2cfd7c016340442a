Module Module8


    ''' <summary>
    ''' Returns True only when starting the mail client threw no exception. It does not mean a
    ''' message was sent.
    ''' </summary>
    Function OpenEmail(ByVal EmailAddress As String, Optional ByVal Subject As String = "", Optional ByVal Body As String = "") As Boolean
        'VB.NET v2003
        'Send an E-mail message using the default E-mail client
        'Parameters:
        '   EmailAddress: A single email address, or comma-dilimeted list of email addresses _
        '                 Email addresses can be in formats user@domain.com or Name <user@domain.com>
        '   Subject:      E-Mail Subject text
        '   Body:         E-Mail Text
        'Note:
        '   Must be connected to the internet for an email client dialog to appear

        'Returns:  True() if the email client was successfully launched, else False()


        Dim bRet As Boolean = True
        Dim sMail As String = EmailAddress

        'The User Agent specifies the email address and optionally the subject of a new mail message
        'mailto:somebody@somewhere.com?subject=subject.
        'So here I begin with the Mail Agent
        If LCase(Left(sMail, 7)) <> "mailto:" Then
            sMail = "mailto:" & sMail
        End If

        'Next, I add the email subject
        If Subject <> "" Then
            sMail += "?subject=" & Uri.EscapeDataString(Subject)
        End If

        'Now i add the email body message
        'body is added by appending "?" or "&" + "body=" + desired text
        If Body <> "" Then
            'Conditionally Add ? or & based on whether subject was appended
            sMail = sMail & IIf(Subject = "", "?", "&")
            sMail = sMail & "body=" & Uri.EscapeDataString(Body)
        End If

        'Finally, launch the default email client
        Try
            System.Diagnostics.Process.Start(sMail)
        Catch
            bRet = False
        End Try

        Return bRet

    End Function

End Module
