' Stand-in for System.IO.Ports.SerialPort, compiled into the program only where the OS is not
' Windows. Mono's own SerialPort cannot serve there: its Open sets DTR with an ioctl that a
' pseudo-terminal refuses ("Inappropriate ioctl for device"), and it never raises DataReceived.
' This one opens PortName as a file (the link is raw, so line settings are left as they are),
' and a reader thread takes the bytes that arrive and raises DataReceived, as .NET Framework does.
' Only the members that Form1 uses are here.
Namespace Global.System.IO.Ports
    Public Class SerialPort
        Inherits ComponentModel.Component

        Private Structure PollFd
            Public Fd As Integer
            Public Events As Short
            Public Revents As Short
        End Structure
        Private Declare Function poll Lib "libc" (ByRef fds As PollFd, ByVal nfds As ULong, ByVal timeout As Integer) As Integer

        Private Port As FileStream
        Private ReadOnly Received As New Queue(Of Byte)

        Public Event DataReceived As SerialDataReceivedEventHandler

        Public Property PortName As String
        Public Property BaudRate As Integer = 9600
        Public Property Parity As Parity

        Public Sub New(ByVal container As ComponentModel.IContainer)
            container.Add(Me)
        End Sub

        Public ReadOnly Property IsOpen As Boolean
            Get
                Return Port IsNot Nothing
            End Get
        End Property

        Public Sub Open()
            If IsOpen Then Throw New InvalidOperationException("The port is already open.")
            Port = New FileStream(PortName, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite, 1)
            SyncLock Received
                Received.Clear()
            End SyncLock
            Dim reader As New Threading.Thread(AddressOf Receive)
            reader.IsBackground = True
            reader.Start(Port)
        End Sub

        Public Sub Close()
            Dim s As FileStream = Port
            Port = Nothing
            If s IsNot Nothing Then s.Close()
        End Sub

        Public Sub Write(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer)
            If Not IsOpen Then Throw New InvalidOperationException("The port is closed.")
            Port.Write(buffer, offset, count)
            Port.Flush()
        End Sub

        Public ReadOnly Property BytesToRead As Integer
            Get
                SyncLock Received
                    Return Received.Count
                End SyncLock
            End Get
        End Property

        Public Function Read(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer) As Integer
            SyncLock Received
                Dim n As Integer = Math.Min(count, Received.Count)
                For i As Integer = 0 To n - 1
                    buffer(offset + i) = Received.Dequeue()
                Next
                Return n
            End SyncLock
        End Function

        ' Waits for bytes at most 100 ms at a time, so that the thread ends soon after Close and
        ' never reads from a port opened after it.
        Private Sub Receive(ByVal state As Object)
            Dim s As FileStream = state
            Dim fd As New PollFd With {.Fd = s.SafeFileHandle.DangerousGetHandle().ToInt32(), .Events = 1}
            Dim buf(4095) As Byte
            Try
                Do While s Is Port
                    If poll(fd, 1, 100) > 0 Then
                        Dim n As Integer = s.Read(buf, 0, buf.Length)
                        If n = 0 Then Exit Do
                        SyncLock Received
                            For i As Integer = 0 To n - 1
                                Received.Enqueue(buf(i))
                            Next
                        End SyncLock
                        RaiseEvent DataReceived(Me, Activator.CreateInstance(GetType(SerialDataReceivedEventArgs), Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Object() {SerialData.Chars}, Nothing))
                    End If
                Loop
            Catch ex As Exception
                ' The port was closed, or its other end went away: the reader ends.
            End Try
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
