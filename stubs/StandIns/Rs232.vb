' STAND-IN for the Rs232 serial port class (not here): moves bytes to and from the port's device, the
' file COMn in the working folder (a serial device or a pseudo-terminal link, as socat makes). A port
' whose device is missing fails to open. The device stays open for the process once opened, as a
' plugged-in port stays present, so a phone behind a pseudo-terminal outlives the callers' Close; it is
' opened afresh once unplugged (the pseudo-terminal's other end closed).
Imports System.Runtime.InteropServices

Public Class Rs232
    Public Enum DataParity
        Parity_None = 0
    End Enum

    Public Enum DataStopBit
        StopBit_1 = 1
    End Enum

    ''' <summary>How long Read waits for a byte, in milliseconds.</summary>
    Private Const ReadTimeout As Integer = 500
    Private Shared ReadOnly devices As New Dictionary(Of String, Integer)
    Private device As Integer = -1
    Private buffer As Byte() = New Byte() {}

    <StructLayout(LayoutKind.Sequential)>
    Private Structure PollFd
        Public fd As Integer
        Public events As Short
        Public revents As Short
    End Structure

    Private Declare Function posix_open Lib "libc" Alias "open" (ByVal path As String, ByVal flags As Integer) As Integer
    Private Declare Function posix_read Lib "libc" Alias "read" (ByVal fd As Integer, ByVal buf As Byte(), ByVal count As IntPtr) As IntPtr
    Private Declare Function posix_write Lib "libc" Alias "write" (ByVal fd As Integer, ByVal buf As Byte(), ByVal count As IntPtr) As IntPtr
    Private Declare Function posix_poll Lib "libc" Alias "poll" (ByRef fds As PollFd, ByVal nfds As UInteger, ByVal timeout As Integer) As Integer
    Private Declare Function posix_close Lib "libc" Alias "close" (ByVal fd As Integer) As Integer

    Public Sub Open(ByVal port As Integer, ByVal baudRate As Integer, ByVal dataBits As Integer, ByVal parity As DataParity, ByVal stopBits As DataStopBit, ByVal bufferSize As Integer)
        Dim path As String = IO.Path.Combine(Environment.CurrentDirectory, "COM" & port)
        SyncLock devices
            If devices.TryGetValue(path, device) AndAlso Unplugged(device) Then
                posix_close(device)
                devices.Remove(path)
            End If
            If Not devices.TryGetValue(path, device) Then
                If Not IO.File.Exists(path) Then Throw New IO.IOException("Unable to open COM" & port)
                device = posix_open(path, &H2 Or &H100) ' O_RDWR Or O_NOCTTY
                If device < 0 Then Throw New IO.IOException("Unable to open COM" & port)
                devices(path) = device
            End If
        End SyncLock
    End Sub

    ''' <summary>Whether an open device has gone: POLLERR, POLLHUP or POLLNVAL.</summary>
    Private Shared Function Unplugged(ByVal fd As Integer) As Boolean
        Dim pfd As New PollFd With {.fd = fd, .events = 1}
        Return posix_poll(pfd, 1, 0) > 0 AndAlso (pfd.revents And &H38S) <> 0
    End Function

    Public Sub Write(ByVal data As Byte())
        If device < 0 Then Throw New InvalidOperationException("Port is not open")
        posix_write(device, data, New IntPtr(data.Length))
    End Sub

    ''' <summary>Reads up to count bytes into InputStream; -1 when none came within the timeout.</summary>
    Public Function Read(ByVal count As Integer) As Integer
        If device < 0 Then Throw New InvalidOperationException("Port is not open")
        Dim pfd As New PollFd With {.fd = device, .events = 1}
        If posix_poll(pfd, 1, ReadTimeout) <= 0 Then Return -1
        Dim data(count - 1) As Byte
        Dim got As Integer = posix_read(device, data, New IntPtr(count)).ToInt32()
        If got <= 0 Then Return -1
        ReDim Preserve data(got - 1)
        buffer = data
        Return got
    End Function

    Public ReadOnly Property InputStream As Byte()
        Get
            Return buffer
        End Get
    End Property

    Public Sub Close()
        device = -1
    End Sub
End Class
