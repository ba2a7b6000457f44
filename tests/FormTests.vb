' Drives the real Form1 as the program does: Show runs Form1_Load, and the Private handlers are
' called by reflection. Timer1 and Timer2 are stopped so that only the test's own ticks count.
Module Drive
    ''' <summary>
    ''' Returns a shown form whose timers are off, so a test changes the speed only through the
    ''' ticks it raises itself; callers dispose it with Using.
    ''' </summary>
    Function Open() As Form1
        Dim f As New Form1
        f.Show()
        f.Timer1.Enabled = False
        f.Timer2.Enabled = False
        Return f
    End Function

    Sub Raise(ByVal f As Form1, ByVal handler As String, Optional ByVal times As Integer = 1)
        ' Looks the handler up among public and non-public instance methods; a wrong name leaves m
        ' as Nothing and the Invoke below throws NullReferenceException.
        Dim m As Reflection.MethodInfo = GetType(Form1).GetMethod(handler, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
        For i As Integer = 1 To times
            ' Each call passes the form as sender and Nothing as the event arguments, so only
            ' handlers that take two parameters can be raised this way.
            m.Invoke(f, New Object() {f, Nothing})
        Next
    End Sub

    Function Shows(ByVal image As System.Drawing.Image, ByVal name As String) As Boolean
        ' Reference pictures are the gif files under images beside the executable; a different
        ' size fails at once, otherwise every pixel must match exactly.
        Dim want As New System.Drawing.Bitmap(Application.StartupPath & "/images/" & name & ".gif")
        ' Copying into a new Bitmap gives GetPixel access to whatever image the control holds.
        Dim got As New System.Drawing.Bitmap(image)
        If want.Size <> got.Size Then Return False
        For x As Integer = 0 To want.Width - 1
            For y As Integer = 0 To want.Height - 1
                If want.GetPixel(x, y) <> got.GetPixel(x, y) Then Return False
            Next
        Next
        Return True
    End Function
End Module

Public Class FormTests
    <Fact>
    Public Sub WindowOpensAtSpeedZeroWithDefaultSteps()
        Using f As Form1 = Open()
            Assert.Equal("0", f.Lb1_a.Text)
            Assert.Equal("2", f.Lb_Z0.Text)
            Assert.Equal("0", f.Lb_Z1.Text)
            Assert.True(Shows(f.PB01.Image, "100"))
            Assert.True(Shows(f.PB_F.Image, "F_ON"))
            Assert.True(Shows(f.Bt_sport.Image, "p_off"))
        End Using
    End Sub

    <Fact>
    Public Sub HoldingUpAddsZ0EachTickAndClampsAt100()
        Using f As Form1 = Open()
            Raise(f, "Bt_powU_MouseDown")
            ' From 0, three ticks at the default step of 2 give 6.
            Raise(f, "Timer1_Tick", 3)
            Assert.Equal("6", f.Lb1_a.Text)
            ' From 99 a step of 2 would pass 100; the test expects the value to be held at 100.
            f.Lb1_a.Text = 99
            Raise(f, "Timer1_Tick", 2)
            Assert.Equal("100", f.Lb1_a.Text)
            ' After the release a tick leaves the value alone.
            Raise(f, "Bt_powU_MouseUp")
            Raise(f, "Timer1_Tick")
            Assert.Equal("100", f.Lb1_a.Text)
        End Using
    End Sub

    <Fact>
    Public Sub HoldingDownStopsAtZeroOrAtTheZ1Floor()
        Using f As Form1 = Open()
            f.Lb1_a.Text = 3
            Raise(f, "Bt_powD_MouseDown")
            ' 3 goes to 1 and then stops at 0 rather than going to -1.
            Raise(f, "Timer1_Tick", 2)
            Assert.Equal("0", f.Lb1_a.Text)

            ' TB_Z1 is set without calling Z, while Lb_Z1 still shows 0, yet the tick below is
            ' expected to stop at 24.
            f.TB_Z1.Text = "24"
            Raise(f, "Bt_powD_MouseDown")
            f.Lb1_a.Text = 25
            Raise(f, "Timer1_Tick")
            Assert.Equal("24", f.Lb1_a.Text)
            ' A value already below the floor is left as it is, not raised to the floor.
            f.Lb1_a.Text = 20
            Raise(f, "Timer1_Tick")
            Assert.Equal("20", f.Lb1_a.Text)
        End Using
    End Sub

    <Fact>
    Public Sub StopHoldsZeroUntilUpOrDownIsPressed()
        Using f As Form1 = Open()
            f.Lb1_a.Text = 30
            Raise(f, "Bt_powS_Click")
            Raise(f, "Timer1_Tick")
            Assert.Equal("0", f.Lb1_a.Text)
            ' Writing the label directly does not resume; only the MouseDown handler does, after
            ' which one tick from 0 gives 2.
            f.Lb_powU.Text = 1
            Raise(f, "Timer1_Tick")
            Assert.Equal("0", f.Lb1_a.Text)
            Raise(f, "Bt_powU_MouseDown")
            Raise(f, "Timer1_Tick")
            Assert.Equal("2", f.Lb1_a.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ForwardBackToggles()
        Using f As Form1 = Open()
            Raise(f, "Bt_powK_Click")
            Assert.Equal("1", f.Lb_FR.Text)
            Assert.True(Shows(f.PB_R.Image, "R_ON"))
            Raise(f, "Bt_powK_Click")
            Assert.Equal("0", f.Lb_FR.Text)
            Assert.True(Shows(f.PB_F.Image, "F_ON"))
        End Using
    End Sub

    <Fact>
    Public Sub ZResetsBadSteps()
        Using f As Form1 = Open()
            ' One bad entry resets both steps to their defaults of 2 and 0.
            f.TB_Z0.Text = "x"
            f.TB_Z1.Text = "30"
            f.Z()
            Assert.Equal({"2", "0"}, {f.Lb_Z0.Text, f.Lb_Z1.Text})
            ' 11 and 51 are out of range, so labels and text boxes all go back to the defaults,
            ' while 10 and 50 below are accepted.
            f.TB_Z0.Text = "11"
            f.TB_Z1.Text = "51"
            f.Z()
            Assert.Equal({"2", "0", "2", "0"}, {f.Lb_Z0.Text, f.Lb_Z1.Text, f.TB_Z0.Text, f.TB_Z1.Text})
            f.TB_Z0.Text = "10"
            f.TB_Z1.Text = "50"
            f.Z()
            Assert.Equal({"10", "50"}, {f.Lb_Z0.Text, f.Lb_Z1.Text})
        End Using
    End Sub

    ''' <summary>
    ''' The images are named 10 followed by the digit, with 10n for a blank leading place: 40 shows
    ''' blank, 4, 0, and 100 shows 1, 0, 0.
    ''' </summary>
    <Theory>
    <InlineData(7, "10n", "10n", "107")>
    <InlineData(40, "10n", "104", "100")>
    <InlineData(100, "101", "100", "100")>
    Public Sub DigitsShowTheSpeedWithLeadingBlanks(ByVal speed As Integer, ByVal hundreds As String, ByVal tens As String, ByVal ones As String)
        Using f As Form1 = Open()
            ' Lb1_a holds the speed as text; one tick is expected to redraw all three digit
            ' pictures from it.
            f.Lb1_a.Text = speed
            Raise(f, "Timer1_Tick")
            Assert.True(Shows(f.PB03.Image, hundreds))
            Assert.True(Shows(f.PB02.Image, tens))
            Assert.True(Shows(f.PB01.Image, ones))
        End Using
    End Sub
End Class
