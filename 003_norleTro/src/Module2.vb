Module Module2

    ''' <summary>
    ''' lpSFlags receives a bit mask of INTERNET_CONNECTION_* flags.
    ''' </summary>
    Private Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef lpSFlags As Int64, ByVal dwReserved As Int64) As Boolean

    Function IsConnectedToInternet() As Boolean
        Try
            Dim ulFlags As Long
            Return InternetGetConnectedState(ulFlags, 0&)
        Catch ex As Exception
            ' Any failure of the API call is reported to the user and treated as offline.
            geezerMsgBoxSmall("An error has occured. ID: a243fdk")
            Return False
        End Try

    End Function

    Function InternetConnectionType() As String
        Dim ulFlags As Long
        Call InternetGetConnectedState(ulFlags, 0&)
        Const INTERNET_CONNECTION_MODEM As Integer = &H1
        Const INTERNET_CONNECTION_LAN As Integer = &H2
        Const INTERNET_CONNECTION_PROXY As Integer = &H4
        Const INTERNET_CONNECTION_MODEM_BUSY As Integer = &H8

        ' Only exact single flag values match. Combined flags, such as LAN plus Proxy (&H2 Or &H4
        ' = 6), match no case, and the function returns Nothing.
        Select Case ulFlags
            Case INTERNET_CONNECTION_MODEM : Return "Modem"
            Case INTERNET_CONNECTION_LAN : Return "LAN"
            Case INTERNET_CONNECTION_PROXY : Return "Proxy"
            Case INTERNET_CONNECTION_MODEM_BUSY : Return "Modem Busy"
        End Select
    End Function

    Function IsConnectionAvailable() As Boolean
        Try
            Return IsConnectedToInternet()
        Catch ex As Exception
            geezerMsgBoxSmall("An error has occured. ID: 25t4hh5")
            Return False
        End Try

    End Function


End Module
