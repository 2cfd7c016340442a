''' <summary>
''' Provides modal message dialogs and thin accessors for three values kept under one current-user
''' registry key: a user id, a country id and an upgrade-notice counter. The accessors pass straight
''' to RegRead and RegWrite, so a blank value written here deletes the entry instead of storing it.
''' </summary>
Module Module7
    Sub geezerMsgBoxSmall(ByVal message As String)
        Dim myMessage As Object
        myMessage = New frmInfoSmall(message)
        myMessage.ShowDialog()
        myMessage.Dispose()
        myMessage = Nothing
        ' The caller pauses half a second after the dialog closes.
        Threading.Thread.Sleep(500)
    End Sub
    Sub geezerMsgBoxLarge(ByVal message As String)
        Dim myMessage As Object
        myMessage = New frmInfo(message)
        myMessage.ShowDialog()
        myMessage.Dispose()
        myMessage = Nothing
        Threading.Thread.Sleep(500)
    End Sub

    Public Function ReadUserFromReg(ByVal type As Object) As String

        Dim UsrReg As String
        ' Any type other than "user" reads CountryId.
        If type = "user" Then
            UsrReg = RegRead("Software\Beep\norleTro", "UserId")
        Else
            UsrReg = RegRead("Software\Beep\norleTro", "CountryId")
        End If
        Return UsrReg

    End Function

    Public Function WriteUserInReg(ByVal userPhone As Object, ByVal country As Object) As String

        Dim WriteUsrReg As String
        WriteUsrReg = RegWrite("Software\Beep\norleTro", "UserId", userPhone)
        WriteUsrReg = RegWrite("Software\Beep\norleTro", "CountryId", country) And CBool(WriteUsrReg)

        ' True only when both writes succeeded.
        Return WriteUsrReg

    End Function

    Public Function UpgradeNotifyInReg(ByVal type As Object, ByVal mycounter As Object) As String

        Dim UpgradeUsrReg As String
        ' Any type other than "write" reads, and mycounter is then ignored. Writing 0 stores "0",
        ' which is not blank, so the value is kept.
        If type = "write" Then
            UpgradeUsrReg = RegWrite("Software\Beep\norleTro", "timesNotified", mycounter)
        Else
            UpgradeUsrReg = RegRead("Software\Beep\norleTro", "timesNotified")
        End If

        Return UpgradeUsrReg

    End Function

End Module
