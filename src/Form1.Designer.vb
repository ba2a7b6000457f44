<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Bt_sport = New System.Windows.Forms.Button
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PB_R = New System.Windows.Forms.PictureBox
        Me.PB_F = New System.Windows.Forms.PictureBox
        Me.PB03 = New System.Windows.Forms.PictureBox
        Me.PB02 = New System.Windows.Forms.PictureBox
        Me.PB01 = New System.Windows.Forms.PictureBox
        Me.PB00 = New System.Windows.Forms.PictureBox
        Me.Bt_powU = New System.Windows.Forms.Button
        Me.Bt_powS = New System.Windows.Forms.Button
        Me.Bt_powD = New System.Windows.Forms.Button
        Me.Bt_powK = New System.Windows.Forms.Button
        Me.Lb1_a = New System.Windows.Forms.Label
        Me.Lb_powU = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Lb_powD = New System.Windows.Forms.Label
        Me.Lb_powS = New System.Windows.Forms.Label
        Me.Lb_FR = New System.Windows.Forms.Label
        Me.TB_Z0 = New System.Windows.Forms.TextBox
        Me.TB_Z1 = New System.Windows.Forms.TextBox
        Me.Lb_Z0 = New System.Windows.Forms.Label
        Me.Lb_Z1 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Lb_com1 = New System.Windows.Forms.Label
        Me.Lb_com2 = New System.Windows.Forms.Label
        Me.Lb_com3 = New System.Windows.Forms.Label
        Me.Tx_com1 = New System.Windows.Forms.TextBox
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Lb_com4 = New System.Windows.Forms.Label
        Me.Lb_TxM = New System.Windows.Forms.Label
        Me.Lb_Tx1a = New System.Windows.Forms.Label
        Me.Lb_Tx1b = New System.Windows.Forms.Label
        Me.Lb_T3a = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        CType(Me.PB_R, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_F, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB00, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Bt_sport
        '
        Me.Bt_sport.Location = New System.Drawing.Point(2, 2)
        Me.Bt_sport.Name = "Bt_sport"
        Me.Bt_sport.Size = New System.Drawing.Size(46, 46)
        Me.Bt_sport.TabIndex = 0
        Me.Bt_sport.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(50, 5)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(70, 40)
        Me.ListBox1.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Panel1.Controls.Add(Me.Bt_sport)
        Me.Panel1.Controls.Add(Me.ListBox1)
        Me.Panel1.Controls.Add(Me.PB_R)
        Me.Panel1.Controls.Add(Me.PB_F)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(210, 50)
        Me.Panel1.TabIndex = 3
        '
        'PB_R
        '
        Me.PB_R.Location = New System.Drawing.Point(166, 5)
        Me.PB_R.Name = "PB_R"
        Me.PB_R.Size = New System.Drawing.Size(42, 42)
        Me.PB_R.TabIndex = 5
        Me.PB_R.TabStop = False
        '
        'PB_F
        '
        Me.PB_F.Location = New System.Drawing.Point(124, 5)
        Me.PB_F.Name = "PB_F"
        Me.PB_F.Size = New System.Drawing.Size(42, 42)
        Me.PB_F.TabIndex = 5
        Me.PB_F.TabStop = False
        '
        'PB03
        '
        Me.PB03.Location = New System.Drawing.Point(0, 66)
        Me.PB03.Name = "PB03"
        Me.PB03.Size = New System.Drawing.Size(60, 80)
        Me.PB03.TabIndex = 5
        Me.PB03.TabStop = False
        '
        'PB02
        '
        Me.PB02.Location = New System.Drawing.Point(60, 66)
        Me.PB02.Name = "PB02"
        Me.PB02.Size = New System.Drawing.Size(60, 80)
        Me.PB02.TabIndex = 5
        Me.PB02.TabStop = False
        '
        'PB01
        '
        Me.PB01.Location = New System.Drawing.Point(120, 66)
        Me.PB01.Name = "PB01"
        Me.PB01.Size = New System.Drawing.Size(60, 80)
        Me.PB01.TabIndex = 5
        Me.PB01.TabStop = False
        '
        'PB00
        '
        Me.PB00.Location = New System.Drawing.Point(180, 66)
        Me.PB00.Name = "PB00"
        Me.PB00.Size = New System.Drawing.Size(30, 80)
        Me.PB00.TabIndex = 5
        Me.PB00.TabStop = False
        '
        'Bt_powU
        '
        Me.Bt_powU.Location = New System.Drawing.Point(0, 146)
        Me.Bt_powU.Name = "Bt_powU"
        Me.Bt_powU.Size = New System.Drawing.Size(105, 40)
        Me.Bt_powU.TabIndex = 6
        Me.Bt_powU.Text = "加　速"
        Me.Bt_powU.UseVisualStyleBackColor = True
        '
        'Bt_powS
        '
        Me.Bt_powS.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Bt_powS.Location = New System.Drawing.Point(105, 146)
        Me.Bt_powS.Name = "Bt_powS"
        Me.Bt_powS.Size = New System.Drawing.Size(105, 40)
        Me.Bt_powS.TabIndex = 6
        Me.Bt_powS.Text = "停　止"
        Me.Bt_powS.UseVisualStyleBackColor = False
        '
        'Bt_powD
        '
        Me.Bt_powD.Location = New System.Drawing.Point(0, 186)
        Me.Bt_powD.Name = "Bt_powD"
        Me.Bt_powD.Size = New System.Drawing.Size(105, 40)
        Me.Bt_powD.TabIndex = 6
        Me.Bt_powD.Text = "減　速"
        Me.Bt_powD.UseVisualStyleBackColor = True
        '
        'Bt_powK
        '
        Me.Bt_powK.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Bt_powK.Location = New System.Drawing.Point(105, 186)
        Me.Bt_powK.Name = "Bt_powK"
        Me.Bt_powK.Size = New System.Drawing.Size(105, 40)
        Me.Bt_powK.TabIndex = 6
        Me.Bt_powK.Text = "前進・後退"
        Me.Bt_powK.UseVisualStyleBackColor = False
        '
        'Lb1_a
        '
        Me.Lb1_a.AutoSize = True
        Me.Lb1_a.Location = New System.Drawing.Point(5, 173)
        Me.Lb1_a.Name = "Lb1_a"
        Me.Lb1_a.Size = New System.Drawing.Size(17, 12)
        Me.Lb1_a.TabIndex = 7
        Me.Lb1_a.Text = "1a"
        '
        'Lb_powU
        '
        Me.Lb_powU.AutoSize = True
        Me.Lb_powU.Location = New System.Drawing.Point(20, 173)
        Me.Lb_powU.Name = "Lb_powU"
        Me.Lb_powU.Size = New System.Drawing.Size(33, 12)
        Me.Lb_powU.TabIndex = 7
        Me.Lb_powU.Text = "powU"
        '
        'Timer1
        '
        '
        'Lb_powD
        '
        Me.Lb_powD.AutoSize = True
        Me.Lb_powD.Location = New System.Drawing.Point(50, 173)
        Me.Lb_powD.Name = "Lb_powD"
        Me.Lb_powD.Size = New System.Drawing.Size(33, 12)
        Me.Lb_powD.TabIndex = 7
        Me.Lb_powD.Text = "powD"
        '
        'Lb_powS
        '
        Me.Lb_powS.AutoSize = True
        Me.Lb_powS.Location = New System.Drawing.Point(20, 185)
        Me.Lb_powS.Name = "Lb_powS"
        Me.Lb_powS.Size = New System.Drawing.Size(32, 12)
        Me.Lb_powS.TabIndex = 7
        Me.Lb_powS.Text = "powS"
        '
        'Lb_FR
        '
        Me.Lb_FR.AutoSize = True
        Me.Lb_FR.Location = New System.Drawing.Point(150, 173)
        Me.Lb_FR.Name = "Lb_FR"
        Me.Lb_FR.Size = New System.Drawing.Size(20, 12)
        Me.Lb_FR.TabIndex = 7
        Me.Lb_FR.Text = "FR"
        '
        'TB_Z0
        '
        Me.TB_Z0.Location = New System.Drawing.Point(183, 67)
        Me.TB_Z0.Name = "TB_Z0"
        Me.TB_Z0.Size = New System.Drawing.Size(24, 19)
        Me.TB_Z0.TabIndex = 8
        Me.TB_Z0.Text = "2"
        Me.TB_Z0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TB_Z1
        '
        Me.TB_Z1.Location = New System.Drawing.Point(184, 87)
        Me.TB_Z1.Name = "TB_Z1"
        Me.TB_Z1.Size = New System.Drawing.Size(23, 19)
        Me.TB_Z1.TabIndex = 8
        Me.TB_Z1.Text = "0"
        Me.TB_Z1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Lb_Z0
        '
        Me.Lb_Z0.AutoSize = True
        Me.Lb_Z0.Location = New System.Drawing.Point(110, 173)
        Me.Lb_Z0.Name = "Lb_Z0"
        Me.Lb_Z0.Size = New System.Drawing.Size(18, 12)
        Me.Lb_Z0.TabIndex = 7
        Me.Lb_Z0.Text = "Z0"
        '
        'Lb_Z1
        '
        Me.Lb_Z1.AutoSize = True
        Me.Lb_Z1.Location = New System.Drawing.Point(130, 173)
        Me.Lb_Z1.Name = "Lb_Z1"
        Me.Lb_Z1.Size = New System.Drawing.Size(18, 12)
        Me.Lb_Z1.TabIndex = 7
        Me.Lb_Z1.Text = "Z1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Gray
        Me.Label1.Location = New System.Drawing.Point(6, 228)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(195, 12)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "運転アプリ (C4a)　　サンプル工房"
        '
        'SerialPort1
        '
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        Me.Timer2.Interval = 500
        '
        'Lb_com1
        '
        Me.Lb_com1.AutoSize = True
        Me.Lb_com1.Location = New System.Drawing.Point(2, 200)
        Me.Lb_com1.Name = "Lb_com1"
        Me.Lb_com1.Size = New System.Drawing.Size(32, 12)
        Me.Lb_com1.TabIndex = 10
        Me.Lb_com1.Text = "com1"
        '
        'Lb_com2
        '
        Me.Lb_com2.AutoSize = True
        Me.Lb_com2.Location = New System.Drawing.Point(30, 200)
        Me.Lb_com2.Name = "Lb_com2"
        Me.Lb_com2.Size = New System.Drawing.Size(32, 12)
        Me.Lb_com2.TabIndex = 10
        Me.Lb_com2.Text = "com2"
        '
        'Lb_com3
        '
        Me.Lb_com3.AutoSize = True
        Me.Lb_com3.Location = New System.Drawing.Point(58, 200)
        Me.Lb_com3.Name = "Lb_com3"
        Me.Lb_com3.Size = New System.Drawing.Size(32, 12)
        Me.Lb_com3.TabIndex = 10
        Me.Lb_com3.Text = "com3"
        '
        'Tx_com1
        '
        Me.Tx_com1.BackColor = System.Drawing.Color.White
        Me.Tx_com1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Tx_com1.Location = New System.Drawing.Point(2, 52)
        Me.Tx_com1.Name = "Tx_com1"
        Me.Tx_com1.Size = New System.Drawing.Size(206, 12)
        Me.Tx_com1.TabIndex = 11
        Me.Tx_com1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Timer3
        '
        '
        'Lb_com4
        '
        Me.Lb_com4.AutoSize = True
        Me.Lb_com4.Location = New System.Drawing.Point(12, 70)
        Me.Lb_com4.Name = "Lb_com4"
        Me.Lb_com4.Size = New System.Drawing.Size(32, 12)
        Me.Lb_com4.TabIndex = 12
        Me.Lb_com4.Text = "com4"
        '
        'Lb_TxM
        '
        Me.Lb_TxM.AutoSize = True
        Me.Lb_TxM.Location = New System.Drawing.Point(17, 82)
        Me.Lb_TxM.Name = "Lb_TxM"
        Me.Lb_TxM.Size = New System.Drawing.Size(27, 12)
        Me.Lb_TxM.TabIndex = 12
        Me.Lb_TxM.Text = "TxM"
        '
        'Lb_Tx1a
        '
        Me.Lb_Tx1a.AutoSize = True
        Me.Lb_Tx1a.Location = New System.Drawing.Point(18, 94)
        Me.Lb_Tx1a.Name = "Lb_Tx1a"
        Me.Lb_Tx1a.Size = New System.Drawing.Size(30, 12)
        Me.Lb_Tx1a.TabIndex = 12
        Me.Lb_Tx1a.Text = "Tx1a"
        '
        'Lb_Tx1b
        '
        Me.Lb_Tx1b.AutoSize = True
        Me.Lb_Tx1b.Location = New System.Drawing.Point(18, 107)
        Me.Lb_Tx1b.Name = "Lb_Tx1b"
        Me.Lb_Tx1b.Size = New System.Drawing.Size(30, 12)
        Me.Lb_Tx1b.TabIndex = 12
        Me.Lb_Tx1b.Text = "Tx1b"
        '
        'Lb_T3a
        '
        Me.Lb_T3a.AutoSize = True
        Me.Lb_T3a.Location = New System.Drawing.Point(18, 119)
        Me.Lb_T3a.Name = "Lb_T3a"
        Me.Lb_T3a.Size = New System.Drawing.Size(24, 12)
        Me.Lb_T3a.TabIndex = 12
        Me.Lb_T3a.Text = "T3a"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(210, 242)
        Me.Controls.Add(Me.PB03)
        Me.Controls.Add(Me.Lb_T3a)
        Me.Controls.Add(Me.Lb_Tx1b)
        Me.Controls.Add(Me.Lb_Tx1a)
        Me.Controls.Add(Me.Lb_TxM)
        Me.Controls.Add(Me.Lb_com4)
        Me.Controls.Add(Me.Bt_powD)
        Me.Controls.Add(Me.Bt_powS)
        Me.Controls.Add(Me.Bt_powU)
        Me.Controls.Add(Me.Tx_com1)
        Me.Controls.Add(Me.Lb_com3)
        Me.Controls.Add(Me.Lb_com2)
        Me.Controls.Add(Me.Lb_com1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Bt_powK)
        Me.Controls.Add(Me.TB_Z1)
        Me.Controls.Add(Me.TB_Z0)
        Me.Controls.Add(Me.Lb_Z1)
        Me.Controls.Add(Me.Lb_Z0)
        Me.Controls.Add(Me.Lb_FR)
        Me.Controls.Add(Me.Lb_powS)
        Me.Controls.Add(Me.Lb_powD)
        Me.Controls.Add(Me.Lb_powU)
        Me.Controls.Add(Me.Lb1_a)
        Me.Controls.Add(Me.PB00)
        Me.Controls.Add(Me.PB01)
        Me.Controls.Add(Me.PB02)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "Form1"
        Me.Text = "運ア (C4a)"
        Me.Panel1.ResumeLayout(False)
        CType(Me.PB_R, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_F, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB00, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Bt_sport As System.Windows.Forms.Button
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PB03 As System.Windows.Forms.PictureBox
    Friend WithEvents PB02 As System.Windows.Forms.PictureBox
    Friend WithEvents PB01 As System.Windows.Forms.PictureBox
    Friend WithEvents PB00 As System.Windows.Forms.PictureBox
    Friend WithEvents Bt_powU As System.Windows.Forms.Button
    Friend WithEvents Bt_powS As System.Windows.Forms.Button
    Friend WithEvents Bt_powD As System.Windows.Forms.Button
    Friend WithEvents Bt_powK As System.Windows.Forms.Button
    Friend WithEvents PB_R As System.Windows.Forms.PictureBox
    Friend WithEvents PB_F As System.Windows.Forms.PictureBox
    Friend WithEvents Lb1_a As System.Windows.Forms.Label
    Friend WithEvents Lb_powU As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Lb_powD As System.Windows.Forms.Label
    Friend WithEvents Lb_powS As System.Windows.Forms.Label
    Friend WithEvents Lb_FR As System.Windows.Forms.Label
    Friend WithEvents TB_Z0 As System.Windows.Forms.TextBox
    Friend WithEvents TB_Z1 As System.Windows.Forms.TextBox
    Friend WithEvents Lb_Z0 As System.Windows.Forms.Label
    Friend WithEvents Lb_Z1 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Lb_com1 As System.Windows.Forms.Label
    Friend WithEvents Lb_com2 As System.Windows.Forms.Label
    Friend WithEvents Lb_com3 As System.Windows.Forms.Label
    Friend WithEvents Tx_com1 As System.Windows.Forms.TextBox
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents Lb_com4 As System.Windows.Forms.Label
    Friend WithEvents Lb_TxM As System.Windows.Forms.Label
    Friend WithEvents Lb_Tx1a As System.Windows.Forms.Label
    Friend WithEvents Lb_Tx1b As System.Windows.Forms.Label
    Friend WithEvents Lb_T3a As System.Windows.Forms.Label

End Class
