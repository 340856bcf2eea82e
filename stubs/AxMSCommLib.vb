' Stand-in for the MSComm serial-port ActiveX control, doing its real work on the serial device
' that this machine names in KIOSK_COMM_PORT (COM1 in the working folder by default). Mono's
' SerialPort can't open a pty, so the device is opened as a plain Unix file; text goes out and
' comes in as bytes of the culture's ANSI code page, as VB's Chr and Asc read them.
Namespace AxMSCommLib
    Public Class AxMSComm
        Inherits AxStandIn

        Public Event OnComm As EventHandler

        Private ReadOnly code As Encoding = Encoding.GetEncoding(CultureInfo.CurrentCulture.TextInfo.ANSICodePage)
        Private ReadOnly received As New List(Of Byte)
        Private device As Mono.Unix.UnixStream
        Private listener As Thread
        Private raising As Boolean

        Public Property PortOpen As Boolean
            Get
                Return Volatile.Read(device) IsNot Nothing
            End Get
            Set(ByVal value As Boolean)
                If value AndAlso device Is Nothing Then
                    Dim path As String = If(Environment.GetEnvironmentVariable("KIOSK_COMM_PORT"), "COM1")
                    Dim fd As Integer = Syscall.open(path, OpenFlags.O_RDWR Or OpenFlags.O_NOCTTY)
                    If fd < 0 Then Throw New IO.IOException("Can't open " & path & ": " & Stdlib.GetLastError().ToString())
                    device = New Mono.Unix.UnixStream(fd)
                    listener = New Thread(AddressOf Listen) With {.IsBackground = True}
                    listener.Start(device)
                ElseIf Not value AndAlso device IsNot Nothing Then
                    Dim closing As Mono.Unix.UnixStream = device
                    Volatile.Write(device, Nothing)
                    listener.Join()
                    closing.Close()
                End If
            End Set
        End Property

        Public WriteOnly Property Output As String
            Set(ByVal value As String)
                If device Is Nothing Then Throw New InvalidOperationException("Operation valid only when the port is open")
                Dim bytes() As Byte = code.GetBytes(value)
                device.Write(bytes, 0, bytes.Length)
            End Set
        End Property

        ' What has arrived since the last read, which it takes out of the buffer.
        Public ReadOnly Property Input As String
            Get
                SyncLock received
                    Input = code.GetString(received.ToArray())
                    received.Clear()
                End SyncLock
            End Get
        End Property

        ' Set to 0, clears what has arrived and not been read.
        Public WriteOnly Property InBufferCount As Short
            Set(ByVal value As Short)
                If value = 0 Then
                    SyncLock received
                        received.Clear()
                    End SyncLock
                End If
            End Set
        End Property

        ' Waits for bytes while the port is open; OnComm follows on the form's thread, once for
        ' whatever arrives before the form gets to it.
        Private Sub Listen(ByVal port As Object)
            Dim stream As Mono.Unix.UnixStream = DirectCast(port, Mono.Unix.UnixStream)
            Dim ready() As Pollfd = {New Pollfd With {.fd = stream.Handle, .events = PollEvents.POLLIN}}
            Dim buffer(255) As Byte
            Try
                Do While Volatile.Read(device) Is stream
                    If Syscall.poll(ready, 100) > 0 Then
                        Dim count As Integer = stream.Read(buffer, 0, buffer.Length)
                        If count = 0 Then Exit Do
                        SyncLock received
                            received.AddRange(New ArraySegment(Of Byte)(buffer, 0, count))
                            If Not raising Then
                                raising = True
                                Post(AddressOf RaiseOnComm)
                            End If
                        End SyncLock
                    End If
                Loop
            Catch ex As Mono.Unix.UnixIOException
            End Try
        End Sub

        Private Sub RaiseOnComm()
            SyncLock received
                raising = False
            End SyncLock
            RaiseEvent OnComm(Me, EventArgs.Empty)
        End Sub
    End Class
End Namespace
