' Stand-in for the motor power board, for trying the program without one. It opens its end of the
' serial link (the path given, such as the board's end of a socat pseudo-terminal pair), answers
' each 251 with 180, and prints each frame it receives (250, speed, 0, direction) as one line.
Module Program
    Sub Main(ByVal args() As String)
        Using link As New IO.FileStream(args(0), IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite, 1)
            Dim frame As New List(Of Integer)
            Do
                Dim b As Integer = link.ReadByte()
                If b = -1 Then Exit Do
                If b = 251 Then
                    link.WriteByte(180)
                    link.Flush()
                ElseIf b = 250 Then
                    frame.Clear()
                    frame.Add(b)
                ElseIf frame.Count > 0 Then
                    frame.Add(b)
                    If frame.Count = 4 Then
                        Console.WriteLine("speed {0} direction {1}", frame(1), frame(3))
                        frame.Clear()
                    End If
                End If
            Loop
        End Using
    End Sub
End Module
