''' <summary>
''' Asks wininet whether the machine reports an internet connection and, from the flags it fills in,
''' which kind. IsConnectionAvailable hands on the answer of IsConnectedToInternet, which on an
''' exception shows a small error dialog and returns False.
''' </summary>
Module Module2

    Private Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef lpSFlags As Int32, ByVal dwReserved As Int32) As Boolean

    Function IsConnectedToInternet() As Boolean
        Try
            Dim ulFlags As Integer
            Return InternetGetConnectedState(ulFlags, 0)
        Catch ex As Exception
            geezerMsgBoxSmall("An error has occured. ID: a243fdk")
            Return False
        End Try

    End Function

    Function InternetConnectionType() As String
        Dim ulFlags As Integer
        ' Only the flags filled in by the call are used here and its Boolean result is dropped; if
        ' the call sets no flag, ulFlags stays at 0.
        Call InternetGetConnectedState(ulFlags, 0)
        Const INTERNET_CONNECTION_MODEM As Integer = &H1
        Const INTERNET_CONNECTION_LAN As Integer = &H2
        Const INTERNET_CONNECTION_PROXY As Integer = &H4
        Const INTERNET_CONNECTION_MODEM_BUSY As Integer = &H8

        ' The first flag set names the type, whatever other bits come with it: LAN plus Proxy
        ' (&H2 Or &H4 = 6) gives "LAN". No flag set returns Nothing.
        Select Case True
            Case (ulFlags And INTERNET_CONNECTION_MODEM) <> 0 : Return "Modem"
            Case (ulFlags And INTERNET_CONNECTION_LAN) <> 0 : Return "LAN"
            Case (ulFlags And INTERNET_CONNECTION_PROXY) <> 0 : Return "Proxy"
            Case (ulFlags And INTERNET_CONNECTION_MODEM_BUSY) <> 0 : Return "Modem Busy"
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
