''' <summary>The fifteen presets.</summary>
Public Class PresetTests
    <Fact>
    Sub EachPresetSetsItsRowAndRedraws()
        Using f = Open()
            ' Checked boxes among those a preset sets / shape and damping radio buttons / pulse
            ' start and impedance ratio.
            Dim rows As New List(Of (RadioButton, String)) From {
                (f.RadioButton10, "1 2 3 5 / 1 5 / 20 1"), (f.RadioButton11, "1 2 5 6 / 1 5 / 20 1"),
                (f.RadioButton12, "2 4 15 16 / 1 5 / 0 1"), (f.RadioButton13, "1 2 17 / 1 5 / 20 1"),
                (f.RadioButton14, "1 2 4 17 / 1 5 / 20 1"), (f.RadioButton18, "1 2 17 / 6 5 / 20 1"),
                (f.RadioButton15, "2 4 20 / 1 5 / 20 1"), (f.RadioButton16, "1 2 / 1 5 / 20 2"),
                (f.RadioButton19, "1 2 / 1 3 / 20 1"), (f.RadioButton20, "1 2 / 1 4 / 20 1"),
                (f.RadioButton21, "1 20 21 / 1 5 / 20 1"), (f.RadioButton22, "2 28 / 1 5 / 0 1"),
                (f.RadioButton23, "2 20 21 22 / 1 5 / 0 1"), (f.RadioButton25, "1 2 18 / 1 5 / 20 1"),
                (f.RadioButton9, "1 2 / 1 5 / 20 1")}
            ' Only these fourteen boxes and five shape buttons are read, in array order. The
            ' numbers in the row strings are their name suffixes.
            Dim boxes = {f.CheckBox1, f.CheckBox2, f.CheckBox3, f.CheckBox4, f.CheckBox5, f.CheckBox6, f.CheckBox15,
                         f.CheckBox16, f.CheckBox17, f.CheckBox18, f.CheckBox20, f.CheckBox21, f.CheckBox22, f.CheckBox28}
            Dim shapes = {f.RadioButton1, f.RadioButton6, f.RadioButton3, f.RadioButton4, f.RadioButton5}
            For Each row In rows
                Dim before = f.PictureBox1.Image
                row.Item1.PerformClick()
                Assert.True(row.Item1.Checked)
                ' Builds text such as "1 2 17 / 1 5 / 20 1". Substring(8) removes "CheckBox" and
                ' Substring(11) removes "RadioButton".
                Dim state = String.Join(" ", boxes.Where(Function(b) b.Checked).Select(Function(b) b.Name.Substring(8))) & " / " &
                            String.Join(" ", shapes.Where(Function(r) r.Checked).Select(Function(r) r.Name.Substring(11))) & " / " &
                            f.TextBox5.Text & " " & f.TextBox11.Text
                Assert.Equal(row.Item2, state)
                ' Each preset leaves CheckBox21 enabled exactly when CheckBox20 is checked.
                Assert.Equal(f.CheckBox20.Checked, f.CheckBox21.Enabled)
                ' Each preset must replace the Image object, not just change the boxes.
                Assert.NotSame(before, f.PictureBox1.Image)
            Next
        End Using
    End Sub
End Class
