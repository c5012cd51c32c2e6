''' <summary>Settings, the comment, start-up settings and wave data files.</summary>
Public Class FileTests
    ''' <summary>What a message box said, from the one the program opens.</summary>
    Private Shared Function Message(f As Form) As Func(Of String)
        ' The handler closes whatever box the program opens and reads its private msgbox_text
        ' field by reflection, so the text can be checked without anyone pressing OK. The returned
        ' function is called only after the action that opens the box.
        Return WhenDialog(f, Function(d)
                                d.Close()
                                Return CStr(d.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(d))
                            End Function)
    End Function

    ''' <summary>Every box, check box and radio button of the window by name.</summary>
    Private Shared Function State(c As Control) As Dictionary(Of String, String)
        ' Walks the control tree depth first and keys each entry by control name. A name met again
        ' later in the walk overwrites the earlier entry. Check states are stored as
        ' "True"/"False" text, so two snapshots compare as plain string dictionaries.
        Dim s As New Dictionary(Of String, String)
        For Each k As Control In c.Controls
            If TypeOf k Is TextBox Then s(k.Name) = k.Text
            If TypeOf k Is CheckBox Then s(k.Name) = CType(k, CheckBox).Checked.ToString()
            If TypeOf k Is RadioButton Then s(k.Name) = CType(k, RadioButton).Checked.ToString()
            ' Recursing into every child covers group boxes and panels; a control with no children
            ' adds nothing here.
            For Each e In State(k)
                s(e.Key) = e.Value
            Next
        Next
        Return s
    End Function

    <Fact>
    Sub SettingsComeBackFromTheirFile()
        ' A fresh GUID name in the temp folder keeps runs from sharing a file.
        Dim file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".csv")
        Dim saved As Dictionary(Of String, String)
        Using f = Open()
            ' Flipping each listed box moves it away from its start value, so a load that skipped
            ' a box would fail the later comparison. CheckBox23 is not in the list, so it keeps
            ' the state the window opened with.
            For Each b In {f.CheckBox1, f.CheckBox2, f.CheckBox3, f.CheckBox4, f.CheckBox5, f.CheckBox6, f.CheckBox7,
                           f.CheckBox8, f.CheckBox9, f.CheckBox10, f.CheckBox11, f.CheckBox12, f.CheckBox13, f.CheckBox14,
                           f.CheckBox15, f.CheckBox16, f.CheckBox17, f.CheckBox18, f.CheckBox19, f.CheckBox20,
                           f.CheckBox21, f.CheckBox22, f.CheckBox24, f.CheckBox25, f.CheckBox26, f.CheckBox27}
                b.Checked = Not b.Checked
            Next
            f.RadioButton24.Checked = True
            f.RadioButton4.Checked = True
            f.RadioButton23.Checked = True
            ' TextBox24 holds the comment, which has its own test. Every other box gets a distinct
            ' number, e.g. TextBox7 gets "107".
            For n = 1 To 30
                If n <> 24 Then f.Controls.Find("TextBox" & n, True)(0).Text = CStr(100 + n)
            Next
            ' Sets the colour field directly rather than through the dialog; after loading,
            ' Label10's back colour must show Orange.
            SetField(f, "ColorPressureLine", Color.Orange)
            CallPrivate(f, "DataSave", "SETTING", file)
            ' The snapshot is taken after the save, so it matches what went into the file.
            saved = State(f)
        End Using
        ' A new window starts from its defaults, so equal snapshots prove the values came from the
        ' file.
        Using f = Open()
            CallPrivate(f, "DataOpen", "SETTING", file)
            Assert.Equal(saved, State(f))
            Assert.Equal(Color.Orange.ToArgb(), f.Label10.BackColor.ToArgb())
            ' The caption must end with the last 21 characters of the path: the 32 hex digits plus
            ' ".csv" make 36, so this is the file name's last 17 digits and the extension.
            Assert.EndsWith(file.Substring(file.Length - 21), f.Text)
            ' Load settings, cancelled, leaves the boxes as they are.
            f.TextBox1.Text = "0.7"
            ' Closing the dialog that Button7 opens acts as a user cancelling the file choice; the
            ' returned function gives its title.
            Dim cancelled = WhenDialog(f, Function(d)
                                              d.Close()
                                              Return d.Text
                                          End Function)
            f.Button7.PerformClick()
            ' A title came back, so a dialog really was shown.
            Assert.NotNull(cancelled())
            Assert.Equal("0.7", f.TextBox1.Text)
            Dim said = Message(f)
            CallPrivate(f, "DataSave", "DATA", file & ".data.csv")
            ' A wave data file loaded as settings must be refused with this message.
            CallPrivate(f, "DataOpen", "SETTING", file & ".data.csv")
            Assert.Equal("No Setting Data", said())
        End Using
    End Sub

    <Fact>
    Sub TheCommentOpensClosesAndTravelsWithTheSettings()
        Dim file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".csv")
        Using f = Open()
            f.Button8.PerformClick()
            Assert.Equal(270, f.TextBox24.Top)
            f.TextBox24.Text = "a, b" & vbCrLf & "c"
            f.Button8.PerformClick()
            Assert.Equal(-1000, f.TextBox24.Top)
            CallPrivate(f, "DataSave", "SETTING", file)
        End Using
        Using f = Open()
            CallPrivate(f, "DataOpen", "SETTING", file)
            Assert.Equal("a, b" & vbCrLf & "c", f.TextBox24.Text)
            Assert.Equal(270, f.TextBox24.Top)
        End Using
    End Sub

    <Fact>
    Sub StartWithTheseSettingsKeepsThemForTheNextStart()
        Dim status = Path.Combine(Path.GetDirectoryName(GetType(FDTD1.Form1).Assembly.Location), "FDTD1_status.csv")
        Try
            Using f = Open()
                f.TextBox1.Text = "0.5"
                f.CheckBox16.Checked = True
                f.CheckBox23.Checked = True
                Assert.True(File.Exists(status))
            End Using
            Using f = Open()
                Assert.True(f.CheckBox23.Checked)
                Assert.Equal("0.5", f.TextBox1.Text)
                Assert.True(f.CheckBox16.Checked)
                f.CheckBox23.Checked = False
                Assert.False(File.Exists(status))
            End Using
            Using f = Open()
                Assert.False(f.CheckBox23.Checked)
                Assert.Equal("1", f.TextBox1.Text)
            End Using
        Finally
            File.Delete(status)
        End Try
    End Sub

    <Fact>
    Sub WaveDataSavesAndLoadsAsTheExternalStartProfile()
        Using f = Open()
            CallPrivate(f, "DataSave", "DATA", Path.GetFullPath("zero.csv"))
            Dim lines = File.ReadAllLines("zero.csv")
            Assert.StartsWith("DATA,", lines(0))
            Assert.Equal("Total =,200", lines(1))
            Assert.Equal(Enumerable.Repeat("0.000", 200), lines(3).Split(","c).Skip(1))
            Assert.Equal("F()=", lines(3).Split(","c)(0))
            Assert.Equal("U()=", lines(4).Split(","c)(0))
            Dim values = Enumerable.Range(0, 250).Select(Function(i) (i / 100).ToString(Globalization.CultureInfo.InvariantCulture))
            File.WriteAllText("wave.csv", "DATA,wave" & vbCrLf & "Total =,250" & vbCrLf & "F()=," & String.Join(",", values) & vbCrLf &
                              "U()=," & String.Join(",", values.Reverse()) & vbCrLf & "LastData")
            CallPrivate(f, "DataOpen", "DATA", Path.GetFullPath("wave.csv"))
            Assert.Equal(" 249", f.TextBox3.Text)
            f.RadioButton7.Checked = True
            Dim p = Frame0(f)
            Assert.Equal(0.3, p.F(30), 9)
            Assert.Equal(2.48, p.F(248), 9)
            ' Velocity lies half a cell right of pressure, so it is read one cell on.
            Assert.Equal(2.48, p.U(0), 9)
            Dim said = Message(f)
            CallPrivate(f, "DataSave", "SETTING", Path.GetFullPath("settings.csv"))
            CallPrivate(f, "DataOpen", "DATA", Path.GetFullPath("settings.csv"))
            Assert.Equal("Not Wave Form Data", said())
        End Using
    End Sub
End Class
