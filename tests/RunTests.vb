''' <summary>The window, Start/Stop, pause, auto pause, overflow, export and resizing.</summary>
Public Class RunTests
    <Fact>
    Sub OpensOnFrameZeroWithTheStandardPulse()
        Using f = Open()
            Assert.Equal("Start", f.Button1.Text)
            Assert.Equal(Color.Green, f.Button1.BackColor)
            Assert.Equal("Pause", f.Button2.Text)
            Assert.Equal(-1000, f.TextBox24.Top)
            ' Both axes come from the plot height less 20. Pressure is at 3/9 of that less 5,
            ' velocity at 7/9 plus 5. For h = 470 these are 145 and 355.
            Dim w = f.PictureBox1.Width, h = f.PictureBox1.Height
            Dim s40 = w / 40, tl = (w - s40 - 20) / 200
            Dim s20 = (h - 20) * 3 / 9 - 5, s30 = (h - 20) * 7 / 9 + 5
            ' Pressure: plateau (cells 25 to 45) one fifth of the height above its axis; at rest at cell 100.
            Assert.InRange(Ys(f, s40 + 36.5 * tl, Color.Red).Min(), s20 - h / 5 - 2, s20 - h / 5 + 2)
            Assert.InRange(Ys(f, s40 + 101.5 * tl, Color.Red).Min(), s20 - 2, s20 + 2)
            ' Velocity is sampled half a cell further right than the pressure plateau. It stands
            ' the same h/5 above its own axis.
            Assert.InRange(Ys(f, s40 + 37.5 * tl, Color.Blue).Min(), s30 - h / 5 - 2, s30 - h / 5 + 2)
        End Using
    End Sub

    <Fact>
    Sub RawDataHoldsSteps0To99WithThePulseOneCellFurtherEachStep()
        Using f = Open()
            Dim extra = 0
            ' An empty wait box must leave Timer1 ticking at 1 ms. "0.05" gives 50 ms in the Stop
            ' test.
            f.TextBox7.Text = ""
            f.CheckBox26.Checked = True
            Run(f, Function()
                       ' Keeps running through 40 more checks after step 99 appears, so the file
                       ' has time to show any rows beyond it.
                       If Raw().ContainsKey("F(99)") Then extra += 1
                       Return extra > 40
                   End Function)
            Assert.Equal(1, f.Timer1.Interval)
            Dim lines = File.ReadAllLines("RawData.csv")
            Assert.Equal({"Raw Data from FDTD1", "U(dt*n) F(dt*n)"}, lines.Take(2))
            Assert.StartsWith("X=,0,1,2,", lines(2))
            Assert.EndsWith(",200,", lines(2))
            ' 203 lines are two headers, the X row, then F and U rows for steps 0 to 99.
            Assert.Equal(203, lines.Length)
            Dim rows = Raw()
            Dim f0 = rows("F(0)"), u0 = rows("U(0)")
            ' Step 0 holds the trapezoid: 0.4 on its rising edge at cell 22 and 1 on the plateau.
            Assert.Equal(0.4, f0(22), 9)
            Assert.Equal(1.0, f0(30))
            ' Each step moves both fields exactly one cell right without changing shape. Row n at
            ' cell i equals row 0 at cell i − n; e.g. F(5) at 40 equals F(0) at 35.
            For n = 1 To 99
                For i = n To 200
                    Assert.Equal(f0(i - n), rows("F(" & n & ")")(i), 9)
                    Assert.Equal(u0(i - n), rows("U(" & n & ")")(i), 9)
                Next
            Next
        End Using
    End Sub

    <Fact>
    Sub StopPutsBackTheOptionsSavedAtStart()
        Using f = Open()
            f.TextBox7.Text = "0.05"
            Dim duringRun As Boolean
            ' While running, the presets are disabled. The changes made here to TextBox14 and
            ' CheckBox22 must be undone by Stop, and returning True ends the run.
            Run(f, Function()
                       Assert.Equal("Stop", f.Button1.Text)
                       duringRun = f.RadioButton9.Enabled
                       f.TextBox14.Text = "7:8"
                       f.CheckBox22.Checked = True
                       Return True
                   End Function)
            Assert.Equal(50, f.Timer1.Interval)
            Assert.False(duringRun)
            Assert.True(f.RadioButton9.Enabled)
            Assert.Equal(Color.Green, f.Button1.BackColor)
            Assert.Equal("Start", f.Button1.Text)
            ' "50" is the value TextBox14 had at Start; it replaces "7:8".
            Assert.Equal("50", f.TextBox14.Text)
            Assert.False(f.CheckBox22.Checked)
        End Using
    End Sub

    <Fact>
    Sub PauseHoldsTheRunAndTheKeysRestartIt()
        Using f = Open()
            f.TextBox7.Text = "0"
            f.CheckBox26.Checked = True
            ' ticks counts checks after pausing. held takes the row count at the fifth check and
            ' after takes it at the 39th, so equal counts prove no step was recorded while paused.
            Dim ticks = 0, held = -1, after = -1
            Run(f, Function()
                       Dim n = Raw().Count
                       If held < 0 AndAlso n >= 10 Then
                           f.Button2.PerformClick()
                           Assert.Equal(Color.Yellow, f.Button2.BackColor)
                           Assert.Equal("Restart", f.Button2.Text)
                           held = 0
                       ElseIf held >= 0 AndAlso ticks < 40 Then
                           ticks += 1
                           If ticks = 5 Then held = n
                           If ticks = 39 Then
                               after = n
                               ' A is not a restart key, so the pause holds; R restarts.
                               KeyUp(f.Button2, Keys.A)
                               Assert.Equal(Color.Yellow, f.Button2.BackColor)
                               KeyUp(f.Button2, Keys.R)
                               Assert.Equal("Pause", f.Button2.Text)
                           End If
                       End If
                       ' Ends only after more than six rows arrive after the restart, proving that
                       ' the run resumed.
                       Return ticks >= 40 AndAlso n > after + 6
                   End Function)
            Assert.Equal(held, after)
            ' After the run, F9 must turn the pause button yellow again.
            KeyUp(f.Button2, Keys.F9)
            Assert.Equal(Color.Yellow, f.Button2.BackColor)
        End Using
    End Sub

    <Fact>
    Sub AutoPauseHoldsAtEachListedStepThenAsksForTheNext()
        Using f = Open()
            f.CheckBox13.Checked = True
            ' Auto pause is set for steps 3 and then 6. When the list runs out, a dialog offers a
            ' next step, here " 16", which is accepted. The original list must return when the run
            ' stops.
            f.TextBox14.Text = "3:6"
            Dim heldAt As String = Nothing, next14 As String = Nothing
            Dim asked = WhenDialog(f, Function(d)
                                          Dim offered = d.Controls.OfType(Of TextBox)().Single().Text
                                          d.Controls.OfType(Of Button)().Single(Function(b) b.Text = "OK").PerformClick()
                                          Return offered
                                      End Function)
            f.TextBox7.Text = "0"
            f.CheckBox26.Checked = True
            Run(f, Function()
                       ' At the first yellow pause, the last raw row, TextBox14 and the button
                       ' text are noted, then the run resumes.
                       If heldAt Is Nothing AndAlso f.Button2.BackColor = Color.Yellow Then
                           heldAt = Raw().Keys.Last() & " " & f.TextBox14.Text & " " & f.Button2.Text
                           f.Button2.PerformClick()
                       End If
                       next14 = f.TextBox14.Text
                       Return Raw().ContainsKey("F(8)")
                   End Function)
            Assert.Equal("F(3) 6 Resume", heldAt)
            Assert.Equal(" 16", asked())
            Assert.Equal(" 16", next14)
            Assert.Equal("3:6", f.TextBox14.Text)
        End Using
    End Sub

    <Fact>
    Sub ADivergingRunStopsWithItsMessage()
        Using f = Open()
            ' TextBox1 at 1.5 makes the values diverge. The run must stop with a box titled "注意"
            ' and go back to the green Start state.
            f.TextBox1.Text = "1.5"
            f.TextBox7.Text = "0"
            Dim said = WhenDialog(f, Function(d)
                                         d.Close()
                                         Return d.Text
                                     End Function)
            ' The check never asks to stop, so only the overflow handling can end the run.
            Run(f, Function() False)
            Assert.Equal("注意", said())
            Assert.Equal(Color.Green, f.Button1.BackColor)
        End Using
    End Sub

    <Fact>
    Sub SaveFramesWritesANumberedJpegEachStep()
        Using f = Open()
            ' The frames are taken from the screen, so the whole picture must be on it.
            f.Location = Point.Empty
            f.TextBox7.Text = "0"
            f.CheckBox25.Checked = True
            ' Names are "dt", a four-digit step and ".Jpg". Once step 3 exists, steps 0 to 3 are
            ' checked.
            Run(f, Function() File.Exists("dt0003.Jpg"))
            For n = 0 To 3
                Using img = Image.FromFile(Path.GetFullPath("dt000" & n & ".Jpg"))
                    Assert.Equal(Imaging.ImageFormat.Jpeg, img.RawFormat)
                    ' Each frame is the picture less 7 pixels of width and 2 of height.
                    Assert.Equal(New Size(f.PictureBox1.Width - 7, f.PictureBox1.Height - 2), img.Size)
                End Using
            Next
        End Using
    End Sub

    <Fact>
    Sub ResizingLaysOutAndRedrawsThePicture()
        Using f = Open()
            f.Size = New Size(900, 760)
            ' Lets the resize handlers run before the layout is read.
            Application.DoEvents()
            Assert.Equal(f.GroupBox2.Left, f.PictureBox1.Left)
            ' At 900 × 760 the picture is 884 wide. Its height runs from below CheckBox4 to 44
            ' pixels above the window's bottom.
            Assert.Equal(900 - 16, f.PictureBox1.Width)
            Assert.Equal(760 - f.CheckBox4.Top - f.CheckBox4.Height - 44, f.PictureBox1.Height)
            Assert.Equal(900 - 16 - f.CheckBox4.Width, f.CheckBox4.Left)
            ' The bitmap is rebuilt at the new size, not stretched.
            Assert.Equal(f.PictureBox1.Size, f.PictureBox1.Image.Size)
        End Using
    End Sub
End Class
