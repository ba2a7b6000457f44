' A socat pseudo-terminal pair: the program's end is /dev/ttyUSB9, which Mono lists among the
' serial ports; the test stands for the board on the other end, keeping what it receives.
Public Class Link
    Implements IDisposable

    ''' <summary>
    ''' The program's end is named like a USB serial device so that it shows up in the form's port
    ''' list.
    ''' </summary>
    Public Const Port As String = "/dev/ttyUSB9"
    ''' <summary>
    ''' The process id keeps the board's link name apart from other test processes using the same
    ''' temp folder.
    ''' </summary>
    Private ReadOnly BoardEnd As String = IO.Path.Combine(IO.Path.GetTempPath(), "board" & Process.GetCurrentProcess().Id)
    Private ReadOnly Socat As Process
    Private ReadOnly Board As IO.FileStream
    Private ReadOnly Received As New List(Of Byte)

    Public Sub New()
        ' socat creates both pseudo-terminals and the two symbolic links; rawer puts each end in
        ' raw mode, so bytes such as 250 and 251 pass unchanged.
        Socat = Process.Start("socat", "pty,link=" & Port & ",rawer pty,link=" & BoardEnd & ",rawer")
        ' socat starts asynchronously, so the constructor polls every 20 ms until both links exist
        ' before opening the board's end.
        Do Until IO.File.Exists(Port) AndAlso IO.File.Exists(BoardEnd)
            Threading.Thread.Sleep(20)
        Loop
        ' A buffer size of 1 keeps the stream unbuffered, so the bytes from Send reach the
        ' pseudo-terminal as soon as Flush returns.
        Board = New IO.FileStream(BoardEnd, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite, 1)
        Dim reader As New Threading.Thread(AddressOf Receive)
        reader.IsBackground = True
        reader.Start()
    End Sub

    ''' <summary>
    ''' Runs on a background thread for the fixture's life; ReadByte blocks until the form writes,
    ''' and either end of stream or the exception raised once Dispose closes Board ends the loop.
    ''' </summary>
    Private Sub Receive()
        Try
            Do
                Dim b As Integer = Board.ReadByte()
                If b = -1 Then Exit Do
                ' Received is locked here and in Got and Clear because the test thread reads it
                ' while this thread appends.
                SyncLock Received
                    Received.Add(b)
                End SyncLock
            Loop
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns a copy, so the caller's array does not change as more bytes arrive.
    ''' </summary>
    Public Function Got() As Byte()
        SyncLock Received
            Return Received.ToArray()
        End SyncLock
    End Function

    Public Sub Clear()
        SyncLock Received
            Received.Clear()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Writes as the board would, toward the form's SerialPort1.
    ''' </summary>
    Public Sub Send(ParamArray ByVal data() As Byte)
        Board.Write(data, 0, data.Length)
        Board.Flush()
    End Sub

    ' Pumps the form's messages (DataReceived reaches Rx_Main through BeginInvoke) until done is true.
    Public Shared Function WaitFor(ByVal done As Func(Of Boolean)) As Boolean
        ' Five seconds covers the pseudo-terminal round trip; the final done() call lets a
        ' condition met just at the deadline still pass.
        Dim deadline As Date = Now.AddSeconds(5)
        Do Until done() OrElse Now > deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return done()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Killing socat closes both pseudo-terminals; WaitForExit waits only for the kill command,
        ' not for socat itself.
        Process.Start("kill", CStr(Socat.Id)).WaitForExit()
        Board.Dispose()
    End Sub
End Class

Public Class SerialTests
    Implements IClassFixture(Of Link)

    Private ReadOnly Link As Link

    ''' <summary>
    ''' xUnit builds a new SerialTests for each test but shares one Link among them, so clearing
    ''' here drops bytes left from the previous test.
    ''' </summary>
    Public Sub New(ByVal link As Link)
        Me.Link = link
        link.Clear()
    End Sub

    ' Chooses the pair's end in the list, presses the port button and runs Timer3 to tick 2, which
    ' sends 251. Timer3 is driven by hand, so no wait can reach its give-up box.
    Private Function Connect() As Form1
        Dim f As Form1 = Open()
        ' Timer2_Tick fills ListBox1 with the port names, as PortListShowsThePairsEnd checks.
        Raise(f, "Timer2_Tick")
        ' The port button opens the port chosen here, as ConnectOpensThePortAndSends251OnTick2
        ' checks through PortName.
        f.ListBox1.SelectedItem = Link.Port
        Raise(f, "ListBox1_MouseClick")
        Raise(f, "Bt_sport_Click")
        ' Bt_sport_Click may leave Timer3 running; turning it off means only the two raised ticks
        ' reach the form.
        f.Timer3.Enabled = False
        Raise(f, "Timer3_Tick", 2)
        Return f
    End Function

    Private Function Answered() As Form1
        Dim f As Form1 = Connect()
        ' The reply 180 confirms the board; waiting on Lb_com4 ensures Rx_Main has run before the
        ' test goes on, and Clear then drops the 251 sent by Connect.
        Link.Send(180)
        Assert.True(Link.WaitFor(Function() f.Lb_com4.Text = "1"))
        Link.Clear()
        Return f
    End Function

    <Fact>
    Public Sub PortListShowsThePairsEnd()
        Using f As Form1 = Open()
            Raise(f, "Timer2_Tick")
            Assert.Contains(Link.Port, f.ListBox1.Items.Cast(Of String)())
        End Using
    End Sub

    <Fact>
    Public Sub ConnectOpensThePortAndSends251OnTick2()
        Using f As Form1 = Connect()
            Assert.True(f.SerialPort1.IsOpen)
            Assert.Equal(Link.Port, f.SerialPort1.PortName)
            Assert.True(Link.WaitFor(Function() Link.Got().Length >= 1))
            Assert.Equal(New Byte() {251}, Link.Got())
        End Using
    End Sub

    <Fact>
    Public Sub AnswerOf180ConfirmsTheBoardAndEndsTimer3()
        Using f As Form1 = Answered()
            ' Turned back on so the test can see the next tick switch it off once the answer has
            ' come.
            f.Timer3.Enabled = True
            Raise(f, "Timer3_Tick")
            Assert.False(f.Timer3.Enabled)
            Assert.True(Shows(f.Bt_sport.Image, "p_on"))
        End Using
    End Sub

    <Fact>
    Public Sub Timer1SendsAFrameEachTick()
        Using f As Form1 = Answered()
            ' 11 plus one step of 2 gives 13 with direction 0; after the toggle a second step
            ' gives 15 with direction 1, so the board sees two four-byte frames.
            f.Lb1_a.Text = 11
            Raise(f, "Bt_powU_MouseDown")
            Raise(f, "Timer1_Tick")
            Raise(f, "Bt_powK_Click")
            Raise(f, "Timer1_Tick")
            Assert.True(Link.WaitFor(Function() Link.Got().Length >= 8))
            Assert.Equal(New Byte() {250, 13, 0, 0, 250, 15, 0, 1}, Link.Got())
        End Using
    End Sub

    <Fact>
    Public Sub ReconnectWaitsForANew180()
        Using f As Form1 = Answered()
            ' Closing and reopening needs a fresh 180: without it Timer3 keeps running and the
            ' button stays p_off.
            Raise(f, "Bt_sport_Click")
            Raise(f, "Bt_sport_Click")
            Raise(f, "Timer3_Tick")
            Assert.True(f.Timer3.Enabled)
            Assert.True(Shows(f.Bt_sport.Image, "p_off"))
            f.Timer3.Enabled = False
            ' This manual tick is the second since the reopen, so it sends 251 again.
            Raise(f, "Timer3_Tick")
            Assert.True(Link.WaitFor(Function() Link.Got().Length >= 1))
            Assert.Equal(New Byte() {251}, Link.Got())
        End Using
    End Sub

    <Fact>
    Public Sub SecondClickClosesThePort()
        Using f As Form1 = Answered()
            Raise(f, "Bt_sport_Click")
            Assert.False(f.SerialPort1.IsOpen)
            Assert.True(Shows(f.Bt_sport.Image, "p_off"))
            Raise(f, "Timer1_Tick")
            ' An absence cannot be waited for, so a fixed 200 ms gives any stray byte time to
            ' arrive.
            Threading.Thread.Sleep(200)
            Assert.Empty(Link.Got())
        End Using
    End Sub

    <Fact>
    Public Sub RxMainSumsTheBytesAfter180AndClearsOnThe10th()
        Using f As Form1 = Answered()
            Link.Send(1, 2, 3)
            ' 1+2+3 gives the sum 6 and the count 3.
            Assert.True(Link.WaitFor(Function() f.Lb_Tx1b.Text = "3"))
            Assert.Equal("6", f.Lb_Tx1a.Text)
            ' Six more bytes bring the count to 9 and the sum to 45.
            Link.Send(4, 5, 6, 7, 8, 9)
            Assert.True(Link.WaitFor(Function() f.Lb_Tx1b.Text = "9"))
            Assert.Equal("45", f.Lb_Tx1a.Text)
            ' The tenth byte clears both sum and count, and Lb_TxM is then expected to read 10.
            Link.Send(10)
            Assert.True(Link.WaitFor(Function() f.Lb_Tx1b.Text = "0"))
            Assert.Equal("0", f.Lb_Tx1a.Text)
            Assert.Equal("10", f.Lb_TxM.Text)
        End Using
    End Sub
End Class
