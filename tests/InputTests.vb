''' <summary>Arrow-key stepping, the export and label check boxes, the colour keys.</summary>
Public Class InputTests
    <Fact>
    Sub ArrowKeysStepEachBoxWithinItsRange()
        Using f = Open()
            ' Box, min, max, small step, large step.
            Dim rows = {(f.TextBox11, 0.1, 10.0, 0.1, 1.0), (f.TextBox12, 0, 1000, 1, 10), (f.TextBox13, -500, 500, 1, 10),
                        (f.TextBox14, 0, 100000, 1, 10), (f.TextBox15, 0, 1000, 1, 10), (f.TextBox16, 0, 1000, 1, 10),
                        (f.TextBox17, 0, 100000, 1, 10), (f.TextBox18, 0, 1000, 1, 10), (f.TextBox19, 0, 1000, 1, 10),
                        (f.TextBox20, 0, 2, 0.05, 0.1), (f.TextBox21, 0, 1000, 1, 10), (f.TextBox25, 1, 100000, 1, 10),
                        (f.TextBox26, 0, 10, 0.1, 1), (f.TextBox28, 0.1, 100, 0.1, 1), (f.TextBox29, 0.1, 100, 0.1, 1)}
            For Each r In rows
                Dim box = r.Item1
                Dim stepped As New List(Of String)
                ' Up adds the small step and Right and PageUp the large one. Up or PageUp at the
                ' maximum stays there, and Down or Left at the minimum stays there. Any other key
                ' (A) on a value 5 past the maximum pulls it back to the maximum. For TextBox12 (0
                ' to 1000): 0 with Up gives "1", with Right "10", and 1005 with A gives "1000".
                For Each k In {(r.Item2, Keys.Up), (r.Item2, Keys.Right), (r.Item2, Keys.PageUp), (r.Item3, Keys.Up),
                               (r.Item3, Keys.PageUp), (r.Item2, Keys.Down), (r.Item2, Keys.Left), (r.Item3 + 5, Keys.A)}
                    box.Text = CStr(k.Item1)
                    KeyUp(box, k.Item2)
                    stepped.Add(box.Text)
                Next
                ' Expected numbers go through CStr like the inputs, so text is compared with text.
                Assert.Equal({r.Item2 + r.Item4, r.Item2 + r.Item5, r.Item2 + r.Item5, r.Item3, r.Item3, r.Item2, r.Item2, r.Item3}.Select(Function(v) CStr(v)), stepped)
            Next
            ' A list of steps such as "50:120" is not one number, and the arrows leave it
            ' untouched.
            f.TextBox14.Text = "50:120"
            KeyUp(f.TextBox14, Keys.Up)
            Assert.Equal("50:120", f.TextBox14.Text)
        End Using
    End Sub

    <Fact>
    Sub TimeLabelFramesAndRawDataBoxesRedraw()
        Using f = Open()
            ' Each box must put a new Image object into the picture, so reference inequality shows
            ' a redraw.
            For Each b In {f.CheckBox24, f.CheckBox25, f.CheckBox26}
                Dim before = f.PictureBox1.Image
                b.Checked = True
                Assert.NotSame(before, f.PictureBox1.Image)
            Next
        End Using
    End Sub

    <Fact>
    Sub AColourKeySetsItsCurveColour()
        Using f = Open()
            ' The handler picks Orange and presses OK as a user would; the returned function gives
            ' the dialog title.
            Dim answered = WhenDialog(f, Function(d)
                                             f.ColorDialog1.Color = Color.Orange
                                             d.Controls.OfType(Of Button)().Single(Function(b) b.Text = "OK").PerformClick()
                                             Return d.Text
                                         End Function)
            Click(f.Label10)
            Assert.Equal("Color", answered())
            Assert.Equal(Color.Orange.ToArgb(), f.Label10.BackColor.ToArgb())
            Dim w = f.PictureBox1.Width
            ' x is the middle of cell 36 of 200: a left margin of w/40, then the width left after
            ' it and 20 more pixels split into 200 cells. For w = 800 that is 20 + 36.5 × 3.8 =
            ' 158.7.
            Dim x = w / 40 + 36.5 * (w - w / 40 - 20) / 200
            ' Orange found and red absent in that column shows that the pressure curve took the
            ' new colour.
            Assert.NotEmpty(Ys(f, x, Color.Orange))
            Assert.Empty(Ys(f, x, Color.Red))
            Dim before = f.PictureBox1.Image
            ' Cancel must leave Label15 white and keep the same Image object, even though black
            ' was put in the dialog first.
            answered = WhenDialog(f, Function(d)
                                         f.ColorDialog1.Color = Color.Black
                                         d.Controls.OfType(Of Button)().Single(Function(b) b.Text = "Cancel").PerformClick()
                                         Return d.Text
                                     End Function)
            Click(f.Label15)
            Assert.Equal("Color", answered())
            Assert.Equal(Color.White.ToArgb(), f.Label15.BackColor.ToArgb())
            Assert.Same(before, f.PictureBox1.Image)
        End Using
    End Sub
End Class
