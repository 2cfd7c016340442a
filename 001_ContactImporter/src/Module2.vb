Module Module2

#Region "DLLImports Calls"

    ''' <summary>Determine web connection state of the local system.</summary>
    ''' <param name="lpSFlags">Receives the connection description.</param>
    ''' <param name="dwReserved">Not used.</param>
    ''' <returns>If the function succeeds, the return value is true, retval.</returns>
    ''' <remarks></remarks>
    Private Declare Function InternetGetConnectedState Lib "wininet.dll" _
                    (ByRef lpSFlags As Long, _
                    ByVal dwReserved As Long) As Boolean

#End Region

#Region "Internet Connection"

    ''' <summary>
    ''' True when Windows reports any connection. It does not test whether a particular server can
    ''' be reached.
    ''' </summary>
    Public Function IsConnectedToInternet() As Boolean
        Dim rKey As Long
        Try
            Dim retval As Boolean = InternetGetConnectedState(rKey, 0)
            Return retval
        Catch ex As Exception

            geezerMsgBoxSmall("An error has occured. ID: a243fdk")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Flags are 1 modem, 2 LAN, 4 proxy and 8 modem busy. Only a single exact flag is mapped. For
    ''' example, 2 gives "LAN", while 6 (LAN plus proxy) or 0 returns Nothing.
    ''' </summary>
    Public Function InternetConnectionType() As String
        Dim rKey As Long
        InternetGetConnectedState(rKey, 0)

        Select Case rKey
            Case 1 To 8
                Select Case rKey
                    Case 1
                        Return "Modem"
                    Case 2
                        Return "LAN"
                    Case 4
                        Return "Proxy"
                    Case 8
                        Return "Modem Busy"
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Gives the same result as IsConnectedToInternet, but reports failures under a separate error
    ''' ID.
    ''' </summary>
    Public Function IsConnectionAvailable() As Boolean
        Try
            Dim MyInternetConnectionAvailable As Boolean = IsConnectedToInternet()
            Return MyInternetConnectionAvailable
        Catch ex As Exception

            geezerMsgBoxSmall("An error has occured. ID: 25t4hh5")
            Return False
        End Try
    End Function

#End Region

End Module
