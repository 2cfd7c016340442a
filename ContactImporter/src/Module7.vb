Imports System.Threading
Imports System.Security.Cryptography
Imports Microsoft.Win32

Module Module7

    ''' <summary>
    ''' Blocks until the dialog closes, then waits another 500 ms on the calling thread. Callers
    ''' that loop, such as the offline retries in postData, pay this delay each time.
    ''' </summary>
    Public Sub geezerMsgBoxSmall(ByVal message As String)

        ' Create the new info form object
        Dim myForm As Object = New frmInfoSmall(message)

        ' Show the Form and wait for it to close
        myForm.ShowDialog()

        ' Release the form object
        myForm.Dispose()
        myForm = Nothing

        ' Pause for a short time so that the changes are apparent to the user.
        Thread.Sleep(500)

    End Sub
    Public Sub geezerMsgBoxLarge(ByVal message As String)

        ' Create the new info form object
        Dim myForm As Object = New frmInfo(message)

        ' Show the Form and wait for it to close
        myForm.ShowDialog()

        ' Release the form object
        myForm.Dispose()
        myForm = Nothing

        ' Pause for a short time so that the changes are apparent to the user.
        Thread.Sleep(500)

    End Sub
    Public Function ReadUserFromReg(ByVal type) As String
        ' Any type other than "user" reads CountryId. A missing key or value gives Nothing.
        If type = "user" Then
            Return RegRead("Software\Beep\norleTro", "UserId")
        Else
            Return RegRead("Software\Beep\norleTro", "CountryId")
        End If
    End Function
    ''' <summary>
    ''' True only when both writes succeeded. A blank value deletes the stored entry instead of
    ''' writing it.
    ''' </summary>
    Public Function WriteUserInReg(ByVal userPhone, ByVal country) As String
        WriteUserInReg = CStr(RegWrite("Software\Beep\norleTro", "UserId", userPhone))
        WriteUserInReg = CStr(RegWrite("Software\Beep\norleTro", "CountryId", country) And CBool(WriteUserInReg))
    End Function

    Public Function UpgradeNotifyInReg(ByVal type, ByVal mycounter) As String

        ' Any type other than "write" reads the value, and mycounter is ignored.
        If type = "write" Then
            UpgradeNotifyInReg = CStr(RegWrite("Software\Beep\norleTro", "timesNotified", mycounter))
        Else
            UpgradeNotifyInReg = RegRead("Software\Beep\norleTro", "timesNotified")
        End If

    End Function

End Module
