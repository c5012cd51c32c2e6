''' <summary>Start profiles, damping, ends and display options.</summary>
Public Class ShapeTests
    <Fact>
    Sub EachWaveShapeRedrawsFrameZeroAndBecomesTheStartProfile()
        Using f = Open()
            ' The four values are the pressure at cells 25, 30, 35 and 65 for each shape.
            ' Math.Exp(-0.25) ≈ 0.779 is the height at cells 25 and 35 for RadioButton6.
            ' RadioButton7 takes FExt, in which only cell 25 is set (to 0.7).
            Dim expected As New Dictionary(Of RadioButton, Double()) From {
                {f.RadioButton8, {1, 1, 1, -1}},
                {f.RadioButton2, {1, 0, -1, 0}},
                {f.RadioButton24, {0.5, 1, 0.5, 0}},
                {f.RadioButton17, {1, 1, -1, 0}},
                {f.RadioButton6, {Math.Exp(-0.25), 0, -Math.Exp(-0.25), 0}},
                {f.RadioButton7, {0.7, 0, 0, 0}}}
            ' Cells 25, 30, 35 and 65 of the pressure start profile.
            CType(Field(f, "FExt"), Double())(25) = 0.7
            For Each shape In expected
                Dim before = f.PictureBox1.Image
                ' Each shape must give a new Image and its four values within 1e-9.
                shape.Key.Checked = True
                Assert.NotSame(before, f.PictureBox1.Image)
                Dim p = Frame0(f)
                Assert.Equal(shape.Value, {p.F(25), p.F(30), p.F(35), p.F(65)}, New Tolerance())
            Next
            f.RadioButton2.Checked = True
            ' With the second shape chosen and CheckBox1 off, pressure starts all zero while
            ' velocity keeps its profile. With CheckBox2 off instead, velocity is zero.
            f.CheckBox1.Checked = False
            Dim v = Frame0(f)
            Assert.All(v.F, Sub(x) Assert.Equal(0.0, x))
            ' Velocity lies half a cell right of pressure, so its profile starts one cell earlier.
            Assert.Equal(1.0, v.U(24), 9)
            f.CheckBox1.Checked = True
            f.CheckBox2.Checked = False
            Assert.All(Frame0(f).U, Sub(x) Assert.Equal(0.0, x))
        End Using
    End Sub

    <Fact>
    Sub MirrorInvertAndHalfCellAverageReshapeTheStartProfile()
        Using f = Open()
            ' Trapezoid: pressure 0.4 at cell 22, 0.6 at 23, 1 on 25..45; velocity the same one cell left.
            Dim cases = {
                ({f.CheckBox5, f.CheckBox3}, {0.5, 0.5, 0.5, -0.5}),
                ({f.CheckBox5, f.CheckBox6}, {0.5, -0.5, 0.5, 0.5}),
                ({f.CheckBox5}, {0.5, 0.5, 0.5, 0.5}),
                ({f.CheckBox5, f.CheckBox3, f.CheckBox6}, {0.5, -0.5, 0.5, -0.5}),
                ({f.CheckBox5, f.CheckBox3, f.CheckBox14}, {0.5, 0.6, 0.5, -0.6})}
            ' Each case checks its boxes, reads four values, then clears them, so cases do not
            ' carry over. CheckBox5 alone gives 0.5 both at 30 and at 170, in both fields.
            For Each c In cases
                For Each b In c.Item1
                    b.Checked = True
                Next
                Dim p = Frame0(f)
                ' Pressure at cells 30 and 170, velocity at 29 and 170.
                Assert.Equal(c.Item2, {p.F(30), p.F(170), p.U(29), p.U(170)}, New Tolerance())
                For Each b In c.Item1
                    b.Checked = False
                Next
            Next
            ' Cells 21 and 22 lie on the rising edge, where the changes show. E.g. CheckBox19
            ' gives pressure 0.3 and 0.5 there.
            Dim shifted = {({f.CheckBox7}, {-0.4, -0.6, 0.4, 0.6}), ({f.CheckBox8}, {0.2, 0.4, -0.2, -0.4}),
                           ({f.CheckBox7, f.CheckBox8}, {-0.2, -0.4, -0.4, -0.6}), ({f.CheckBox19}, {0.3, 0.5, 0.5, 0.7})}
            For Each c In shifted
                For Each b In c.Item1
                    b.Checked = True
                Next
                Dim p = Frame0(f)
                Assert.Equal(c.Item2, {p.F(21), p.F(22), p.U(21), p.U(22)}, New Tolerance())
                For Each b In c.Item1
                    b.Checked = False
                Next
            Next
        End Using
    End Sub

    <Fact>
    Sub DampingScalesOrSpreadsTheWave()
        Using f = Open()
            ' The result is indexed by row name, such as "F(5)", and by cell from 0 to 200.
            Dim none = RunTo(f, 5)
            f.RadioButton3.Checked = True
            Dim macro = RunTo(f, 5)
            For i = 0 To 200
                ' RadioButton3 damping scales every cell by 0.99 per step, so after 5 steps by
                ' 0.99^5 ≈ 0.951.
                Assert.Equal(0.99 ^ 5 * none("F(5)")(i), macro("F(5)")(i), 9)
            Next
            f.RadioButton4.Checked = True
            Dim spread = RunTo(f, 1)
            f.CheckBox27.Checked = True
            Dim wide = RunTo(f, 1)
            ' The pulse's front is at cell 22 after one step: dispersion passes a share one cell
            ' ahead, wide dispersion two cells ahead; both keep the sum.
            Assert.Equal(0.0, none("F(1)")(21))
            Assert.Equal(none("F(1)").Sum(), spread("F(1)").Sum(), 9)
            Assert.Equal(none("F(1)").Sum(), wide("F(1)").Sum(), 9)
            Assert.True(spread("F(1)")(21) > 0)
            Assert.Equal(0.0, spread("F(1)")(20))
            ' Wide dispersion leaves 0.3 × 0.05 × 0.2 = 0.003 at cell 20, where plain dispersion
            ' leaves 0.
            Assert.Equal(0.3 * 0.05 * 0.2, wide("F(1)")(20), 9)
        End Using
    End Sub

    <Fact>
    Sub EndsReflectByTheirKind()
        Using f = Open()
            ' On 60 cells the pulse comes back after 60 steps, plateau on cells 15 to 35: as it
            ' was from a fixed right end, inverted from a free one.
            f.TextBox3.Text = "60"
            Assert.Equal(1.0, RunTo(f, 60)("F(60)")(25), 9)
            f.CheckBox4.Checked = True
            ' CheckBox4 makes the right end free, so the returning plateau is inverted.
            Assert.Equal(-1.0, RunTo(f, 60)("F(60)")(25), 9)
            f.CheckBox4.Checked = False
            ' Pressure alone splits in two, and the left half comes back from cell 0.
            f.TextBox3.Text = "200"
            f.CheckBox2.Checked = False
            Assert.InRange(RunTo(f, 60)("F(60)")(25), 0.35, 0.65)
            ' CheckBox15 inverts the part coming back from cell 0.
            f.CheckBox15.Checked = True
            Assert.InRange(RunTo(f, 60)("F(60)")(25), -0.65, -0.35)
            f.CheckBox15.Checked = False
            f.TextBox3.Text = "60"
            ' With CheckBox18 on, CheckBox15 becomes checked near step 60 and is cleared again by
            ' the end. There are two raw rows per step, so a count of 122 means step 61.
            f.CheckBox18.Checked = True
            Dim freedAt = -1
            Run(f, Function()
                       If freedAt < 0 AndAlso f.CheckBox15.Checked Then freedAt = Raw().Count \ 2
                       Return Raw().ContainsKey("F(65)")
                   End Function)
            Assert.InRange(freedAt, 60, 62)
            Assert.False(f.CheckBox15.Checked)
        End Using
    End Sub

    <Fact>
    Sub ImpedanceRatioScalesThePressureDrawnBeyondItsCell()
        Using f = Open()
            ' Ratio 2 from cell 35: the plateau at 31.5 stays h/5 high, but past 35 it is drawn at
            ' h/10.
            f.TextBox11.Text = "2"
            f.TextBox12.Text = "35"
            f.CheckBox14.Checked = True
            f.CheckBox14.Checked = False
            Dim w = f.PictureBox1.Width, h = f.PictureBox1.Height
            Dim s40 = w / 40, tl = (w - s40 - 20) / 200, s20 = (h - 20) * 3 / 9 - 5
            Assert.InRange(Ys(f, s40 + 31.5 * tl, Color.Red).Min(), s20 - h / 5 - 2, s20 - h / 5 + 2)
            Assert.InRange(Ys(f, s40 + 41.5 * tl, Color.Red).Min(), s20 - h / 10 - 2, s20 - h / 10 + 2)
        End Using
    End Sub

    <Fact>
    Sub DisplayOptionsChangeThePicture()
        Using f = Open()
            Dim w = f.PictureBox1.Width, h = f.PictureBox1.Height
            Dim s40 = w / 40, tl = (w - s40 - 20) / 200
            ' Overlay at sensitivity 0.5: the plateau a sixth of the height above the one axis, at
            ' 3/5 of the height; black lines and then thick ones come with the next redraw.
            f.TextBox29.Text = "0.5"
            f.CheckBox9.Checked = True
            f.CheckBox11.Checked = True
            Dim top = (h - 20) * 3 / 5 - 5 - h / 6
            Assert.Empty(Ys(f, s40 + 36.5 * tl, Color.Red))
            Assert.InRange(Ys(f, s40 + 36.5 * tl, Color.Black).Min(), top - 2, top + 2)
            f.CheckBox10.Checked = True
            f.CheckBox11.Checked = False
            Dim red = Ys(f, s40 + 36.5 * tl, Color.Red)
            Assert.InRange(red.Min(), top - 2, top + 2)
            ' At least two red pixels in one column show the thick line.
            Assert.True(red.Count >= 2)
            ' A run draws the beam with marker 1 set beyond the last cell.
            f.TextBox19.Text = "500"
            f.CheckBox20.Checked = True
            f.CheckBox21.Checked = True
            Run(f, Function() True)
            Assert.NotEmpty(Ys(f, s40 + 100.5 * tl, Color.Black))
        End Using
    End Sub

    <Fact>
    Sub TheChargeTraceIsDrawnFromItsStartStep()
        Using f = Open()
            f.TextBox15.Text = "60"
            f.CheckBox17.Checked = True
            Dim traced = MagentaAfterRun(f)
            ' A trace start of step 1000 lies past the 60 run steps, so over 100 fewer magenta
            ' pixels must appear.
            f.TextBox17.Text = "1000"
            Assert.True(traced > MagentaAfterRun(f) + 100)
        End Using
    End Sub

    Private Shared Function MagentaAfterRun(f As FDTD1.Form1) As Integer
        RunTo(f, 60)
        Dim n = 0
        ' Every second column is sampled and the magenta pixels are summed.
        For x = 0 To f.PictureBox1.Width - 1 Step 2
            n += Ys(f, x, Color.Magenta).Count
        Next
        Return n
    End Function

    Private Class Tolerance
        Implements IEqualityComparer(Of Double)
        Public Overloads Function Equals(a As Double, b As Double) As Boolean Implements IEqualityComparer(Of Double).Equals
            ' Values within 1e-9 of each other count as equal.
            Return Math.Abs(a - b) < 0.000000001
        End Function
        Public Overloads Function GetHashCode(a As Double) As Integer Implements IEqualityComparer(Of Double).GetHashCode
            ' A constant hash keeps values that Equals calls equal from ever hashing apart.
            Return 0
        End Function
    End Class
End Class
