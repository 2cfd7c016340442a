Module Module2

#Region "DLLImports Calls"

    ''' <summary>Determine web connection state of the local system.</summary>
    ''' <param name="lpSFlags">Receives the connection description.</param>
    ''' <param name="dwReserved">Not used.</param>
    ''' <returns>If the function succeeds, the return value is true, retval.</returns>
    ''' <remarks></remarks>
    Private Declare Function InternetGetConnectedState Lib "wininet.dll" _
                    (ByRef lpSFlags As Integer, _
                    ByVal dwReserved As Integer) As Boolean

#End Region

#Region "Internet Connection"

    ''' <summary>
    ''' True when Windows reports any connection. It does not test whether a particular server can
    ''' be reached.
    ''' </summary>
    Public Function IsConnectedToInternet() As Boolean
        Dim rKey As Integer
        Try
            Return InternetGetConnectedState(rKey, 0)
        Catch ex As Exception

            geezerMsgBoxSmall("An error has occured. ID: a243fdk")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Flags are 1 modem, 2 LAN, 4 proxy and 8 modem busy. The first flag set is mapped, whatever
    ''' other bits come with it. For example, 2 or 6 (LAN plus proxy) gives "LAN", while 0 returns Nothing.
    ''' </summary>
    Public Function InternetConnectionType() As String
        Dim rKey As Integer
        InternetGetConnectedState(rKey, 0)

        Select Case True
            Case (rKey And 1) <> 0
                Return "Modem"
            Case (rKey And 2) <> 0
                Return "LAN"
            Case (rKey And 4) <> 0
                Return "Proxy"
            Case (rKey And 8) <> 0
                Return "Modem Busy"
        End Select
    End Function

    ''' <summary>
    ''' Gives the same result as IsConnectedToInternet, but reports failures under a separate error
    ''' ID.
    ''' </summary>
    Public Function IsConnectionAvailable() As Boolean
        Try
            Return IsConnectedToInternet()
        Catch ex As Exception

            geezerMsgBoxSmall("An error has occured. ID: 25t4hh5")
            Return False
        End Try
    End Function

#End Region

End Module
