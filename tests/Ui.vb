Imports System.Globalization
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives Form1 as the program joins it: shown, clicked and typed into on the test's thread.
''' </summary>
Module Ui
    Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>Shows a new window in a fresh working folder, where RawData.csv and frames go.</summary>
    Function Open() As FDTD1.Form1
        Dim dir = Path.Combine(Path.GetTempPath(), "fdtd1-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Environment.CurrentDirectory = dir
        Dim f As New FDTD1.Form1()
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Function Field(f As FDTD1.Form1, name As String) As Object
        Return GetType(FDTD1.Form1).GetField(name, Hidden).GetValue(f)
    End Function

    Sub SetField(f As FDTD1.Form1, name As String, value As Object)
        GetType(FDTD1.Form1).GetField(name, Hidden).SetValue(f, value)
    End Sub

    Sub CallPrivate(f As FDTD1.Form1, name As String, ParamArray args() As Object)
        GetType(FDTD1.Form1).GetMethod(name, Hidden).Invoke(f, args)
    End Sub

    ''' <summary>Raises a key's KeyUp on a control, as a key press there would.</summary>
    Sub KeyUp(c As Control, key As Keys)
        GetType(Control).GetMethod("OnKeyUp", Hidden).Invoke(c, {New KeyEventArgs(key)})
    End Sub

    ''' <summary>Raises Click on a control, as a mouse click there would.</summary>
    Sub Click(c As Control)
        GetType(Control).GetMethod("OnClick", Hidden).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Presses Start, then on every tick of a test timer asks tick whether the run is done; once it
    ''' is (or after 60 s), presses Stop. Returns when the run has ended.
    ''' </summary>
    Sub Run(f As FDTD1.Form1, tick As Func(Of Boolean))
        Dim limit = DateTime.Now.AddSeconds(60)
        Dim t As New Timer With {.Interval = 5}
        AddHandler t.Tick, Sub()
                               If f.Button1.BackColor <> Color.Red Then Exit Sub
                               t.Stop()
                               If tick() OrElse DateTime.Now > limit Then
                                   f.Button1.PerformClick()
                               Else
                                   t.Start()
                               End If
                           End Sub
        t.Start()
        f.Button1.PerformClick()
        t.Stop()
    End Sub

    ''' <summary>The rows of RawData.csv by name, e.g. "F(3)", as numbers per cell.</summary>
    Function Raw() As Dictionary(Of String, Double())
        Dim rows As New Dictionary(Of String, Double())
        If Not File.Exists("RawData.csv") Then Return rows
        For Each line In File.ReadAllLines("RawData.csv")
            Dim p = line.TrimEnd(","c).Split(","c)
            If p(0).StartsWith("U(") OrElse p(0).StartsWith("F(") Then
                rows(p(0)) = p.Skip(1).Select(Function(s) Double.Parse(s, CultureInfo.InvariantCulture)).ToArray()
            End If
        Next
        Return rows
    End Function

    ''' <summary>Runs with raw data on until row F(n) is written, and returns the rows.</summary>
    Function RunTo(f As FDTD1.Form1, n As Integer) As Dictionary(Of String, Double())
        f.TextBox7.Text = "0"
        f.CheckBox26.Checked = True
        File.Delete("RawData.csv")
        Run(f, Function() Raw().ContainsKey("F(" & n & ")"))
        Return Raw()
    End Function

    ''' <summary>The start profile: rows F(0) and U(0) of a run stopped at once.</summary>
    Function Frame0(f As FDTD1.Form1) As (F As Double(), U As Double())
        Dim rows = RunTo(f, 0)
        Return (rows("F(0)"), rows("U(0)"))
    End Function

    ''' <summary>The rows y of the picture's column x drawn in colour c.</summary>
    Function Ys(f As FDTD1.Form1, x As Single, c As Color) As List(Of Integer)
        Dim bm = CType(f.PictureBox1.Image, Bitmap)
        Return Enumerable.Range(0, bm.Height).Where(Function(y) bm.GetPixel(CInt(x), y).ToArgb() = c.ToArgb()).ToList()
    End Function

    ''' <summary>
    ''' Answers the next dialog that opens over the form with answer, from a test timer, and
    ''' returns what action did. Meant for the MsgBox, InputBox and ColorDialog the program opens.
    ''' </summary>
    Function WhenDialog(f As Form, answer As Func(Of Form, String)) As Func(Of String)
        Dim said As String = Nothing
        Dim t As New Timer With {.Interval = 20}
        AddHandler t.Tick, Sub()
                               For Each o As Form In Application.OpenForms
                                   If o IsNot f AndAlso o.Visible Then
                                       t.Stop()
                                       said = answer(o)
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        Return Function()
                   t.Stop()
                   Return said
               End Function
    End Function
End Module
