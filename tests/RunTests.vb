Public Class RunTests
    <Fact>
    Sub StartsOnFrameZeroAndThePulseMovesOneCellPerStep()
        Using f = Open()
            Assert.Equal("Start", f.Button1.Text)
            Assert.Equal(Color.Green, f.Button1.BackColor)
            Assert.NotNull(f.PictureBox1.Image)
            Dim rows = RunTo(f, 99)
            Dim f0 = rows("F(0)")
            Assert.Equal(1.0, f0(30))
            Assert.Equal(0.0, f0(10))
            For n = 1 To 99
                For i = n To 200
                    Assert.Equal(f0(i - n), rows("F(" & n & ")")(i), 9)
                Next
            Next
            Assert.Equal(Color.Green, f.Button1.BackColor)
        End Using
    End Sub
End Class
