''' <summary>
''' Drives a motor power board over a serial port from a WinForms panel, and keeps nearly all of its
''' runtime state in label texts rather than in fields. While the up or down button is held, Timer1
''' ramps an output value between 0 and 100, shows it as three digit pictures and sends it in a
''' four-byte frame. Timer2's handler keeps the port list in step with the machine's serial ports.
''' Connecting opens the chosen port and starts Timer3, which sends a one-byte query and waits for
''' the board to answer with 180 before any frames are sent. Received bytes arrive off the UI thread
''' and are handed one at a time to Rx_Main on the UI thread.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' Signature Rx_Main is called through; each received Byte is boxed and passed as this Integer.
    ''' </summary>
    Delegate Sub MyDelegate(ByVal RxData As Integer)          'デリゲート


    ''' <summary>
    ''' Sets the start pictures (forward on, reverse off, digits) and zeroes every label used as a
    ''' variable. Z runs before Timer1 starts because each tick converts Lb_Z0 and Lb_Z1 to integers
    ''' and needs valid numbers there.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Bt_sport.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & "/images/p_off.gif")
        PB03.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & "/images/10n.gif")
        PB02.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & "/images/10n.gif")
        PB01.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & "/images/100.gif")
        PB00.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & "/images/t.gif")
        PB_F.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & "/images/F_ON.gif")
        PB_R.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & "/images/R_OFF.gif")
        Lb1_a.Text = 0
        Lb_powU.Text = 0
        Lb_powD.Text = 0
        Lb_powS.Text = 0
        Lb_FR.Text = 0
        Lb_com1.Text = 0
        Lb_com2.Text = 0
        Lb_com3.Text = 0
        Lb_com4.Text = 0
        Lb_Tx1a.Text = 0
        Lb_Tx1b.Text = 0

        Z()
        Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' Lb_powS = 1 makes every Timer1 tick force the output to 0 until an up or down press clears
    ''' it.
    ''' </summary>
    Private Sub Bt_powS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bt_powS.Click
        Lb_powS.Text = 1


    End Sub

    ''' <summary>
    ''' Toggles direction: Lb_FR flips between 0 and 1, the F/R pictures follow, and Tx_Data sends
    ''' Lb_FR in the last frame byte.
    ''' </summary>
    Private Sub Bt_powK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bt_powK.Click
        If Lb_FR.Text = 0 Then
            Lb_FR.Text = 1
            PB_F.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & "/images/F_OFF.gif")
            PB_R.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & "/images/R_ON.gif")
        Else
            Lb_FR.Text = 0
            PB_F.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & "/images/F_ON.gif")
            PB_R.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & "/images/R_OFF.gif")
        End If
    End Sub
    ''' <summary>
    ''' Each press first re-reads the step and floor settings through Z, so edits to TB_Z0 and TB_Z1
    ''' take effect on the next press. It also cancels stop mode. Lb_powU stays 1 only while the
    ''' button is held, so the ramp lasts only as long as the press.
    ''' </summary>
    Private Sub Bt_powU_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Bt_powU.MouseDown
        Z()
        Lb_powS.Text = 0
        Bt_powU.BackColor = Color.Lime
        Lb_powU.Text = "1"
    End Sub
    Private Sub Bt_powU_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Bt_powU.MouseUp
        Bt_powU.BackColor = Color.FromArgb(255, 255, 255)
        Lb_powU.Text = "0"
    End Sub

    Private Sub Bt_powD_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Bt_powD.MouseDown
        Z()
        Lb_powS.Text = 0
        Bt_powD.BackColor = Color.Lime
        Lb_powD.Text = "1"
    End Sub
    Private Sub Bt_powD_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Bt_powD.MouseUp
        Bt_powD.BackColor = Color.FromArgb(255, 255, 255)
        Lb_powD.Text = "0"
    End Sub
    ''' <summary>
    ''' Copies the step (TB_Z0) and floor (TB_Z1) into Lb_Z0 and Lb_Z1, falling back to step 2 and
    ''' floor 0 when text is not a number or is too large.
    ''' </summary>
    Sub Z()
        Dim iZ0 As Integer = 0
        Dim iZ1 As Integer = 0

        Try
            iZ0 = TB_Z0.Text
            iZ1 = TB_Z1.Text
            Lb_Z0.Text = iZ0
            Lb_Z1.Text = iZ1

        Catch ex As Exception
            ' If either box fails to convert, both settings go back to their defaults, even one
            ' that was valid.
            iZ0 = 2
            iZ1 = 0
            Lb_Z0.Text = iZ0
            Lb_Z1.Text = iZ1
            TB_Z0.Text = iZ0
            TB_Z1.Text = iZ1
        End Try
        ' Step must be 10 or less; for example 15 becomes 2. Values below the limit, negatives
        ' included, pass unchanged.
        If iZ0 < 11 Then
        Else
            iZ0 = 2
            Lb_Z0.Text = iZ0
            TB_Z0.Text = iZ0
        End If
        ' Floor must be 50 or less; 60 becomes 0.
        If iZ1 < 51 Then
        Else
            iZ1 = 0
            Lb_Z1.Text = iZ1
            TB_Z1.Text = iZ1
        End If
    End Sub
    ''' <summary>
    ''' Runs one ramp step per tick on the output value held in Lb1_a, then redraws the digits and
    ''' sends the frame.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim a As Integer                          'モーター加速度　
        Dim iZ0 As Integer = 0
        Dim iZ1 As Integer = 0

        iZ0 = Lb_Z0.Text
        iZ1 = Lb_Z1.Text

        ' Stop mode overrides both buttons.
        If Lb_powS.Text = 1 Then
            a = 0

        Else
            a = Lb1_a.Text
            ' Up is checked before down, so if both labels were 1, up wins. Up adds the step and
            ' caps at 100: with a = 95 and step 10, the result is 105, cut to 100.
            If iZ1 = 0 Then
                If Lb_powU.Text = 1 Then
                    If a < 100 Then
                        a = a + iZ0
                        If a > 100 Then
                            a = 100
                        End If
                    End If
                Else
                    If Lb_powD.Text = 1 Then
                        If a > 0 Then
                            a = a - iZ0
                            If a < 0 Then
                                a = 0
                            End If
                        End If
                    End If
                End If
            Else
                If Lb_powU.Text = 1 Then
                    If a < 100 Then
                        a = a + iZ0
                        If a > 100 Then
                            a = 100
                        End If
                    End If
                Else
                    If Lb_powD.Text = 1 Then
                        ' A nonzero floor stops the down ramp at iZ1: with a = 25, step 10 and
                        ' floor 20, the result is 15, raised to 20. If a is already at or below
                        ' the floor (for example 0 after a stop), down leaves it there.
                        If a > iZ1 Then
                            a = a - iZ0
                            If a < iZ1 Then
                                a = iZ1
                            End If
                        End If
                    End If
                End If
            End If

        End If

        ' Stored first, because both デジタル表示 and Tx_Data read the new value from Lb1_a.
        Lb1_a.Text = a
        デジタル表示()
        Tx_Data()
    End Sub


    ''' <summary>
    ''' Toggles the connection. Opening uses the name copied into Lb_com3 by the list click, at 9600
    ''' baud with no parity. Success is shown later by Timer3, which changes the button picture only
    ''' once the board has answered.
    ''' </summary>
    Private Sub Bt_sport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bt_sport.Click
        If ListBox1.SelectedIndex = -1 Then
            MsgBox("接続先がありません", MsgBoxStyle.OkOnly, "COMポートエラー")

        Else
            If SerialPort1.IsOpen = False Then                                      'Confirme de quelque se API est ouvert ou pas
                SerialPort1.PortName = Lb_com3.Text                                     'Les setings du Port
                SerialPort1.BaudRate = 9600
                SerialPort1.Parity = System.IO.Ports.Parity.None
                ' Timer3 starts with the connect attempt, and its count begins from 0 here. The board
                ' must answer again, so Lb_com4 returns to 0. A failed open or a close stops Timer3.
                Timer3.Enabled = True                                   '通信ラグを考慮
                Lb_T3a.Text = 0
                Lb_com4.Text = 0
                Try
                    Lb1_a.Text = 0
                    SerialPort1.Open()                                      'Ouverture du Port
                    Tx_com1.Text = Lb_com3.Text & " に接続中"
                Catch ex As Exception
                    Timer3.Enabled = False
                    MessageBox.Show(ex.Message, "エラー")     'Fenetre dielog pour communiquer L'erreur

                    Bt_sport.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & "/images/p_off.gif")

                End Try
            Else
                ' Closing stops Timer3 first, so a pending timeout cannot try to close the port a
                ' second time.
                If SerialPort1.IsOpen = True Then                                               'Confirme de quelque se API est ouvert ou pas
                    Bt_sport.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & "/images/p_off.gif")
                    Timer3.Enabled = False

                    Try
                        SerialPort1.Close()                                                         'Fermeture du Port
                        Tx_com1.Text = ""
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, "エラー")

                    End Try
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the clicked entry into Lb_com3, which Bt_sport_Click uses as the port name.
    ''' </summary>
    Private Sub ListBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseClick
        Lb_com3.Text = ListBox1.Text

    End Sub
    ''' <summary>
    ''' Polls the serial port names. Lb_com1 holds the count from the previous tick, and the list is
    ''' rebuilt only when the count changes. Replacing one port by another leaves the count, and so
    ''' the list, unchanged.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        '**************Port 検出***************
        Dim EX_Tx(30) As String                                                                    'TBLの宣言
        Dim COM_CNT As Integer = 0
        Dim Ex_CNT As Integer = 0
        ' Previous count, read before Lb_com1 is overwritten with the new one.
        Ex_CNT = Lb_com1.Text
        For Each sp As String In My.Computer.Ports.SerialPortNames                  'Boucle pour lire les port COM dans System avec contage
            Lb_com2.Text = sp
            EX_Tx(COM_CNT) = Lb_com2.Text
            COM_CNT = COM_CNT + 1
        Next
        Lb_com1.Text = COM_CNT
        If Ex_CNT = COM_CNT Then
            '**************何もしないーEXコネクト**************
        Else
            If COM_CNT = 0 Then
                ListBox1.Items.Clear()
            Else
                ListBox1.Items.Clear()
                For CNT As Integer = 0 To COM_CNT - 1
                    ListBox1.Items.Add(EX_Tx(CNT))                                          'Ajout des port trouves dans la ports listbox
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds and writes the four-byte frame 250, output value, 0, direction, once per Timer1 tick.
    ''' Write errors are ignored, so a failed tick simply sends nothing.
    ''' </summary>
    Private Sub Tx_Data()
        '*********ｼﾘｱﾙ整理*************
        Dim Wlb1_a As Byte = Lb1_a.Text     'a
        Dim Wlb_Z0 As Byte = 0              '0 未使用
        '0&FR
        Dim Wlb_FR(7) As Byte
        Wlb_FR(0) = Lb_FR.Text
        Dim B_Str As String
        Dim WLb_aD As Byte
        ' Pads the direction digit to eight binary digits and parses it in base 2, so FR 1 gives
        ' "00000001", which is 1, and FR 0 gives 0.
        B_Str = "0000000" & Wlb_FR(0)
        WLb_aD = Convert.ToUInt32(B_Str, 2)

        If SerialPort1.IsOpen = True Then
            ' Frames are held back until the board has answered the handshake (Lb_com4 = 1), even
            ' while the port is open.
            If Lb_com4.Text = 1 Then

                Try
                    SerialPort1.Parity = System.IO.Ports.Parity.None
                    Dim Data() As Byte = New Byte(3) {250, Wlb1_a, Wlb_Z0, WLb_aD}


                    Dim ofs As Integer = 0
                    Dim Length As Integer = Data.Length
                    SerialPort1.Write(Data, ofs, Length)

                Catch ex As Exception

                End Try


            End If
        End If

    End Sub

    ''' <summary>
    ''' Shows the output value as three digit pictures, with the ones in PB01, the tens in PB02 and
    ''' the hundreds in PB03. Leading zeros show the bn picture.
    ''' </summary>
    Private Sub デジタル表示()
        Dim A_buf As String
        A_buf = Lb1_a.Text
        ' Padding to three characters makes the three Substring calls valid for values 0 to 100;
        ' for example 7 becomes "007".
        A_buf = A_buf.PadLeft(3, "0"c)
        Dim A_2 As Integer
        Dim A_1 As Integer
        Dim A_0 As Integer
        ' The last character is the ones digit (A_2), the middle is the tens (A_1) and the first
        ' is the hundreds (A_0).
        A_2 = A_buf.Substring(2, 1)
        A_1 = A_buf.Substring(1, 1)
        A_0 = A_buf.Substring(0, 1)
        Dim bf0 As String = "/images/100.gif"
        Dim bf1 As String = "/images/101.gif"
        Dim bf2 As String = "/images/102.gif"
        Dim bf3 As String = "/images/103.gif"
        Dim bf4 As String = "/images/104.gif"
        Dim bf5 As String = "/images/105.gif"
        Dim bf6 As String = "/images/106.gif"
        Dim bf7 As String = "/images/107.gif"
        Dim bf8 As String = "/images/108.gif"
        Dim bf9 As String = "/images/109.gif"
        Dim bn As String = "/images/10n.gif"
        ' Each tick loads three new pictures; the ones they replace are disposed at the end.
        Dim Old() As Image = {PB01.Image, PB02.Image, PB03.Image}
        '100 decode Display Out
        If A_2 = 0 Then
            PB01.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & bf0)
        ElseIf A_2 = 1 Then
            PB01.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & bf1)
        ElseIf A_2 = 2 Then
            PB01.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & bf2)
        ElseIf A_2 = 3 Then
            PB01.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & bf3)
        ElseIf A_2 = 4 Then
            PB01.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & bf4)
        ElseIf A_2 = 5 Then
            PB01.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & bf5)
        ElseIf A_2 = 6 Then
            PB01.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & bf6)
        ElseIf A_2 = 7 Then
            PB01.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & bf7)
        ElseIf A_2 = 8 Then
            PB01.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & bf8)
        ElseIf A_2 = 9 Then
            PB01.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & bf9)
        End If
        '010 decode Display Out
        If A_1 = 0 Then
            ' A zero in the tens place gets a zero picture only when a hundreds digit is shown:
            ' 100 shows 1,0,0, while 5 shows bn, bn, 5.
            If A_0 = 0 Then
                PB02.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & bn)
            Else
                PB02.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & bf0)
            End If
        ElseIf A_1 = 1 Then
            PB02.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & bf1)
        ElseIf A_1 = 2 Then
            PB02.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & bf2)
        ElseIf A_1 = 3 Then
            PB02.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & bf3)
        ElseIf A_1 = 4 Then
            PB02.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & bf4)
        ElseIf A_1 = 5 Then
            PB02.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & bf5)
        ElseIf A_1 = 6 Then
            PB02.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & bf6)
        ElseIf A_1 = 7 Then
            PB02.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & bf7)
        ElseIf A_1 = 8 Then
            PB02.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & bf8)
        ElseIf A_1 = 9 Then
            PB02.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & bf9)
        End If
        '001 decode Display Out
        If A_0 = 0 Then
            PB03.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & bn)
        ElseIf A_0 = 1 Then
            PB03.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & bf1)
        ElseIf A_0 = 2 Then
            PB03.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & bf2)
        ElseIf A_0 = 3 Then
            PB03.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & bf3)
        ElseIf A_0 = 4 Then
            PB03.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & bf4)
        ElseIf A_0 = 5 Then
            PB03.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & bf5)
        ElseIf A_0 = 6 Then
            PB03.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & bf6)
        ElseIf A_0 = 7 Then
            PB03.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & bf7)
        ElseIf A_0 = 8 Then
            PB03.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & bf8)
        ElseIf A_0 = 9 Then
            PB03.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & bf9)
        End If
        ' Disposes the three pictures replaced above, so the image files loaded on every tick do
        ' not pile up.
        For Each Im As Image In Old
            Im.Dispose()
        Next

    End Sub

    Private Sub SerialPort1_DataReceived(ByVal sender As System.Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        '========================================
        Dim Myd As New MyDelegate(AddressOf Rx_Main)                        'データ受信用デリゲートの実体化
        '========================================
        Dim BytesToRead As Integer                                          'コマンド数を退避
        '========================================


        BytesToRead = SerialPort1.BytesToRead                               'コマンド数を求める
        ' With 0 bytes waiting, this is an empty array and the loop below posts nothing.
        Dim buf(BytesToRead - 1) As Byte                                    ' コマンド分の受信バッファを設定

        Try
            '-------データ受信---------
            SerialPort1.Read(buf, 0, BytesToRead)
            '--------------------------
            For i As Integer = 0 To buf.Length - 1                          ' 受信個数分繰り返し    
                ' DataReceived runs on a thread-pool thread, not the UI thread, so each byte goes
                ' to Rx_Main through BeginInvoke, because the labels Rx_Main writes may only be
                ' touched on the UI thread. BeginInvoke does not wait, so a Close on the UI thread,
                ' which waits for this handler, cannot hang; the calls queue in arrival order.
                BeginInvoke(Myd, New Object() {buf(i)})                     'オブジェクトの呼びだし
            Next
            '---データ受信スレッドへ---(Myd内に指定した Rx_Mainを実行)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Runs on the UI thread for each received byte. It shows the byte in Lb_TxM and, once
    ''' connected, keeps a running sum and count of bytes in Lb_Tx1a and Lb_Tx1b.
    ''' </summary>
    Private Sub Rx_Main(ByVal SP1Data As Integer)                               'デリゲート指定<Rx_Main>
        Dim B1 As Byte
        B1 = SP1Data
        Lb_TxM.Text = B1

        If Lb_com4.Text = 1 Then
            Dim Tx1a As Integer
            Dim Tx1b As Integer
            Tx1a = Lb_Tx1a.Text
            Tx1b = Lb_Tx1b.Text
            Tx1a = Tx1a + B1
            Tx1b = Tx1b + 1
            ' On the tenth byte, both sum and count reset to 0, so the labels show at most nine
            ' bytes' worth. For example, after bytes 10, 20 and 30 they read 60 and 3.
            If Tx1b = 10 Then
                Tx1a = 0
                Tx1b = 0
            End If
            Lb_Tx1a.Text = Tx1a
            Lb_Tx1b.Text = Tx1b
        End If

        ' A received 180 sets Lb_com4 to 1. That ends the wait in Timer3 and lets Tx_Data send
        ' frames. Bt_sport_Click sets it back to 0 on each connect.
        If B1 = 180 Then
            Lb_com4.Text = 1
        End If


    End Sub
    ''' <summary>
    ''' Counts its ticks in Lb_T3a from the moment of connecting. Tick 2 sends the 251 query, tick
    ''' 20 gives up, and every other tick checks whether the answer has arrived.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Dim iT3a As Integer = Lb_T3a.Text
        iT3a = iT3a + 1
        Lb_T3a.Text = iT3a

        ' The query is sent on the second tick rather than at once, leaving the newly opened port
        ' one interval to settle.
        If iT3a = 2 Then

            Try
                SerialPort1.Parity = System.IO.Ports.Parity.None
                Dim Data() As Byte = New Byte(0) {251}
                Dim ofs As Integer = 0
                Dim Length As Integer = Data.Length
                SerialPort1.Write(Data, ofs, Length)

            Catch ex As Exception
            End Try

        ElseIf iT3a = 20 Then
            ' The timeout closes the port and tells the user that the board could not be
            ' confirmed. The button picture returns to off.
            Timer3.Enabled = False
            Bt_sport.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & "/images/p_off.gif")
            Try
                SerialPort1.Close()                        'Fermeture du Port

            Catch ex As Exception
                MessageBox.Show(ex.Message, "エラー")

            End Try
            MessageBox.Show("パワー基板と通信確認ができませんでした", "接続エラー")
            Tx_com1.Text = ""

        Else

            ' An answer seen on tick 2 or 20 itself is not checked there; on tick 2 it is picked
            ' up on tick 3, while on tick 20 the timeout closes the port regardless.
            If Lb_com4.Text = 1 Then
                Bt_sport.Image = System.Drawing.Bitmap.FromFile(System.Windows.Forms.Application.StartupPath & "/images/p_on.gif")
                Timer3.Enabled = False

            End If
        End If
    End Sub
End Class
